' DbhSet reads and changes function sets. A set is a SETDESCRIPTION row whose POSITION flag is 1
' for position-based sets and 0 for device-based sets, plus SETCONTENT rows that link its CODE to
' function codes. Every query runs on the connection and transaction held by the base
' DataConnection. The designer-built commands are rebound to that connection and transaction just
' before each execution, so callers must set DataConnection first. Turning reader rows into Pos,
' Dev and function objects is left to the injected DbhPosition, DbhDevice and DbhFunction
' handlers. CreateSetByEventInfos chains the name check, insert, code lookup, membership check and
' add, then writes one audit-trail record.
Imports System.Data.OleDb
Imports FensaVik.DataSet
Imports ValleRo
Imports ValleRo.RenleRo

''' <summary>
'''  Objekt för hantering av funktionsmängder.
''' </summary>
Public Class DbhSet
    Inherits DbhBase
    Implements ValleRo.ISetServices

#Region "Private members"

    ''' <summary>
    ''' GetPositionsBySet uses this to turn each reader row into a Pos, so the row must carry the
    ''' columns selected there.
    ''' </summary>
    Private dbhPosition As DbhPosition
    ''' <summary>
    ''' GetDevicesBySet uses this to turn each reader row into a Dev.
    ''' </summary>
    Private dbhDevice As DbhDevice
    ''' <summary>
    ''' Builds function objects for GetSubItemsForPos and GetSubItemsForDev; the Boolean passed to
    ''' it is True for the position query and False for the device query.
    ''' </summary>
    Private dbhFunction As DbhFunction
    ''' <summary>
    ''' Receives one Created record for each call to CreateSetByEventInfos.
    ''' </summary>
    Private auditTrailLog As ValleRo.AuditTrail.IAuditTrailEmbedder
    ''' <summary>
    ''' Supplies localized texts by key, and the second argument is the default text; used for set
    ''' descriptions and audit-log labels.
    ''' </summary>
    Private uiText As ValleRo.IUIText

#End Region

#Region " SqlCommands definitions...."

    ''' <summary>
    ''' This design-time connection is never used at run time, because each method that executes one
    ''' of these commands first assigns DataConnection.DbConnection and DbTransaction to it.
    ''' </summary>
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' OleDb binds ? placeholders by the order in which parameters were added, not by name, so the
    ''' Parameters.Add order in InitializeComponent must follow the placeholder order in each
    ''' CommandText.
    ''' </summary>
    Protected WithEvents cmdGetSetsList As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetSubItemsForPos As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetSubItemsForDev As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPositionsBySet As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevicesBySet As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdIsExistingSetName As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertSet As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetSetCodeByName As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdFunctionExists As System.Data.OleDb.OleDbCommand
#End Region

#Region " Windows Form Designer generated code "

