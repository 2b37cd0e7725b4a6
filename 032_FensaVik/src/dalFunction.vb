''' <summary>
''' Moves rows of the FUNC table between the database and the typed dataset DsFunction1 through the
''' adapter daFunction. The select loads the row matching one FUNCCODE, and the table mapping routes
''' its result into FUNC with same-named columns. Insert and update write every other column, and
''' the insert omits FUNCCODE. All four commands start on the designer-built dbConnection.
''' SetDbParameters repoints them to a caller's connection and transaction, so it must run before
''' the adapter fills or updates inside that transaction.
''' </summary>
Public Class dalFunction
    Inherits dalBase

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Chains to the parameterless constructor so that the commands and the adapter exist
        ' before the component joins the container.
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
        ' When disposing is False, the designer components are left alone and only the base
        ' disposal runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Serves only as the starting connection for the four commands, and SetDbParameters replaces
    ''' it on each command.
    ''' </summary>
    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
    Public WithEvents daFunction As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsFunction1 As FensaVik.dsFunction
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Update and delete match every original value, so a row changed since loading matches nothing
    ''' and the adapter reports a concurrency violation.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OLE DB parameters are positional and must follow the ? order; each nullable column takes two
    ''' Original parameters, for "= ?" and "? IS NULL".
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

    'Note: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.daFunction = New System.Data.OleDb.OleDbDataAdapter()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.DsFunction1 = New FensaVik.dsFunction()

        CType(Me.DsFunction1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""sqlhost.example\ELVILIX"";Tag with column collation when possible=False" & _
            ";Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist " & _
            "Security Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WS01;Use Encryption fo" & _
            "r Data=False;Packet Size=4096"
        '
        'daFunction
        '
        Me.daFunction.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daFunction.InsertCommand = Me.OleDbInsertCommand1
        Me.daFunction.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daFunction.SelectCommand = Me.OleDbSelectCommand1
        Me.daFunction.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "FUNC", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("FUNCCODE", "FUNCCODE"), New System.Data.Common.DataColumnMapping("POSCODE", "POSCODE"), New System.Data.Common.DataColumnMapping("DEVCODE", "DEVCODE"), New System.Data.Common.DataColumnMapping("CHANNELNUMBER", "CHANNELNUMBER"), New System.Data.Common.DataColumnMapping("NAME", "NAME"), New System.Data.Common.DataColumnMapping("ABBREVIATION", "ABBREVIATION"), New System.Data.Common.DataColumnMapping("LASTMODIFYTIME", "LASTMODIFYTIME"), New System.Data.Common.DataColumnMapping("STATUS", "STATUS"), New System.Data.Common.DataColumnMapping("EVENTCLASSCODE", "EVENTCLASSCODE"), New System.Data.Common.DataColumnMapping("TRANSFCODE", "TRANSFCODE"), New System.Data.Common.DataColumnMapping("POLYDEGREECODE", "POLYDEGREECODE"), New System.Data.Common.DataColumnMapping("SWSETPOINT", "SWSETPOINT"), New System.Data.Common.DataColumnMapping("SWSETACTION", "SWSETACTION"), New System.Data.Common.DataColumnMapping("SWRESETPOINT", "SWRESETPOINT"), New System.Data.Common.DataColumnMapping("SWDEADBAND", "SWDEADBAND"), New System.Data.Common.DataColumnMapping("INITCCNT", "INITCCNT"), New System.Data.Common.DataColumnMapping("CALCNT", "CALCNT"), New System.Data.Common.DataColumnMapping("NOTE", "NOTE"), New System.Data.Common.DataColumnMapping("UFTEXT1", "UFTEXT1"), New System.Data.Common.DataColumnMapping("UFTEXT2", "UFTEXT2"), New System.Data.Common.DataColumnMapping("UFTEXT3", "UFTEXT3"), New System.Data.Common.DataColumnMapping("UFTEXT4", "UFTEXT4"), New System.Data.Common.DataColumnMapping("UFTEXT5", "UFTEXT5"), New System.Data.Common.DataColumnMapping("UFBOOLEAN1", "UFBOOLEAN1"), New System.Data.Common.DataColumnMapping("UFBOOLEAN2", "UFBOOLEAN2"), New System.Data.Common.DataColumnMapping("UFBOOLEAN3", "UFBOOLEAN3"), New System.Data.Common.DataColumnMapping("UFBOOLEAN4", "UFBOOLEAN4"), New System.Data.Common.DataColumnMapping("UFBOOLEAN5", "UFBOOLEAN5"), New System.Data.Common.DataColumnMapping("XMLTAG", "XMLTAG"), New System.Data.Common.DataColumnMapping("TEMPLATE", "TEMPLATE"), New System.Data.Common.DataColumnMapping("REPEATABILITYFORMULACODE", "REPEATABILITYFORMULACODE")})})
        Me.daFunction.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM FUNC WHERE (FUNCCODE = ?) AND (ABBREVIATION = ? OR ? IS NULL AND ABBR" & _
            "EVIATION IS NULL) AND (CALCNT = ? OR ? IS NULL AND CALCNT IS NULL) AND (CHANNELN" & _
            "UMBER = ? OR ? IS NULL AND CHANNELNUMBER IS NULL) AND (DEVCODE = ? OR ? IS NULL " & _
            "AND DEVCODE IS NULL) AND (EVENTCLASSCODE = ? OR ? IS NULL AND EVENTCLASSCODE IS " & _
            "NULL) AND (INITCCNT = ? OR ? IS NULL AND INITCCNT IS NULL) AND (LASTMODIFYTIME =" & _
            " ? OR ? IS NULL AND LASTMODIFYTIME IS NULL) AND (NAME = ? OR ? IS NULL AND NAME " & _
            "IS NULL) AND (POLYDEGREECODE = ? OR ? IS NULL AND POLYDEGREECODE IS NULL) AND (PO" & _
            "SCODE = ? OR ? IS NULL AND POSCODE IS NULL) AND (REPEATABILITYFORMULACODE = ? OR" & _
            " ? IS NULL AND REPEATABILITYFORMULACODE IS NULL) AND (STATUS = ? OR ? IS NULL AND" & _
            " STATUS IS NULL) AND (SWDEADBAND = ? OR ? IS NULL AND SWDEADBAND IS NULL) AND (S" & _
            "WRESETPOINT = ? OR ? IS NULL AND SWRESETPOINT IS NULL) AND (SWSETACTION = ? OR ?" & _
            " IS NULL AND SWSETACTION IS NULL) AND (SWSETPOINT = ? OR ? IS NULL AND SWSETPOINT" & _
            " IS NULL) AND (TEMPLATE = ? OR ? IS NULL AND TEMPLATE IS NULL) AND (TRANSFCODE = " & _
            "? OR ? IS NULL AND TRANSFCODE IS NULL) AND (UFBOOLEAN1 = ? OR ? IS NULL AND UFBO" & _
            "OLEAN1 IS NULL) AND (UFBOOLEAN2 = ? OR ? IS NULL AND UFBOOLEAN2 IS NULL) AND (UFB" & _
            "OOLEAN3 = ? OR ? IS NULL AND UFBOOLEAN3 IS NULL) AND (UFBOOLEAN4 = ? OR ? IS NUL" & _
            "L AND UFBOOLEAN4 IS NULL) AND (UFBOOLEAN5 = ? OR ? IS NULL AND UFBOOLEAN5 IS NULL" & _
            ") AND (UFTEXT1 = ? OR ? IS NULL AND UFTEXT1 IS NULL) AND (UFTEXT2 = ? OR ? IS NUL" & _
            "L AND UFTEXT2 IS NULL) AND (UFTEXT3 = ? OR ? IS NULL AND UFTEXT3 IS NULL) AND (UF" & _
            "TEXT4 = ? OR ? IS NULL AND UFTEXT4 IS NULL) AND (UFTEXT5 = ? OR ? IS NULL AND UFT" & _
            "EXT5 IS NULL) AND (XMLTAG = ? OR ? IS NULL AND XMLTAG IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ABBREVIATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ABBREVIATION1", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ABBREVIATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALCNT", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALCNT1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CHANNELNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CHANNELNUMBER1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CHANNELNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INITCCNT", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INITCCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INITCCNT1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INITCCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LASTMODIFYTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LASTMODIFYTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LASTMODIFYTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POLYDEGREECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POLYDEGREECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POLYDEGREECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POLYDEGREECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REPEATABILITYFORMULACODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REPEATABILITYFORMULACODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REPEATABILITYFORMULACODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REPEATABILITYFORMULACODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWDEADBAND", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWDEADBAND", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWDEADBAND1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWDEADBAND", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWRESETPOINT", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWRESETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWRESETPOINT1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWRESETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETACTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETACTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETACTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETACTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETPOINT", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETPOINT1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPLATE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPLATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPLATE1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPLATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRANSFCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRANSFCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRANSFCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRANSFCODE", System.Data.DataRowVersion.Original, Nothing))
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
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO FUNC(POSCODE, DEVCODE, CHANNELNUMBER, NAME, ABBREVIATION, LASTMODIFYT" & _
            "IME, STATUS, EVENTCLASSCODE, TRANSFCODE, POLYDEGREECODE, SWSETPOINT, SWSETACTION" & _
            ", SWRESETPOINT, SWDEADBAND, INITCCNT, CALCNT, NOTE, UFTEXT1, UFTEXT2, UFTEXT3, UF" & _
            "TEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, XMLT" & _
            "AG, TEMPLATE, REPEATABILITYFORMULACODE) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?," & _
            " ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTMODIFYTIME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCLASSCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRANSFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRANSFCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POLYDEGREECODE", System.Data.OleDb.OleDbType.[Integer], 4, "POLYDEGREECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWSETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWSETPOINT"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWSETACTION", System.Data.OleDb.OleDbType.[Integer], 4, "SWSETACTION"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWRESETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWRESETPOINT"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWDEADBAND", System.Data.OleDb.OleDbType.[Double], 8, "SWDEADBAND"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INITCCNT", System.Data.OleDb.OleDbType.[Integer], 4, "INITCCNT"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALCNT", System.Data.OleDb.OleDbType.[Integer], 4, "CALCNT"))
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
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPLATE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "TEMPLATE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REPEATABILITYFORMULACODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATABILITYFORMULACODE"))
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT FUNCCODE, POSCODE, DEVCODE, CHANNELNUMBER, NAME, ABBREVIATION, LASTMODIFYT" & _
            "IME, STATUS, EVENTCLASSCODE, TRANSFCODE, POLYDEGREECODE, SWSETPOINT, SWSETACTION" & _
            ", SWRESETPOINT, SWDEADBAND, INITCCNT, CALCNT, NOTE, UFTEXT1, UFTEXT2, UFTEXT3, UF" & _
            "TEXT4, UFTEXT5, UFBOOLEAN1, UFBOOLEAN2, UFBOOLEAN3, UFBOOLEAN4, UFBOOLEAN5, XMLT" & _
            "AG, TEMPLATE, REPEATABILITYFORMULACODE " & _
            "FROM FUNC WHERE (FUNCCODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "FUNCCODE"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE FUNC SET POSCODE = ?, DEVCODE = ?, CHANNELNUMBER = ?, NAME = ?, ABBREVIATI" & _
            "ON = ?, LASTMODIFYTIME = ?, STATUS = ?, EVENTCLASSCODE = ?, TRANSFCODE = ?, POLYD" & _
            "EGREECODE = ?, SWSETPOINT = ?, SWSETACTION = ?, SWRESETPOINT = ?, SWDEADBAND = ?" & _
            ", INITCCNT = ?, CALCNT = ?, NOTE = ?, UFTEXT1 = ?, UFTEXT2 = ?, UFTEXT3 = ?, UFTE" & _
            "XT4 = ?, UFTEXT5 = ?, UFBOOLEAN1 = ?, UFBOOLEAN2 = ?, UFBOOLEAN3 = ?, UFBOOLEAN4" & _
            " = ?, UFBOOLEAN5 = ?, XMLTAG = ?, TEMPLATE = ?, REPEATABILITYFORMULACODE = ? WHE" & _
            "RE (FUNCCODE = ?) AND (ABBREVIATION = ? OR ? IS NULL AND ABBREVIATION IS NULL) A" & _
            "ND (CALCNT = ? OR ? IS NULL AND CALCNT IS NULL) AND (CHANNELNUMBER = ? OR ? IS N" & _
            "ULL AND CHANNELNUMBER IS NULL) AND (DEVCODE = ? OR ? IS NULL AND DEVCODE IS NULL" & _
            ") AND (EVENTCLASSCODE = ? OR ? IS NULL AND EVENTCLASSCODE IS NULL) AND (INITCCNT " & _
            "= ? OR ? IS NULL AND INITCCNT IS NULL) AND (LASTMODIFYTIME = ? OR ? IS NULL AND " & _
            "LASTMODIFYTIME IS NULL) AND (NAME = ? OR ? IS NULL AND NAME IS NULL) AND (POLYDE" & _
            "GREECODE = ? OR ? IS NULL AND POLYDEGREECODE IS NULL) AND (POSCODE = ? OR ? IS N" & _
            "ULL AND POSCODE IS NULL) AND (REPEATABILITYFORMULACODE = ? OR ? IS NULL AND REPEA" & _
            "TABILITYFORMULACODE IS NULL) AND (STATUS = ? OR ? IS NULL AND STATUS IS NULL) AND" & _
            " (SWDEADBAND = ? OR ? IS NULL AND SWDEADBAND IS NULL) AND (SWRESETPOINT = ? OR ? " & _
            "IS NULL AND SWRESETPOINT IS NULL) AND (SWSETACTION = ? OR ? IS NULL AND SWSETACTI" & _
            "ON IS NULL) AND (SWSETPOINT = ? OR ? IS NULL AND SWSETPOINT IS NULL) AND (TEMPLAT" & _
            "E = ? OR ? IS NULL AND TEMPLATE IS NULL) AND (TRANSFCODE = ? OR ? IS NULL AND TRA" & _
            "NSFCODE IS NULL) AND (UFBOOLEAN1 = ? OR ? IS NULL AND UFBOOLEAN1 IS NULL) AND (UF" & _
            "BOOLEAN2 = ? OR ? IS NULL AND UFBOOLEAN2 IS NULL) AND (UFBOOLEAN3 = ? OR ? IS NU" & _
            "LL AND UFBOOLEAN3 IS NULL) AND (UFBOOLEAN4 = ? OR ? IS NULL AND UFBOOLEAN4 IS NUL" & _
            "L) AND (UFBOOLEAN5 = ? OR ? IS NULL AND UFBOOLEAN5 IS NULL) AND (UFTEXT1 = ? OR ?" & _
            " IS NULL AND UFTEXT1 IS NULL) AND (UFTEXT2 = ? OR ? IS NULL AND UFTEXT2 IS NULL) " & _
            "AND (UFTEXT3 = ? OR ? IS NULL AND UFTEXT3 IS NULL) AND (UFTEXT4 = ? OR ? IS NULL" & _
            " AND UFTEXT4 IS NULL) AND (UFTEXT5 = ? OR ? IS NULL AND UFTEXT5 IS NULL) AND (XML" & _
            "TAG = ? OR ? IS NULL AND XMLTAG IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, "CHANNELNUMBER"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 50, "NAME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, "ABBREVIATION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, "LASTMODIFYTIME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("STATUS", System.Data.OleDb.OleDbType.[Integer], 4, "STATUS"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCLASSCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TRANSFCODE", System.Data.OleDb.OleDbType.[Integer], 4, "TRANSFCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POLYDEGREECODE", System.Data.OleDb.OleDbType.[Integer], 4, "POLYDEGREECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWSETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWSETPOINT"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWSETACTION", System.Data.OleDb.OleDbType.[Integer], 4, "SWSETACTION"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWRESETPOINT", System.Data.OleDb.OleDbType.[Double], 8, "SWRESETPOINT"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("SWDEADBAND", System.Data.OleDb.OleDbType.[Double], 8, "SWDEADBAND"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INITCCNT", System.Data.OleDb.OleDbType.[Integer], 4, "INITCCNT"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALCNT", System.Data.OleDb.OleDbType.[Integer], 4, "CALCNT"))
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
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TEMPLATE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "TEMPLATE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REPEATABILITYFORMULACODE", System.Data.OleDb.OleDbType.[Integer], 4, "REPEATABILITYFORMULACODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ABBREVIATION", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ABBREVIATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ABBREVIATION1", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ABBREVIATION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALCNT", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALCNT1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CHANNELNUMBER", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CHANNELNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CHANNELNUMBER1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CHANNELNUMBER", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INITCCNT", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INITCCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INITCCNT1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INITCCNT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LASTMODIFYTIME", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LASTMODIFYTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_LASTMODIFYTIME1", System.Data.OleDb.OleDbType.DBTimeStamp, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "LASTMODIFYTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POLYDEGREECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POLYDEGREECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POLYDEGREECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POLYDEGREECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REPEATABILITYFORMULACODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REPEATABILITYFORMULACODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REPEATABILITYFORMULACODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REPEATABILITYFORMULACODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_STATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "STATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWDEADBAND", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWDEADBAND", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWDEADBAND1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWDEADBAND", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWRESETPOINT", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWRESETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWRESETPOINT1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWRESETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETACTION", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETACTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETACTION1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETACTION", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETPOINT", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_SWSETPOINT1", System.Data.OleDb.OleDbType.[Double], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "SWSETPOINT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPLATE", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPLATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TEMPLATE1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TEMPLATE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRANSFCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRANSFCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TRANSFCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TRANSFCODE", System.Data.DataRowVersion.Original, Nothing))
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
        '
        'DsFunction1
        '
        Me.DsFunction1.DataSetName = "dsFunction"
        Me.DsFunction1.Locale = New System.Globalization.CultureInfo("fi-FI")
        CType(Me.DsFunction1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#Region "Database command"

    ''' <summary>
    ''' Every command needs both connection and transaction: an OLE DB command run without the
    ''' pending transaction throws, and any command left out stays on the designer connection.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)
        OleDbSelectCommand1.Connection = dataConnection.DbConnection
        OleDbSelectCommand1.Transaction = dataConnection.DbTransaction

        OleDbInsertCommand1.Connection = dataConnection.DbConnection
        OleDbInsertCommand1.Transaction = dataConnection.DbTransaction

        OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction

        OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction

    End Sub

#End Region
End Class
