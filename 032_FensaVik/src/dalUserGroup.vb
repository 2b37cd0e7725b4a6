Imports ValleRo
Imports ValleRoAll
Imports ValtaRa
Imports PrivoTia
Imports AldeNex
Imports System.Data
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Windows.Forms
Imports ElreTix

''' <summary>
''' UserGroup data access
''' </summary>
Public Class dalUserGroup
	Inherits dalBase

	''' <summary>
	''' Chains to the parameterless constructor first, so InitializeComponent has built all members
	''' before this component joins the container.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyClass.New()

		'Required for Windows.Forms Class Composition Designer support
		Container.Add(Me)

	End Sub

	''' <summary>
	''' Builds the adapter, the four commands and the dataset; the commands stay on the designer
	''' connection until SetDbParameters rebinds them.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Component Designer.
		InitializeComponent()

	End Sub

	'Component overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Contained components are released only on explicit disposal; the base Dispose runs in
		' both cases.
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

       'Required by the Component Designer
       Private components As System.ComponentModel.IContainer

       ''' <summary>
       ''' Only the designer default: SetDbParameters points the commands at another connection but
       ''' leaves this field unchanged.
       ''' </summary>
       Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
       Public WithEvents daUserGroup As System.Data.OleDb.OleDbDataAdapter
       Public WithEvents DsUserGroup1 As FensaVik.dsUserGroup
       ''' <summary>
       ''' Selects one group by CODE, so the CODE parameter's value must be set before the adapter
       ''' fills DsUserGroup1.
       ''' </summary>
       Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
       ''' <summary>
       ''' Insert leaves out CODE, so the database assigns it.
       ''' </summary>
       Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
       ''' <summary>
       ''' Update and delete match on the row's original values, so a row changed elsewhere affects
       ''' zero rows and the adapter raises a concurrency error.
       ''' </summary>
       Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
       ''' <summary>
       ''' OLE DB placeholders are positional, so each original value is bound twice, once for the
       ''' equality and once for its IS NULL test. For example, an original NAME of null fails NAME
       ''' = ? but matches ? IS NULL AND NAME IS NULL.
       ''' </summary>
       Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
       'NOTE: The following procedure is required by the Component Designer
       'It can be modified using the Windows Form Designer.  
       'Do not modify it using the code editor.
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.daUserGroup = New System.Data.OleDb.OleDbDataAdapter
           Me.dbConnection = New System.Data.OleDb.OleDbConnection
           Me.DsUserGroup1 = New FensaVik.dsUserGroup
           Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
           Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
           Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
           Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand
           CType(Me.DsUserGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
           '
           'daUserGroup
           '
           Me.daUserGroup.DeleteCommand = Me.OleDbDeleteCommand1
           Me.daUserGroup.InsertCommand = Me.OleDbInsertCommand1
           Me.daUserGroup.MissingSchemaAction = System.Data.MissingSchemaAction.AddWithKey
           Me.daUserGroup.SelectCommand = Me.OleDbSelectCommand1
           Me.daUserGroup.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "PERSONGROUP", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("CODE", "CODE"), New System.Data.Common.DataColumnMapping("NAME", "NAME")})})
           Me.daUserGroup.UpdateCommand = Me.OleDbUpdateCommand1
           '
           'dbConnection
           '
           Me.dbConnection.ConnectionString = "User ID=sa;Data Source=""dbserver.example\ELVILIX"";Tag with column collation when possible=False" & _
           ";Initial Catalog=elvilixDB;Use Procedure for Prepare=1;Auto Translate=True;Persist S" & _
           "ecurity Info=False;Provider=""SQLOLEDB.1"";Workstation ID=WORKSTATION;Use Encryption for " & _
           "Data=False;Packet Size=4096"
           '
           'DsUserGroup1
           '
           Me.DsUserGroup1.DataSetName = "dsUserGroup"
           Me.DsUserGroup1.Locale = New System.Globalization.CultureInfo("fi-FI")
           '
           'OleDbSelectCommand1
           '
           Me.OleDbSelectCommand1.CommandText = "SELECT CODE, NAME, ISSITEGROUP FROM PERSONGROUP WHERE (CODE = ?)"
           Me.OleDbSelectCommand1.Connection = Me.dbConnection
           Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("CODE", System.Data.OleDb.OleDbType.[Integer], 4, "CODE"))
           '
           'OleDbInsertCommand1
           '
           Me.OleDbInsertCommand1.CommandText = "INSERT INTO PERSONGROUP(NAME, ISSITEGROUP) VALUES (?,?)"
           Me.OleDbInsertCommand1.Connection = Me.dbConnection
           Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"))
           Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISSITEGROUP", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISSITEGROUP"))
           '
           'OleDbUpdateCommand1
           '
           Me.OleDbUpdateCommand1.CommandText = "UPDATE PERSONGROUP SET NAME = ?, ISSITEGROUP = ? WHERE (CODE = ?) AND (NAME = ? O" & _
           "R ? IS NULL AND NAME IS NULL) AND (ISSITEGROUP = ? OR ? IS NULL AND ISSITEGROUP" & _
           " IS NULL)"
           Me.OleDbUpdateCommand1.Connection = Me.dbConnection
           Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("NAME", System.Data.OleDb.OleDbType.VarWChar, 64, "NAME"))
           Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("ISSITEGROUP", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, "ISSITEGROUP"))
           Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISSITEGROUP", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISSITEGROUP", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISSITEGROUP1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISSITEGROUP", System.Data.DataRowVersion.Original, Nothing))
           '
           'OleDbDeleteCommand1
           '
           Me.OleDbDeleteCommand1.CommandText = "DELETE FROM PERSONGROUP WHERE (CODE = ?) AND (NAME = ? OR ? IS NULL AND NAME IS NU" & _
           "LL) AND (ISSITEGROUP = ? OR ? IS NULL AND ISSITEGROUP IS NULL)"
           Me.OleDbDeleteCommand1.Connection = Me.dbConnection
           Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_CODE", System.Data.OleDb.OleDbType.[Integer], 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "CODE", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_NAME1", System.Data.OleDb.OleDbType.VarWChar, 64, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "NAME", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISSITEGROUP", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISSITEGROUP", System.Data.DataRowVersion.Original, Nothing))
           Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ISSITEGROUP1", System.Data.OleDb.OleDbType.UnsignedTinyInt, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ISSITEGROUP", System.Data.DataRowVersion.Original, Nothing))
           CType(Me.DsUserGroup1, System.ComponentModel.ISupportInitialize).EndInit()

       End Sub

       ''' <summary>
       ''' Rebinds all four commands to the caller's connection and transaction, replacing the
       ''' designer connection. The transaction must be set along with the connection, because OLE
       ''' DB refuses to run a command on a connection that has a pending transaction unless the
       ''' command is enlisted in it.
       ''' </summary>
       Overloads Overrides Sub SetDbParameters(ByVal dataConnection As IDataConnection)
           ' Each command takes the connection and transaction from the same IDataConnection, so
           ' loads and saves share one transaction.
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
