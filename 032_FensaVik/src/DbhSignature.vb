' Reads and writes the electronic signature rows of the SIGNATURE table, where each row belongs to
' a position, device or event, chosen by a QSignatureTargets value. QSignatureUser.GetList turns
' that value into the target column name, and most queries splice that name and the Integer code
' into their SQL text. Shared helpers take an IDataConnection on every call. Instance methods
' reuse the commands built in InitializeComponent and point them at the caller's connection and
' transaction before running, so the caller controls the transaction scope. Where a method reads
' the "latest" signature, it sorts by SIGNVERSION DESC and ExecuteScalar returns the first column
' of the top row. VerifySignature and the interface SaveSignature only forward to the client given
' to RegisterClient, so RegisterClient must be called before either of them.
Imports ValleRo
Imports CytaTor

Public Class DbhSignature
    Inherits DbhBase
    Implements ValleRo.ElectronicSignature.IElectronicSignatureServices

    ''' <summary>
    ''' This is the only constructor that sets _getShowUtcOffset, and SignatureTarget calls that
    ''' delegate for an EVENTCODE target that has a row, so build the instance this way when that
    ''' path is used.
    ''' </summary>
    Public Sub New(dataConnection As IDataConnection, showUtcOffset As GetShowUtcOffsetDelegate)
        Me.New(dataConnection)
        _getShowUtcOffset = showUtcOffset
    End Sub

    ''' <summary>
    ''' Sets the DataConnection whose connection and transaction the instance SaveSignature gives to
    ''' cmdInsertSignature.
    ''' </summary>
    Public Sub New(dataConnection As IDataConnection)
        Me.New()
        Me.DataConnection = dataConnection
    End Sub

    Protected Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' Every other constructor chains to this one, so the OleDb command fields exist before any
    ''' method runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container is released only on an explicit Dispose, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' This is only a design-time connection, because every method that runs a designer command
    ''' first replaces that command's Connection and Transaction.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' OleDb binds "?" placeholders by position, so the order of this command's parameter array
    ''' must match its resource SQL text. The parameter names are used only for the lookups in
    ''' SaveSignature.
    ''' </summary>
    Protected WithEvents cmdInsertSignature As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Returns the ISAPPROVED value of an event's highest SIGNVERSION, because ExecuteScalar takes
    ''' only the first row.
    ''' </summary>
    Protected WithEvents cmdIsApproved As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetLastSignedBy As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdRemoveApprovals As System.Data.OleDb.OleDbCommand

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' SignatureTarget calls this delegate to get the flag that tells DateTimeHandler whether to
    ''' show the UTC offset of an event time.
    ''' </summary>
    Private _getShowUtcOffset As GetShowUtcOffsetDelegate

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbhSignature))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdInsertSignature = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsApproved = New System.Data.OleDb.OleDbCommand()
        Me.cmdRemoveApprovals = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLastSignedBy = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbserver.example\SQLEXPRESS;Us" &
    "er ID=sa;Initial Catalog=ELVILIX_Demo_Database"
        '
        'cmdInsertSignature
        '
        Me.cmdInsertSignature.CommandText = resources.GetString("cmdInsertSignature.CommandText")
        Me.cmdInsertSignature.Connection = Me.OleDbConnection1
        Me.cmdInsertSignature.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"), New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"), New System.Data.OleDb.OleDbParameter("SIGNTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "SIGNTIME"), New System.Data.OleDb.OleDbParameter("DBLOGCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DBLOGCODE"), New System.Data.OleDb.OleDbParameter("SIGNVERSION", System.Data.OleDb.OleDbType.[Integer], 4, "SIGNVERSION"), New System.Data.OleDb.OleDbParameter("SIGNSTATUSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SIGNSTATUSCODE"), New System.Data.OleDb.OleDbParameter("ISAPPROVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISAPPROVED"), New System.Data.OleDb.OleDbParameter("SIGNEDBYID", System.Data.OleDb.OleDbType.VarWChar, 20, "SIGNEDBYID"), New System.Data.OleDb.OleDbParameter("SIGNEDBYNAME", System.Data.OleDb.OleDbType.VarWChar, 64, "SIGNEDBYNAME"), New System.Data.OleDb.OleDbParameter("SIGNEDBYTITLE", System.Data.OleDb.OleDbType.VarWChar, 100, "SIGNEDBYTITLE"), New System.Data.OleDb.OleDbParameter("CERTIFICATENO", System.Data.OleDb.OleDbType.VarWChar, 64, "CERTIFICATENO"), New System.Data.OleDb.OleDbParameter("SIGNUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "SIGNUTCTIME")})
        '
        'cmdIsApproved
        '
        Me.cmdIsApproved.CommandText = "SELECT ISAPPROVED FROM SIGNATURE WHERE (EVENTCODE = ?) ORDER BY SIGNVERSION DESC"
        Me.cmdIsApproved.Connection = Me.OleDbConnection1
        Me.cmdIsApproved.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})
        '
        'cmdRemoveApprovals
        '
        Me.cmdRemoveApprovals.CommandText = "DELETE FROM SIGNATURE WHERE (EVENTCODE = ?)"
        Me.cmdRemoveApprovals.Connection = Me.OleDbConnection1
        Me.cmdRemoveApprovals.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetLastSignedBy
        '
        Me.cmdGetLastSignedBy.CommandText = "SELECT SIGNEDBYID FROM SIGNATURE WHERE (EVENTCODE = ?) ORDER BY SIGNVERSION DESC"
        Me.cmdGetLastSignedBy.Connection = Me.OleDbConnection1
        Me.cmdGetLastSignedBy.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE")})

    End Sub
    ''' <summary>
    ''' Set only by RegisterClient. VerifySignature and the interface SaveSignature both call
    ''' through it.
    ''' </summary>
    Private signatureClient As ElectronicSignature.IElectronicSignatureClient

    Public Sub RegisterClient(client As ElectronicSignature.IElectronicSignatureClient) _
        Implements ElectronicSignature.IElectronicSignatureServices.RegisterClient
        ' A later call replaces the client registered earlier.
        signatureClient = client
    End Sub

    Public Function VerifySignature(ApproveType As BxConst.ApproveTypes, signatureParent As BxConst.QSignatureTargets,
                                    sTargetObj As String) As RenleRo.Signature _
        Implements ElectronicSignature.IElectronicSignatureServices.VerifySignature

        ' The result is whatever the registered client returns. This class adds no database work
        ' here.
        Return signatureClient.RequestVerifySignature(ApproveType, signatureParent, sTargetObj)
    End Function

    Public Function SaveSignature(sign As RenleRo.Signature, TargetObj As RenleRo.Base, TargetObj2 As RenleRo.Base) As Boolean _
        Implements ElectronicSignature.IElectronicSignatureServices.SaveSignature

        Return signatureClient.RequestSaveSignature(sign, TargetObj, TargetObj2)
    End Function

    ''' <summary>
    ''' Returns the signatures of one target, newest CODE first, or an empty array when no row
    ''' matches. The left outer join keeps signatures that have no status code. For those, VALUE is
    ''' DBNull and SignStatus becomes "".
    ''' </summary>
    Public Shared Function SignatureList(signatureParent As BxConst.QSignatureTargets, dbCode As Integer,
                                         dataConnection As IDataConnection) As RenleRo.Signature()
        Dim cmSignatureList As TalbedexDbCommand
        Dim sqlString As New System.Text.StringBuilder
        Dim qSignatureUser As New QSignatureUser
        With sqlString
            .Append("SELECT SIGNATURE.*, SIGNSTATUS.VALUE FROM SIGNATURE LEFT OUTER JOIN ")
            .Append("SIGNSTATUS ON SIGNATURE.SIGNSTATUSCODE = SIGNSTATUS.CODE WHERE(SIGNATURE.")
            ' GetList gives the target column (for example the event code column), which is pasted
            ' into the WHERE clause. dbCode is an Integer, so only digits follow it.
            .Append(qSignatureUser.GetList(signatureParent))
            .Append(" = ")
            .Append(dbCode)
            .Append(") ORDER BY SIGNATURE.CODE DESC") 'Latest signature first
        End With

        ' Runs on the caller's connection and transaction, so rows inserted earlier in the same
        ' transaction are included.
        cmSignatureList = New CytaTor.TalbedexDbCommand(sqlString.ToString, dataConnection.DbConnection, dataConnection.DbTransaction)


        Dim drSignatureList As IDataReader = cmSignatureList.ExecuteReader(CommandBehavior.SingleResult)

        Dim signs As New ArrayList

        While drSignatureList.Read()
            ' DBLOGCODE goes through ToString, so a NULL there passes "" to the constructor.
            Dim sign As New RenleRo.Signature(drSignatureList("DBLOGCODE").ToString, drSignatureList("CODE"))

            ' SIGNTIME, SIGNVERSION and ISAPPROVED are read without a DBNull check, so rows must
            ' hold values in these columns for the conversions to succeed.
            sign.SignTime = drSignatureList("SIGNTIME")
            ' A NULL in a nullable column leaves the Signature's own default in place.
            If Not IsDBNull(drSignatureList("SIGNUTCTIME")) Then
                sign.SignUtcTime = drSignatureList("SIGNUTCTIME")
            End If
            If Not IsDBNull(drSignatureList("DBLOGCODE")) Then
                sign.AuditTrailRef = drSignatureList("DBLOGCODE")
            End If
            sign.SignVersion = drSignatureList("SIGNVERSION")
            If Not IsDBNull(drSignatureList("SIGNSTATUSCODE")) Then
                sign.SignStatusCode = drSignatureList("SIGNSTATUSCODE")
            End If
            sign.SignStatus = drSignatureList("VALUE").ToString
            sign.Approved = drSignatureList("ISAPPROVED")
            sign.SignedByID = drSignatureList("SIGNEDBYID").ToString
            sign.SignedByName = drSignatureList("SIGNEDBYNAME").ToString
            sign.SignedByTitle = drSignatureList("SIGNEDBYTITLE").ToString
            sign.CertificateNo = drSignatureList("CERTIFICATENO").ToString
            signs.Add(sign)
        End While

        drSignatureList.Close()
        cmSignatureList.Dispose()
        ' Copies the untyped ArrayList into a typed Signature array, keeping the CODE DESC order.
        Return CType(signs.ToArray(GetType(RenleRo.Signature)), RenleRo.Signature())
    End Function

    ''' <summary>
    ''' Builds display text for a target. NONE gives "". POSDEVCODE gives "POSID + DEVID", from
    ''' dbcode and dbcode2. POSCODE and DEVCODE give the ID. EVENTCODE gives
    ''' "ID/abbreviation/formatted time". If the target's main row is missing, the result is
    ''' Nothing.
    ''' </summary>
    Public Function SignatureTarget(signatureParent As BxConst.QSignatureTargets, dbcode As Integer,
                                    dataConnection As IDataConnection, dbcode2 As Integer) As String
        Dim sqlString As New System.Text.StringBuilder
        Dim oleDbCmd As OleDb.OleDbCommand = Nothing

        Dim sPosFuncCode As String = Nothing
        Dim sDevfuncCode As String = Nothing

        Dim sFuncAbbreviation As String = Nothing
        Dim sPosCode As String = Nothing

        Dim sFuncAbbreviation2 As String = Nothing
        Dim sDevCode As String = Nothing

        Dim strTargetXL As String = Nothing
        SignatureTarget = Nothing

        ' For an event, a non-empty POSFUNCCODE chooses the position path. Otherwise the device
        ' function path is used. Each lookup's result becomes the key of the next, going from
        ' EVENTHISTORY to FUNC to POSITION or DEVICE.
        If signatureParent = BxConst.QSignatureTargets.EVENTCODE Then
            sPosFuncCode = DbhGeneral.GetValueWhereX(dbcode, "POSFUNCCODE", "EVENTHISTORY",
                                                     "EVENTCODE", dataConnection)

            ' VB treats Nothing as equal to "", so a missing POSFUNCCODE also takes the device
            ' path.
            If sPosFuncCode <> "" Then
                Dim sPosCode2 As String = DbhGeneral.GetValueWhereX(sPosFuncCode, "POSCODE", "FUNC",
                                                                    "FUNCCODE", dataConnection)
                sFuncAbbreviation = DbhGeneral.GetValueWhereX(sPosFuncCode, "ABBREVIATION", "FUNC",
                                                              "FUNCCODE", dataConnection)
                sPosCode = DbhGeneral.GetValueWhereX(sPosCode2, "POSID", "POSITION",
                                                     "POSCODE", dataConnection)
            Else
                sDevfuncCode = DbhGeneral.GetValueWhereX(dbcode, "DEVFUNCCODE", "EVENTHISTORY",
                                                         "EVENTCODE", dataConnection)
                sDevCode = DbhGeneral.GetValueWhereX(sDevfuncCode, "DEVCODE", "FUNC",
                                                     "FUNCCODE", dataConnection)
                sFuncAbbreviation2 = DbhGeneral.GetValueWhereX(sDevfuncCode, "ABBREVIATION",
                                                               "FUNC", "FUNCCODE", dataConnection)
                strTargetXL = DbhGeneral.GetValueWhereX(sDevCode, "DEVID", "DEVICE",
                                                        "DEVCODE", dataConnection)
            End If
        End If

        If signatureParent = BxConst.QSignatureTargets.NONE Then
            'This is to handle the situation where a signature saving is request without a target
            Return ""
        ElseIf signatureParent = BxConst.QSignatureTargets.POSDEVCODE Then
            With sqlString
                .Append("SELECT POSITION.POSID AS SIGNTARGET FROM POSITION WHERE POSCODE = ")
                .Append(dbcode)
            End With
            Try
                oleDbCmd = New System.Data.OleDb.OleDbCommand(sqlString.ToString, dataConnection.
                                DbConnection, dataConnection.DbTransaction)

                'get pos
                Dim targetObject As Object = oleDbCmd.ExecuteScalar()
                ' A missing row or a NULL POSID leaves the result Nothing, but the device query
                ' still runs.
                If Not targetObject Is Nothing AndAlso targetObject IsNot DBNull.Value Then
                    SignatureTarget = CStr(targetObject)
                End If

                'gets device
                sqlString.Length = 0 'clear
                With sqlString
                    .Append("SELECT DEVICE.DEVID AS SIGNTARGET FROM DEVICE WHERE DEVCODE = ")
                    .Append(dbcode2)
                End With
                oleDbCmd.Dispose()
                oleDbCmd = New System.Data.OleDb.OleDbCommand(sqlString.ToString, dataConnection.
                                DbConnection, dataConnection.DbTransaction)
                targetObject = oleDbCmd.ExecuteScalar()
                If Not targetObject Is Nothing AndAlso targetObject IsNot DBNull.Value Then
                    ' For example, POSID "P1" and DEVID "D7" give "P1 + D7". With no position row,
                    ' concatenating with Nothing gives " + D7".
                    SignatureTarget = SignatureTarget & " + " & CStr(targetObject)
                End If
            Finally
                oleDbCmd.Dispose()
            End Try
        Else
            With sqlString
                Select Case signatureParent
                    Case BxConst.QSignatureTargets.POSCODE
                        .Append("SELECT POSITION.POSID AS SIGNTARGET FROM POSITION WHERE POSCODE = ")
                    Case BxConst.QSignatureTargets.DEVCODE
                        .Append("SELECT DEVICE.DEVID AS SIGNTARGET FROM DEVICE WHERE DEVCODE = ")
                    Case BxConst.QSignatureTargets.EVENTCODE
                        .Append("SELECT EVENTHISTORY.EVENTTIME AS SIGNTARGET FROM EVENTHISTORY WHERE EVENTCODE = ")
                End Select
                .Append(dbcode)
            End With
            Try
                oleDbCmd = New System.Data.OleDb.OleDbCommand(sqlString.ToString, dataConnection.
                                DbConnection, dataConnection.DbTransaction)

                Dim targetObject As Object = oleDbCmd.ExecuteScalar()
                If Not targetObject Is Nothing AndAlso targetObject IsNot DBNull.Value Then

                    ' Only an event time is reformatted. POSCODE and DEVCODE return the raw ID
                    ' text.
                    If signatureParent = BxConst.QSignatureTargets.EVENTCODE Then
                        Dim tempUTC As String =
                            DbhGeneral.GetValueWhereX(dbcode, "UTCTIME", "EVENTHISTORY",
                                                      "EVENTCODE", dataConnection)
                        ' When UTCTIME is empty, utcDate keeps the default DateTime value, and
                        ' that value is passed to the formatter.
                        Dim utcDate As DateTime = Nothing
                        If Not String.IsNullOrEmpty(tempUTC) Then
                            utcDate = CDate(tempUTC)
                        End If

                        ' SHOWDATEONLY is converted implicitly to Boolean, so the column must hold
                        ' a value that converts.
                        Dim showTimePart As Boolean =
                            DbhGeneral.GetValueWhereX(dbcode, "SHOWDATEONLY", "EVENTHISTORY",
                                                      "EVENTCODE", dataConnection)

                        ' Calls _getShowUtcOffset here, so the instance must have been built with
                        ' the delegate constructor.
                        targetObject = DateTimeHandler.ShowDateTimeWithUTCOffset(CDate(targetObject), utcDate, _getShowUtcOffset(), showTimePart)
                        ' For example, POSID "P1", abbreviation "TT" and a formatted time t give
                        ' "P1/TT/t". The device path uses DEVID and the device function's
                        ' abbreviation in the same places.
                        If sPosFuncCode <> "" Then
                            Return (sPosCode & "/" & sFuncAbbreviation & "/" & CStr(targetObject))
                        Else
                            Return (strTargetXL & "/" & sFuncAbbreviation2 & "/" & CStr(targetObject))
                        End If
                    Else
                        Return CStr(targetObject)

                    End If

                End If
            Finally
                ' The check guards against the case where the command constructor threw before
                ' oleDbCmd was assigned.
                If oleDbCmd IsNot Nothing Then
                    oleDbCmd.Dispose()
                End If
            End Try
        End If
    End Function

    ''' <summary>
    ''' Reads SIGNEDBYID of the target's highest SIGNVERSION, because ExecuteScalar takes the first
    ''' row of the descending sort, and compares it with userId.
    ''' </summary>
    Public Shared Function IsSameAsLastSignedBy(signatureParent As BxConst.QSignatureTargets, dbcode As Integer,
                                                userId As String, dataConnection As IDataConnection) As Boolean
        Dim oleDbCmd As OleDb.OleDbCommand = Nothing
        Dim sqlString As New System.Text.StringBuilder
        Dim qSignatureUser As New QSignatureUser
        'select last signed by value 

        With sqlString
            .Append("SELECT SIGNEDBYID FROM SIGNATURE ")
            .Append("WHERE  (SIGNATURE.")
            .Append(qSignatureUser.GetList(signatureParent))
            .Append("= ")
            .Append(dbcode)
            .Append(") ORDER BY SIGNATURE.SIGNVERSION DESC")
        End With

        Dim lastSignedBy As String = ""
        Try
            oleDbCmd = New System.Data.OleDb.OleDbCommand(sqlString.ToString, dataConnection.
                            DbConnection, dataConnection.DbTransaction)
            Dim lastSignedById As Object = oleDbCmd.ExecuteScalar()
            If Not lastSignedById Is Nothing AndAlso lastSignedById IsNot DBNull.Value Then
                lastSignedBy = lastSignedById
            Else
                lastSignedBy = ""
            End If
        Catch ex As System.Data.OleDb.OleDbException
            ' An OleDbException is written to the console before it is rethrown unchanged.
            Console.WriteLine(ex)
            Throw
        Finally
            oleDbCmd.Dispose()
        End Try

        ' The comparison ignores case, so "jdoe" matches a stored "JDOE". A failed
        ' query error reaches the caller. With no rows, lastSignedBy is "" and only an empty userId
        ' matches. userId must not be Nothing.
        Return userId.ToUpper.Equals(lastSignedBy.ToUpper)
    End Function

    ''' <summary>
    ''' Inserts one signature for the target and returns its CODE, or 0 when it cannot be read back.
    ''' Any failure is logged and rethrown as BxErrorMessageException, which carries only the
    ''' original message.
    ''' </summary>
    Public Function SaveSignature(signatureParent As BxConst.QSignatureTargets, objSign As RenleRo.Signature) _
        As Integer

        Dim qSignatureUser As New QSignatureUser
        Dim retValCode As Integer

        ' Rebinds the designer command to the instance DataConnection, so the insert joins its
        ' open transaction.
        cmdInsertSignature.Connection = DataConnection.DbConnection
        cmdInsertSignature.Transaction = DataConnection.DbTransaction
        retValCode = 0
        Try
            ' All three target columns are cleared first, so only the column that GetList chooses
            ' gets a value. GetList must return one of these three parameter names, or the
            ' parameter lookup throws.
            cmdInsertSignature.Parameters("POSCODE").Value = DBNull.Value
            cmdInsertSignature.Parameters("DEVCODE").Value = DBNull.Value
            cmdInsertSignature.Parameters("EVENTCODE").Value = DBNull.Value
            cmdInsertSignature.Parameters(qSignatureUser.GetList(signatureParent)).Value = _
            objSign.SignTargetCode
            cmdInsertSignature.Parameters("SIGNTIME").Value = objSign.SignTime
            cmdInsertSignature.Parameters("SIGNUTCTIME").Value = objSign.SignUtcTime
            ' DBLOGCODE is always written as NULL by this method.
            cmdInsertSignature.Parameters("DBLOGCODE").Value = DBNull.Value
            cmdInsertSignature.Parameters("SIGNVERSION").Value = objSign.SignVersion
            ' A status code of 0 means no status, so NULL is stored. SignatureList then leaves
            ' SignStatusCode at its default and shows "" for the status.
            If objSign.SignStatusCode = 0 Then
                cmdInsertSignature.Parameters("SIGNSTATUSCODE").Value = DBNull.Value
            Else
                cmdInsertSignature.Parameters("SIGNSTATUSCODE").Value = objSign.SignStatusCode
            End If
            cmdInsertSignature.Parameters("ISAPPROVED").Value = objSign.Approved
            cmdInsertSignature.Parameters("SIGNEDBYID").Value = objSign.SignedByID
            cmdInsertSignature.Parameters("SIGNEDBYNAME").Value = objSign.SignedByName
            cmdInsertSignature.Parameters("SIGNEDBYTITLE").Value = objSign.SignedByTitle
            cmdInsertSignature.Parameters("CERTIFICATENO").Value = objSign.CertificateNo

            cmdInsertSignature.ExecuteNonQuery()

            ' The new row's code is read back as the highest CODE of this target and version, on the
            ' same connection and transaction as the insert, so a signature that another session adds
            ' meanwhile to another target is not taken. If no numeric value comes back, 0 is returned.
            Dim cmFetchLastCode As New OleDb.OleDbCommand("SELECT MAX(CODE) AS CODE FROM SIGNATURE WHERE " &
                                                           qSignatureUser.GetList(signatureParent) & " = ? AND SIGNVERSION = ?",
                                                           DataConnection.DbConnection, DataConnection.DbTransaction)
            ' OleDb binds by position, so these two values must stay in the same order as the two
            ' "?" placeholders. Their names do not matter.
            cmFetchLastCode.Parameters.AddWithValue("TARGETCODE", objSign.SignTargetCode)
            cmFetchLastCode.Parameters.AddWithValue("SIGNVERSION", objSign.SignVersion)

            Dim codeObject As Object = cmFetchLastCode.ExecuteScalar
            cmFetchLastCode.Dispose()

            If codeObject IsNot Nothing AndAlso codeObject IsNot DBNull.Value AndAlso
                    IsNumeric(codeObject) Then
                ' The numeric value is converted implicitly to Integer.
                retValCode = codeObject
            End If

        Catch ex As Exception
            ' A failure to write the event log is ignored, so the database error is what reaches
            ' the caller.
            Try
                EventLog.WriteEntry("ELVILIX", "dbhSignature-Savesignature" & vbCrLf & ex.Message)
            Catch
            End Try

            Throw New ValleRo.BxErrorMessageException(ex.Message)
        End Try

        ' 0 means the insert ran but no CODE came back.
        Return retValCode
    End Function

    ''' <summary>
    ''' Counts every signature row of the target, whatever its version or approval. It returns 0
    ''' when the scalar is missing or not numeric.
    ''' </summary>
    Public Shared Function GetSignatureCount(signatureParent As BxConst.QSignatureTargets, dbCode As Integer,
                                             dataConnection As IDataConnection) As Integer
        Dim cmSignatureCount As OleDb.OleDbCommand
        Dim sqlString As New System.Text.StringBuilder
        Dim r As Integer = 0
        Dim qSignatureUser As New QSignatureUser

        With sqlString
            .Append("SELECT COUNT(*)AS SIGNCOUNT FROM SIGNATURE WHERE (")
            .Append(qSignatureUser.GetList(signatureParent))
            .Append("= ")
            .Append(dbCode)
            .Append(")")
        End With

        cmSignatureCount = New System.Data.OleDb.OleDbCommand(sqlString.ToString, dataConnection.
                                                              DbConnection, dataConnection.DbTransaction)

        ' COUNT(*) always yields one row, so 0 signatures come back as the number 0, not as
        ' Nothing.
        Dim retValObj As Object = cmSignatureCount.ExecuteScalar

        If Not retValObj Is Nothing AndAlso retValObj IsNot DBNull.Value AndAlso _
            IsNumeric(retValObj) Then
            r = retValObj
        End If

        cmSignatureCount.Dispose()
        Return r
    End Function

    ''' <summary>
    ''' Deletes every signature of the target. Any exception reaches the caller.
    ''' </summary>
    Public Shared Sub ClearSignatures(signatureParent As BxConst.QSignatureTargets, dbCode As Integer,
                                      dataConnection As IDataConnection)
        Dim cmSignatureClear As IDbCommand
        Dim sqlString As New System.Text.StringBuilder
        Dim qSignatureUser As New QSignatureUser

        ' The column name from GetList and the Integer dbCode are pasted into the DELETE.
        Dim user As String = qSignatureUser.GetList(signatureParent)

        sqlString.Append("DELETE FROM SIGNATURE WHERE ")
        sqlString.Append(user & " = " & dbCode)
        cmSignatureClear = New OleDb.OleDbCommand(sqlString.ToString, dataConnection.DbConnection,
                                                  dataConnection.DbTransaction)

        Try
            cmSignatureClear.ExecuteNonQuery()
        Catch oleH As OleDb.OleDbException
            Throw

        Finally
            cmSignatureClear.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the ISAPPROVED value of the event's highest SIGNVERSION. It returns False when the
    ''' event has no signature or the value is NULL, and also after an OleDbException, which is only
    ''' written to the console.
    ''' </summary>
    Public Function IsApproved(dbCode As Integer, dataConnection As IDataConnection) As Boolean
        cmdIsApproved.Connection = dataConnection.DbConnection
        cmdIsApproved.Transaction = dataConnection.DbTransaction
        Dim ret As Boolean = False
        Try
            cmdIsApproved.Parameters("EVENTCODE").Value = dbCode
            Dim isApptObj As Object = cmdIsApproved.ExecuteScalar
            If Not isApptObj Is Nothing AndAlso isApptObj IsNot DBNull.Value Then
                ' The tinyint is converted implicitly, so for example 1 gives True and 0 gives
                ' False.
                ret = isApptObj
            End If

        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Returns the status text of the target's highest SIGNVERSION. It returns "" when there is no
    ''' signature, when the status code has no SIGNSTATUS match, or after an OleDbException, which
    ''' is only written to the console.
    ''' </summary>
    Public Function GetLastSignature(signatureParent As BxConst.QSignatureTargets, dbCode As Integer,
                                     dataConnection As IDataConnection) As String
        Dim oleDbCmd As OleDb.OleDbCommand = Nothing
        Dim sqlString As New System.Text.StringBuilder
        Dim qSignatureUser As New QSignatureUser
        'select last signature status value 

        With sqlString
            .Append("SELECT SIGNSTATUS.VALUE FROM SIGNATURE LEFT OUTER JOIN ")
            .Append("SIGNSTATUS ON SIGNATURE.SIGNSTATUSCODE = SIGNSTATUS.CODE ")
            .Append("WHERE  (SIGNATURE.")
            .Append(qSignatureUser.GetList(signatureParent))
            .Append("= ")
            .Append(dbCode)
            .Append(") ORDER BY SIGNATURE.SIGNVERSION DESC")
        End With

        Dim lastSignedBy As String = ""
        Try
            oleDbCmd = New System.Data.OleDb.OleDbCommand(sqlString.ToString, dataConnection.
                            DbConnection, dataConnection.DbTransaction)
            Dim lastSignedById As Object = oleDbCmd.ExecuteScalar()
            If Not lastSignedById Is Nothing AndAlso lastSignedById IsNot DBNull.Value Then
                ' Despite its name, this variable holds the SIGNSTATUS.VALUE text.
                lastSignedBy = lastSignedById
            Else
                lastSignedBy = ""
            End If
        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
        Finally
            oleDbCmd.Dispose()
        End Try

        Return lastSignedBy
    End Function

    ''' <summary>
    ''' Deletes every signature row of the event, whatever its ISAPPROVED value. An OleDbException
    ''' is written to the console and rethrown.
    ''' </summary>
    Public Sub RemoveApprovals(dbCode As Integer, dataConnection As IDataConnection)
        ' Rebinds the designer command to the caller's connection and transaction, so the delete
        ' can be rolled back along with other work.
        cmdRemoveApprovals.Connection = dataConnection.DbConnection
        cmdRemoveApprovals.Transaction = dataConnection.DbTransaction
        Try
            cmdRemoveApprovals.Parameters("EVENTCODE").Value = dbCode
            cmdRemoveApprovals.ExecuteNonQuery()
        Catch ex As OleDb.OleDbException
            Console.WriteLine(ex)
            Throw
        End Try
    End Sub
End Class
