' Refreshes from source by handing the call to its SignatureView field, which must be assigned
' first.
Imports NorleRen.List
Imports QualeRia.DataForm

Namespace DataForm
Friend Class SigEllaLinListView

    Inherits EllaLinListView

    Public SignatureView As SignatureView


    Public Overrides Sub BxUpdateFromSource()
        SignatureView.BxUpdateFromSource()
    End Sub


End Class
End Namespace
