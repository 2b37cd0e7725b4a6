Partial Class DbIOPerson
    Inherits System.ComponentModel.Component

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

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
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents cmdAddPerson As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddPersonGroup As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPersonCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPersonGroupCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddPersonGroupLink As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdPersonGroupLinkExist As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdAddGroupActionLink As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetActionCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGroupActionLinkExist As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetELVILIXActionName As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdUpdatePersonCode As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdCheckPosAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdCheckDevAccessibility As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdNoPosAccessibilty As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdNoDevAccessibilty As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetPersonCodeByName As System.Data.OleDb.OleDbCommand
    Protected WithEvents cmdGetLastPersonCode As System.Data.OleDb.OleDbCommand

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DbIOPerson))
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection
        Me.cmdAddPerson = New System.Data.OleDb.OleDbCommand
        Me.cmdAddPersonGroup = New System.Data.OleDb.OleDbCommand
        Me.cmdGetPersonCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetPersonGroupCode = New System.Data.OleDb.OleDbCommand
        Me.cmdAddPersonGroupLink = New System.Data.OleDb.OleDbCommand
        Me.cmdPersonGroupLinkExist = New System.Data.OleDb.OleDbCommand
        Me.cmdAddGroupActionLink = New System.Data.OleDb.OleDbCommand
        Me.cmdGetActionCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGroupActionLinkExist = New System.Data.OleDb.OleDbCommand
        Me.cmdGetELVILIXActionName = New System.Data.OleDb.OleDbCommand
        Me.cmdUpdatePersonCode = New System.Data.OleDb.OleDbCommand
        Me.cmdGetLastPersonCode = New System.Data.OleDb.OleDbCommand
        Me.cmdCheckPosAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdCheckDevAccessibility = New System.Data.OleDb.OleDbCommand
        Me.cmdNoPosAccessibilty = New System.Data.OleDb.OleDbCommand
        Me.cmdNoDevAccessibilty = New System.Data.OleDb.OleDbCommand
        Me.cmdGetPersonCodeByName = New System.Data.OleDb.OleDbCommand
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=SQLNCLI11;Data Source=dbhost.example\CMXSQLEXPRESS12;Persist Security Info=True;User ID=sa;Initial Catalog=ELVILIX_Demo_Database"
        '
        'cmdAddPerson
        '
        Me.cmdAddPerson.CommandText = "INSERT INTO PERSON (NAME, ID, ISSUPERVISOR, PASSWORD, TITLE, EXPIRATIONDATE, NOTE, LASTPWC, REMOVED, ISNEWEST) VALUES (?, ?, ?, ?, ?, ?, ?, ?, 0, 1)"
        Me.cmdAddPerson.Connection = Me.OleDbConnection1
        Me.cmdAddPerson.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"), New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 20, "ID"), New System.Data.OleDb.OleDbParameter("ISSUPERVISOR", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISSUPERVISOR"), New System.Data.OleDb.OleDbParameter("PASSWORD", System.Data.OleDb.OleDbType.VarWChar, 28, "PASSWORD"), New System.Data.OleDb.OleDbParameter("TITLE", System.Data.OleDb.OleDbType.VarWChar, 100, "TITLE"), New System.Data.OleDb.OleDbParameter("EXPIRATIONDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "EXPIRATIONDATE"), New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"), New System.Data.OleDb.OleDbParameter("LASTPWC", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTPWC")})
        '
        'cmdAddPersonGroup
        '
        Me.cmdAddPersonGroup.CommandText = "INSERT INTO PERSONGROUP (NAME) VALUES (?)"
        Me.cmdAddPersonGroup.Connection = Me.OleDbConnection1
        Me.cmdAddPersonGroup.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME")})
        '
        'cmdGetPersonCode
        '
        Me.cmdGetPersonCode.CommandText = "SELECT CODE FROM PERSON WHERE (UPPER(ID) = ?)"
        Me.cmdGetPersonCode.Connection = Me.OleDbConnection1
        Me.cmdGetPersonCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.VarWChar, 20, "ID")})
        '
        'cmdGetPersonGroupCode
        '
        Me.cmdGetPersonGroupCode.CommandText = "SELECT CODE FROM PERSONGROUP WHERE (NAME = ?)"
        Me.cmdGetPersonGroupCode.Connection = Me.OleDbConnection1
        Me.cmdGetPersonGroupCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME")})
        '
        'cmdAddPersonGroupLink
        '
        Me.cmdAddPersonGroupLink.CommandText = "INSERT INTO PERSONLINK (PERSONCODE, PGRPCODE) VALUES (?, ?)"
        Me.cmdAddPersonGroupLink.Connection = Me.OleDbConnection1
        Me.cmdAddPersonGroupLink.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdPersonGroupLinkExist
        '
        Me.cmdPersonGroupLinkExist.CommandText = "SELECT COUNT(*) AS LINKCOUNT FROM PERSONLINK WHERE (PERSONCODE = ?) AND (PGRPCODE = ?)"
        Me.cmdPersonGroupLinkExist.Connection = Me.OleDbConnection1
        Me.cmdPersonGroupLinkExist.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdAddGroupActionLink
        '
        Me.cmdAddGroupActionLink.CommandText = "INSERT INTO ACTIONLINK (ACTIONCODE, PGRPCODE) VALUES (?, ?)"
        Me.cmdAddGroupActionLink.Connection = Me.OleDbConnection1
        Me.cmdAddGroupActionLink.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ACTIONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "ACTIONCODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdGetActionCode
        '
        Me.cmdGetActionCode.CommandText = "SELECT CODE FROM ACTION WHERE (NAME = ?)"
        Me.cmdGetActionCode.Connection = Me.OleDbConnection1
        Me.cmdGetActionCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME")})
        '
        'cmdGroupActionLinkExist
        '
        Me.cmdGroupActionLinkExist.CommandText = "SELECT COUNT(*) AS LINKCOUNT FROM ACTIONLINK WHERE (ACTIONCODE = ?) AND (PGRPCODE = ?)"
        Me.cmdGroupActionLinkExist.Connection = Me.OleDbConnection1
        Me.cmdGroupActionLinkExist.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("ACTIONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "ACTIONCODE"), New System.Data.OleDb.OleDbParameter("PGRPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PGRPCODE")})
        '
        'cmdGetELVILIXActionName
        '
        Me.cmdGetELVILIXActionName.CommandText = "SELECT NAME FROM ACTION WHERE (CODE = ?)"
        Me.cmdGetELVILIXActionName.Connection = Me.OleDbConnection1
        Me.cmdGetELVILIXActionName.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE")})
        '
        'cmdUpdatePersonCode
        '
        Me.cmdUpdatePersonCode.CommandText = "UPDATE PERSON SET PERSONCODE = ? WHERE (CODE = ?)"
        Me.cmdUpdatePersonCode.Connection = Me.OleDbConnection1
        Me.cmdUpdatePersonCode.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE"), New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing)})
        '
        'cmdGetLastPersonCode
        '
        Me.cmdGetLastPersonCode.CommandText = "SELECT MAX(CODE) AS Expr1 FROM PERSON"
        Me.cmdGetLastPersonCode.Connection = Me.OleDbConnection1
        '
        'cmdCheckPosAccessibility
        '
        Me.cmdCheckPosAccessibility.CommandText = resources.GetString("cmdCheckPosAccessibility.CommandText")
        Me.cmdCheckPosAccessibility.Connection = Me.OleDbConnection1
        Me.cmdCheckPosAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE"), New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdCheckDevAccessibility
        '
        Me.cmdCheckDevAccessibility.CommandText = resources.GetString("cmdCheckDevAccessibility.CommandText")
        Me.cmdCheckDevAccessibility.Connection = Me.OleDbConnection1
        Me.cmdCheckDevAccessibility.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"), New System.Data.OleDb.OleDbParameter("PERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PERSONCODE")})
        '
        'cmdNoPosAccessibilty
        '
        Me.cmdNoPosAccessibilty.CommandText = "SELECT POSCODE FROM POSITIONACCESSIBILITY WHERE (POSCODE = ?)"
        Me.cmdNoPosAccessibilty.Connection = Me.OleDbConnection1
        Me.cmdNoPosAccessibilty.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE")})
        '
        'cmdNoDevAccessibilty
        '
        Me.cmdNoDevAccessibilty.CommandText = "SELECT DEVCODE FROM DEVICEACCESSIBILITY WHERE (DEVCODE = ?)"
        Me.cmdNoDevAccessibilty.Connection = Me.OleDbConnection1
        Me.cmdNoDevAccessibilty.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE")})
        '
        'cmdGetPersonCodeByName
        '
        Me.cmdGetPersonCodeByName.CommandText = "SELECT  CODE  FROM PERSON  WHERE (UPPER(NAME) = ? AND ISNEWEST = 1)"
        Me.cmdGetPersonCodeByName.Connection = Me.OleDbConnection1
        Me.cmdGetPersonCodeByName.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 1024)})

    End Sub
End Class
