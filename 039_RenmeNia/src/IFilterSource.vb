Imports ValleRo
''' <summary>
''' Controls with empty strings or Nothing data add no criterion.
''' </summary>
Public Interface IFilterSource
    'Creates a FilterCriteria object array from all datacontrols in the Dt view and uses it for filtering the database.
    'If a DtDataControl has no data the corresponding table or field is not included in the FilterCriteria object
    'returns  The FilterCriteria object array containing the filter information from the DtView
    Function BxGetFilterCriterias() As RenleRo.FilterCriteria()
End Interface
