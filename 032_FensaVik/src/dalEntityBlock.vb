''' <summary>
''' Moves ENTITY rows between the database and the typed dsEntityBlock dataset through one OleDb
''' adapter. Select reads one row by CODE, while insert, update and delete write the dataset's
''' pending changes back. Commands start on a designer-built connection until SetDbParameters moves
''' them onto the caller's connection and transaction.
''' </summary>
Public Class dalEntityBlock
    Inherits dalBase

    ''' <summary>
    ''' MyClass.New runs the designer setup first. The container then owns this component and
    ''' disposes it along with itself.
    ''' </summary>
    Public Sub New(Container As System.ComponentModel.IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer
        ' path.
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
    ''' <summary>
    ''' Update and delete match on every original column value, so a row changed elsewhere affects
    ''' zero rows and Update raises DBConcurrencyException.
    ''' </summary>
    Public WithEvents daEntityBlock As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsEntityBlock1 As FensaVik.dsEntityBlock
    ''' <summary>
    ''' OleDb binds "?" markers by position, so each command's parameters must stay in marker order.
    ''' </summary>
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' CODE is absent from the column list, so its value comes from the database.
    ''' </summary>
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' The first 27 parameters feed SET from current values, and the rest feed WHERE from original
    ''' values. Each nullable column is bound twice, so an original NULL for CATEGORYCODE makes its
    ''' second marker NULL and matches only a NULL column.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.daEntityBlock = New System.Data.OleDb.OleDbDataAdapter()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.DsEntityBlock1 = New FensaVik.dsEntityBlock()
        CType(Me.DsEntityBlock1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False;" & _
            "Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Se" & _
            "curity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WS01;Use Encryption for D" & _
            "ata=False;Packet Size=4096"
        '
        'daEntityBlock
        '
        Me.daEntityBlock.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daEntityBlock.InsertCommand = Me.OleDbInsertCommand1
        Me.daEntityBlock.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daEntityBlock.SelectCommand = Me.OleDbSelectCommand1
        Me.daEntityBlock.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "ENTITY", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("FUNCCODE", "FUNCCODE"), New System.Data.Common.DataColumnMapping("ENTITYROLECODE", "ENTITYROLECODE"), New System.Data.Common.DataColumnMapping("CATEGORYCODE", "CATEGORYCODE"), New System.Data.Common.DataColumnMapping("QUANTITYCODE", "QUANTITYCODE"), New System.Data.Common.DataColumnMapping("RANGE0", "RANGE0"), New System.Data.Common.DataColumnMapping("RANGE100", "RANGE100"), New System.Data.Common.DataColumnMapping("RANGEUNITCODE", "RANGEUNITCODE"), New System.Data.Common.DataColumnMapping("DIOMCODE", "DIOMCODE"), New System.Data.Common.DataColumnMapping("PTYPECODE", "PTYPECODE"), New System.Data.Common.DataColumnMapping("TEMPSCALECODE", "TEMPSCALECODE"), New System.Data.Common.DataColumnMapping("STYPECODE", "STYPECODE"), New System.Data.Common.DataColumnMapping("RJMODECODE", "RJMODECODE"), New System.Data.Common.DataColumnMapping("RJVALUE", "RJVALUE"), New System.Data.Common.DataColumnMapping("RJUNITCODE", "RJUNITCODE"), New System.Data.Common.DataColumnMapping("WIRECOUNTCODE", "WIRECOUNTCODE"), New System.Data.Common.DataColumnMapping("EXTSTYPECODE", "EXTSTYPECODE"), New System.Data.Common.DataColumnMapping("EXTWIRECOUNTCODE", "EXTWIRECOUNTCODE"), New System.Data.Common.DataColumnMapping("FREQTRIG", "FREQTRIG"), New System.Data.Common.DataColumnMapping("FREQAMPLITUDE", "FREQAMPLITUDE"), New System.Data.Common.DataColumnMapping("TRIGAMPLUNITCODE", "TRIGAMPLUNITCODE"), New System.Data.Common.DataColumnMapping("WAVEFORMCODE", "WAVEFORMCODE"), New System.Data.Common.DataColumnMapping("REQUIREDRESOLUTION", "REQUIREDRESOLUTION"), New System.Data.Common.DataColumnMapping("FREQUENCYDUTYCYCLE", "FREQUENCYDUTYCYCLE"), New System.Data.Common.DataColumnMapping("SWITCHINVERTOPENCLOSE", "SWITCHINVERTOPENCLOSE"), New System.Data.Common.DataColumnMapping("MEASUREMENTCHANNEL", "MEASUREMENTCHANNEL"), New System.Data.Common.DataColumnMapping("CONTACTTYPECODE", "CONTACTTYPECODE")})})
        Me.daEntityBlock.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM ENTITY WHERE (CODE = ?) AND (CATEGORYCODE = ? OR ? IS NULL AND CATEGO" & _
            "RYCODE IS NULL) AND (DIOMCODE = ? OR ? IS NULL AND DIOMCODE IS NULL) AND (ENTITY" & _
            "ROLECODE = ? OR ? IS NULL AND ENTITYROLECODE IS NULL) AND (EXTSTYPECODE = ? OR ?" & _
            " IS NULL AND EXTSTYPECODE IS NULL) AND (EXTWIRECOUNTCODE = ? OR ? IS NULL AND EXT" & _
            "WIRECOUNTCODE IS NULL) AND (FREQAMPLITUDE = ? OR ? IS NULL AND FREQAMPLITUDE IS " & _
            "NULL) AND (FREQTRIG = ? OR ? IS NULL AND FREQTRIG IS NULL) AND (FUNCCODE = ? OR ?" & _
            " IS NULL AND FUNCCODE IS NULL) AND (PTYPECODE = ? OR ? IS NULL AND PTYPECODE IS " & _
            "NULL) AND (QUANTITYCODE = ? OR ? IS NULL AND QUANTITYCODE IS NULL) AND (RANGE0 =" & _
            " ? OR ? IS NULL AND RANGE0 IS NULL) AND (RANGE100 = ? OR ? IS NULL AND RANGE100 " & _
            "IS NULL) AND (RANGEUNITCODE = ? OR ? IS NULL AND RANGEUNITCODE IS NULL) AND (REQ" & _
            "UIREDRESOLUTION = ? OR ? IS NULL AND REQUIREDRESOLUTION IS NULL) AND (RJMODECODE" & _
            " = ? OR ? IS NULL AND RJMODECODE IS NULL) AND (RJUNITCODE = ? OR ? IS NULL AND R" & _
            "JUNITCODE IS NULL) AND (RJVALUE = ? OR ? IS NULL AND RJVALUE IS NULL) AND (STYPE" & _
            "CODE = ? OR ? IS NULL AND STYPECODE IS NULL) AND (TEMPSCALECODE = ? OR ? IS NULL" & _
            " AND TEMPSCALECODE IS NULL) AND (TRIGAMPLUNITCODE = ? OR ? IS NULL AND TRIGAMPLU" & _
            "NITCODE IS NULL) AND (WAVEFORMCODE = ? OR ? IS NULL AND WAVEFORMCODE IS NULL) AN" & _
            "D (WIRECOUNTCODE = ? OR ? IS NULL AND WIRECOUNTCODE IS NULL) AND (FREQUENCYDUTYC" & _
            "YCLE = ? OR ? IS NULL AND FREQUENCYDUTYCYCLE IS NULL) AND (SWITCHINVERTOPENCLOSE" & _
            " = ? OR ? IS NULL AND SWITCHINVERTOPENCLOSE IS NULL) AND (MEASUREMENTCHANNEL = ?" & _
            " OR ? IS NULL AND MEASUREMENTCHANNEL IS NULL) AND (DIGITALINSTRUMENTDATA = ? OR " & _
            "? IS NULL AND DIGITALINSTRUMENTDATA IS NULL) AND (CONTACTTYPECODE = ? OR ? IS NU" & _
            "LL AND CONTACTTYPECODE IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CATEGORYCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CATEGORYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CATEGORYCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CATEGORYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENTITYROLECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQAMPLITUDE", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQAMPLITUDE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQAMPLITUDE1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQAMPLITUDE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQTRIG", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQTRIG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQTRIG1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQTRIG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE1001", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REQUIREDRESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REQUIREDRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REQUIREDRESOLUTION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REQUIREDRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRIGAMPLUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRIGAMPLUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRIGAMPLUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRIGAMPLUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WAVEFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WAVEFORMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WAVEFORMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WAVEFORMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQUENCYDUTYCYCLE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQUENCYDUTYCYCLE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQUENCYDUTYCYCLE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQUENCYDUTYCYCLE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWITCHINVERTOPENCLOSE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWITCHINVERTOPENCLOSE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWITCHINVERTOPENCLOSE1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWITCHINVERTOPENCLOSE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MEASUREMENTCHANNEL", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MEASUREMENTCHANNEL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MEASUREMENTCHANNEL1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MEASUREMENTCHANNEL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIGITALINSTRUMENTDATA", System.Data.OleDb.OleDbType.BigInt, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIGITALINSTRUMENTDATA", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIGITALINSTRUMENTDATA1", System.Data.OleDb.OleDbType.BigInt, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIGITALINSTRUMENTDATA", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTACTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTACTTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTACTTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTACTTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO ENTITY(FUNCCODE, ENTITYROLECODE, CATEGORYCODE, QUANTITYCODE, RANGE0, " & _
            "RANGE100, RANGEUNITCODE, DIOMCODE, PTYPECODE, TEMPSCALECODE, STYPECODE, RJMODECOD" & _
            "E, RJVALUE, RJUNITCODE, WIRECOUNTCODE, EXTSTYPECODE, EXTWIRECOUNTCODE, FREQTRIG," & _
            " FREQAMPLITUDE, TRIGAMPLUNITCODE, WAVEFORMCODE, REQUIREDRESOLUTION, FREQUENCYDUT" & _
            "YCYCLE, SWITCHINVERTOPENCLOSE, MEASUREMENTCHANNEL, DIGITALINSTRUMENTDATA,CONTACT" & _
            "TYPECODE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?," & _
            " ?, ?, ?, ?, ?,?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CATEGORYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CATEGORYCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PTYPECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPSCALECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "STYPECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJMODECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, "RJVALUE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJUNITCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WIRECOUNTCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTSTYPECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTWIRECOUNTCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FREQTRIG", System.Data.OleDb.OleDbType.[Double], 8, "FREQTRIG"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FREQAMPLITUDE", System.Data.OleDb.OleDbType.[Double], 8, "FREQAMPLITUDE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRIGAMPLUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRIGAMPLUNITCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WAVEFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WAVEFORMCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REQUIREDRESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, "REQUIREDRESOLUTION"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FREQUENCYDUTYCYCLE", System.Data.OleDb.OleDbType.[Integer], 4, "FREQUENCYDUTYCYCLE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWITCHINVERTOPENCLOSE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "SWITCHINVERTOPENCLOSE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MEASUREMENTCHANNEL", System.Data.OleDb.OleDbType.[Integer], 4, "MEASUREMENTCHANNEL"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DIGITALINSTRUMENTDATA", System.Data.OleDb.OleDbType.BigInt, 8, "DIGITALINSTRUMENTDATA"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CONTACTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CONTACTTYPECODE"))
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, FUNCCODE, ENTITYROLECODE, CATEGORYCODE, QUANTITYCODE, RANGE0, RANGE1" & _
            "00, RANGEUNITCODE, DIOMCODE, PTYPECODE, TEMPSCALECODE, STYPECODE, RJMODECODE, RJV" & _
            "ALUE, RJUNITCODE, WIRECOUNTCODE, EXTSTYPECODE, EXTWIRECOUNTCODE, FREQTRIG, FREQA" & _
            "MPLITUDE, TRIGAMPLUNITCODE, WAVEFORMCODE, REQUIREDRESOLUTION, FREQUENCYDUTYCYCLE" & _
            ", SWITCHINVERTOPENCLOSE, MEASUREMENTCHANNEL, DIGITALINSTRUMENTDATA, CONTACTTYPEC" & _
            "ODE FROM ENTITY WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE ENTITY SET FUNCCODE = ?, ENTITYROLECODE = ?, CATEGORYCODE = ?, QUANTITYCOD" & _
            "E = ?, RANGE0 = ?, RANGE100 = ?, RANGEUNITCODE = ?, DIOMCODE = ?, PTYPECODE = ?, " & _
            "TEMPSCALECODE = ?, STYPECODE = ?, RJMODECODE = ?, RJVALUE = ?, RJUNITCODE = ?, W" & _
            "IRECOUNTCODE = ?, EXTSTYPECODE = ?, EXTWIRECOUNTCODE = ?, FREQTRIG = ?, FREQAMPLI" & _
            "TUDE = ?, TRIGAMPLUNITCODE = ?, WAVEFORMCODE = ?, REQUIREDRESOLUTION = ?, FREQUEN" & _
            "CYDUTYCYCLE = ?, SWITCHINVERTOPENCLOSE =?, MEASUREMENTCHANNEL =?, DIGITALINSTRUMENTDATA =?, CONTACTTYPECOD" & _
            "E=? WHERE (CODE = ?) AND (CATEGORYCODE = ? OR ? IS NULL AND CATEGORYCODE IS NULL" & _
            ") AND (DIOMCODE = ? OR ? IS NULL AND DIOMCODE IS NULL) AND (ENTITYROLECODE = ? O" & _
            "R ? IS NULL AND ENTITYROLECODE IS NULL) AND (EXTSTYPECODE = ? OR ? IS NULL AND E" & _
            "XTSTYPECODE IS NULL) AND (EXTWIRECOUNTCODE = ? OR ? IS NULL AND EXTWIRECOUNTCODE" & _
            " IS NULL) AND (FREQAMPLITUDE = ? OR ? IS NULL AND FREQAMPLITUDE IS NULL) AND (FR" & _
            "EQTRIG = ? OR ? IS NULL AND FREQTRIG IS NULL) AND (FUNCCODE = ? OR ? IS NULL AND" & _
            " FUNCCODE IS NULL) AND (PTYPECODE = ? OR ? IS NULL AND PTYPECODE IS NULL) AND (Q" & _
            "UANTITYCODE = ? OR ? IS NULL AND QUANTITYCODE IS NULL) AND (RANGE0 = ? OR ? IS N" & _
            "ULL AND RANGE0 IS NULL) AND (RANGE100 = ? OR ? IS NULL AND RANGE100 IS NULL) AND" & _
            " (RANGEUNITCODE = ? OR ? IS NULL AND RANGEUNITCODE IS NULL) AND (REQUIREDRESOLUT" & _
            "ION = ? OR ? IS NULL AND REQUIREDRESOLUTION IS NULL) AND (RJMODECODE = ? OR ? IS" & _
            " NULL AND RJMODECODE IS NULL) AND (RJUNITCODE = ? OR ? IS NULL AND RJUNITCODE IS" & _
            " NULL) AND (RJVALUE = ? OR ? IS NULL AND RJVALUE IS NULL) AND (STYPECODE = ? OR " & _
            "? IS NULL AND STYPECODE IS NULL) AND (TEMPSCALECODE = ? OR ? IS NULL AND TEMPSCA" & _
            "LECODE IS NULL) AND (TRIGAMPLUNITCODE = ? OR ? IS NULL AND TRIGAMPLUNITCODE IS N" & _
            "ULL) AND (WAVEFORMCODE = ? OR ? IS NULL AND WAVEFORMCODE IS NULL) AND (WIRECOUNT" & _
            "CODE = ? OR ? IS NULL AND WIRECOUNTCODE IS NULL) AND (FREQUENCYDUTYCYCLE = ? OR " & _
            "? IS NULL AND FREQUENCYDUTYCYCLE IS NULL) AND (SWITCHINVERTOPENCLOSE = ? OR ? IS" & _
            " NULL AND SWITCHINVERTOPENCLOSE IS NULL) AND (MEASUREMENTCHANNEL = ? OR ? IS NULL" & _
            " AND MEASUREMENTCHANNEL IS NULL) AND (DIGITALINSTRUMENTDATA = ? OR ? IS NULL AND" & _
            " DIGITALINSTRUMENTDATA IS NULL) AND (CONTACTTYPECODE = ? OR ? IS NULL AND CONTACT" & _
            "TYPECODE IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, "ENTITYROLECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CATEGORYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "CATEGORYCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, "QUANTITYCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE0", System.Data.OleDb.OleDbType.[Double], 8, "RANGE0"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGE100", System.Data.OleDb.OleDbType.[Double], 8, "RANGE100"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RANGEUNITCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DIOMCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "PTYPECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, "TEMPSCALECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "STYPECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJMODECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, "RJVALUE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "RJUNITCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WIRECOUNTCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTSTYPECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EXTWIRECOUNTCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FREQTRIG", System.Data.OleDb.OleDbType.[Double], 8, "FREQTRIG"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FREQAMPLITUDE", System.Data.OleDb.OleDbType.[Double], 8, "FREQAMPLITUDE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRIGAMPLUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRIGAMPLUNITCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("WAVEFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, "WAVEFORMCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REQUIREDRESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, "REQUIREDRESOLUTION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FREQUENCYDUTYCYCLE", System.Data.OleDb.OleDbType.[Integer], 4, "FREQUENCYDUTYCYCLE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWITCHINVERTOPENCLOSE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "SWITCHINVERTOPENCLOSE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MEASUREMENTCHANNEL", System.Data.OleDb.OleDbType.[Integer], 4, "MEASUREMENTCHANNEL"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DIGITALINSTRUMENTDATA", System.Data.OleDb.OleDbType.BigInt, 8, "DIGITALINSTRUMENTDATA"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CONTACTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CONTACTTYPECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CATEGORYCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CATEGORYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CATEGORYCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CATEGORYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIOMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIOMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENTITYROLECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ENTITYROLECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ENTITYROLECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTSTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTSTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EXTWIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EXTWIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQAMPLITUDE", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQAMPLITUDE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQAMPLITUDE1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQAMPLITUDE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQTRIG", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQTRIG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQTRIG1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQTRIG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_PTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "PTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_QUANTITYCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QUANTITYCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE0", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE01", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE100", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGE1001", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGE100", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RANGEUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RANGEUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REQUIREDRESOLUTION", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REQUIREDRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REQUIREDRESOLUTION1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REQUIREDRESOLUTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJMODECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJMODECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_RJVALUE1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "RJVALUE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPSCALECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPSCALECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRIGAMPLUNITCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRIGAMPLUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRIGAMPLUNITCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRIGAMPLUNITCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WAVEFORMCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WAVEFORMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WAVEFORMCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WAVEFORMCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_WIRECOUNTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "WIRECOUNTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQUENCYDUTYCYCLE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQUENCYDUTYCYCLE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FREQUENCYDUTYCYCLE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FREQUENCYDUTYCYCLE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWITCHINVERTOPENCLOSE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWITCHINVERTOPENCLOSE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWITCHINVERTOPENCLOSE1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWITCHINVERTOPENCLOSE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MEASUREMENTCHANNEL", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MEASUREMENTCHANNEL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MEASUREMENTCHANNEL1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MEASUREMENTCHANNEL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIGITALINSTRUMENTDATA", System.Data.OleDb.OleDbType.BigInt, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIGITALINSTRUMENTDATA", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DIGITALINSTRUMENTDATA1", System.Data.OleDb.OleDbType.BigInt, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DIGITALINSTRUMENTDATA", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTACTTYPECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTACTTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTACTTYPECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTACTTYPECODE", System.Data.DataRowVersion.Original, Nothing))
        '
        'DsEntityBlock1
        '
        Me.DsEntityBlock1.DataSetName = "dsEntityBlock"
        Me.DsEntityBlock1.Locale = New System.Globalization.CultureInfo("fi-FI")
        CType(Me.DsEntityBlock1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Points all four commands at the caller's connection and transaction, so every adapter
    ''' operation runs inside that transaction. Call it before Fill or Update. The transaction must
    ''' belong to that same connection.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)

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
