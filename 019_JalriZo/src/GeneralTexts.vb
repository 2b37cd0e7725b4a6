Public Enum GeneralTexts As Integer
    <CLSCompliant(False)>
    _ENTERED_ = 0
    Ok = 1
    Cancel = 2
    Close = 3
    Edit = 4
    Apply = 5
    Print = 6
    Save = 7
    Load = 8
    Delete = 9
    ''' <summary>
    ''' Named New_ because New is a Visual Basic keyword.
    ''' </summary>
    New_ = 10
    Yes = 11
    No = 12
    Replace = 13
    Details = 14
End Enum
