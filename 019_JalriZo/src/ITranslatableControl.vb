' Contract for a control whose text can be replaced, read back in original form, measured, placed,
' and edited by the user.
Imports System.Drawing
Public Interface ITranslatableControl
    Sub BxChangeText(ByVal sNewText As String)
    Function BxGetOriginalText() As String
    ReadOnly Property BxText() As String
    Function BxGetSize() As Size
    Function BxGetLocation() As Point
    Sub BxLaunchEnterNewText()
End Interface
