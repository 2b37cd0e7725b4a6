' The version of the program: 2.11.3, the version of this release (BrideLia.UITextSource.FILE_VERSION).
' The About dialog shows it.

<Assembly: System.Reflection.AssemblyVersion("2.11.3.0")>
<Assembly: System.Reflection.AssemblyFileVersion("2.11.3.0")>