#Region "Overloaded constructors"

    ''' <summary>
    ''' Main constructor: the query methods need all of these collaborators, and DataConnection
    ''' above all, because they read the connection and transaction from it on every call.
    ''' </summary>
    Public Sub New(ByVal dbhPosition As DbhPosition, ByVal dbhDevice As DbhDevice, ByVal dbhFunction As DbhFunction, ByVal dataConnection As ValleRo.IDataConnection,
                   ByVal auditTrailLog As ValleRo.AuditTrail.IAuditTrailEmbedder, ByVal uiText As ValleRo.IUIText)

        ' Runs InitializeComponent so the command objects exist before any method assigns their
        ' parameters.
        Me.New()
        MyBase.DataConnection = dataConnection
        Me.dbhPosition = dbhPosition
        Me.dbhDevice = dbhDevice
        Me.dbhFunction = dbhFunction
        Me.auditTrailLog = auditTrailLog
        Me.uiText = uiText
    End Sub

    ''' <summary>
    ''' Designer constructor; it sets neither DataConnection nor the collaborators, so query methods
    ''' can't run on an instance made only this way.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Only builds the commands; DataConnection and the collaborators stay unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal; the base class is called in
        ' both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetSetsList = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetSubItemsForPos = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetSubItemsForDev = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPositionsBySet = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevicesBySet = New System.Data.OleDb.OleDbCommand()
        Me.cmdIsExistingSetName = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertSet = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetSetCodeByName = New System.Data.OleDb.OleDbCommand()
        Me.cmdFunctionExists = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""dbhost.example\ELVILIX"";Tag with column collation when possible=False;" &
            "Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Se" &
            "curity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WS01;Use Encryption for D" &
            "ata=False;Packet Size=4096"
        '
        'cmdGetSetsList
        '
        Me.cmdGetSetsList.CommandText = "SELECT NAME, DESCRIPTION, CODE " &
        "FROM SETDESCRIPTION " &
        "WHERE (CODE > 0) AND (POSITION = ?) " &
        "ORDER BY NAME"
        Me.cmdGetSetsList.Connection = Me.OleDbConnection1
        Me.cmdGetSetsList.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        '
        'cmdGetSubItemsForPos
        '
        Me.cmdGetSubItemsForPos.CommandText = "SELECT SETCONTENT.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, JOINT.DEVFUNCCODE, (SE" &
            "LECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE WHERE (FUNC.FUNCCODE " &
            "= CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, COU" &
            "NT(CALPROCEDURE.CODE) AS CALPROCCOUNT, SIGNATURE.ISAPPROVED, FUNC.STATUS AS FUNC" &
            "STATUS FROM SETCONTENT INNER JOIN FUNC ON SETCONTENT.FUNCCODE = FUNC.FUNCCODE LE" &
            "FT OUTER JOIN SIGNATURE ON FUNC.POSCODE = SIGNATURE.POSCODE LEFT OUTER JOIN CALP" &
            "ROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN JOINT ON FUNC." &
            "FUNCCODE = JOINT.POSFUNCCODE WHERE (FUNC.POSCODE = ?) AND (SETCONTENT.SETCODE = " &
            "?) AND (SIGNATURE.SIGNVERSION = (SELECT MAX(SIGNATURE.SIGNVERSION) AS MAXSIGN FR" &
            "OM SIGNATURE WHERE FUNC.POSCODE = SIGNATURE.POSCODE) OR SIGNATURE.SIGNVERSION IS" &
            " NULL) GROUP BY SETCONTENT.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, JOINT.DEVFUNC" &
            "CODE, CALPROCEDURE.FUNCCODE, FUNC.FUNCCODE, SIGNATURE.ISAPPROVED, FUNC.STATUS"
        Me.cmdGetSubItemsForPos.Connection = Me.OleDbConnection1
        Me.cmdGetSubItemsForPos.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"))
        Me.cmdGetSubItemsForPos.Parameters.Add(New System.Data.OleDb.OleDbParameter("SETCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SETCODE"))
        '
        'cmdGetSubItemsForDev
        '
        Me.cmdGetSubItemsForDev.CommandText = "SELECT SETCONTENT.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, JOINT.POSFUNCCODE, (SE" &
            "LECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE WHERE (FUNC.FUNCCODE " &
            "= CALPROCEDURE.FUNCCODE AND CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, COU" &
            "NT(CALPROCEDURE.CODE) AS CALPROCCOUNT, SIGNATURE.ISAPPROVED, FUNC.STATUS AS FUNC" &
            "STATUS FROM SETCONTENT INNER JOIN FUNC ON SETCONTENT.FUNCCODE = FUNC.FUNCCODE LE" &
            "FT OUTER JOIN SIGNATURE ON FUNC.DEVCODE = SIGNATURE.DEVCODE LEFT OUTER JOIN CALP" &
            "ROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE LEFT OUTER JOIN JOINT ON FUNC." &
            "FUNCCODE = JOINT.DEVFUNCCODE WHERE (SETCONTENT.SETCODE = ?) AND (FUNC.DEVCODE = " &
            "?) AND (SIGNATURE.SIGNVERSION = (SELECT MAX(SIGNATURE.SIGNVERSION) AS MAXSIGN FR" &
            "OM SIGNATURE WHERE FUNC.DEVCODE = SIGNATURE.DEVCODE) OR SIGNATURE.SIGNVERSION IS" &
            " NULL) GROUP BY SETCONTENT.FUNCCODE, FUNC.NAME, FUNC.ABBREVIATION, JOINT.POSFUNC" &
            "CODE, CALPROCEDURE.FUNCCODE, FUNC.FUNCCODE, SIGNATURE.ISAPPROVED, FUNC.STATUS"
        Me.cmdGetSubItemsForDev.Connection = Me.OleDbConnection1
        Me.cmdGetSubItemsForDev.Parameters.Add(New System.Data.OleDb.OleDbParameter("SETCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SETCODE"))
        Me.cmdGetSubItemsForDev.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"))
        '
        'cmdGetPositionsBySet
        '
        Me.cmdGetPositionsBySet.CommandText = "SELECT DISTINCT POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.ISACTIV" &
            "E, (SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE RIGHT OUTER JOIN" &
            " FUNC ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (POSITION.POSCODE = FUNC.PO" &
            "SCODE AND CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, (SELECT COUNT(*) FROM " &
            "JOINT WHERE POSITION.POSCODE = JOINT.POSCODE AND JOINT.JOINTSTATUS = 1) AS NDEV " &
            "FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE INNER JOIN SETC" &
            "ONTENT ON FUNC.FUNCCODE = SETCONTENT.FUNCCODE LEFT OUTER JOIN CALPROCEDURE ON FU" &
            "NC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (SETCONTENT.SETCODE = ?) GROUP BY POSI" &
            "TION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.ISACTIVE, FUNC.FUNCCODE ORD" &
            "ER BY POSITION.POSID"
        Me.cmdGetPositionsBySet.Connection = Me.OleDbConnection1
        Me.cmdGetPositionsBySet.Parameters.Add(New System.Data.OleDb.OleDbParameter("SETCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SETCODE"))
        '
        'cmdGetDevicesBySet
        '
        Me.cmdGetDevicesBySet.CommandText = "SELECT DISTINCT DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.ISACTIVE, (SELE" &
            "CT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE RIGHT OUTER JOIN FUNC ON" &
            " FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (DEVICE.DEVCODE = FUNC.DEVCODE AND " &
            "CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, (SELECT COUNT(*) FROM JOINT WHER" &
            "E DEVICE.DEVCODE = JOINT.DEVCODE AND JOINT.JOINTSTATUS = 1) AS NPOS, (SELECT COU" &
            "NT(*) FROM JOINT WHERE DEVICE.DEVCODE = JOINT.DEVCODE AND JOINT.JOINTSTATUS = 2)" &
            " AS NSPARE FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE INNER JO" &
            "IN SETCONTENT ON FUNC.FUNCCODE = SETCONTENT.FUNCCODE LEFT OUTER JOIN CALPROCEDUR" &
            "E ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (SETCONTENT.SETCODE = ?) GROUP " &
            "BY DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.ISACTIVE, FUNC.FUNCCODE ORD" &
            "ER BY DEVICE.DEVID"
        Me.cmdGetDevicesBySet.Connection = Me.OleDbConnection1
        Me.cmdGetDevicesBySet.Parameters.Add(New System.Data.OleDb.OleDbParameter("SETCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SETCODE"))
        '
        'cmdIsExistingSetName
        '
        Me.cmdIsExistingSetName.CommandText = "SELECT CODE FROM SETDESCRIPTION WHERE (NAME = ?) AND (CODE <> ?) AND (POSITION =" &
            " ?)"
        Me.cmdIsExistingSetName.Connection = Me.OleDbConnection1
        Me.cmdIsExistingSetName.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.cmdIsExistingSetName.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        Me.cmdIsExistingSetName.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        '
        'cmdInsertSet
        '
        Me.cmdInsertSet.CommandText = "INSERT INTO SETDESCRIPTION (POSITION, NAME, DESCRIPTION) VALUES (?, ?, ?)"
        Me.cmdInsertSet.Connection = Me.OleDbConnection1
        Me.cmdInsertSet.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        Me.cmdInsertSet.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.cmdInsertSet.Parameters.Add(New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, "DESCRIPTION"))
        '
        'cmdGetSetCodeByName
        '
        Me.cmdGetSetCodeByName.CommandText = "SELECT CODE FROM SETDESCRIPTION WHERE (NAME = ?) AND (POSITION = ?)"
        Me.cmdGetSetCodeByName.Connection = Me.OleDbConnection1
        Me.cmdGetSetCodeByName.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.cmdGetSetCodeByName.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        '
        'cmdFunctionExists
        '
        Me.cmdFunctionExists.CommandText = "SELECT SETDESCRIPTION.CODE, SETCONTENT.FUNCCODE FROM SETDESCRIPTION INNER JOIN SE" &
            "TCONTENT ON SETDESCRIPTION.CODE = SETCONTENT.SETCODE WHERE (SETDESCRIPTION.NAME " &
            "= ?) AND (SETDESCRIPTION.POSITION = ?) AND (SETCONTENT.FUNCCODE = ?)"
        Me.cmdFunctionExists.Connection = Me.OleDbConnection1
        Me.cmdFunctionExists.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"), New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"), New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE")})

    End Sub

#End Region


#Region "ISetServices Implementation"


    ''' <summary>
    ''' Returnerar alla befintliga funktionsmängder i systemet.
    ''' </summary>
    ''' <param name="SetType">Anger typen av funktionsmängder som skall returneras, dvs. 
    ''' huruvida det är postbaserade eller enhetsbaserade funktionsmängder som efterfrågas.
    ''' </param>
    ''' <returns>En array av SetObjs.</returns>
    ''' <remarks></remarks>
    Public Function GetSetsList(ByVal SetType As ValleRo.RenleRo.SetTypes) As RenleRo.SetObj() Implements ValleRo.ISetServices.GetSetsList

        ' Each row becomes a SetObj whose type is the requested SetType, because the query filters
        ' on that type instead of returning it.
        Dim tempSetObj As ValleRo.RenleRo.SetObj

        ' prepare command before execution
        cmdGetSetsList.Connection = MyBase.DataConnection.DbConnection
        cmdGetSetsList.Transaction = MyBase.DataConnection.DbTransaction

        ' POS_SET maps to POSITION = 1 and any other set type maps to 0; the query also drops rows
        ' with CODE <= 0 and sorts by NAME.
        If SetType = RenleRo.SetTypes.POS_SET Then
            cmdGetSetsList.Parameters("POSITION").Value = 1
        Else
            cmdGetSetsList.Parameters("POSITION").Value = 0
        End If

        ' An empty result gives an empty array, not Nothing.
        Dim OleDbReader As IDataReader = cmdGetSetsList.ExecuteReader(CommandBehavior.SingleResult)
        Dim resListAL As New ArrayList

        While OleDbReader.Read
            ' Hämta postdata från databasen och skapa motsvarande objekt
            tempSetObj = New ValleRo.RenleRo.SetObj(OleDbReader("NAME").ToString, CInt(OleDbReader("CODE")), SetType)
            ' A NULL DESCRIPTION becomes an empty Tip, because DBNull.ToString returns an empty
            ' string.
            tempSetObj.Tip = OleDbReader("DESCRIPTION").ToString

            resListAL.Add(tempSetObj)
        End While
        OleDbReader.Close()

        ' ToArray with a type produces a typed SetObj array from the untyped list.
        Return CType(resListAL.ToArray(GetType(RenleRo.SetObj)), RenleRo.SetObj())

    End Function


    ''' <summary>
    ''' Returnerar alla de positioner som innehåller funktioner som ingår i en viss
    ''' funktionsmängd.
    ''' </summary>
    ''' <param name="setObj">Anger den funktionsmängd som efterfrågas.
    ''' </param>
    ''' <returns>En array av Position objekt.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetPositionsBySet(ByVal User As RenleRo.User, ByVal setObj As RenleRo.SetObj) As Pos() Implements ISetServices.GetPositionsBySet

        Dim resPosAL As New ArrayList
        Dim reader As IDataReader = Nothing
        Dim cmd As IDbCommand = Nothing
        ' The SQL is built as text: the set code and user code are inserted as numbers, and the
        ' access filter changes with the user's role.
        Dim SBldr As New System.Text.StringBuilder

        With SBldr
            .Append("SELECT DISTINCT POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, ")
            .Append("(SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE RIGHT OUTER JOIN ")
            .Append("FUNC ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (POSITION.POSCODE = FUNC.POSCODE ")
            .Append("AND CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, ")
            ' NDEV counts JOINT rows with JOINTSTATUS = 1 for the position. EARLIESTDUEDATE is the
            ' smallest DUEDATE among active calibration procedures on any of the position's
            ' functions.
            .Append("(SELECT COUNT(*) FROM JOINT WHERE POSITION.POSCODE = JOINT.POSCODE AND JOINT.JOINTSTATUS = 1) AS NDEV ")
            .Append("FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSCODE INNER JOIN SETCONTENT ON ")
            .Append("FUNC.FUNCCODE = SETCONTENT.FUNCCODE LEFT OUTER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")

            ' A non-supervisor sees a position if it is listed in POSITIONACCESSIBILITY for a
            ' group the user is in through PERSONLINK, or if it has no accessibility row at all,
            ' which the left join shows as NULL. SETCODE is repeated in both OR branches because
            ' AND binds tighter than OR. Example with set 7 and user 12: an open position is
            ' shown, a position granted to a group of user 12 is shown, and a position granted
            ' only to other groups is hidden.
            If Not User.Supervisor Then
                .Append("LEFT OUTER JOIN POSITIONACCESSIBILITY ON POSITION.POSCODE = POSITIONACCESSIBILITY.POSCODE ")
                .Append("WHERE (SETCONTENT.SETCODE =")
                .Append(setObj.SetCode)
                .Append(") AND (POSITION.POSCODE IN (SELECT POSCODE FROM POSITIONACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(User.DbCode)
                .Append("))) OR (SETCONTENT.SETCODE = ")
                .Append(setObj.SetCode)
                .Append(") AND (POSITIONACCESSIBILITY.POSCODE IS NULL) ")
            Else
                ' A supervisor gets every position that has a function in the set.
                .Append("WHERE (SETCONTENT.SETCODE = ")
                .Append(setObj.SetCode)
                .Append(") ")
            End If

            ' FUNC.FUNCCODE is grouped but not selected, so DISTINCT folds a position with several
            ' functions in the set into one row.
            .Append("GROUP BY POSITION.POSCODE, POSITION.POSID, POSITION.NAME, POSITION.STATUS, POSITION.ISACTIVE, FUNC.FUNCCODE ")
            .Append("ORDER BY POSITION.POSID")
        End With


        Try
            ' The command is created on the current connection and transaction so it can see
            ' uncommitted changes made by the caller.
            cmd = New System.Data.OleDb.OleDbCommand(SBldr.ToString, MyBase.DataConnection.DbConnection, MyBase.DataConnection.DbTransaction)

            reader = cmd.ExecuteReader(CommandBehavior.SingleResult)

            While reader.Read()
                ' Skapa pos object 
                resPosAL.Add(dbhPosition.CreatePosByReader(reader))
            End While
        Finally
            ' The reader and the command are released even when CreatePosByReader throws.
            If Not reader Is Nothing Then
                reader.Close()
                reader.Dispose()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Return CType(resPosAL.ToArray(GetType(RenleRo.Pos)), RenleRo.Pos())

    End Function

    ''' <summary>
    ''' Returnerar alla funktionsobjekt som är kopplade till både en viss funktionsmängd
    ''' och en viss position. Med andra ord, alla de funktioner i en viss postbaserad
    ''' funktionsmängd som är kopplade till en viss position i systemet.
    ''' </summary>
    ''' <param name="setObj">Anger funktionsmängden som efterfrågas.</param>
    ''' <param name="posObj">Anger positionen som efterfrågas.</param>
    ''' <returns>En array av FuncObjs.</returns>
    ''' <remarks></remarks>
    Public Function GetSubItemsForPos(ByVal setObj As RenleRo.SetObj, ByVal posObj As RenleRo.Pos) As RenleRo.Base() Implements ValleRo.ISetServices.GetSubItemsForPos

        Dim resAL As New ArrayList
        Dim reader As IDataReader = Nothing

        cmdGetSubItemsForPos.Connection = MyBase.DataConnection.DbConnection
        cmdGetSubItemsForPos.Transaction = MyBase.DataConnection.DbTransaction

        ' The values are assigned by name, and the add order (POSCODE, then SETCODE) matches the
        ' SQL, where FUNC.POSCODE = ? comes before SETCONTENT.SETCODE = ?.
        cmdGetSubItemsForPos.Parameters("POSCODE").Value = posObj.PosCode
        cmdGetSubItemsForPos.Parameters("SETCODE").Value = setObj.SetCode

        Try
            ' Keeps only the newest signature version of the position, or rows with no signature;
            ' CALPROCCOUNT counts the calibration procedures of each function.
            reader = cmdGetSubItemsForPos.ExecuteReader(CommandBehavior.SingleResult)

            While reader.Read()
                ' True marks position-based functions, and the position's ToString text is passed
                ' with each row.
                resAL.Add(dbhFunction.CreateFuncByReader(True, posObj.ToString, reader))
            End While
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
        End Try

        Return CType(resAL.ToArray(GetType(Base)), Base())
    End Function

    ''' <summary>
    ''' Return a list of devices that includes functions that are part of a selected function set.
    ''' </summary>
    ''' <param name="User">Anger den användare som frågar efter informationen.</param>
    ''' <param name="setObj">Anger funktionsmängden som efterfrågas.</param>
    ''' <returns>En array av Dev-objekt.</returns>
    ''' <remarks></remarks>
    Public Function GetDevicesBySet(ByVal User As RenleRo.User, ByVal setObj As RenleRo.SetObj) As Dev() Implements ISetServices.GetDevicesBySet

        Dim resDevAL As New ArrayList
        Dim reader As IDataReader = Nothing
        ' Built like GetPositionsBySet, but counts NPOS (JOINTSTATUS = 1) and NSPARE (JOINTSTATUS
        ' = 2) for each device.
        Dim sbldr As New System.Text.StringBuilder

        With sbldr
            .Append("SELECT DISTINCT DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, DEVICE.ISACTIVE, ")
            .Append("(SELECT MIN(CALPROCEDURE.DUEDATE) AS Expr1 FROM CALPROCEDURE RIGHT OUTER JOIN FUNC ")
            .Append("ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE WHERE (DEVICE.DEVCODE = FUNC.DEVCODE AND ")
            .Append("CALPROCEDURE.ISACTIVE = 1)) AS EARLIESTDUEDATE, (SELECT COUNT(*) FROM JOINT ")
            .Append("WHERE DEVICE.DEVCODE = JOINT.DEVCODE AND JOINT.JOINTSTATUS = 1) AS NPOS, ")
            .Append("(SELECT COUNT(*) FROM JOINT WHERE DEVICE.DEVCODE = JOINT.DEVCODE AND JOINT.JOINTSTATUS = 2) ")
            .Append("AS NSPARE FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE INNER JOIN SETCONTENT ON ")
            .Append("FUNC.FUNCCODE = SETCONTENT.FUNCCODE LEFT OUTER JOIN CALPROCEDURE ON FUNC.FUNCCODE = CALPROCEDURE.FUNCCODE ")

            ' Same access rule as for positions, using DEVICEACCESSIBILITY: devices granted to one
            ' of the user's groups, or devices with no accessibility row.
            If Not User.Supervisor Then
                .Append("LEFT OUTER JOIN DEVICEACCESSIBILITY ON DEVICE.DEVCODE = DEVICEACCESSIBILITY.DEVCODE ")
                .Append("WHERE (SETCONTENT.SETCODE = ")
                .Append(setObj.SetCode)
                .Append(") AND (DEVICE.DEVCODE IN (SELECT DEVCODE FROM DEVICEACCESSIBILITY ")
                .Append("WHERE PGRPCODE IN (SELECT PGRPCODE FROM PERSONLINK WHERE PERSONCODE = ")
                .Append(User.DbCode)
                .Append("))) OR (SETCONTENT.SETCODE = ")
                .Append(setObj.SetCode)
                .Append(") AND (DEVICEACCESSIBILITY.DEVCODE IS NULL) ")
            Else
                ' This branch ends with ")" and no space, which is why the GROUP BY text below
                ' starts with a space.
                .Append("WHERE (SETCONTENT.SETCODE =")
                .Append(setObj.SetCode)
                .Append(")")
            End If

            ' DISTINCT folds the per-function groups into one row per device, sorted by DEVID.
            .Append(" GROUP BY DEVICE.DEVCODE, DEVICE.DEVID, DEVICE.SERNO, DEVICE.STATUS, DEVICE.ISACTIVE, FUNC.FUNCCODE ORDER BY DEVICE.DEVID")
        End With

        Try
            reader = CType(New OleDbCommand(sbldr.ToString, MyBase.DataConnection.DbConnection, MyBase.DataConnection.DbTransaction), IDbCommand).ExecuteReader(CommandBehavior.SingleResult)

            While reader.Read
                resDevAL.Add(dbhDevice.CreateDevByReader(reader))
            End While
        Finally
            ' Only the reader is closed here, and it is closed even if CreateDevByReader throws.
            If Not reader Is Nothing Then reader.Close()
        End Try

        Return CType(resDevAL.ToArray(GetType(RenleRo.Dev)), RenleRo.Dev())
    End Function

    ''' <summary>
    ''' Returnerar alla funktionsobjekt som är kopplade till både en viss funktionsmängd
    ''' och en viss Dev. Med andra ord, alla de funktioner i en viss devbaserad
    ''' funktionsmängd som är kopplade till en viss enhet i systemet.
    ''' </summary>
    ''' <param name="setObj">Anger funktionsmängden som efterfrågas.</param>
    ''' <param name="devObj">Anger enheten som efterfrågas.</param>
    ''' <returns>En array av FuncObjs.</returns>
    ''' <remarks></remarks>
    Public Function GetSubItemsForDev(ByVal setObj As RenleRo.SetObj, ByVal devObj As RenleRo.Dev) As RenleRo.Base() Implements ValleRo.ISetServices.GetSubItemsForDev

        Dim resAL As New ArrayList
        Dim reader As IDataReader = Nothing

        cmdGetSubItemsForDev.Connection = MyBase.DataConnection.DbConnection
        cmdGetSubItemsForDev.Transaction = MyBase.DataConnection.DbTransaction

        ' Here the add order is SETCODE then DEVCODE, matching the placeholder order in the SQL.
        cmdGetSubItemsForDev.Parameters("DEVCODE").Value = devObj.DevCode
        cmdGetSubItemsForDev.Parameters("SETCODE").Value = setObj.SetCode

        Try
            reader = cmdGetSubItemsForDev.ExecuteReader(CommandBehavior.SingleResult)

            While reader.Read()
                ' False marks device-based functions, and the device's ToString text is passed
                ' with each row.
                resAL.Add(dbhFunction.CreateFuncByReader(False, devObj.ToString, reader))
            End While
        Finally
            If Not reader Is Nothing Then
                reader.Close()
            End If
        End Try

        Return CType(resAL.ToArray(GetType(Base)), Base())

    End Function

    ''' <summary>
    ''' Utökar en viss funktionsmängd med en viss funktion.
    ''' </summary>
    ''' <param name="setObj">Anger funktionsmängden som skall utökas.</param>
    ''' <param name="funcObj">Anger den funktion som skall installeras.</param>
    ''' <remarks></remarks>
    Public Sub AddFunctionToSet(ByVal setObj As RenleRo.SetObj, ByVal funcObj As RenleRo.FuncBase) Implements ValleRo.ISetServices.AddFunctionToSet
        ' Unwraps the objects to their codes and calls the integer overload.
        AddFunctionToSet(setObj.SetCode, funcObj.FuncCode)
    End Sub

    ''' <summary>
    ''' Utökar en viss funktionsmängd med en viss funktion.
    ''' </summary>
    ''' <param name="setCode">Anger funktionsmängden som skall utökas.</param>
    ''' <param name="funcCode">Anger den funktion som skall installeras.</param>
    ''' <remarks></remarks>
    Public Sub AddFunctionToSet(ByVal setCode As Integer, ByVal funcCode As Integer) Implements ValleRo.ISetServices.AddFunctionToSet
        ' Inserts one SETCONTENT row; both codes are integers, so their ToString text goes
        ' straight into the statement.
        Dim cmd As IDbCommand
        Dim sBuilder As New System.Text.StringBuilder

        sBuilder.Append("INSERT INTO SETCONTENT(SETCODE, FUNCCODE)")
        sBuilder.Append("VALUES(")
        sBuilder.Append(setCode.ToString)
        sBuilder.Append(",")
        sBuilder.Append(funcCode.ToString)
        sBuilder.Append(")")

        cmd = New OleDbCommand(sBuilder.ToString, DataConnection.DbConnection, DataConnection.DbTransaction)
        Try
            ' If no row was affected, an InvalidOperationException is thrown; only OleDbException
            ' is caught below, so that exception passes through unwrapped.
            If cmd.ExecuteNonQuery < 1 Then
                Throw (New InvalidOperationException)
            End If
        Catch ex As OleDb.OleDbException
            ' Provider errors are rethrown as BxInvalidOperationExeption, with the original
            ' exception passed in.
            Throw New ValleRo.BxInvalidOperationExeption(ex)
        Finally
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returnerar huruvida ett visst set redan finns registrerat för en viss
    ''' position.
    ''' </summary>
    ''' <param name="sName">Anger den sträng som skall testas.</param>
    ''' <returns>True om en funktionsmängd med det aktuella namnet redan finns.</returns>
    ''' <remarks></remarks>
    Public Function IsExistingSetName(ByVal sName As String, ByVal setType As RenleRo.SetTypes, _
                                    ByVal nCode As Integer) As Boolean Implements ValleRo.ISetServices.IsExistingSetName

        ' True only if another set of the same type, with a CODE other than nCode, already has
        ' this name, so a set being renamed doesn't clash with itself. Example: if set 5 is named
        ' "A", checking "A" with nCode 5 gives False, and checking it with nCode 0 gives True.
        Dim bRes As Boolean = False
        Dim nCount As Object

        ' Prepare command before execution
        cmdIsExistingSetName.Connection = MyBase.DataConnection.DbConnection
        cmdIsExistingSetName.Transaction = MyBase.DataConnection.DbTransaction

        cmdIsExistingSetName.Parameters("NAME").Value = sName

        If setType = RenleRo.SetTypes.POS_SET Then
            cmdIsExistingSetName.Parameters("POSITION").Value = 1
        Else
            cmdIsExistingSetName.Parameters("POSITION").Value = 0
        End If

        cmdIsExistingSetName.Parameters("CODE").Value = nCode

        ' ExecuteScalar returns the first CODE found, or Nothing when no row matches; both Nothing
        ' and DBNull mean the name is free.
        nCount = cmdIsExistingSetName.ExecuteScalar

        If Not nCount Is Nothing Then
            If Not nCount Is DBNull.Value Then
                bRes = True
            End If
        End If

        Return bRes
    End Function

    ''' <summary>
    ''' True when a set with this name and type already holds the function code. Sets are matched by
    ''' name, not by code, through the SETDESCRIPTION–SETCONTENT join.
    ''' </summary>
    Public Function FunctionExists(ByVal sName As String, ByVal setType As RenleRo.SetTypes, ByVal nFuncCode As Integer) As Boolean
        Dim bRes As Boolean
        Dim odbcReader As IDataReader = Nothing

        bRes = False

        cmdFunctionExists.Connection = MyBase.DataConnection.DbConnection
        cmdFunctionExists.Transaction = MyBase.DataConnection.DbTransaction

        cmdFunctionExists.Parameters("NAME").Value = sName

        If setType = RenleRo.SetTypes.POS_SET Then
            cmdFunctionExists.Parameters("POSITION").Value = 1
        Else
            cmdFunctionExists.Parameters("POSITION").Value = 0
        End If

        cmdFunctionExists.Parameters("FUNCCODE").Value = nFuncCode

        Try
            odbcReader = cmdFunctionExists.ExecuteReader(CommandBehavior.SingleResult)

            ' One row is enough to answer, so only a single Read is made.
            If odbcReader.Read Then
                bRes = True
            End If
        Finally
            If Not odbcReader Is Nothing Then
                odbcReader.Close()
            End If
        End Try

        Return bRes
    End Function

    ''' <summary>
    ''' Returnerar huruvida ett visst set redan finns registrerat för en viss
    ''' position.
    ''' </summary>
    ''' <param name="sName">Anger den sträng som skall testas.</param>
    ''' <returns>True om en funktionsmängd med det aktuella namnet redan finns.</returns>
    ''' <remarks></remarks>
    Public Function SetNameExists(ByVal sName As String, ByVal setType As ValleRo.SetTypes) As Boolean Implements ValleRo.ISetServices.SetNameExists

        ' Unlike IsExistingSetName, no set code is excluded, so any set of this type with the name
        ' counts.
        Dim bRes As Boolean = False
        Dim nCount As Object
        ' prepare command before execution
        cmdGetSetCodeByName.Connection = MyBase.DataConnection.DbConnection
        cmdGetSetCodeByName.Transaction = MyBase.DataConnection.DbTransaction

        cmdGetSetCodeByName.Parameters("NAME").Value = sName

        ' This method takes ValleRo.SetTypes, where PositionSet maps to 1, not the
        ' RenleRo.SetTypes used by the methods above.
        If setType = ValleRo.SetTypes.PositionSet Then
            cmdGetSetCodeByName.Parameters("POSITION").Value = 1
        Else
            cmdGetSetCodeByName.Parameters("POSITION").Value = 0
        End If

        nCount = cmdGetSetCodeByName.ExecuteScalar

        If Not nCount Is Nothing Then
            If Not nCount Is DBNull.Value Then
                bRes = True
            End If
        End If

        Return bRes
    End Function

    ''' <summary>
    ''' Raderar en viss funktionsmängd.
    ''' </summary>
    ''' <param name="setObj">Anger den funktionsmängd som skall raderas.</param>
    ''' <remarks></remarks>
    Public Sub DeleteSet(ByVal setObj As RenleRo.SetObj) Implements ValleRo.ISetServices.DeleteSet

        ' The membership rows are deleted before the description row, so no SETCONTENT row is left
        ' pointing at a removed code. Both deletes use the caller's transaction, so a rollback
        ' undoes both.
        Dim cmd As IDbCommand = Nothing
        Try
            Dim SBldr As New System.Text.StringBuilder

            SBldr.Append("DELETE FROM SETCONTENT WHERE SETCODE = " & setObj.SetCode)
            cmd = New OleDbCommand(SBldr.ToString, MyBase.DataConnection.DbConnection, MyBase.DataConnection.DbTransaction)
            cmd.ExecuteNonQuery()
            ' The first command is disposed before the variable is reused; the Finally block
            ' handles whichever command is still held, including the first one if its delete
            ' throws.
            cmd.Dispose()

            ' Setting Length to 0 clears the builder so it can be reused for the second statement.
            SBldr.Length = 0
            SBldr.Append("DELETE FROM SETDESCRIPTION WHERE CODE = " & setObj.SetCode)
            cmd = New OleDbCommand(SBldr.ToString, MyBase.DataConnection.DbConnection, MyBase.DataConnection.DbTransaction)
            cmd.ExecuteNonQuery()

        Catch eExp As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(eExp)
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Tar bort en viss funktion eller post ur en viss funktionsmängd.
    ''' </summary>
    ''' <param name="setObj">Anger den funktionsmängd som funktionen skall tas bort ifrån.</param>
    ''' <param name="Obj">Anger den funktion eller post som skall tas bort.</param>
    ''' <remarks></remarks>
    Public Sub RemoveItemFromSet(ByVal setObj As RenleRo.SetObj, ByVal Obj As RenleRo.Base) Implements ValleRo.ISetServices.RemoveItemFromSet

        ' Deletes SETCONTENT rows of the set, narrowed by the type of Obj.
        Dim cmd As IDbCommand = Nothing
        Try
            Dim SBldr As New System.Text.StringBuilder

            SBldr.Append("DELETE FROM SETCONTENT WHERE SETCODE = ")
            SBldr.Append(setObj.SetCode)

            ' A function removes only its own row. A position or device removes every function of
            ' the set that belongs to it. Any other type adds no condition, so all rows of the set
            ' are deleted.
            If TypeOf Obj Is RenleRo.FuncBase Then
                SBldr.Append(" AND FUNCCODE = ")
                SBldr.Append(DirectCast(Obj, ValleRo.RenleRo.FuncBase).FuncCode)
            ElseIf TypeOf Obj Is RenleRo.Pos Then
                SBldr.Append(" AND FUNCCODE IN (SELECT FUNCCODE FROM FUNC WHERE POSCODE = ")
                SBldr.Append(DirectCast(Obj, ValleRo.RenleRo.Pos).PosCode)
                SBldr.Append(")")
            ElseIf TypeOf Obj Is RenleRo.Dev Then
                SBldr.Append(" AND FUNCCODE IN (SELECT FUNCCODE FROM FUNC WHERE DEVCODE = ")
                SBldr.Append(DirectCast(Obj, ValleRo.RenleRo.Dev).DevCode)
                SBldr.Append(")")
            End If

            cmd = New OleDbCommand(SBldr.ToString, MyBase.DataConnection.DbConnection, MyBase.DataConnection.DbTransaction)
            cmd.ExecuteNonQuery()
            cmd.Dispose()

        Catch eExp As OleDb.OleDbException
            Throw New ValleRo.BxInvalidOperationExeption(eExp)
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the named set if it is missing, adds the position or device function of each event's
    ''' joint to it, and logs the creation.
    ''' </summary>
    Public Overridable Sub CreateSetByEventInfos(ByVal eventInfoList As ValtaRa.EventInfo(), ByVal sName As String,
                                    ByVal setType As ValleRo.SetTypes) Implements ValleRo.ISetServices.CreateSetByEventInfos
        Dim nSetCode As Integer
        Dim eventInfo As ValtaRa.EventInfo
        Dim sDescription, newSetObjKey As String
        Dim newSetObj As ValleRo.RenleRo.SetObj

        ' The insert runs only when no set of this type has the name, so calling again with the
        ' same name reuses the existing set.
        If Not (SetNameExists(sName, setType)) Then
            cmdInsertSet.Connection = MyBase.DataConnection.DbConnection
            cmdInsertSet.Transaction = MyBase.DataConnection.DbTransaction

            cmdInsertSet.Parameters("POSITION").Value = (setType = ValleRo.SetTypes.PositionSet)
            cmdInsertSet.Parameters("NAME").Value = sName
            cmdInsertSet.Parameters("DESCRIPTION").Value = uiText.GetUniversalText("AUTOCREATEDSET", "Automatically created set.")

            cmdInsertSet.ExecuteNonQuery()
        End If

        cmdGetSetCodeByName.Connection = MyBase.DataConnection.DbConnection
        cmdGetSetCodeByName.Transaction = MyBase.DataConnection.DbTransaction

        cmdGetSetCodeByName.Parameters("POSITION").Value = (setType = ValleRo.SetTypes.PositionSet)
        cmdGetSetCodeByName.Parameters("NAME").Value = sName

        ' The new code is read back by name, because the insert does not return it; this relies on
        ' the name being unique within the set type.
        nSetCode = CInt(cmdGetSetCodeByName.ExecuteScalar)

        ' Nothing entries are skipped. A position set takes PosFuncCode and any other set takes
        ' DevFuncCode, and functions already in the set are not added again, so repeated calls add
        ' no duplicates.
        For Each eventInfo In eventInfoList
            If setType = ValleRo.SetTypes.PositionSet Then
                If Not eventInfo Is Nothing Then
                    If Not FunctionExists(sName, ValleRo.RenleRo.SetTypes.POS_SET, eventInfo.JointInfo.PosFuncCode) Then
                        AddFunctionToSet(nSetCode, eventInfo.JointInfo.PosFuncCode)
                    End If
                End If
            Else
                If Not eventInfo Is Nothing Then
                    If Not FunctionExists(sName, ValleRo.RenleRo.SetTypes.DEV_SET, eventInfo.JointInfo.DevFuncCode) Then
                        AddFunctionToSet(nSetCode, eventInfo.JointInfo.DevFuncCode)
                    End If
                End If
            End If
        Next

        ' The audit label is the localized "Position" or "Device" followed by the localized
        ' "Sets".
        If setType = ValleRo.SetTypes.PositionSet Then
            sDescription = uiText.GetUniversalText("POSITION", "Position")
        Else
            sDescription = uiText.GetUniversalText("DEVICE", "Device")
        End If

        newSetObj = New ValleRo.RenleRo.SetObj(sName, nSetCode, ValleRo.RenleRo.SetTypes.POS_SET)
        ' The log key is the set's NAME, looked up by its code through ObjectKeyFieldValue.
        newSetObjKey = ObjectKeyFieldValue(newSetObj, MyBase.DataConnection)

        auditTrailLog.AddNewRecordToLog(sDescription & " " & uiText.GetUniversalText("SETDESCRIPTION", "Sets"), newSetObjKey, "",
                                        ValleRo.AuditTrail.ActionNotes.Created, "", "", "", "", "")
    End Sub

    ''' <summary>
    ''' Passes the set code, the column NAME, the table SETDESCRIPTION and the key column CODE to
    ''' DbhGeneral.GetValueWhereX, on the given connection.
    ''' </summary>
    Public Overloads Function ObjectKeyFieldValue(ByVal setObj As SetObj, ByVal dataConnection As IDataConnection) As String Implements ISetServices.ObjectKeyFieldValue

        Return DbhGeneral.GetValueWhereX(setObj.SetCode, "NAME", "SETDESCRIPTION", "CODE", dataConnection)

    End Function

#End Region

End Class
