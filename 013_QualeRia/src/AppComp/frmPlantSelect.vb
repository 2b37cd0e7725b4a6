' Dialog for choosing a plant item from a tree. The parameterized constructor runs the designer
' setup, then configures the tree: image list, this form as handler, two initial levels and
' loading from its source. Selection and the OK button are enabled only when editable. The caller
' then reads BxSelectedPlantItem and ok. OK sets ok and hides the form, while Cancel closes it
' with ok still False.
Imports JalriZo
Imports ValleRo
Imports NorleRen.Tree
Imports BrideLia.DataAware
Imports ElreTix.DALQ

Namespace AppComp
Partial Public Class frmPlantSelect
    Inherits System.Windows.Forms.Form
    Implements ITreeHandler

    Private isEditable As Boolean

    Public Sub New(ByVal ilsObjects As ImageList, ByVal plantItem As ValleRo.RenleRo.PlantItem, ByVal isEditable As Boolean)
        ' Runs InitializeComponent first, so the controls configured below already exist.
        Me.New()

        With Me.PlantTreeView1
            .Session = Talbedex.Session
        End With
        With Me.treePlantStruct
            .ImageList = ilsObjects
            .BxTreeHandler = Me
            .BxInitialLevels = 2
            ' The tree is loaded after its image list, handler and depth are assigned, and
            ' selection is switched on or off only after loading.
            .BxUpdateFromSource()
            .BxSelectEnabled = isEditable
        End With
        Me.butOk.Enabled = isEditable
    End Sub

    Public Property BxSelectedPlantItem() As RenleRo.PlantItem
        Get
            ' TryCast yields Nothing when nothing is selected or the selected object is not a
            ' PlantItem.
            Return TryCast(treePlantStruct.BxSelectedObject, RenleRo.PlantItem)
        End Get
        Set(ByVal Value As RenleRo.PlantItem)
            treePlantStruct.BxSelectedObject = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist vom Windows Form Designer erforderlich.
        InitializeComponent()

    End Sub

#Region " Tree Handler "

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(pevent)
        ' Bottom edge of the tree: a tree at Y 8 with height 300 gives a separator at 308 across
        ' the full client width.
        Dim posy As Integer = treePlantStruct.Location.Y + treePlantStruct.Size.Height
        Dim pen As Pen = New Pen(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ActiveBorder))
        pevent.Graphics.DrawLine(pen, 0, posy, Me.ClientSize.Width, posy)
        pen.Dispose()
    End Sub

    ''' <summary>
    ''' Tree events are ignored; the handler only lets the tree be given this form.
    ''' </summary>
    Public Sub ObjectSelected(ByVal carrierNode As CarrierNode) Implements ITreeHandler.ObjectSelected
    End Sub

    Public Sub ObjectDoubleClick(ByVal carrierNode As CarrierNode) Implements ITreeHandler.ObjectDoubleClick
    End Sub

    Public Sub ObjectGotFocus(ByVal carrierNode As CarrierNode) Implements ITreeHandler.ObjectGotFocus
    End Sub

    Public Sub ObjectLostFocus(ByVal carrierNode As CarrierNode) Implements ITreeHandler.ObjectLostFocus
    End Sub

#End Region

    Private _ok As Boolean = False
    Private Sub butOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOk.Click
        ok = True
        ' Hiding rather than closing keeps the form, so the caller can still read ok and the
        ' selection.
        Hide()
    End Sub

    Public Property ok() As Boolean
        Get
            Return _ok
        End Get
        Set(ByVal Value As Boolean)
            _ok = Value
        End Set
    End Property

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCancel.Click
        Close()
    End Sub

End Class
End Namespace
