Imports System.Data.OleDb

''' <summary>
''' Update and delete match on DEVCODE plus the original value of every other column, so they affect
''' no row if the stored row changed after it was loaded.
''' </summary>
Public Class dalDevice
	Inherits FensaVik.dalBase
    ''' <summary>
    ''' Stays Nothing unless something assigns it, which is why Dispose checks it before disposing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
	Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
	''' <summary>
	''' With AddWithKey, Fill also brings in the primary key information, and the "Table" mapping
	''' sends the rows into the DEVICE table of DsDevice1.
	''' </summary>
	Public WithEvents daDevice As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsDevice1 As FensaVik.dsDevice
	''' <summary>
	''' The select takes a single positional DEVCODE parameter, so its Value must be set before each
	''' Fill.
	''' </summary>
	Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OleDb binds ? markers by position, so the order of parameters must match the SQL exactly. A
    ''' nullable column gets two Original_ parameters so that "col = ? OR ? IS NULL AND col IS NULL"
    ''' works. For example, an original null STATUS still matches a null stored value. NOTE is never
    ''' compared.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' The delete command uses the same positional pairing as the update, with Original_ values
    ''' only.
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		' MyClass.New runs InitializeComponent before this component is added to the container.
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
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' The components are released only on explicit disposal, but the base Dispose always runs.
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	'NOTE: The following procedure is required by the Component Designer
	'It can be modified using the Component Designer.  Do not modify it
	'using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.daDevice = New System.Data.OleDb.OleDbDataAdapter()
        Me.DsDevice1 = New FensaVik.dsDevice()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        CType(Me.DsDevice1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=Fal" &
    "se;Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persis" &
    "t Security Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WORKSTATION1;Use Encryption " &
    "for Data=False;Packet Size=4096"
        '
        'daDevice
        '
        Me.daDevice.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daDevice.InsertCommand = Me.OleDbInsertCommand1
        Me.daDevice.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daDevice.SelectCommand = Me.OleDbSelectCommand1
        Me.daDevice.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "DEVICE", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("DEVCODE", "DEVCODE"), New System.Data.Common.DataColumnMapping("DEVID", "DEVID"), New System.Data.Common.DataColumnMapping("ISACTIVE", "ISACTIVE"), New System.Data.Common.DataColumnMapping("STATUS", "STATUS"), New System.Data.Common.DataColumnMapping("STATUSUSER", "STATUSUSER"), New System.Data.Common.DataColumnMapping("STATUSTIME", "STATUSTIME"), New System.Data.Common.DataColumnMapping("STATUSLOCATION", "STATUSLOCATION"), New System.Data.Common.DataColumnMapping("AUTOCREATED", "AUTOCREATED"), New System.Data.Common.DataColumnMapping("SERNO", "SERNO"), New System.Data.Common.DataColumnMapping("PURCHDATE", "PURCHDATE"), New System.Data.Common.DataColumnMapping("MODELCODE", "MODELCODE"), New System.Data.Common.DataColumnMapping("OWNERGROUPCODE", "OWNERGROUPCODE"), New System.Data.Common.DataColumnMapping("OWNERPERSONCODE", "OWNERPERSONCODE"), New System.Data.Common.DataColumnMapping("NOTE", "NOTE"), New System.Data.Common.DataColumnMapping("UFTEXT1", "UFTEXT1"), New System.Data.Common.DataColumnMapping("UFTEXT2", "UFTEXT2"), New System.Data.Common.DataColumnMapping("UFTEXT3", "UFTEXT3"), New System.Data.Common.DataColumnMapping("UFTEXT4", "UFTEXT4"), New System.Data.Common.DataColumnMapping("UFTEXT5", "UFTEXT5"), New System.Data.Common.DataColumnMapping("UFBOOLEAN1", "UFBOOLEAN1"), New System.Data.Common.DataColumnMapping("UFBOOLEAN2", "UFBOOLEAN2"), New System.Data.Common.DataColumnMapping("UFBOOLEAN3", "UFBOOLEAN3"), New System.Data.Common.DataColumnMapping("UFBOOLEAN4", "UFBOOLEAN4"), New System.Data.Common.DataColumnMapping("UFBOOLEAN5", "UFBOOLEAN5"), New System.Data.Common.DataColumnMapping("XMLTAG", "XMLTAG"), New System.Data.Common.DataColumnMapping("SENSORSERIALNUMBER", "SENSORSERIALNUMBER"), New System.Data.Common.DataColumnMapping("STATUSUTCTIME", "STATUSUTCTIME")})})
        Me.daDevice.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'DsDevice1
        '
        Me.DsDevice1.DataSetName = "dsDevice"
        Me.DsDevice1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT DEVCODE, DEVID, ISACTIVE, STATUS, STATUSUSER, STATUSTIME, STATUSLOCATION," &
    " AUTOCREATED, SERNO, PURCHDATE, MODELCODE, OWNERGROUPCODE, OWNERPERSONCODE, NOTE" &
    ", UFTEXT1, UFTEXT2, UFTEXT3, UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN" &
    "3, UFBOOLEAN4, UFBOOLEAN5, XMLTAG, SENSORSERIALNUMBER, STATUSUTCTIME FROM DEVICE" &
    " WHERE (DEVCODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO DEVICE(DEVID, ISACTIVE, STATUS, STATUSUSER, STATUSTIME, STATUSLOCATI" &
    "ON, AUTOCREATED, SERNO, PURCHDATE, MODELCODE, OWNERGROUPCODE, OWNERPERSONCODE, " &
    "NOTE, UFTEXT1, UFTEXT2, UFTEXT3, UFTEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOO" &
    "LEAN3, UFBOOLEAN4, UFBOOLEAN5, XMLTAG, SENSORSERIALNUMBER, STATUSUTCTIME) VALUES" &
    " (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AUTOCREATED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOCREATED"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODELCODE"))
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
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SENSORSERIALNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "SENSORSERIALNUMBER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE DEVICE SET DEVID = ?, ISACTIVE = ?, STATUS = ?, STATUSUSER = ?, STATUSTIME" &
    " = ?, STATUSLOCATION = ?, AUTOCREATED = ?, SERNO = ?, PURCHDATE = ?, MODELCODE " &
    "= ?, OWNERGROUPCODE = ?, OWNERPERSONCODE = ?, NOTE = ?, UFTEXT1 = ?, UFTEXT2 = ?" &
    ", UFTEXT3 = ?, UFTEXT4 = ?, UFTEXT5 = ?, UFBOOLEAN1 = ?, UFBOOLEAN2 = ?, UFBOOLE" &
    "AN3 = ?, UFBOOLEAN4 = ?, UFBOOLEAN5 = ?, XMLTAG = ?, SENSORSERIALNUMBER = ?, ST" &
    "ATUSUTCTIME = ? WHERE (DEVCODE = ?) AND (AUTOCREATED = ? OR ? IS NULL AND AUTOCR" &
    "EATED IS NULL) AND (DEVID = ?) AND (ISACTIVE = ? OR ? IS NULL AND ISACTIVE IS NU" &
    "LL) AND (MODELCODE = ? OR ? IS NULL AND MODELCODE IS NULL) AND (OWNERGROUPCODE " &
    "= ? OR ? IS NULL AND OWNERGROUPCODE IS NULL) AND (OWNERPERSONCODE = ? OR ? IS NU" &
    "LL AND OWNERPERSONCODE IS NULL) AND (PURCHDATE = ? OR ? IS NULL AND PURCHDATE IS" &
    " NULL) AND (SERNO = ? OR ? IS NULL AND SERNO IS NULL) AND (STATUS = ? OR ? IS NU" &
    "LL AND STATUS IS NULL) AND (STATUSLOCATION = ? OR ? IS NULL AND STATUSLOCATION I" &
    "S NULL) AND (STATUSTIME = ? OR ? IS NULL AND STATUSTIME IS NULL) AND (STATUSUSER" &
    " = ? OR ? IS NULL AND STATUSUSER IS NULL) AND (UFBOOLEAN1 = ? OR ? IS NULL AND U" &
    "FBOOLEAN1 IS NULL) AND (UFBOOLEAN2 = ? OR ? IS NULL AND UFBOOLEAN2 IS NULL) AND " &
    "(UFBOOLEAN3 = ? OR ? IS NULL AND UFBOOLEAN3 IS NULL) AND (UFBOOLEAN4 = ? OR ? IS" &
    " NULL AND UFBOOLEAN4 IS NULL) AND (UFBOOLEAN5 = ? OR ? IS NULL AND UFBOOLEAN5 IS" &
    " NULL) AND (UFTEXT1 = ? OR ? IS NULL AND UFTEXT1 IS NULL) AND (UFTEXT2 = ? OR ? " &
    "IS NULL AND UFTEXT2 IS NULL) AND (UFTEXT3 = ? OR ? IS NULL AND UFTEXT3 IS NULL) " &
    "AND (UFTEXT4 = ? OR ? IS NULL AND UFTEXT4 IS NULL) AND (UFTEXT5 = ? OR ? IS NULL" &
    " AND UFTEXT5 IS NULL) AND (XMLTAG = ? OR ? IS NULL AND XMLTAG IS NULL) AND (SENS" &
    "ORSERIALNUMBER = ? OR ? IS NULL AND SENSORSERIALNUMBER IS NULL) AND (STATUSUTCTI" &
    "ME = ? OR ? IS NULL AND STATUSUTCTIME IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, "DEVID"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, "ISACTIVE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, "STATUSUSER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSTIME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, "STATUSLOCATION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("AUTOCREATED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "AUTOCREATED"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, "SERNO"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "PURCHDATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODELCODE"))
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
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SENSORSERIALNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, "SENSORSERIALNUMBER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "STATUSUTCTIME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOCREATED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOCREATED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOCREATED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOCREATED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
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
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG1", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SENSORSERIALNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SENSORSERIALNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SENSORSERIALNUMBER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SENSORSERIALNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM DEVICE WHERE (DEVCODE = ?) AND (AUTOCREATED = ? OR ? IS NULL AND AUT" &
    "OCREATED IS NULL) AND (DEVID = ?) AND (ISACTIVE = ? OR ? IS NULL AND ISACTIVE IS" &
    " NULL) AND (MODELCODE = ? OR ? IS NULL AND MODELCODE IS NULL) AND (OWNERGROUPCOD" &
    "E = ? OR ? IS NULL AND OWNERGROUPCODE IS NULL) AND (OWNERPERSONCODE = ? OR ? IS " &
    "NULL AND OWNERPERSONCODE IS NULL) AND (PURCHDATE = ? OR ? IS NULL AND PURCHDATE " &
    "IS NULL) AND (SERNO = ? OR ? IS NULL AND SERNO IS NULL) AND (STATUS = ? OR ? IS " &
    "NULL AND STATUS IS NULL) AND (STATUSLOCATION = ? OR ? IS NULL AND STATUSLOCATION" &
    " IS NULL) AND (STATUSTIME = ? OR ? IS NULL AND STATUSTIME IS NULL) AND (STATUSUSE" &
    "R = ? OR ? IS NULL AND STATUSUSER IS NULL) AND (UFBOOLEAN1 = ? OR ? IS NULL AND " &
    "UFBOOLEAN1 IS NULL) AND (UFBOOLEAN2 = ? OR ? IS NULL AND UFBOOLEAN2 IS NULL) AND" &
    " (UFBOOLEAN3 = ? OR ? IS NULL AND UFBOOLEAN3 IS NULL) AND (UFBOOLEAN4 = ? OR ? I" &
    "S NULL AND UFBOOLEAN4 IS NULL) AND (UFBOOLEAN5 = ? OR ? IS NULL AND UFBOOLEAN5 I" &
    "S NULL) AND (UFTEXT1 = ? OR ? IS NULL AND UFTEXT1 IS NULL) AND (UFTEXT2 = ? OR ?" &
    " IS NULL AND UFTEXT2 IS NULL) AND (UFTEXT3 = ? OR ? IS NULL AND UFTEXT3 IS NULL)" &
    " AND (UFTEXT4 = ? OR ? IS NULL AND UFTEXT4 IS NULL) AND (UFTEXT5 = ? OR ? IS NUL" &
    "L AND UFTEXT5 IS NULL) AND (XMLTAG = ? OR ? IS NULL AND XMLTAG IS NULL) AND (SEN" &
    "SORSERIALNUMBER = ? OR ? IS NULL AND SENSORSERIALNUMBER IS NULL) AND (STATUSUTCT" &
    "IME = ? OR ? IS NULL AND STATUSUTCTIME IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOCREATED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOCREATED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_AUTOCREATED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AUTOCREATED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVID", System.Data.OleDb.OleDbType.VarWChar, 65, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISACTIVE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISACTIVE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODELCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODELCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODELCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERGROUPCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERGROUPCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_OWNERPERSONCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "OWNERPERSONCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PURCHDATE1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PURCHDATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SERNO1", System.Data.OleDb.OleDbType.VarWChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SERNO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSLOCATION1", System.Data.OleDb.OleDbType.VarWChar, 254, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSLOCATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUSER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUSER", System.Data.DataRowVersion.Original, Nothing))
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
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG1", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SENSORSERIALNUMBER", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SENSORSERIALNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SENSORSERIALNUMBER1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SENSORSERIALNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUSUTCTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUSUTCTIME", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsDevice1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Points all four commands at the caller's connection and transaction, so loads and saves join
    ''' that transaction instead of using the connection built in InitializeComponent.
    ''' </summary>
    Public Overrides Sub SetDbParameters(dataConnection As ValleRo.IDataConnection)
        ' Each command gets both the connection and the transaction, because OleDb refuses to run
        ' a command on a connection with a pending transaction unless that transaction is set on
        ' it.
        Me.OleDbSelectCommand1.Connection = dataConnection.DbConnection
        Me.OleDbSelectCommand1.Transaction = dataConnection.DbTransaction
        Me.OleDbInsertCommand1.Connection = dataConnection.DbConnection
        Me.OleDbInsertCommand1.Transaction = dataConnection.DbTransaction
        Me.OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        Me.OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction
        Me.OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        Me.OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction
    End Sub

End Class
