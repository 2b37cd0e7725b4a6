''' <summary>
''' Four target kinds, numbered 0 to 3; DataBaseMetrics holds one count for each.
''' </summary>
Public Enum TargetTypes
    Position = 0
    Device = 1
    PositionFunction = 2
    DeviceFunction = 3
End Enum

Public Structure DataBaseMetrics
    Public NumberOfPositions As Integer
    Public NumberOfDevices As Integer
    Public NumberOfPositionFunctions As Integer
    Public NumberOfDeviceFunctions As Integer
End Structure
