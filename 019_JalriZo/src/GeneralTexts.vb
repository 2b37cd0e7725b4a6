''' <summary>
''' Numbers the common dialog and button texts from 0 to 22, and the last block adds alias names
''' that reuse those values. Because aliases are equal values, cOk, msgOK_ID and btn_ok_text all
''' compare equal to Ok (1), and None, NOTSPECIFIED and NUL all equal 0.
''' </summary>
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
    New_ = 10
    Yes = 11
    No = 12
    Replace = 13
    Details = 14
    Help = 15
    Abort = 16
    Skip = 17
    Define = 18
    Export = 19
    Back = 20
    [Next] = 21
    Finish = 22
    ' Other names the designers use for the same texts.
    None = _ENTERED_
    NOTSPECIFIED = _ENTERED_
    NUL = _ENTERED_
    msgOK_ID = Ok
    cOk = Ok
    btn_ok_text = Ok
    rsCancel = Cancel
    cCancel = Cancel
    msgCancel_ID = Cancel
    btn_cancel_text = Cancel
    CancelButton = Cancel
    g_button_delete = Delete
    DeleteButton = Delete
    g_button_close = Close
    g_button_export = Export
    rsBack = Back
    rsNext = [Next]
    rsFinish = Finish
End Enum
