Namespace DataForm
    ''' <summary>
    ''' Two values: POS has underlying value 0 and DEV has value 1.
    ''' </summary>
    Public Enum ITEM
        POS
        DEV
    End Enum
End Namespace
