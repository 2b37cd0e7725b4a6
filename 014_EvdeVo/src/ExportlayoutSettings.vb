''' <summary>
''' Groups export options as public fields with no logic: seven strings default to empty, and of
''' three flags only showDialog starts True.
''' </summary>
Friend Class ExportLayoutSettings
    Public variable1 As String = ""
    Public variable2 As String = ""
    Public constant1 As String = ""
    Public constant2 As String = ""
    Public exportType As String = ""
    Public exportPath As String = ""
    Public dateFormat As String = ""
    Public quietExport As Boolean = False
    Public showDialog As Boolean = True
    Public useExportSettings As Boolean = False
End Class
