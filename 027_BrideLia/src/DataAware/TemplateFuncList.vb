' Lists function templates through GetFuncTemplatesList with True, where FuncTemplateTreeView
' passes False for its root nodes.
Imports System.Data.OleDb
Namespace DataAware
Public Class TemplateFuncList
    Inherits ListBase

    Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
        MyBase.GetObjects()
        Return FensaVik.DbhFunction.GetFuncTemplatesList(True, _session)
    End Function

End Class
End Namespace
