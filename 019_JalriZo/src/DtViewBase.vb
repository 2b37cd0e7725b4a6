Imports System.ComponentModel

''' <summary>
''' Base of the data views: an auto-positioning container that draws its caption at the top. The
''' caption is translatable; its right-click menu (Edit Text) can be switched off.
''' </summary>
Public Class DtViewBase
    Inherits AlmeTor.AutoPosControlBase
    Implements ITranslatableControl

    ''' <summary>
    ''' Names that share a value are the same style, so Highlighted (1) paints exactly as Bold.
    ''' OnPaint compares only against Normal, Style3D, Frame and GroupLine, and draws every caption
    ''' that is not Normal in bold, including 3D, frame and group-line captions.
    ''' </summary>
    Public Enum CaptionStyles
        Normal = 0
        Bold = 1
        Style3D = 2
        Frame = 3
        GroupLine = 4
        ' Other names the designers use for the same styles.
        clStyle_Default = Normal
        csCaption = Normal
        Colon = Normal
        Custom = Normal
        Indented = Normal
        TopMid = Normal
        SeparateRow = Normal
        Novell = Normal
        Highlighted = Bold
        DARK_THREE_D_FACE = Style3D
        bmp_Rectangle = Frame
        VS_LINE = GroupLine
        ShowLines = GroupLine
        BAR = GroupLine
    End Enum

    ''' <summary>
    ''' Kept in a field so DisablePopUpMenu can tell whether this menu is the one attached, and can
    ''' put it back.
    ''' </summary>
    Private ReadOnly _langMenu As LangMenu

    Public Sub New()
        MyBase.New()
        _langMenu = New LangMenu(Me)
        ContextMenu = _langMenu
        ' Repaints the whole control on resize, so the caption band and group line follow the new
        ' Width.
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Private _BxCaption As String
    Private _originalCaption As String
    <Description("Caption shown at the top of the view.")>
    Public Property BxCaption As String
        Get
            Return _BxCaption
        End Get
        Set(value As String)
            ' Only the first non-Nothing caption is recorded as the original. Later captions, such
            ' as those from BxChangeText, leave it unchanged.
            If _originalCaption Is Nothing Then _originalCaption = value
            _BxCaption = value
            Invalidate()
        End Set
    End Property

    <Description("Background of the caption band.")>
    Public Property CaptColor As Color = SystemColors.Control

    Private _BxCaptionStyle As CaptionStyles
    Public Property BxCaptionStyle As CaptionStyles
        Get
            Return _BxCaptionStyle
        End Get
        Set(value As CaptionStyles)
            _BxCaptionStyle = value
            Invalidate()
        End Set
    End Property

    Private _BxShowCaption As Boolean
    Public Property BxShowCaption As Boolean
        Get
            Return _BxShowCaption
        End Get
        Set(value As Boolean)
            _BxShowCaption = value
            Invalidate()
        End Set
    End Property

    Private _BxSeparatorLine As Boolean
    <Description("Draws a line across the view below the caption.")>
    Public Property BxSeparatorLine As Boolean
        Get
            Return _BxSeparatorLine
        End Get
        Set(value As Boolean)
            _BxSeparatorLine = value
            Invalidate()
        End Set
    End Property

    <Browsable(False)>
    Public Property DisablePopUpMenu As Boolean
        Get
            ' True whenever any other menu is attached, not only when it is Nothing. Setting False
            ' puts the language menu back and replaces that other menu.
            Return ContextMenu IsNot _langMenu
        End Get
        Set(value As Boolean)
            ContextMenu = If(value, Nothing, _langMenu)
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The band is the font height plus 4. For example, a font height of 13 gives a 17-pixel
        ' band. It is computed even when no caption is drawn, so the separator line stays at the
        ' same height.
        Dim captionHeight As Integer = Font.Height + 4
        ' A hidden caption or an empty one draws no band, border or text.
        If _BxShowCaption AndAlso Not String.IsNullOrEmpty(_BxCaption) Then
            Dim band As New Rectangle(0, 0, Width, captionHeight)
            Using captionBrush As New SolidBrush(CaptColor)
                e.Graphics.FillRectangle(captionBrush, band)
            End Using
            If _BxCaptionStyle = CaptionStyles.Style3D Then ControlPaint.DrawBorder3D(e.Graphics, band, Border3DStyle.RaisedInner)
            ' The font is created on every paint and disposed after it.
            Using captionFont As New Font(Font, If(_BxCaptionStyle = CaptionStyles.Normal, FontStyle.Regular, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, _BxCaption, captionFont, New Point(2, 2), ForeColor)
                If _BxCaptionStyle = CaptionStyles.GroupLine Then
                    ' The text starts at x = 2, so the line begins 4 pixels after the text ends.
                    ' With 80-pixel text and a 17-pixel band, it runs from x = 86 at y = 8 to
                    ' Width - 2.
                    Dim textEnd As Integer = 6 + TextRenderer.MeasureText(_BxCaption, captionFont).Width
                    e.Graphics.DrawLine(SystemPens.ControlDark, textEnd, captionHeight \ 2, Width - 2, captionHeight \ 2)
                End If
            End Using
        End If
        ' The frame is drawn around the whole client area, whether or not the caption is shown.
        If _BxCaptionStyle = CaptionStyles.Frame Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        ' Drawn at the band's lower edge, also when the caption is hidden.
        If _BxSeparatorLine Then e.Graphics.DrawLine(SystemPens.ControlDark, 0, captionHeight, Width, captionHeight)
    End Sub

#Region "ITranslatableControl"
    Public Sub BxChangeText(ByVal sNewText As String) Implements ITranslatableControl.BxChangeText
        ' Going through BxCaption repaints the view and leaves the recorded original caption
        ' alone.
        BxCaption = sNewText
    End Sub
    Public Function BxGetOriginalText() As String Implements ITranslatableControl.BxGetOriginalText
        ' Falls back to the current caption when no original has been recorded.
        Return If(_originalCaption, _BxCaption)
    End Function
    <Browsable(False)>
    Public ReadOnly Property BxText As String Implements ITranslatableControl.BxText
        Get
            Return _BxCaption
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
#End Region

End Class
