Namespace IoBlockUI
    ''' <summary>
    ''' Holds the RenmeNia.IoBlockUI namespace that 037's InstruFunUI imports; no view of the
    ''' namespace is in the repository.
    ''' </summary>
    Friend Module IoBlockUINamespace
    End Module
End Namespace
