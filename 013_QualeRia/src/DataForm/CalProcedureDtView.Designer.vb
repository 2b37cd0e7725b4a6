Namespace DataForm
Partial Class CalProcedure
    Inherits RenmeNia.DtViewWithFilterBase

End Class
End Namespace
