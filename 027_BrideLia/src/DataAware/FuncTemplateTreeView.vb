' Supplies tree nodes for function templates. With no parent it returns the template roots, and
' for a FuncBase parent it returns that function's sub-items; any other parent yields Nothing.
' Both lookups use the session's own connection on Oracle or while a session transaction is
' pending, otherwise a separate connection with a read-uncommitted transaction.
Imports ValleRo.RenleRo

Namespace DataAware
Public Class FuncTemplateTreeView
    Inherits TreeViewBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Function GetNodes(ByVal parent As ValleRo.RenleRo.Base) As ValleRo.RenleRo.Base()

        If parent Is Nothing Then
            If ValleRo.Helpers.IsOracle OrElse _session.IsTransactionPending Then
                Return FensaVik.DbhFunction.GetFuncTemplatesList(False, _session)
            Else
                ' The separate connection is closed in Finally, which also runs when the Return
                ' inside Try is taken or the lookup throws.
                Dim newConn As OleDb.OleDbConnection = _session.GetNewSeparatedConnection
                Dim newTrans As OleDb.OleDbTransaction = newConn.BeginTransaction(IsolationLevel.ReadUncommitted)
                Try
                    Return FensaVik.DbhFunction.GetFuncTemplatesList(False, newConn, newTrans)
                Finally
                    newConn.Close()
                End Try
            End If
        ElseIf TypeOf parent Is FuncBase Then
            Dim list As New ArrayList
            If _session.IsTransactionPending OrElse ValleRo.Helpers.IsOracle Then
                list.AddRange(_session.DbhFunction.GetSubItemsForFunc(CType(parent, ValleRo.RenleRo.FuncBase)))
            Else
                Dim newConn As OleDb.OleDbConnection = _session.GetNewSeparatedConnection
                Dim newTrans As OleDb.OleDbTransaction = newConn.BeginTransaction(IsolationLevel.ReadUncommitted)
                Try
                    list.AddRange(_session.DbhFunction.GetSubItemsForFunc(CType(parent, ValleRo.RenleRo.FuncBase), newConn, newTrans))
                Finally
                    newConn.Close()
                End Try
            End If
            ' The gathered sub-items are converted to a typed Base array for the tree.
            Return CType(list.ToArray(GetType(ValleRo.RenleRo.Base)), ValleRo.RenleRo.Base())
        Else
            Return Nothing
        End If

    End Function
End Class
End Namespace
