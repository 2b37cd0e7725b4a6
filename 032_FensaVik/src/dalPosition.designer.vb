Option Strict Off
Option Explicit On

Public Class dalPosition
    Inherits FensaVik.dalBase

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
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
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
    Public WithEvents DsPosition1 As FensaVik.dsPosition
    Public WithEvents daPosition As System.Data.OleDb.OleDbDataAdapter
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.daPosition = New System.Data.OleDb.OleDbDataAdapter()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.DsPosition1 = New FensaVik.dsPosition()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        CType(Me.DsPosition1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'daPosition
        '
        Me.daPosition.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daPosition.InsertCommand = Me.OleDbInsertCommand1
        Me.daPosition.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daPosition.SelectCommand = Me.OleDbSelectCommand1
        Me.daPosition.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "POSITION", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("POSCODE", "POSCODE"), New System.Data.Common.DataColumnMapping("POSID", "POSID"), New System.Data.Common.DataColumnMapping("ISACTIVE", "ISACTIVE"), New System.Data.Common.DataColumnMapping("STATUS", "STATUS"), New System.Data.Common.DataColumnMapping("STATUSUSER", "STATUSUSER"), New System.Data.Common.DataColumnMapping("STATUSTIME", "STATUSTIME"), New System.Data.Common.DataColumnMapping("STATUSLOCATION", "STATUSLOCATION"), New System.Data.Common.DataColumnMapping("NAME", "NAME"), New System.Data.Common.DataColumnMapping("LOCATION", "LOCATION"), New System.Data.Common.DataColumnMapping("PRIMMODELCODE", "PRIMMODELCODE"), New System.Data.Common.DataColumnMapping("SECNDMODELCODE", "SECNDMODELCODE"), New System.Data.Common.DataColumnMapping("TERTMODELCODE", "TERTMODELCODE"), New System.Data.Common.DataColumnMapping("PMEDCODE", "PMEDCODE"), New System.Data.Common.DataColumnMapping("PCONCODE", "PCONCODE"), New System.Data.Common.DataColumnMapping("WORKORDER", "WORKORDER"), New System.Data.Common.DataColumnMapping("PLANTCODE", "PLANTCODE"), New System.Data.Common.DataColumnMapping("OWNERGROUPCODE", "OWNERGROUPCODE"), New System.Data.Common.DataColumnMapping("OWNERPERSONCODE", "OWNERPERSONCODE"), New System.Data.Common.DataColumnMapping("NOTE", "NOTE"), New System.Data.Common.DataColumnMapping("UFTEXT1", "UFTEXT1"), New System.Data.Common.DataColumnMapping("UFTEXT2", "UFTEXT2"), New System.Data.Common.DataColumnMapping("UFTEXT3", "UFTEXT3"), New System.Data.Common.DataColumnMapping("UFTEXT4", "UFTEXT4"), New System.Data.Common.DataColumnMapping("UFTEXT5", "UFTEXT5"), New System.Data.Common.DataColumnMapping("UFBOOLEAN1", "UFBOOLEAN1"), New System.Data.Common.DataColumnMapping("UFBOOLEAN2", "UFBOOLEAN2"), New System.Data.Common.DataColumnMapping("UFBOOLEAN3", "UFBOOLEAN3"), New System.Data.Common.DataColumnMapping("UFBOOLEAN4", "UFBOOLEAN4"), New System.Data.Common.DataColumnMapping("UFBOOLEAN5", "UFBOOLEAN5"), New System.Data.Common.DataColumnMapping("XMLTAG", "XMLTAG"), New System.Data.Common.DataColumnMapping("STATUSUTCTIME", "STATUSUTCTIME")})})
        Me.daPosition.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False" & _
            ";Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist S" & _
            "ecurity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=workstation.example;Use Encryption for " & _
            "Data=False;Packet Size=4096"
        '
        'DsPosition1
        '
        Me.DsPosition1.DataSetName = "dsPosition"
        Me.DsPosition1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT POSCODE, POSID, ISACTIVE, STATUS, STATUSUSER, STATUSTIME, STATUSLOCATION, " & _
            "NAME, LOCATION, PRIMMODELCODE, SECNDMODELCODE, TERTMODELCODE, PMEDCODE, PCONCODE" & _
            ", WORKORDER, PLANTCODE, OWNERGROUPCODE, OWNERPERSONCODE, NOTE, UFTEXT1, UFTEXT2, " & _
            "UFTEXT3, UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOO" & _
            "LEAN5, XMLTAG, STATUSUTCTIME FROM POSITION WHERE (POSCODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO POSITION(POSID, ISACTIVE, STATUS, STATUSUSER, STATUSTIME, STATUSLOCAT" & _
            "ION, NAME, LOCATION, PRIMMODELCODE, SECNDMODELCODE, TERTMODELCODE, PMEDCODE, PCO" & _
            "NCODE, WORKORDER, PLANTCODE, OWNERGROUPCODE, OWNERPERSONCODE, NOTE, UFTEXT1, UFTEX" & _
            "T2, UFTEXT3, UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFB" & _
            "OOLEAN5, XMLTAG, STATUSUTCTIME) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?," & _
            " ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, "LOCATION"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PRIMMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PRIMMODELCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SECNDMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SECNDMODELCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TERTMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TERTMODELCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PMEDCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PMEDCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PLANTCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERGROUPCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERPERSONCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, "XMLTAG"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE POSITION SET POSID = ?, ISACTIVE = ?, STATUS = ?, STATUSUSER = ?, STATUSTI" & _
            "ME = ?, STATUSLOCATION = ?, NAME = ?, LOCATION = ?, PRIMMODELCODE = ?, SECNDMODE" & _
            "LCODE = ?, TERTMODELCODE = ?, PMEDCODE = ?, PCONCODE = ?, WORKORDER = ?, PLANTCO" & _
            "DE = ?, OWNERGROUPCODE = ?, OWNERPERSONCODE = ?, NOTE = ?, UFTEXT1 = ?, UFTEXT2 " & _
            "= ?, UFTEXT3 = ?, UFTEXT4 = ?, UFTEXT5 = ?, UFBOOLEAN1 = ?, UFBOOLEAN2 = ?, UFBOO" & _
            "LEAN3 = ?, UFBOOLEAN4 = ?, UFBOOLEAN5 = ?, XMLTAG = ?, STATUSUTCTIME = ? WHERE (P" & _
            "OSCODE = ?) AND (ISACTIVE = ? OR ? IS NULL AND ISACTIVE IS NULL) AND (LOCATION =" & _
            " ? OR ? IS NULL AND LOCATION IS NULL) AND (NAME = ? OR ? IS NULL AND NAME IS NULL" & _
            ") AND (OWNERGROUPCODE = ? OR ? IS NULL AND OWNERGROUPCODE IS NULL) AND (OWNERPERS" & _
            "ONCODE = ? OR ? IS NULL AND OWNERPERSONCODE IS NULL) AND (PCONCODE = ? OR ? IS NU" & _
            "LL AND PCONCODE IS NULL) AND (PLANTCODE = ? OR ? IS NULL AND PLANTCODE IS NULL) A" & _
            "ND (PMEDCODE = ? OR ? IS NULL AND PMEDCODE IS NULL) AND (POSID = ?) AND (PRIMMODE" & _
            "LCODE = ? OR ? IS NULL AND PRIMMODELCODE IS NULL) AND (SECNDMODELCODE = ? OR ? IS" & _
            " NULL AND SECNDMODELCODE IS NULL) AND (STATUS = ? OR ? IS NULL AND STATUS IS NULL" & _
            ") AND (STATUSLOCATION = ? OR ? IS NULL AND STATUSLOCATION IS NULL) AND (STATUSTIM" & _
            "E = ? OR ? IS NULL AND STATUSTIME IS NULL) AND (STATUSUSER = ? OR ? IS NULL AND S" & _
            "TATUSUSER IS NULL) AND (TERTMODELCODE = ? OR ? IS NULL AND TERTMODELCODE IS NULL)" & _
            " AND (UFBOOLEAN1 = ? OR ? IS NULL AND UFBOOLEAN1 IS NULL) AND (UFBOOLEAN2 = ? OR " & _
            "? IS NULL AND UFBOOLEAN2 IS NULL) AND (UFBOOLEAN3 = ? OR ? IS NULL AND UFBOOLEAN3" & _
            " IS NULL) AND (UFBOOLEAN4 = ? OR ? IS NULL AND UFBOOLEAN4 IS NULL) AND (UFBOOLEAN" & _
            "5 = ? OR ? IS NULL AND UFBOOLEAN5 IS NULL) AND (UFTEXT1 = ? OR ? IS NULL AND UFTE" & _
            "XT1 IS NULL) AND (UFTEXT2 = ? OR ? IS NULL AND UFTEXT2 IS NULL) AND (UFTEXT3 = ? " & _
            "OR ? IS NULL AND UFTEXT3 IS NULL) AND (UFTEXT4 = ? OR ? IS NULL AND UFTEXT4 IS NU" & _
            "LL) AND (UFTEXT5 = ? OR ? IS NULL AND UFTEXT5 IS NULL) AND (WORKORDER = ? OR ? IS" & _
            " NULL AND WORKORDER IS NULL) AND (XMLTAG = ? OR ? IS NULL AND XMLTAG IS NULL) AND" & _
            " (STATUSUTCTIME = ? OR ? IS NULL AND STATUSUTCTIME IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSID", System.Data.OleDb.OleDbType.VarWChar, 65, "POSID"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, "LOCATION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PRIMMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PRIMMODELCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SECNDMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SECNDMODELCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TERTMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TERTMODELCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PMEDCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PMEDCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PCONCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, "WORKORDER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "PLANTCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERGROUPCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, "OWNERPERSONCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT1"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT2"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT3"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT4"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, "UFTEXT5"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN1"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN2"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN3"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN4"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "UFBOOLEAN5"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, "XMLTAG"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LOCATION1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PLANTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PLANTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PLANTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PMEDCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PMEDCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PMEDCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PMEDCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PRIMMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PRIMMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PRIMMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PRIMMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SECNDMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SECNDMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SECNDMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SECNDMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TERTMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TERTMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TERTMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TERTMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN11", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN21", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN31", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN41", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN51", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT11", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT21", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT31", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT41", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT51", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WORKORDER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WORKORDER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WORKORDER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG1", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM POSITION WHERE (POSCODE = ?) AND (ISACTIVE = ? OR ? IS NULL AND ISACT" & _
            "IVE IS NULL) AND (LOCATION = ? OR ? IS NULL AND LOCATION IS NULL) AND (NAME = ? " & _
            "OR ? IS NULL AND NAME IS NULL) AND (OWNERGROUPCODE = ? OR ? IS NULL AND OWNERGROU" & _
            "PCODE IS NULL) AND (OWNERPERSONCODE = ? OR ? IS NULL AND OWNERPERSONCODE IS NULL" & _
            ") AND (PCONCODE = ? OR ? IS NULL AND PCONCODE IS NULL) AND (PLANTCODE = ? OR ? IS" & _
            " NULL AND PLANTCODE IS NULL) AND (PMEDCODE = ? OR ? IS NULL AND PMEDCODE IS NULL)" & _
            " AND (POSID = ?) AND (PRIMMODELCODE = ? OR ? IS NULL AND PRIMMODELCODE IS NULL) A" & _
            "ND (SECNDMODELCODE = ? OR ? IS NULL AND SECNDMODELCODE IS NULL) AND (STATUS = ? O" & _
            "R ? IS NULL AND STATUS IS NULL) AND (STATUSLOCATION = ? OR ? IS NULL AND STATUSLO" & _
            "CATION IS NULL) AND (STATUSTIME = ? OR ? IS NULL AND STATUSTIME IS NULL) AND (STAT" & _
            "USUSER = ? OR ? IS NULL AND STATUSUSER IS NULL) AND (TERTMODELCODE = ? OR ? IS NU" & _
            "LL AND TERTMODELCODE IS NULL) AND (UFBOOLEAN1 = ? OR ? IS NULL AND UFBOOLEAN1 IS " & _
            "NULL) AND (UFBOOLEAN2 = ? OR ? IS NULL AND UFBOOLEAN2 IS NULL) AND (UFBOOLEAN3 = " & _
            "? OR ? IS NULL AND UFBOOLEAN3 IS NULL) AND (UFBOOLEAN4 = ? OR ? IS NULL AND UFBOO" & _
            "LEAN4 IS NULL) AND (UFBOOLEAN5 = ? OR ? IS NULL AND UFBOOLEAN5 IS NULL) AND (UFTEX" & _
            "T1 = ? OR ? IS NULL AND UFTEXT1 IS NULL) AND (UFTEXT2 = ? OR ? IS NULL AND UFTEXT2" & _
            " IS NULL) AND (UFTEXT3 = ? OR ? IS NULL AND UFTEXT3 IS NULL) AND (UFTEXT4 = ? OR " & _
            "? IS NULL AND UFTEXT4 IS NULL) AND (UFTEXT5 = ? OR ? IS NULL AND UFTEXT5 IS NULL)" & _
            " AND (WORKORDER = ? OR ? IS NULL AND WORKORDER IS NULL) AND (XMLTAG = ? OR ? IS N" & _
            "ULL AND XMLTAG IS NULL) AND (STATUSUTCTIME = ? OR ? IS NULL AND STATUSUTCTIME IS N" & _
            "ULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LOCATION", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LOCATION1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PCONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PCONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PLANTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PLANTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PLANTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PLANTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PMEDCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PMEDCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PMEDCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PMEDCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PRIMMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PRIMMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PRIMMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PRIMMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SECNDMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SECNDMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SECNDMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SECNDMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TERTMODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TERTMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TERTMODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TERTMODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN11", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN2", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN21", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN3", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN31", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN4", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN41", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN5", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFBOOLEAN51", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFBOOLEAN5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT11", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT2", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT21", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT3", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT31", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT3", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT4", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT41", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT4", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT5", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_UFTEXT51", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "UFTEXT5", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WORKORDER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WORKORDER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WORKORDER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WORKORDER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG1", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsPosition1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        With Me.OleDbSelectCommand1
            .Connection = dataConnection.DbConnection
            .Transaction = dataConnection.DbTransaction
        End With
        With Me.OleDbInsertCommand1
            .Connection = dataConnection.DbConnection
            .Transaction = dataConnection.DbTransaction
        End With
        With Me.OleDbUpdateCommand1
            .Connection = dataConnection.DbConnection
            .Transaction = dataConnection.DbTransaction
        End With
        With Me.OleDbDeleteCommand1
            .Connection = dataConnection.DbConnection
            .Transaction = dataConnection.DbTransaction
        End With

    End Sub

End Class
