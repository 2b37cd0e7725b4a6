' Stores set descriptions and their items in the SETDESCRIPTION and SETCONTENT tables and looks up
' existing sets and item function codes. AddSetToDatabase first asks GetSetCodeFromSetData whether
' a set with the same name and position flag exists; if not, it inserts the description, takes the
' new code from GetLastSetCode and inserts one SETCONTENT row for each item that
' GetFunctionCodeForSetItem resolves. Each command is bound to the caller's connection and
' transaction before running, so all inserts share the caller's transaction.
Imports System.Data

Public Class DbIOSet
    Inherits System.ComponentModel.Component

    ' erstellt eingebaute Setbeschreibungstabellen.
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' OleDb commands use positional ? markers, so each command's parameters must be added in the
    ''' order of its markers; names serve only for lookup in the Parameters collection.
    ''' </summary>
    Protected WithEvents cmdGetSetCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddSet As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddSetContent As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetLastSetCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPosFuncCodeForSetItem As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetDevFuncCodeForSetItem As System.Data.OleDb.OleDbCommand

    ''' <summary>
    ''' Runs the designer setup through the parameterless constructor, then registers with the
    ''' container so the container can dispose this component.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the designer container is disposed here; the commands and connection are not
        ' disposed explicitly in this method.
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
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetSetCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddSet = New System.Data.OleDb.OleDbCommand()
        Me.cmdAddSetContent = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetLastSetCode = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetPosFuncCodeForSetItem = New System.Data.OleDb.OleDbCommand()
        Me.cmdGetDevFuncCodeForSetItem = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""sqlhost.example\ELVILIX"";Tag with column collation when possible=False;I" &
    "nitial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Se" &
    "curity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=workstation.example;Use Encryption for D" &
    "ata=False;Packet Size=4096"
        '
        'cmdGetSetCode
        '
        Me.cmdGetSetCode.CommandText = "SELECT CODE FROM SETDESCRIPTION WHERE (NAME = ?) AND (POSITION = ?)"
        Me.cmdGetSetCode.Connection = Me.OleDbConnection1
        Me.cmdGetSetCode.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.cmdGetSetCode.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        '
        'cmdAddSet
        '
        Me.cmdAddSet.CommandText = "INSERT INTO SETDESCRIPTION (POSITION, NAME, DESCRIPTION) VALUES (?, ?, ?)"
        Me.cmdAddSet.Connection = Me.OleDbConnection1
        Me.cmdAddSet.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSITION", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "POSITION"))
        Me.cmdAddSet.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.cmdAddSet.Parameters.Add(New System.Data.OleDb.OleDbParameter("DESCRIPTION", System.Data.OleDb.OleDbType.VarWChar, 254, "DESCRIPTION"))
        '
        'cmdAddSetContent
        '
        Me.cmdAddSetContent.CommandText = "INSERT INTO SETCONTENT (SETCODE, FUNCCODE) VALUES (?, ?)"
        Me.cmdAddSetContent.Connection = Me.OleDbConnection1
        Me.cmdAddSetContent.Parameters.Add(New System.Data.OleDb.OleDbParameter("SETCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SETCODE"))
        Me.cmdAddSetContent.Parameters.Add(New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"))
        '
        'cmdGetLastSetCode
        '
        Me.cmdGetLastSetCode.CommandText = "SELECT MAX(CODE) AS Expr1 FROM SETDESCRIPTION"
        Me.cmdGetLastSetCode.Connection = Me.OleDbConnection1
        '
        'cmdGetPosFuncCodeForSetItem
        '
        Me.cmdGetPosFuncCodeForSetItem.CommandText = "SELECT FUNC.FUNCCODE FROM POSITION INNER JOIN FUNC ON POSITION.POSCODE = FUNC.POSC" &
    "ODE WHERE (POSITION.POSID = ?) AND (FUNC.CHANNELNUMBER = ?)"
        Me.cmdGetPosFuncCodeForSetItem.Connection = Me.OleDbConnection1
        Me.cmdGetPosFuncCodeForSetItem.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"))
        Me.cmdGetPosFuncCodeForSetItem.Parameters.Add(New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"))
        '
        'cmdGetDevFuncCodeForSetItem
        '
        Me.cmdGetDevFuncCodeForSetItem.CommandText = "SELECT FUNC.FUNCCODE FROM DEVICE INNER JOIN FUNC ON DEVICE.DEVCODE = FUNC.DEVCODE W" &
    "HERE (FUNC.CHANNELNUMBER = ?) AND (DEVICE.DEVID = ?)"
        Me.cmdGetDevFuncCodeForSetItem.Connection = Me.OleDbConnection1
        Me.cmdGetDevFuncCodeForSetItem.Parameters.Add(New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"))
        Me.cmdGetDevFuncCodeForSetItem.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"))

    End Sub

    ''' <summary>
    ''' Returns True when the set was added or already present, and False when any step throws; rows
    ''' inserted before a failure remain in the caller's transaction for the caller to commit or
    ''' roll back.
    ''' </summary>
    Public Function AddSetToDatabase(ByVal setDescr As PrivoTia.SetExt, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Boolean

        Dim bRetVal As Boolean = False
        Dim setcode As Integer
        Dim setContentIterator As PrivoTia.SetContent

        Try


            'check if set is already in database
            If Me.GetSetCodeFromSetData(setDescr, connection, transaction) = 0 Then


                'it is not present, so add it to both tables
                Me.cmdAddSet.Connection = connection
                Me.cmdAddSet.Transaction = transaction
                Me.cmdAddSet.Parameters("POSITION").Value = setDescr.IsPosition
                ' An empty or missing name is stored as NULL rather than as an empty string; the
                ' description below follows the same rule.
                If ((setDescr.Name IsNot Nothing) AndAlso (setDescr.Name.Length > 0)) Then Me.cmdAddSet.Parameters("NAME").Value = setDescr.Name Else Me.cmdAddSet.Parameters("NAME").Value = DBNull.Value

                If ((setDescr.Description IsNot Nothing) AndAlso (setDescr.Description.Length > 0)) Then Me.cmdAddSet.Parameters("DESCRIPTION").Value = setDescr.Description Else Me.cmdAddSet.Parameters("DESCRIPTION").Value = DBNull.Value

                Me.cmdAddSet.ExecuteNonQuery()

                ' The new set's code is taken as the highest CODE in the table after the insert.
                setcode = Me.GetLastSetCode(connection, transaction)
                ' This exception is caught below, so the method returns False after the
                ' description row was already inserted.
                If setcode = 0 Then Throw New System.InvalidOperationException("The code of the new set could not be determined.")

                'now add the setitems
                For Each setContentIterator In setDescr.Items
                    'get posFunc for device/channel and add set item to table
                    Dim setItem As Integer = Me.GetFunctionCodeForSetItem(setDescr.IsPosition, setContentIterator, connection, transaction)
                    ' A value of 0 means no function was found for the ID and channel. Such an
                    ' item is not stored, and its ChannelNumber is cleared on the caller's object.
                    If setItem <> 0 Then
                        Me.cmdAddSetContent.Connection = connection
                        Me.cmdAddSetContent.Transaction = transaction
                        Me.cmdAddSetContent.Parameters("SETCODE").Value = setcode
                        Me.cmdAddSetContent.Parameters("FUNCCODE").Value = setItem
                        Me.cmdAddSetContent.ExecuteNonQuery()
                    Else
                        'function for channel not found, clear the channel number
                        setContentIterator.ChannelNumber = ""
                    End If
                Next

                bRetVal = True
            Else
                'set is already present
                bRetVal = True
            End If

        Catch
            'ignore exception
        End Try

        Return bRetVal

    End Function

    ''' <summary>
    ''' Looks a set up by name and position flag only; description and items are not compared. When
    ''' there is no row, ExecuteScalar returns Nothing and CInt turns it into 0, so 0 means not
    ''' found; errors are passed on to the caller.
    ''' </summary>
    Public Function GetSetCodeFromSetData(ByVal setContent As PrivoTia.SetExt, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Dim iRetVal As Integer

        Try

            AldeNex.Helpers.ClearParameters(Me.cmdGetSetCode.Parameters)

            Me.cmdGetSetCode.Connection = connection
            Me.cmdGetSetCode.Transaction = transaction
            Me.cmdGetSetCode.Parameters("POSITION").Value = setContent.IsPosition
            Me.cmdGetSetCode.Parameters("NAME").Value = setContent.Name

            iRetVal = CInt(Me.cmdGetSetCode.ExecuteScalar)

        Catch
            'pass the exception on
            Throw
        End Try

        Return iRetVal

    End Function

    ''' <summary>
    ''' Returns 0 when the code cannot be read: MAX over an empty table gives DBNull, and CInt on
    ''' DBNull throws, which the Catch turns into 0.
    ''' </summary>
    Private Function GetLastSetCode(ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Dim iRetVal As Integer

        Try

            Me.cmdGetLastSetCode.Connection = connection
            Me.cmdGetLastSetCode.Transaction = transaction
            Dim o As Object = Me.cmdGetLastSetCode.ExecuteScalar
            If o Is Nothing Then
                iRetVal = 0
            Else
                iRetVal = CInt(o)
            End If

        Catch
            'ignore exception
            iRetVal = 0
        End Try

        Return iRetVal

    End Function

    ''' <summary>
    ''' Chooses the position query or the device query by the flag and matches on item ID and
    ''' channel number; no matching row gives Nothing, which CInt turns into 0, while errors reach
    ''' the caller.
    ''' </summary>
    Public Function GetFunctionCodeForSetItem(ByVal bPosition As Boolean, ByVal setItem As PrivoTia.SetContent, ByVal connection As IDbConnection, ByVal transaction As IDbTransaction) As Integer

        Dim iRetVal As Integer

        Try

            If bPosition Then

                AldeNex.Helpers.ClearParameters(Me.cmdGetPosFuncCodeForSetItem.Parameters)

                Me.cmdGetPosFuncCodeForSetItem.Connection = connection
                Me.cmdGetPosFuncCodeForSetItem.Transaction = transaction
                Me.cmdGetPosFuncCodeForSetItem.Parameters("POSID").Value = setItem.ID
                Me.cmdGetPosFuncCodeForSetItem.Parameters("CHANNELNUMBER").Value = setItem.ChannelNumber

                iRetVal = CInt(Me.cmdGetPosFuncCodeForSetItem.ExecuteScalar)

            Else

                AldeNex.Helpers.ClearParameters(Me.cmdGetDevFuncCodeForSetItem.Parameters)

                Me.cmdGetDevFuncCodeForSetItem.Connection = connection
                Me.cmdGetDevFuncCodeForSetItem.Transaction = transaction
                Me.cmdGetDevFuncCodeForSetItem.Parameters("DEVID").Value = setItem.ID 'DevID
                Me.cmdGetDevFuncCodeForSetItem.Parameters("CHANNELNUMBER").Value = setItem.ChannelNumber

                iRetVal = CInt(Me.cmdGetDevFuncCodeForSetItem.ExecuteScalar)

            End If

        Catch
            'pass the exception on
            Throw
        End Try

        Return iRetVal

    End Function


End Class
