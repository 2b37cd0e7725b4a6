Imports TalbedexLang

''' <summary>
''' Caption label whose text the user can replace through its right-click menu (Edit Text).
''' </summary>
Public Class Label
    Inherits AlmeTor.Label
    Implements ITranslatableControl

    Private _originalText As String

    Public Sub New()
        MyBase.New()
        ContextMenu = New LangMenu(Me)
    End Sub

    ''' <summary>The first text given (the designer's) is kept as the original text.</summary>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            If _originalText Is Nothing Then _originalText = value
            MyBase.Text = value
        End Set
    End Property

    ''' <summary>
    ''' In LangMan's edit mode (the UI text editor) the new text also goes into the UI texts, at
    ''' /CLIENT_SIDE/FORMS/&lt;screen&gt;/&lt;label&gt; (screen: the view or form that holds the label), so
    ''' that LangMan.EndEdit saves it.
    ''' </summary>
    Public Sub BxChangeText(ByVal sNewText As String) Implements ITranslatableControl.BxChangeText
        Text = sNewText
        If LangMan.IsEditMode Then PutIntoUITexts(sNewText)
    End Sub

    Private Sub PutIntoUITexts(ByVal sNewText As String)
        Dim screen As Control = Parent
        While screen IsNot Nothing AndAlso Not TypeOf screen Is DtViewBase AndAlso Not TypeOf screen Is System.Windows.Forms.Form
            screen = screen.Parent
        End While
        If screen Is Nothing Then Return
        Dim screenId As String = screen.Name
        If TypeOf screen Is Form AndAlso DirectCast(screen, Form).sTextId <> "" Then screenId = DirectCast(screen, Form).sTextId
        If screenId = "" OrElse Name = "" Then Return
        Dim doc As Xml.XmlDocument = LangMan.xmlDoc
        Dim node As Xml.XmlNode = doc.DocumentElement
        If node Is Nothing Then node = doc.AppendChild(doc.CreateElement("CLIENT_SIDE"))
        For Each part As String In New String() {"FORMS", screenId, Name}
            Dim child As Xml.XmlNode = node.ChildNodes.Cast(Of Xml.XmlNode)().FirstOrDefault(Function(n) n.NodeType = Xml.XmlNodeType.Element AndAlso n.Name = part)
            If child Is Nothing Then child = node.AppendChild(doc.CreateElement(part))
            node = child
        Next
        DirectCast(node, Xml.XmlElement).SetAttribute("text", sNewText)
    End Sub

    Public Function BxGetOriginalText() As String Implements ITranslatableControl.BxGetOriginalText
        Return If(_originalText, Text)
    End Function
    Public ReadOnly Property BxText As String Implements ITranslatableControl.BxText
        Get
            Return Text
        End Get
    End Property
    Public Function BxGetSize() As Size Implements ITranslatableControl.BxGetSize
        Return Size
    End Function
    Public Function BxGetLocation() As Point Implements ITranslatableControl.BxGetLocation
        Return Location
    End Function
    Public Sub BxLaunchEnterNewText() Implements ITranslatableControl.BxLaunchEnterNewText
        Translator.UserEnterNewText(Me)
    End Sub
End Class

''' <summary>
''' Button whose text can be one of the general texts; _ENTERED_ keeps the text as entered.
''' </summary>
Public Class Button
    Inherits AlmeTor.Button

    Private Shared ReadOnly _generalKeys() As String = {"", "Ok", "Cancel", "Close", "Edit", "Apply", "Print", "Save", "Load", "Delete", "New", "Yes", "No", "Replace", "Details", "Help", "Abort", "Skip", "Define", "Export", "Back", "Next", "Finish"}
    Private Shared ReadOnly _generalTexts() As String = {"", "OK", "Cancel", "Close", "Edit", "Apply", "Print", "Save", "Load", "Delete", "New", "Yes", "No", "Replace", "Details", "Help", "Abort", "Skip", "Define", "Export", "< Back", "Next >", "&Finish"}

    Private _BxTextSel As GeneralTexts
    <System.ComponentModel.Description("General text shown on the button; _ENTERED_ keeps the entered text.")>
    Public Property BxTextSel As GeneralTexts
        Get
            Return _BxTextSel
        End Get
        Set(value As GeneralTexts)
            _BxTextSel = value
            If value <> GeneralTexts._ENTERED_ Then Text = LangMan.GetButtonText(_generalKeys(value), _generalTexts(value))
        End Set
    End Property
End Class

Public Class CheckBox : Inherits AlmeTor.CheckBox : End Class
Public Class ComboBox : Inherits AlmeTor.ComboBox : End Class
Public Class TabPage : Inherits System.Windows.Forms.TabPage : End Class
''' <summary>
''' Form whose texts are held in the UI texts under sTextId (/CLIENT_SIDE/FORMS/&lt;sTextId&gt;).
''' </summary>
Public Class Form
    Inherits System.Windows.Forms.Form
    Public Property sTextId As String = ""
    ' Read by QualeRia (013): the help topic its forms hand to Help.ShowHelp and their edit bars.
    <System.ComponentModel.Description("The URL for some page in the helpfile")>
    Public Property BxHelpURL As String
End Class
