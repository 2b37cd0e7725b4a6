''' <summary>
''' Wraps an OleDb data adapter over the EVENTHISTORY table. The select fetches rows for one
''' EVENTCODE, and update and delete match rows by their original values. Designer setup builds all
''' four commands on a private connection. SetDbParameters then moves them onto a caller-supplied
''' connection and transaction. Fills map the default "Table" name onto the EVENTHISTORY table of
''' the typed dataset field.
''' </summary>
Public Class dalEventHistory
    Inherits dalBase

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's own parameterless constructor, so the commands exist
        ' before the instance is added to the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit Dispose, not from finalization.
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
    ''' Its MissingSchemaAction.AddWithKey brings key information into the dataset when a fill finds
    ''' a missing column.
    ''' </summary>
    Public WithEvents daEventHistory As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsEventHistory1 As FensaVik.dsEventHistory
    ''' <summary>
    ''' Its only parameter filters on EVENTCODE, so a fill returns just the rows with that code.
    ''' </summary>
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Binds fourteen columns and leaves out EVENTCODE, so no key value is sent.
    ''' </summary>
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Its WHERE compares every original column, so a row changed elsewhere is not updated. Each
    ''' nullable original is bound twice, once for its IS NULL branch.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Deletes use the same all-column match as the update.
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection
        Me.daEventHistory = New System.Data.OleDb.OleDbDataAdapter
        Me.DsEventHistory1 = New FensaVik.dsEventHistory
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand
        CType(Me.DsEventHistory1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbhost.example\ELVILIX"";Tag with column collation when possible=False;" & _
        "Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Se" & _
        "curity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WS01;Use Encryption for Da" & _
        "ta=False;Packet Size=4096"
        '
        'daEventHistory
        '
        Me.daEventHistory.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daEventHistory.InsertCommand = Me.OleDbInsertCommand1
        Me.daEventHistory.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daEventHistory.SelectCommand = Me.OleDbSelectCommand1
        Me.daEventHistory.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "EVENTHISTORY", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("EVENTCODE", "EVENTCODE"), New System.Data.Common.DataColumnMapping("POSFUNCCODE", "POSFUNCCODE"), New System.Data.Common.DataColumnMapping("DEVFUNCCODE", "DEVFUNCCODE"), New System.Data.Common.DataColumnMapping("MAINTCODE", "MAINTCODE"), New System.Data.Common.DataColumnMapping("MODRNGCODE", "MODRNGCODE"), New System.Data.Common.DataColumnMapping("EVENTCLASSCODE", "EVENTCLASSCODE"), New System.Data.Common.DataColumnMapping("EVENTTIME", "EVENTTIME"), New System.Data.Common.DataColumnMapping("POSCODE", "POSCODE"), New System.Data.Common.DataColumnMapping("DEVCODE", "DEVCODE"), New System.Data.Common.DataColumnMapping("CALMODULECODE", "CALMODULECODE"), New System.Data.Common.DataColumnMapping("ISVALIDEVENT", "ISVALIDEVENT"), New System.Data.Common.DataColumnMapping("JOINTSTATUS", "JOINTSTATUS"), New System.Data.Common.DataColumnMapping("JOINTTIME", "JOINTTIME"), New System.Data.Common.DataColumnMapping("CERTIFICATENO", "CERTIFICATENO"), New System.Data.Common.DataColumnMapping("XMLTAG", "XMLTAG")})})
        Me.daEventHistory.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'DsEventHistory1
        '
        Me.DsEventHistory1.DataSetName = "dsEventHistory"
        Me.DsEventHistory1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT EVENTCODE, POSFUNCCODE, DEVFUNCCODE, MAINTCODE, MODRNGCODE, EVENTCLASSCOD" & _
        "E, EVENTTIME, POSCODE, DEVCODE, CALMODULECODE, ISVALIDEVENT, JOINTSTATUS, JOINTTI" & _
        "ME, CERTIFICATENO, XMLTAG FROM EVENTHISTORY WHERE (EVENTCODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO EVENTHISTORY(POSFUNCCODE, DEVFUNCCODE, MAINTCODE, MODRNGCODE, EVENTCL" & _
        "ASSCODE, EVENTTIME, POSCODE, DEVCODE, CALMODULECODE, ISVALIDEVENT, JOINTSTATUS, " & _
        "JOINTTIME, CERTIFICATENO, XMLTAG) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
        "?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MAINTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MAINTCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MODRNGCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODRNGCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCLASSCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EVENTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "EVENTTIME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISVALIDEVENT", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISVALIDEVENT"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("JOINTSTATUS", System.Data.OleDb.OleDbType.[Integer], 4, "JOINTSTATUS"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("JOINTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "JOINTTIME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CERTIFICATENO", System.Data.OleDb.OleDbType.VarWChar, 64, "CERTIFICATENO"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, "XMLTAG"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE EVENTHISTORY SET POSFUNCCODE = ?, DEVFUNCCODE = ?, MAINTCODE = ?, MODRNGCOD" & _
        "E = ?, EVENTCLASSCODE = ?, EVENTTIME = ?, POSCODE = ?, DEVCODE = ?, CALMODULECODE" & _
        " = ?, ISVALIDEVENT = ?, JOINTSTATUS = ?, JOINTTIME = ?, CERTIFICATENO = ?, XMLTA" & _
        "G = ? WHERE (EVENTCODE = ?) AND (CALMODULECODE = ? OR ? IS NULL AND CALMODULECOD" & _
        "E IS NULL) AND (CERTIFICATENO = ? OR ? IS NULL AND CERTIFICATENO IS NULL) AND (DE" & _
        "VCODE = ? OR ? IS NULL AND DEVCODE IS NULL) AND (DEVFUNCCODE = ? OR ? IS NULL AND" & _
        " DEVFUNCCODE IS NULL) AND (EVENTCLASSCODE = ? OR ? IS NULL AND EVENTCLASSCODE IS " & _
        "NULL) AND (EVENTTIME = ? OR ? IS NULL AND EVENTTIME IS NULL) AND (ISVALIDEVENT = " & _
        "? OR ? IS NULL AND ISVALIDEVENT IS NULL) AND (JOINTSTATUS = ? OR ? IS NULL AND JO" & _
        "INTSTATUS IS NULL) AND (JOINTTIME = ? OR ? IS NULL AND JOINTTIME IS NULL) AND (MA" & _
        "INTCODE = ? OR ? IS NULL AND MAINTCODE IS NULL) AND (MODRNGCODE = ? OR ? IS NULL " & _
        "AND MODRNGCODE IS NULL) AND (POSCODE = ? OR ? IS NULL AND POSCODE IS NULL) AND (P" & _
        "OSFUNCCODE = ? OR ? IS NULL AND POSFUNCCODE IS NULL) AND (XMLTAG = ? OR ? IS NULL" & _
        " AND XMLTAG IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSFUNCCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVFUNCCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MAINTCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MAINTCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("MODRNGCODE", System.Data.OleDb.OleDbType.[Integer], 4, "MODRNGCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "EVENTCLASSCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EVENTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "EVENTTIME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, "POSCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, "DEVCODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, "CALMODULECODE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISVALIDEVENT", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISVALIDEVENT"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("JOINTSTATUS", System.Data.OleDb.OleDbType.[Integer], 4, "JOINTSTATUS"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("JOINTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, "JOINTTIME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CERTIFICATENO", System.Data.OleDb.OleDbType.VarWChar, 64, "CERTIFICATENO"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, "XMLTAG"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CERTIFICATENO", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CERTIFICATENO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CERTIFICATENO1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CERTIFICATENO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVFUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTTIME1", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISVALIDEVENT", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISVALIDEVENT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISVALIDEVENT1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISVALIDEVENT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTSTATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTSTATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTSTATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTSTATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTTIME1", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAINTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAINTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAINTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAINTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODRNGCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODRNGCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODRNGCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODRNGCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSFUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG1", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM EVENTHISTORY WHERE (EVENTCODE = ?) AND (CALMODULECODE = ? OR ? IS NUL" & _
        "L AND CALMODULECODE IS NULL) AND (CERTIFICATENO = ? OR ? IS NULL AND CERTIFICATE" & _
        "NO IS NULL) AND (DEVCODE = ? OR ? IS NULL AND DEVCODE IS NULL) AND (DEVFUNCCODE " & _
        "= ? OR ? IS NULL AND DEVFUNCCODE IS NULL) AND (EVENTCLASSCODE = ? OR ? IS NULL A" & _
        "ND EVENTCLASSCODE IS NULL) AND (EVENTTIME = ? OR ? IS NULL AND EVENTTIME IS NULL" & _
        ") AND (ISVALIDEVENT = ? OR ? IS NULL AND ISVALIDEVENT IS NULL) AND (JOINTSTATUS =" & _
        " ? OR ? IS NULL AND JOINTSTATUS IS NULL) AND (JOINTTIME = ? OR ? IS NULL AND JOIN" & _
        "TTIME IS NULL) AND (MAINTCODE = ? OR ? IS NULL AND MAINTCODE IS NULL) AND (MODRNG" & _
        "CODE = ? OR ? IS NULL AND MODRNGCODE IS NULL) AND (POSCODE = ? OR ? IS NULL AND P" & _
        "OSCODE IS NULL) AND (POSFUNCCODE = ? OR ? IS NULL AND POSFUNCCODE IS NULL) AND (X" & _
        "MLTAG = ? OR ? IS NULL AND XMLTAG IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CALMODULECODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CALMODULECODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CERTIFICATENO", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CERTIFICATENO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CERTIFICATENO1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CERTIFICATENO", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_DEVFUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DEVFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTCLASSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTCLASSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EVENTTIME1", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EVENTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISVALIDEVENT", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISVALIDEVENT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISVALIDEVENT1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISVALIDEVENT", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTSTATUS", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTSTATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTSTATUS1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTSTATUS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTTIME", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_JOINTTIME1", System.Data.OleDb.OleDbType.[DBTimeStamp], 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "JOINTTIME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAINTCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAINTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MAINTCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MAINTCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODRNGCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODRNGCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_MODRNGCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "MODRNGCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSFUNCCODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_POSFUNCCODE1", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "POSFUNCCODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_XMLTAG1", System.Data.OleDb.OleDbType.VarWChar, 2000, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "XMLTAG", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsEventHistory1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    ''' <summary>
    ''' Rebinds all four commands to the caller's already open connection and transaction. Call it
    ''' before any fill or update, or the commands keep using the designer-built connection.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As ValleRo.IDataConnection)

        ' Let's use given connection. NOTE:  connection is open initially!
        OleDbSelectCommand1.Connection = dataConnection.DbConnection
        ' A command on a connection with a pending transaction must carry that transaction, or OLE
        ' DB refuses to run it.
        OleDbSelectCommand1.Transaction = dataConnection.DbTransaction

        ' Insert, update and delete get the same pair, so an adapter update writes inside the
        ' caller's transaction.
        OleDbInsertCommand1.Connection = dataConnection.DbConnection
        OleDbInsertCommand1.Transaction = dataConnection.DbTransaction

        OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction

        OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction

    End Sub

#End Region

End Class
