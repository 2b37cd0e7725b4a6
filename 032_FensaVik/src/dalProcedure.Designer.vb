Imports AldeNex.cAux

Partial Public Class dalProcedure
	Inherits FensaVik.dalBase

	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyClass.New()

		'Requerido para la compatibilidad con el Diseñador de componentes Windows Forms
		Container.Add(Me)
	End Sub

	Public Sub New()
		MyBase.New()

		'El Diseñador de componentes necesita esta llamada.
		InitializeComponent()

	End Sub

	'Component reemplaza a Dispose
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Requerido por el componente de cambio Windows Forms
	Private components As System.ComponentModel.IContainer

	Friend WithEvents dbConnection As System.Data.OleDb.OleDbConnection
	Public WithEvents daProcedure As System.Data.OleDb.OleDbDataAdapter
	Public WithEvents DsProcedure1 As FensaVik.dsProcedure
	Protected WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
	Protected WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
	Protected WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
	Protected WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
End Class
