Option Explicit On
Option Strict On

Namespace DataForm
''' <summary>
''' Settings page for the calibrator due-for-calibration query: the interval and its unit, kept in
''' AppSettings.DueForCalibratorCalibration (the limit date of CalibratorQueryList's due query).
''' </summary>
Public Class QueryCalibratorDueForCalView
    Inherits QueryBase

    ''' <summary>
    ''' The interval row continues below the base page's two rows, at y 56.
    ''' </summary>
    Private WithEvents lblInterval As New JalriZo.Label
    Private WithEvents txtInterval As New RenmeNia.DtTextBox
    ''' <summary>
    ''' A plain ComboBox, not a data-aware control, so BxUpdateFromSource selects its item and
    ''' EndEdit stores its DbCode by hand.
    ''' </summary>
    Private WithEvents cboIntervalUnit As New System.Windows.Forms.ComboBox
    Private ReadOnly unitList As New BrideLia.DataAware.UnitList

    Public Sub New()
        MyBase.New()
        lblInterval.Location = New System.Drawing.Point(10, 56)
        lblInterval.Size = New System.Drawing.Size(200, 20)
        lblInterval.Text = TalbedexLang.LangMan.GetuniversalText("Due_within", "Due within")
        txtInterval.Location = New System.Drawing.Point(210, 56)
        txtInterval.Size = New System.Drawing.Size(80, 20)
        ' Both controls start locked; BeginEdit unlocks them, and CancelEdit and EndEdit lock them
        ' again.
        txtInterval.ReadOnly = True
        txtInterval.BxLabelField = lblInterval
        txtInterval.BxPreviousField = txtQueryDescr
        cboIntervalUnit.Location = New System.Drawing.Point(296, 56)
        cboIntervalUnit.Size = New System.Drawing.Size(190, 21)
        cboIntervalUnit.DropDownStyle = ComboBoxStyle.DropDownList
        cboIntervalUnit.Enabled = False
        Controls.AddRange(New System.Windows.Forms.Control() {lblInterval, txtInterval, cboIntervalUnit})

        ' Quantity code and session are set before GetObjects fills the combo with the unit list
        ' items.
        unitList.QuantityCode = -5
        unitList.Session = Talbedex.Session
        cboIntervalUnit.Items.AddRange(unitList.GetObjects())
        Me.BxReCreateLayout()
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        ' Name and description come from language texts, not from the settings.
        txtQueryName.Text = TalbedexLang.LangMan.GetuniversalText("QueryCalibratorDueForCal", "Calibrators due for calibration")
        txtQueryDescr.Text = TalbedexLang.LangMan.GetuniversalText("QueryCalibratorDueForCalDesc", "Query returns calibrators due for calibration")
        Dim settings As BrideLia.AppSettings.DueForCalibratorCalibrationClass = Talbedex.Session.AppSettings.DueForCalibratorCalibration
        txtInterval.Text = settings.Interval.ToString
        ' Items are matched by DbCode; when none matches settings.IntervalUnit, the combo keeps
        ' whatever item it already had selected.
        For Each unit As Object In cboIntervalUnit.Items
            If TypeOf unit Is ValleRo.RenleRo.ListObj AndAlso DirectCast(unit, ValleRo.RenleRo.ListObj).DbCode = settings.IntervalUnit Then
                cboIntervalUnit.SelectedItem = unit
                Exit For
            End If
        Next
    End Sub

    Public Overrides Function EditAllowed() As Boolean
        Return True
    End Function

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        txtInterval.ReadOnly = False
        cboIntervalUnit.Enabled = True
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        txtInterval.ReadOnly = True
        cboIntervalUnit.Enabled = False
        ' Reloading from the settings throws away the typed interval and unit.
        BxUpdateFromSource()
    End Sub

    ''' <summary>
    ''' Stores the interval and unit, as QueryDueForCalView does for functions: empty text is
    ''' saved as 30, text that is not a number stores nothing.
    ''' </summary>
    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        txtInterval.ReadOnly = True
        cboIntervalUnit.Enabled = False
        ' Empty text becomes 30 in the box and is stored. IsNumeric also accepts decimals, which
        ' CInt rounds to even, so 2.5 is saved as 2 and 3.5 as 4. Text such as abc returns here,
        ' so neither the settings nor the audit trail are written.
        If txtInterval.Text.Length = 0 Then txtInterval.Text = "30"
        If Not IsNumeric(txtInterval.Text) Then Return
        Dim settings As BrideLia.AppSettings.DueForCalibratorCalibrationClass = Talbedex.Session.AppSettings.DueForCalibratorCalibration
        Dim caption As String = TalbedexLang.LangMan.GetuniversalText("Calibrator_Due_List", "Calibrator Due List")
        ' With the audit trail on, interval and unit changes are logged as separate entries, both
        ' under the interval label, each with its old and new value; unchanged values log nothing.
        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then
            If settings.Interval <> CInt(txtInterval.Text) Then
                Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), caption, Talbedex.Session.User.DbCode, "", _
                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblInterval.Text, settings.Interval.ToString, txtInterval.Text, False)
            End If
            ' The old unit is logged as its code and the new one as the item's text.
            If cboIntervalUnit.SelectedItem IsNot Nothing AndAlso settings.IntervalUnit <> DirectCast(cboIntervalUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode Then
                Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), caption, Talbedex.Session.User.DbCode, "", _
                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblInterval.Text, settings.IntervalUnit.ToString, cboIntervalUnit.SelectedItem.ToString, False)
            End If
        End If
        ' Values are stored whether or not the audit trail is on; with no unit selected, only the
        ' interval changes.
        settings.Interval = CInt(txtInterval.Text)
        If cboIntervalUnit.SelectedItem IsNot Nothing Then settings.IntervalUnit = DirectCast(cboIntervalUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
    End Sub
End Class
End Namespace
