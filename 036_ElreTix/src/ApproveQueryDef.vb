''' <summary>
''' Two enumerations: four built-in query kinds and a three-state check value.
''' </summary>
Public Enum DefaultQueries
    ALL
    FREE
    DUEFOR
    DUEWITHIN
End Enum

Public Enum ApproveState
    unchecked
    checked
    Indeterminate
End Enum
