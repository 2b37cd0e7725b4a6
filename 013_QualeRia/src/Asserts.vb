''' <summary>
''' Assertions the result views make: a false condition is reported through Debug.Assert with the
''' given message.
''' </summary>
Friend Module Asserts

    Friend Const cnAssertSwitchDefault As String = "Select Case reached Case Else with an unexpected value."
    Friend Const cnAssertUnexpectedCondition As String = "Unexpected condition."

    Friend Sub Assert(ByVal condition As Boolean, ByVal message As String)
        Debug.Assert(condition, message)
    End Sub

End Module
