Imports BrideLia.DataAware
Imports ValleRo.RenleRo

Namespace AppComp
''' <summary>
''' The drop-down list of the calibrators and calibrator models that a procedure recommends. The
''' checked entries come from and go back to the procedure's text box as names joined by ", ",
''' the same text the procedure's data gives (GetRecommendedCalibrators).
''' </summary>
Public Class frmRecommendedCalibratorsSelect
    Inherits System.Windows.Forms.Form

    Private WithEvents lvCalibrators As New ListView
    Private WithEvents butOk As New System.Windows.Forms.Button
    Private WithEvents butCancel As New System.Windows.Forms.Button
    Private ReadOnly recommendedList As New RecommendedCalibratorList
    ''' <summary>
    ''' Stays False until OnLoad, so the ItemCheck handler leaves check changes alone until the form
    ''' has been loaded.
    ''' </summary>
    Private _isEditable As Boolean
    Private _isLoaded As Boolean
    ''' <summary>
    ''' Exposed through the ok property; only the OK button sets it, so a cancelled or never-shown
    ''' form reports False.
    ''' </summary>
    Private _ok As Boolean

    Public Sub New(ByVal ilsObjects As ImageList, ByVal sCalibrators As String, ByVal isEditable As Boolean, ByVal isScale As Boolean)
        MyBase.New()
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        lvCalibrators.Dock = DockStyle.Fill
        lvCalibrators.View = View.Details
        lvCalibrators.HeaderStyle = ColumnHeaderStyle.None
        lvCalibrators.CheckBoxes = True
        lvCalibrators.SmallImageList = ilsObjects
        lvCalibrators.Columns.Add("", 200)
        Dim buttons As New FlowLayoutPanel
        buttons.Dock = DockStyle.Bottom
        buttons.FlowDirection = FlowDirection.RightToLeft
        buttons.AutoSize = True
        butOk.Text = TalbedexLang.LangMan.GetuniversalText("OK", "OK")
        butCancel.Text = TalbedexLang.LangMan.GetuniversalText("Cancel", "Cancel")
        buttons.Controls.Add(butCancel)
        buttons.Controls.Add(butOk)
        Controls.Add(lvCalibrators)
        Controls.Add(buttons)

        recommendedList.Session = Talbedex.Session
        recommendedList.GetWeightSets = isScale
        Dim selected As New List(Of String)
        ' Names are split only on ", " exactly, and empty entries are dropped. Each name is
        ' trimmed and upper-cased, so " cal a, Cal B" selects the entries whose text is "CAL A" or
        ' "CAL B" in any case. An empty string checks nothing.
        For Each name As String In sCalibrators.Split(New String() {", "}, StringSplitOptions.RemoveEmptyEntries)
            selected.Add(name.Trim.ToUpper)
        Next
        For Each obj As Base In recommendedList.GetObjects()
            Dim item As New ListViewItem(obj.ToString)
            If TypeOf obj Is IFace Then item.ImageIndex = CInt(CType(obj, IFace).ImageIndex)
            ' The tag keeps the listed object so that the code lists can read its DbCode and tell
            ' calibrators from calibrator models.
            item.Tag = obj
            item.Checked = selected.Contains(obj.ToString.Trim.ToUpper)
            lvCalibrators.Items.Add(item)
        Next
        _isEditable = isEditable
        ' A non-editable form still shows the checked entries, but OK is disabled, so its choice
        ' can't be confirmed.
        butOk.Enabled = isEditable
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        _isLoaded = True
    End Sub

    Public Property ok() As Boolean
        Get
            Return _ok
        End Get
        Set(ByVal Value As Boolean)
            _ok = Value
        End Set
    End Property

    Private Sub lvCalibrators_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lvCalibrators.ItemCheck
        ' Parsed as (Not _isEditable) And _isLoaded. Once loaded, a read-only form undoes every
        ' check change by restoring the current value.
        If Not _isEditable And _isLoaded Then e.NewValue = e.CurrentValue
    End Sub

    Private Sub lvCalibrators_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles lvCalibrators.Resize
        ' The list has a single column, which is kept as wide as the visible area so names are not
        ' cut off early.
        If lvCalibrators.Columns.Count > 0 Then lvCalibrators.Columns(0).Width = lvCalibrators.ClientSize.Width
    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butOk.Click
        ok = True
        ' The form is hidden rather than closed, which leaves it and its checked items available
        ' for the caller to read after OK.
        Hide()
    End Sub

    Private Sub butCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butCancel.Click
        Close()
    End Sub

    ''' <summary>The checked names joined by ", ".</summary>
    Public Function CalibratorList() As String
        Dim names As New List(Of String)
        For Each item As ListViewItem In lvCalibrators.Items
            If item.Checked Then names.Add(item.Text)
        Next
        ' Follows the list's order, not the order of the input text. For example, checked entries
        ' "A" and "C" give "A, C", and no checked entries give an empty string.
        Return String.Join(", ", names.ToArray)
    End Function

    ''' <summary>The codes of the checked calibrators.</summary>
    Public Function CalibratorCodeList() As ArrayList
        Dim codes As New ArrayList
        For Each item As ListViewItem In lvCalibrators.Items
            ' Calibrator models and any other tagged objects are skipped here;
            ' CalibratorModelCodeList collects the models.
            If item.Checked AndAlso TypeOf item.Tag Is Calibrator Then codes.Add(CType(item.Tag, Calibrator).DbCode)
        Next
        Return codes
    End Function

    ''' <summary>The codes of the checked calibrator models.</summary>
    Public Function CalibratorModelCodeList() As ArrayList
        Dim codes As New ArrayList
        For Each item As ListViewItem In lvCalibrators.Items
            ' Like CalibratorCodeList, but it keeps only calibrator models. An entry is never in
            ' both lists.
            If item.Checked AndAlso TypeOf item.Tag Is CalibratorModel Then codes.Add(CType(item.Tag, CalibratorModel).DbCode)
        Next
        Return codes
    End Function
End Class
End Namespace
