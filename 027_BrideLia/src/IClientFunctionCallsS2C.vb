''' <summary>
''' The plant path look-ups that the server's instrument services answer for the data-access
''' handlers (DbhResult gets GetFriendlyPlantPathByPlantCode as its delegate).
''' </summary>
Public Interface IClientFunctionCallsS2C
    Function GetFriendlyPlantPathByPlantCode(ByVal plantCode As Integer) As String
    Function GetPlantCodeForFriendlyPath(ByVal sFriendlyPath As String, ByVal sSeparator As Char) As Integer
End Interface
