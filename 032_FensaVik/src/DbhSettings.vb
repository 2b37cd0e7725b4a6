''' <summary>
''' Reads and writes a settings text stored under a string ID in the SETTINGS table through OLE DB.
''' The designer-built commands are rebound to the connection passed to the first constructor before
''' each run, so the other constructors leave that connection unset. StoreSettingsXml calls
''' GetSettingsXml first to choose between insert and update, which makes the store an upsert. Each
''' method opens the connection only if it was not already open and closes it only in that case, so
''' a connection the caller holds open stays open.
''' </summary>
Public Class DbhSettings
    Inherits DbhBase

    Private dbConnection As System.Data.OleDb.OleDbConnection
    Sub New(ByVal dbConn As OleDb.OleDbConnection)
        Me.New()
        Me.dbConnection = dbConn
    End Sub

    Friend Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Friend Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdGetSettingsXml As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdInsertSettingsXml As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateSettingsXml As System.Data.OleDb.OleDbCommand

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.cmdGetSettingsXml = New System.Data.OleDb.OleDbCommand()
        Me.cmdInsertSettingsXml = New System.Data.OleDb.OleDbCommand()
        Me.cmdUpdateSettingsXml = New System.Data.OleDb.OleDbCommand()
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False;" & _
        "Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Secu" & _
        "rity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=ws1.example;Use Encryption for Data=F" & _
        "alse;Packet Size=4096"
        '
        'cmdGetSettingsXml
        '
        Me.cmdGetSettingsXml.CommandText = "SELECT DATA FROM SETTINGS WHERE (ID = ?)"
        Me.cmdGetSettingsXml.Connection = Me.OleDbConnection1
        Me.cmdGetSettingsXml.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 100, "ID"))
        '
        'cmdInsertSettingsXml
        '
        Me.cmdInsertSettingsXml.CommandText = "INSERT INTO SETTINGS (ID, DATA) VALUES (?, ?)"
        Me.cmdInsertSettingsXml.Connection = Me.OleDbConnection1
        Me.cmdInsertSettingsXml.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 100, "ID"))
        Me.cmdInsertSettingsXml.Parameters.Add(New System.Data.OleDb.OleDbParameter("DATA", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "DATA"))
        '
        'cmdUpdateSettingsXml
        '
        Me.cmdUpdateSettingsXml.CommandText = "UPDATE SETTINGS SET DATA = ? WHERE (ID = ?)"
        Me.cmdUpdateSettingsXml.Connection = Me.OleDbConnection1
        Me.cmdUpdateSettingsXml.Parameters.Add(New System.Data.OleDb.OleDbParameter("DATA", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "DATA"))
        Me.cmdUpdateSettingsXml.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))

    End Sub
    ''' <summary>
    ''' The lookup decides the branch, so a missing ID (lookup gives Nothing) inserts a new row and
    ''' any other result updates the existing one.
    ''' </summary>
    Public Sub StoreSettingsXml(ByVal id As String, ByVal xmlSettings As String)
        Dim cmd As System.Data.OleDb.OleDbCommand
        If GetSettingsXml(id) Is Nothing Then
            cmd = cmdInsertSettingsXml
            cmd.Parameters("ID").Value = id
        Else
            cmd = cmdUpdateSettingsXml
            cmd.Parameters("Original_ID").Value = id
        End If

        ' Records whether this call opened the connection, so the Finally closes only what it
        ' opened.
        Dim locConnOpened As Boolean
        If Me.dbConnection.State <> Data.ConnectionState.Open Then
            Me.dbConnection.Open()
            locConnOpened = True
        End If

        cmd.Connection = Me.dbConnection
        ' Both commands name their text parameter DATA, so one assignment serves either branch.
        cmd.Parameters("DATA").Value = xmlSettings
        Try
            cmd.ExecuteNonQuery()
        Finally
            If locConnOpened Then
                Me.dbConnection.Close()
            End If
        End Try
    End Sub

    Public Function GetSettingsXml(ByVal id As String) As String
        Dim locConnOpened As Boolean

        cmdGetSettingsXml.Connection = dbConnection
        cmdGetSettingsXml.Parameters("ID").Value = id
        If Me.dbConnection.State <> Data.ConnectionState.Open Then
            Me.dbConnection.Open()
            locConnOpened = True
        End If
        Dim retObj As Object
        Try
            retObj = cmdGetSettingsXml.ExecuteScalar
        Catch e As Exception
            Throw e
        Finally
            If locConnOpened Then
                Me.dbConnection.Close()
            End If
        End Try

        ' ExecuteScalar yields Nothing when no row matches, and CStr of Nothing stays Nothing,
        ' which is the value StoreSettingsXml tests for.
        Return CStr(retObj)
    End Function

End Class
