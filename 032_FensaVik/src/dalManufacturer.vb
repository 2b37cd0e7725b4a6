Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ValleRo

''' <summary>
''' Reads one MANUFACTUR row by CODE and writes through daManufacturer. Update and delete compare
''' every original column except NOTE, so a row changed meanwhile matches nothing and the adapter
''' reports a concurrency error.
''' </summary>
Public Class dalManufacturer
    Inherits dalBase

#Region " Component Designer generated code "

    ''' <summary>
    ''' MyClass.New() runs the parameterless constructor first, so the adapter and commands exist
    ''' before Container.Add ties this component's disposal to the container.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    ''' <summary>
    ''' MyBase.New lets dalBase set itself up before InitializeComponent builds the adapter, the
    ''' dataset and the four commands.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed members are released only when disposing is True, not on the finalizer path.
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
    ''' Every command starts on this connection and keeps it until SetDbParameters replaces it.
    ''' </summary>
    Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection

    Public WithEvents daManufacturer As System.Data.OleDb.OleDbDataAdapter
    Public WithEvents DsManufacturer1 As dsManufacturer
    Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' OleDb binds ? by position, so parameter order must follow each CommandText; the duplicated
    ''' Original_ entries fill the IS NULL checks.
    ''' </summary>
    Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Parameters run in SQL order: nine SET values, then Original_CODE, then an Original_ pair per
    ''' column. Example: an original ADDRESS of Nothing fills both ADDRESS slots with null, so only
    ''' the IS NULL branch can match.
    ''' </summary>
    Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Delete takes only Original_ values, so the row must still hold what was read.
    ''' </summary>
    Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.daManufacturer = New System.Data.OleDb.OleDbDataAdapter()
        Me.dbConnection = New System.Data.OleDb.OleDbConnection()
        Me.DsManufacturer1 = New FensaVik.dsManufacturer()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        CType(Me.DsManufacturer1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'daManufacturer
        '
        Me.daManufacturer.DeleteCommand = Me.OleDbDeleteCommand1
        Me.daManufacturer.InsertCommand = Me.OleDbInsertCommand1
        Me.daManufacturer.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
        Me.daManufacturer.SelectCommand = Me.OleDbSelectCommand1
        Me.daManufacturer.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "MANUFACTUR", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("NAME", "NAME"), New System.Data.Common.DataColumnMapping("ADDRESS", "ADDRESS"), New System.Data.Common.DataColumnMapping("TELEFON", "TELEFON"), New System.Data.Common.DataColumnMapping("FAX", "FAX"), New System.Data.Common.DataColumnMapping("INTERNET", "INTERNET"), New System.Data.Common.DataColumnMapping("EMAIL", "EMAIL"), New System.Data.Common.DataColumnMapping("NOTE", "NOTE"), New System.Data.Common.DataColumnMapping("CONTPERSON", "CONTPERSON"), New System.Data.Common.DataColumnMapping("REMOVED", "REMOVED")})})
        Me.daManufacturer.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'dbConnection
        '
        Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbhost.example\SQLSRV"";Tag with column collation when possible=False;Ini" &
            "tial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist Secur" &
            "ity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WORKSTATION;Use Encryption for Data=" &
            "False;Packet Size=4096"
        '
        'DsManufacturer1
        '
        Me.DsManufacturer1.DataSetName = "dsManufacturer"
        Me.DsManufacturer1.Locale = New System.Globalization.CultureInfo("fi-FI")
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT CODE, NAME, ADDRESS, TELEFON, FAX, INTERNET, EMAIL, NOTE,  CONTPERSON, REM" &
            "OVED FROM MANUFACTUR WHERE (CODE = ?)"
        Me.OleDbSelectCommand1.Connection = Me.dbConnection
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO MANUFACTUR(NAME, ADDRESS, TELEFON, FAX, INTERNET, EMAIL, NOTE, CONTPE" &
            "RSON, REMOVED) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)"
        Me.OleDbInsertCommand1.Connection = Me.dbConnection
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ADDRESS", System.Data.OleDb.OleDbType.VarWChar, 100, "ADDRESS"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TELEFON", System.Data.OleDb.OleDbType.VarWChar, 30, "TELEFON"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FAX", System.Data.OleDb.OleDbType.VarWChar, 30, "FAX"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERNET", System.Data.OleDb.OleDbType.VarWChar, 64, "INTERNET"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EMAIL", System.Data.OleDb.OleDbType.VarWChar, 64, "EMAIL"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CONTPERSON", System.Data.OleDb.OleDbType.VarWChar, 50, "CONTPERSON"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE MANUFACTUR SET NAME = ?, ADDRESS = ?, TELEFON = ?, FAX = ?, INTERNET = ?, " &
            "EMAIL = ?, NOTE = ?, CONTPERSON = ?, REMOVED = ? WHERE (CODE = ?) AND (ADDRESS =" &
            " ? OR ? IS NULL AND ADDRESS IS NULL) AND (CONTPERSON = ? OR ? IS NULL AND CONTPE" &
            "RSON IS NULL) AND (EMAIL = ? OR ? IS NULL AND EMAIL IS NULL) AND (FAX = ? OR ? I" &
            "S NULL AND FAX IS NULL) AND (INTERNET = ? OR ? IS NULL AND INTERNET IS NULL) AND" &
            " (NAME = ? OR ? IS NULL AND NAME IS NULL) AND (REMOVED = ? OR ? IS NULL AND REMO" &
            "VED IS NULL) AND (TELEFON = ? OR ? IS NULL AND TELEFON IS NULL)"
        Me.OleDbUpdateCommand1.Connection = Me.dbConnection
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 80, "NAME"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ADDRESS", System.Data.OleDb.OleDbType.VarWChar, 100, "ADDRESS"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("TELEFON", System.Data.OleDb.OleDbType.VarWChar, 30, "TELEFON"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("FAX", System.Data.OleDb.OleDbType.VarWChar, 30, "FAX"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("INTERNET", System.Data.OleDb.OleDbType.VarWChar, 64, "INTERNET"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("EMAIL", System.Data.OleDb.OleDbType.VarWChar, 64, "EMAIL"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NOTE", System.Data.OleDb.OleDbType.VarWChar, 1073741823, "NOTE"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CONTPERSON", System.Data.OleDb.OleDbType.VarWChar, 50, "CONTPERSON"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "REMOVED"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ADDRESS", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ADDRESS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ADDRESS1", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ADDRESS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTPERSON", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTPERSON", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTPERSON1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTPERSON", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EMAIL", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EMAIL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EMAIL1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EMAIL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FAX", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FAX", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FAX1", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FAX", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERNET", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERNET", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERNET1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERNET", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TELEFON", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TELEFON", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TELEFON1", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TELEFON", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM MANUFACTUR WHERE (CODE = ?) AND (ADDRESS = ? OR ? IS NULL AND ADDRESS" &
            " IS NULL) AND (CONTPERSON = ? OR ? IS NULL AND CONTPERSON IS NULL) AND (EMAIL = " &
            "? OR ? IS NULL AND EMAIL IS NULL) AND (FAX = ? OR ? IS NULL AND FAX IS NULL) AND" &
            " (INTERNET = ? OR ? IS NULL AND INTERNET IS NULL) AND (NAME = ? OR ? IS NULL AND" &
            " NAME IS NULL) AND (REMOVED = ? OR ? IS NULL AND REMOVED IS NULL) AND (TELEFON =" &
            " ? OR ? IS NULL AND TELEFON IS NULL)"
        Me.OleDbDeleteCommand1.Connection = Me.dbConnection
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ADDRESS", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ADDRESS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ADDRESS1", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ADDRESS", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTPERSON", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTPERSON", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CONTPERSON1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CONTPERSON", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EMAIL", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EMAIL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_EMAIL1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "EMAIL", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FAX", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FAX", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_FAX1", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FAX", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERNET", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERNET", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_INTERNET1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "INTERNET", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_REMOVED1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "REMOVED", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TELEFON", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TELEFON", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_TELEFON1", System.Data.OleDb.OleDbType.VarWChar, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "TELEFON", System.Data.DataRowVersion.Original, Nothing))
        CType(Me.DsManufacturer1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

    ''' <summary>
    ''' Set all four commands; one left unset stays on dbConnection, outside the shared transaction.
    ''' </summary>
    Public Overrides Sub SetDbParameters(ByVal dataConnection As IDataConnection)
        ' Call this before Fill or Update, because OleDb refuses to run a command whose
        ' transaction belongs to a different connection.
        OleDbSelectCommand1.Connection = dataConnection.DbConnection
        OleDbSelectCommand1.Transaction = dataConnection.DbTransaction
        OleDbInsertCommand1.Connection = dataConnection.DbConnection
        OleDbInsertCommand1.Transaction = dataConnection.DbTransaction
        OleDbUpdateCommand1.Connection = dataConnection.DbConnection
        OleDbUpdateCommand1.Transaction = dataConnection.DbTransaction
        OleDbDeleteCommand1.Connection = dataConnection.DbConnection
        OleDbDeleteCommand1.Transaction = dataConnection.DbTransaction
    End Sub

End Class
