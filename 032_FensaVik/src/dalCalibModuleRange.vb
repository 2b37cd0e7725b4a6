''' <summary>
''' Maps the MODRANGE table into dsCalibModuleRange through one OLE DB adapter. Its select fetches
''' rows by CODE, and its insert, update and delete commands write changes back. InitializeComponent
''' builds all four commands on OleDbConnection1 and maps each column to the same name.
''' SetDbParameters then moves them onto a caller's connection and transaction, so it must run
''' before Fill or Update if that work is to join the transaction. Insert sends every column except
''' CODE.
''' </summary>
Public Class dalCalibModuleRange
  Inherits dalBase

#Region " Component Designer generated code "

  Public Sub New(ByVal Container As System.ComponentModel.IContainer)
    ' MyClass.New runs this class's own parameterless constructor, so the adapter and commands
    ' exist before the component joins the container.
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
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    ' The base class is disposed last, after the designer components are released.
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Component Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
  Public WithEvents daCalibModuleRange As System.Data.OleDb.OleDbDataAdapter
  Public WithEvents DsCalibModuleRange1 As FensaVik.dsCalibModuleRange
  ''' <summary>
  ''' Takes one Integer CODE parameter, whose value has to be set before Fill.
  ''' </summary>
  Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
  Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
  ''' <summary>
  ''' Update and delete match every original column value, each bound twice for the null test. A row
  ''' changed elsewhere matches nothing, and the adapter raises DBConcurrencyException.
  ''' </summary>
  Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
  Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

  'NOTE: The following procedure is required by the Component Designer
  'It can be modified using the Component Designer.  Do not modify it
  'using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.daCalibModuleRange = New System.Data.OleDb.OleDbDataAdapter()
    Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
    Me.DsCalibModuleRange1 = New FensaVik.dsCalibModuleRange()
    Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
    Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
    Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
    Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
    CType(Me.DsCalibModuleRange1, System.ComponentModel.ISupportInitialize).BeginInit()
    '
    'daCalibModuleRange
    '
    Me.daCalibModuleRange.DeleteCommand = Me.OleDbDeleteCommand1
    Me.daCalibModuleRange.InsertCommand = Me.OleDbInsertCommand1
    Me.daCalibModuleRange.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
    Me.daCalibModuleRange.SelectCommand = Me.OleDbSelectCommand1
    Me.daCalibModuleRange.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "MODRANGE", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("CALMODULECODE", "CALMODULECODE"), New System.Data.Common.DataColumnMapping("RANGENAME", "RANGENAME"), New System.Data.Common.DataColumnMapping("ISMANUFSPEC", "ISMANUFSPEC"), New System.Data.Common.DataColumnMapping("QUANTITYCODE", "QUANTITYCODE"), New System.Data.Common.DataColumnMapping("DIOMCODE", "DIOMCODE"), New System.Data.Common.DataColumnMapping("RANGE0", "RANGE0"), New System.Data.Common.DataColumnMapping("RANGE100", "RANGE100"), New System.Data.Common.DataColumnMapping("RANGEUNITCODE", "RANGEUNITCODE"), New System.Data.Common.DataColumnMapping("PTYPECODE", "PTYPECODE"), New System.Data.Common.DataColumnMapping("TEMPSCALECODE", "TEMPSCALECODE"), New System.Data.Common.DataColumnMapping("STYPECODE", "STYPECODE"), New System.Data.Common.DataColumnMapping("RJMODECODE", "RJMODECODE"), New System.Data.Common.DataColumnMapping("RJVALUE", "RJVALUE"), New System.Data.Common.DataColumnMapping("RJUNITCODE", "RJUNITCODE"), New System.Data.Common.DataColumnMapping("WIRECOUNTCODE", "WIRECOUNTCODE"), New System.Data.Common.DataColumnMapping("EXTSTYPECODE", "EXTSTYPECODE"), New System.Data.Common.DataColumnMapping("EXTWIRECOUNTCODE", "EXTWIRECOUNTCODE"), New System.Data.Common.DataColumnMapping("MINOPTEMP", "MINOPTEMP"), New System.Data.Common.DataColumnMapping("MAXOPTEMP", "MAXOPTEMP"), New System.Data.Common.DataColumnMapping("MINREFTEMP", "MINREFTEMP"), New System.Data.Common.DataColumnMapping("MAXREFTEMP", "MAXREFTEMP"), New System.Data.Common.DataColumnMapping("TEMPCOEFF", "TEMPCOEFF"), New System.Data.Common.DataColumnMapping("TEMPCOEFFRESOLUTION", "TEMPCOEFFRESOLUTION"), New System.Data.Common.DataColumnMapping("TEMPUNITCODE", "TEMPUNITCODE"), New System.Data.Common.DataColumnMapping("BASEERROR", "BASEERROR"), New System.Data.Common.DataColumnMapping("BASEERRORRESOLUTION", "BASEERRORRESOLUTION"), New System.Data.Common.DataColumnMapping("RELATIVEERROR", "RELATIVEERROR"), New System.Data.Common.DataColumnMapping("RELATIVEERRORRESOLUTION", "RELATIVEERRORRESOLUTION"), New System.Data.Common.DataColumnMapping("SUPERPOSMETHODCODE", "SUPERPOSMETHODCODE"), New System.Data.Common.DataColumnMapping("SPECFORMCODE", "SPECFORMCODE"), New System.Data.Common.DataColumnMapping("RANGE0RESOLUTION", "RANGE0RESOLUTION"), New System.Data.Common.DataColumnMapping("RANGE100RESOLUTION", "RANGE100RESOLUTION")})})
    Me.daCalibModuleRange.UpdateCommand = Me.OleDbUpdateCommand1
    '
    'OleDbConnection1
    '
    Me.OleDbConnection1.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False" &
    ";Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Se" &
    "curity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WORKSTATION01;Use Encryption for Da" &
    "ta=False;Packet Size=4096"
    '
    'DsCalibModuleRange1
    '
    Me.DsCalibModuleRange1.DataSetName = "dsCalibModuleRange"
    Me.DsCalibModuleRange1.Locale = New System.Globalization.CultureInfo("fi-FI")
    '
    'OleDbSelectCommand1
    '
    Me.OleDbSelectCommand1.CommandText = "SELECT CODE, CALMODULECODE, RANGENAME, ISMANUFSPEC, QUANTITYCODE, DIOMCODE, RANGE" &
    "0, RANGE100, RANGEUNITCODE, PTYPECODE, TEMPSCALECODE, STYPECODE, RJMODECODE, RJVA" &
    "LUE, RJUNITCODE, WIRECOUNTCODE, EXTSTYPECODE, EXTWIRECOUNTCODE, MINOPTEMP, MAXOPT" &
    "EMP, MINREFTEMP, MAXREFTEMP, TEMPCOEFF, TEMPCOEFFRESOLUTION, TEMPUNITCODE, BASEER" &
    "ROR, BASEERRORRESOLUTION, RELATIVEERROR, RELATIVEERRORRESOLUTION, SUPERPOSMETHODC" &
    "ODE, SPECFORMCODE, RANGE0RESOLUTION, RANGE100RESOLUTION FROM MODRANGE WHERE (CODE" &
    " = ?)"
    Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
    Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
    '
    'OleDbInsertCommand1
    '
    Me.OleDbInsertCommand1.CommandText = "INSERT INTO MODRANGE(CALMODULECODE, RANGENAME, ISMANUFSPEC, QUANTITYCODE, DIOMCOD" &
    "E, RANGE0, RANGE100, RANGEUNITCODE, PTYPECODE, TEMPSCALECODE, STYPECODE, RJMODECO" &
    "DE, RJVALUE, RJUNITCODE, WIRECOUNTCODE, EXTSTYPECODE, EXTWIRECOUNTCODE, MINOPTEMP" &
    ", MAXOPTEMP, MINREFTEMP, MAXREFTEMP, TEMPCOEFF, TEMPCOEFFRESOLUTION, TEMPUNITCODE," &
    " BASEERROR, BASEERRORRESOLUTION, RELATIVEERROR, RELATIVEERRORRESOLUTION, SUPERPOS" &
    "METHODCODE, SPECFORMCODE, RANGE0RESOLUTION, RANGE100RESOLUTION) VALUES (?, ?, ?," &
    " ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?" &
    ", ?, ?)"
    Me.OleDbInsertCommand1.Connection = Me.OleDbConnection1
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGENAME", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGENAME"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISMANUFSPEC", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISMANUFSPEC"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PTYPECODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPSCALECODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "STYPECODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJMODECODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, "RJVALUE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJUNITCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WIRECOUNTCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTSTYPECODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTWIRECOUNTCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MINOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MINOPTEMP"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MAXOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MAXOPTEMP"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MINREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MINREFTEMP"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MAXREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MAXREFTEMP"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPCOEFF", System.Data.OleDb.OleDbType.[Double], 8, "TEMPCOEFF"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPCOEFFRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPCOEFFRESOLUTION"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPUNITCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("BASEERROR", System.Data.OleDb.OleDbType.[Double], 8, "BASEERROR"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("BASEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "BASEERRORRESOLUTION"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RELATIVEERROR", System.Data.OleDb.OleDbType.[Double], 8, "RELATIVEERROR"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RELATIVEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "RELATIVEERRORRESOLUTION"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SUPERPOSMETHODCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SUPERPOSMETHODCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPECFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SPECFORMCODE"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE0RESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "RANGE0RESOLUTION"))
    Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE100RESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "RANGE100RESOLUTION"))
    '
    'OleDbUpdateCommand1
    '
    Me.OleDbUpdateCommand1.CommandText = "UPDATE MODRANGE SET CALMODULECODE = ?, RANGENAME = ?, ISMANUFSPEC = ?, QUANTITYCO" &
    "DE = ?, DIOMCODE = ?, RANGE0 = ?, RANGE100 = ?, RANGEUNITCODE = ?, PTYPECODE = ?," &
    " TEMPSCALECODE = ?, STYPECODE = ?, RJMODECODE = ?, RJVALUE = ?, RJUNITCODE = ?, W" &
    "IRECOUNTCODE = ?, EXTSTYPECODE = ?, EXTWIRECOUNTCODE = ?, MINOPTEMP = ?, MAXOPTEM" &
    "P = ?, MINREFTEMP = ?, MAXREFTEMP = ?, TEMPCOEFF = ?, TEMPCOEFFRESOLUTION = ?, TEM" &
    "PUNITCODE = ?, BASEERROR = ?, BASEERRORRESOLUTION = ?, RELATIVEERROR = ?, RELATIV" &
    "EERRORRESOLUTION = ?, SUPERPOSMETHODCODE = ?, SPECFORMCODE = ?, RANGE0RESOLUTION " &
    "= ?, RANGE100RESOLUTION = ? WHERE (CODE = ?) AND (BASEERROR = ? OR ? IS NULL AND " &
    "BASEERROR IS NULL) AND (BASEERRORRESOLUTION = ? OR ? IS NULL AND BASEERRORRESOLUT" &
    "ION IS NULL) AND (CALMODULECODE = ? OR ? IS NULL AND CALMODULECODE IS NULL) AND (" &
    "DIOMCODE = ? OR ? IS NULL AND DIOMCODE IS NULL) AND (EXTSTYPECODE = ? OR ? IS NUL" &
    "L AND EXTSTYPECODE IS NULL) AND (EXTWIRECOUNTCODE = ? OR ? IS NULL AND EXTWIRECOU" &
    "NTCODE IS NULL) AND (ISMANUFSPEC = ? OR ? IS NULL AND ISMANUFSPEC IS NULL) AND (M" &
    "AXOPTEMP = ? OR ? IS NULL AND MAXOPTEMP IS NULL) AND (MAXREFTEMP = ? OR ? IS NULL" &
    " AND MAXREFTEMP IS NULL) AND (MINOPTEMP = ? OR ? IS NULL AND MINOPTEMP IS NULL) A" &
    "ND (MINREFTEMP = ? OR ? IS NULL AND MINREFTEMP IS NULL) AND (PTYPECODE = ? OR ? I" &
    "S NULL AND PTYPECODE IS NULL) AND (QUANTITYCODE = ? OR ? IS NULL AND QUANTITYCODE" &
    " IS NULL) AND (RANGE0 = ? OR ? IS NULL AND RANGE0 IS NULL) AND (RANGE100 = ? OR ?" &
    " IS NULL AND RANGE100 IS NULL) AND (RANGENAME = ? OR ? IS NULL AND RANGENAME IS N" &
    "ULL) AND (RANGEUNITCODE = ? OR ? IS NULL AND RANGEUNITCODE IS NULL) AND (RELATIVE" &
    "ERROR = ? OR ? IS NULL AND RELATIVEERROR IS NULL) AND (RELATIVEERRORRESOLUTION = " &
    "? OR ? IS NULL AND RELATIVEERRORRESOLUTION IS NULL) AND (RJMODECODE = ? OR ? IS N" &
    "ULL AND RJMODECODE IS NULL) AND (RJUNITCODE = ? OR ? IS NULL AND RJUNITCODE IS NU" &
    "LL) AND (RJVALUE = ? OR ? IS NULL AND RJVALUE IS NULL) AND (SPECFORMCODE = ? OR ?" &
    " IS NULL AND SPECFORMCODE IS NULL) AND (STYPECODE = ? OR ? IS NULL AND STYPECODE " &
    "IS NULL) AND (SUPERPOSMETHODCODE = ? OR ? IS NULL AND SUPERPOSMETHODCODE IS NULL)" &
    " AND (TEMPCOEFF = ? OR ? IS NULL AND TEMPCOEFF IS NULL) AND (TEMPCOEFFRESOLUTION " &
    "= ? OR ? IS NULL AND TEMPCOEFFRESOLUTION IS NULL) AND (TEMPSCALECODE = ? OR ? IS " &
    "NULL AND TEMPSCALECODE IS NULL) AND (TEMPUNITCODE = ? OR ? IS NULL AND TEMPUNITCO" &
    "DE IS NULL) AND (WIRECOUNTCODE = ? OR ? IS NULL AND WIRECOUNTCODE IS NULL) AND (R" &
    "ANGE0RESOLUTION = ? OR ? IS NULL AND RANGE0RESOLUTION IS NULL) AND (RANGE100RESOL" &
    "UTION = ? OR ? IS NULL AND RANGE100RESOLUTION IS NULL)"
    Me.OleDbUpdateCommand1.Connection = Me.OleDbConnection1
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGENAME", System.Data.OleDb.OleDbType.VarWChar, 50, "RANGENAME"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISMANUFSPEC", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISMANUFSPEC"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PTYPECODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPSCALECODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "STYPECODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJMODECODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, "RJVALUE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJUNITCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WIRECOUNTCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTSTYPECODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTWIRECOUNTCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MINOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MINOPTEMP"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MAXOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MAXOPTEMP"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MINREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MINREFTEMP"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MAXREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, "MAXREFTEMP"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPCOEFF", System.Data.OleDb.OleDbType.[Double], 8, "TEMPCOEFF"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPCOEFFRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPCOEFFRESOLUTION"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPUNITCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("BASEERROR", System.Data.OleDb.OleDbType.[Double], 8, "BASEERROR"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("BASEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "BASEERRORRESOLUTION"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RELATIVEERROR", System.Data.OleDb.OleDbType.[Double], 8, "RELATIVEERROR"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RELATIVEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "RELATIVEERRORRESOLUTION"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SUPERPOSMETHODCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SUPERPOSMETHODCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SPECFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "SPECFORMCODE"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE0RESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "RANGE0RESOLUTION"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE100RESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, "RANGE100RESOLUTION"))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERROR", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERROR1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERRORRESOLUTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISMANUFSPEC", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISMANUFSPEC", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISMANUFSPEC1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISMANUFSPEC", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXOPTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXREFTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINOPTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINREFTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE1001", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGENAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGENAME", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGENAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGENAME", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERROR", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERROR1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERRORRESOLUTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPECFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SPECFORMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPECFORMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SPECFORMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SUPERPOSMETHODCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SUPERPOSMETHODCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SUPERPOSMETHODCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SUPERPOSMETHODCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFF", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFF", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFF1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFF", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFFRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFFRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFFRESOLUTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFFRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0RESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0RESOLUTION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100RESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100RESOLUTION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    '
    'OleDbDeleteCommand1
    '
    Me.OleDbDeleteCommand1.CommandText = "DELETE FROM MODRANGE WHERE (CODE = ?) AND (BASEERROR = ? OR ? IS NULL AND BASEERRO" &
    "R IS NULL) AND (BASEERRORRESOLUTION = ? OR ? IS NULL AND BASEERRORRESOLUTION IS NU" &
    "LL) AND (CALMODULECODE = ? OR ? IS NULL AND CALMODULECODE IS NULL) AND (DIOMCODE " &
    "= ? OR ? IS NULL AND DIOMCODE IS NULL) AND (EXTSTYPECODE = ? OR ? IS NULL AND EXT" &
    "STYPECODE IS NULL) AND (EXTWIRECOUNTCODE = ? OR ? IS NULL AND EXTWIRECOUNTCODE IS" &
    " NULL) AND (ISMANUFSPEC = ? OR ? IS NULL AND ISMANUFSPEC IS NULL) AND (MAXOPTEMP " &
    "= ? OR ? IS NULL AND MAXOPTEMP IS NULL) AND (MAXREFTEMP = ? OR ? IS NULL AND MAXR" &
    "EFTEMP IS NULL) AND (MINOPTEMP = ? OR ? IS NULL AND MINOPTEMP IS NULL) AND (MINRE" &
    "FTEMP = ? OR ? IS NULL AND MINREFTEMP IS NULL) AND (PTYPECODE = ? OR ? IS NULL AN" &
    "D PTYPECODE IS NULL) AND (QUANTITYCODE = ? OR ? IS NULL AND QUANTITYCODE IS NULL)" &
    " AND (RANGE0 = ? OR ? IS NULL AND RANGE0 IS NULL) AND (RANGE100 = ? OR ? IS NULL " &
    "AND RANGE100 IS NULL) AND (RANGENAME = ? OR ? IS NULL AND RANGENAME IS NULL) AND " &
    "(RANGEUNITCODE = ? OR ? IS NULL AND RANGEUNITCODE IS NULL) AND (RELATIVEERROR = ?" &
    " OR ? IS NULL AND RELATIVEERROR IS NULL) AND (RELATIVEERRORRESOLUTION = ? OR ? IS" &
    " NULL AND RELATIVEERRORRESOLUTION IS NULL) AND (RJMODECODE = ? OR ? IS NULL AND R" &
    "JMODECODE IS NULL) AND (RJUNITCODE = ? OR ? IS NULL AND RJUNITCODE IS NULL) AND (" &
    "RJVALUE = ? OR ? IS NULL AND RJVALUE IS NULL) AND (SPECFORMCODE = ? OR ? IS NULL " &
    "AND SPECFORMCODE IS NULL) AND (STYPECODE = ? OR ? IS NULL AND STYPECODE IS NULL) " &
    "AND (SUPERPOSMETHODCODE = ? OR ? IS NULL AND SUPERPOSMETHODCODE IS NULL) AND (TEMP" &
    "COEFF = ? OR ? IS NULL AND TEMPCOEFF IS NULL) AND (TEMPCOEFFRESOLUTION = ? OR ? IS" &
    " NULL AND TEMPCOEFFRESOLUTION IS NULL) AND (TEMPSCALECODE = ? OR ? IS NULL AND TE" &
    "MPSCALECODE IS NULL) AND (TEMPUNITCODE = ? OR ? IS NULL AND TEMPUNITCODE IS NULL)" &
    " AND (WIRECOUNTCODE = ? OR ? IS NULL AND WIRECOUNTCODE IS NULL) AND (RANGE0RESOLU" &
    "TION = ? OR ? IS NULL AND RANGE0RESOLUTION IS NULL) AND (RANGE100RESOLUTION = ? O" &
    "R ? IS NULL AND RANGE100RESOLUTION IS NULL)"
    Me.OleDbDeleteCommand1.Connection = Me.OleDbConnection1
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERROR", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERROR1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_BASEERRORRESOLUTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BASEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISMANUFSPEC", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISMANUFSPEC", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISMANUFSPEC1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISMANUFSPEC", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXOPTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAXREFTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAXREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINOPTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINOPTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINOPTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINREFTEMP", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MINREFTEMP1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MINREFTEMP", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE1001", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGENAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGENAME", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGENAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGENAME", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERROR", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERROR1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERROR", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERRORRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RELATIVEERRORRESOLUTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RELATIVEERRORRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPECFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SPECFORMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SPECFORMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SPECFORMCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SUPERPOSMETHODCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SUPERPOSMETHODCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SUPERPOSMETHODCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SUPERPOSMETHODCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFF", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFF", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFF1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFF", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFFRESOLUTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFFRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPCOEFFRESOLUTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPCOEFFRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPUNITCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0RESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0RESOLUTION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100RESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100RESOLUTION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100RESOLUTION", System.Data.DataRowVersion.Original, Nothing))
    CType(Me.DsCalibModuleRange1, System.ComponentModel.ISupportInitialize).EndInit()

  End Sub

#End Region

  ''' <summary>
  ''' Points all four adapter commands at the caller's connection and transaction instead of
  ''' OleDbConnection1. Transaction is set with Connection because OLE DB will not run a command on
  ''' a connection with a pending transaction unless that transaction is attached.
  ''' </summary>
  Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
    Me.OleDbSelectCommand1.Connection = dataConnection.DbConnection
    Me.OleDbSelectCommand1.Transaction = dataConnection.DbTransaction

    Me.OleDbInsertCommand1.Connection = dataConnection.DbConnection
    Me.OleDbInsertCommand1.Transaction = dataConnection.DbTransaction

    Me.OleDbUpdateCommand1.Connection = dataConnection.DbConnection
    Me.OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction

    ' Delete is moved as well, so rows removed by Update commit or roll back together with the
    ' caller's other work.
    Me.OleDbDeleteCommand1.Connection = dataConnection.DbConnection
    Me.OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction
  End Sub

End Class
