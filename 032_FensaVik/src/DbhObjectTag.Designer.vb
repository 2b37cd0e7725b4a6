<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
Partial Public Class DbhObjectTag
    Inherits FensaVik.DbhBase

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New(ByVal TagType As ValleRo.ObjectTag.Types, ByVal dbConnectionString As String)
        MyClass.New()
        Me._tagType = TagType
        Me.separateDbConnection = New System.Data.OleDb.OleDbConnection(dbConnectionString)
    End Sub

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdGetObjectTag As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdateRunnumber As System.Data.OleDb.OleDbCommand

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.cmdGetObjectTag = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdateRunnumber = New System.Data.OleDb.OleDbCommand
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False" & _
            ";Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist " & _
            "Security Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WORKSTATION1;Use Encryption for" & _
            " Data=False;Packet Size=4096"
        '
        'cmdGetObjectTag
        '
        Me.cmdGetObjectTag.CommandText = "SELECT PREFIX, RUNNUMBER, SUFFIX FROM OBJECTTAG WHERE (CODE = ?)"
        Me.cmdGetObjectTag.Connection = Me.OleDbConnection1
        Me.cmdGetObjectTag.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'cmdUpdateRunnumber
        '
        Me.cmdUpdateRunnumber.CommandText = "UPDATE OBJECTTAG SET RUNNUMBER = RUNNUMBER + 1 WHERE (CODE = ?)"
        Me.cmdUpdateRunnumber.Connection = Me.OleDbConnection1
        Me.cmdUpdateRunnumber.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))

    End Sub

End Class
