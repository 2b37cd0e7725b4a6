Imports System.Data.OleDb

''' <summary>
''' The component setup of dalProcedure: daProcedure reads one CALPROCEDURE row by CODE and writes
''' it back. Its commands name every column of dsProcedure.CALPROCEDURE; the database assigns CODE.
''' </summary>
Partial Public Class dalProcedure

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dbConnection = New OleDbConnection()
        Me.daProcedure = New OleDbDataAdapter()
        Me.DsProcedure1 = New FensaVik.dsProcedure()
        CType(Me.DsProcedure1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DsProcedure1.DataSetName = "dsProcedure"
        Me.DsProcedure1.Locale = New System.Globalization.CultureInfo("fi-FI")
        BuildKeyCommands(Me.daProcedure, Me.DsProcedure1.CALPROCEDURE, "CODE", Me.dbConnection)
        Me.OleDbSelectCommand1 = Me.daProcedure.SelectCommand
        Me.OleDbInsertCommand1 = Me.daProcedure.InsertCommand
        Me.OleDbUpdateCommand1 = Me.daProcedure.UpdateCommand
        Me.OleDbDeleteCommand1 = Me.daProcedure.DeleteCommand
        CType(Me.DsProcedure1, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub

End Class
