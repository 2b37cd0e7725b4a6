' Edits the due-for-calibration settings held in the session's application settings: an interval,
' its unit and whether due dates are recalculated. The constructor fills the unit combo and lays
' out the form. BxUpdateFromSource copies the settings into the controls, and EndEdit writes them
' back through GetDataFromFields. When the audit trail is enabled, each changed value is logged
' before it is overwritten. The interval is checked when its text box is left and again whenever
' the unit changes, by adding the interval to today's date.
Option Explicit On
Option Strict On

Imports System

Namespace DataForm
Public Class QueryDueForCalView
    Inherits QueryBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        UnitList1.Session = Talbedex.Session
        ' The combo is filled here so that PutDataInFields has items to match against the stored
        ' unit code.
        cboIntervalUnit.BxUpdateFromSource()

        Me.BxReCreateLayout()
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        Me.PutDataInFields()
    End Sub

    Private Sub PutDataInFields()

        Me.txtQueryName.Text = TalbedexLang.LangMan.GetuniversalText("QueryDueForCal", "Due for calibration")

        Me.txtQueryDescr.Text = TalbedexLang.LangMan.GetuniversalText("QueryDueForCalDesc", "Query returns functions due for calibration")

        Me.txtInterval.Text = Talbedex.Session.AppSettings.DueForCalibration.Interval.ToString

        ' Only ListObj items are compared. If none carries the stored unit code, the combo keeps
        ' its current selection.
        For Each q As Object In Me.cboIntervalUnit.Items
            If TypeOf (q) Is ValleRo.RenleRo.ListObj Then
                If DirectCast(q, ValleRo.RenleRo.ListObj).DbCode = Talbedex.Session.AppSettings.DueForCalibration.IntervalUnit Then
                    Me.cboIntervalUnit.SelectedItem = q
                    Exit For
                End If
            End If
        Next

        Me.chkDueDateRecalculation.Checked = Talbedex.Session.AppSettings.DueForCalibration.RecalculateDueDate
      
    End Sub

    Private Sub GetDataFromFields()
        Dim q As ValleRo.RenleRo.ListObj
        Dim sPreviousVal As String

        ' Non-numeric text leaves every setting unchanged. Empty text falls back to 30 below.
        If Me.txtInterval.Text.Length > 0 And Not IsNumeric(Me.txtInterval.Text) Then
            Return
        End If

        If Me.txtInterval.Text.Length = 0 Then
            Me.txtInterval.Text = "30"
        End If

        ' The audit checks run before the assignments at the end, so the old setting values can
        ' still be logged beside the new ones.
        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then

            If Not Talbedex.Session.AppSettings.DueForCalibration.Interval = CInt(Me.txtInterval.Text) Then

                Talbedex.Session.ProcessAuditTrailLog( _
                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), _
                    TalbedexLang.LangMan.GetuniversalText("Function_Due_List", "Function Due List"), _
                    Talbedex.Session.User.DbCode, _
                    "", _
                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), _
                    "", "", _
                    Me.lblInterval.Text, _
                    Talbedex.Session.AppSettings.DueForCalibration.Interval, _
                    Me.txtInterval.Text, _
                    False)

            End If

            ' The stored unit code is turned into display text by scanning the combo items for the
            ' matching DbCode. If nothing matches, the previous value is logged as Nothing.
            If Not Me.cboIntervalUnit.SelectedItem Is Nothing AndAlso Not Talbedex.Session.AppSettings.DueForCalibration.IntervalUnit = DirectCast(Me.cboIntervalUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode Then
                sPreviousVal = Nothing
                For Each q In Me.cboIntervalUnit.Items
                    If q.DbCode = Talbedex.Session.AppSettings.DueForCalibration.IntervalUnit Then
                        sPreviousVal = q.ToString
                        Exit For
                    End If
                Next
                Talbedex.Session.ProcessAuditTrailLog( _
                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), _
                    TalbedexLang.LangMan.GetuniversalText("Function_Due_List", "Function Due List"), _
                    Talbedex.Session.User.DbCode, _
                    "", _
                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), _
                    "", "", _
                    Me.lblInterval.Text, _
                    sPreviousVal, _
                    Me.cboIntervalUnit.SelectedItem.ToString, _
                    False)
            End If

            If Not Talbedex.Session.AppSettings.DueForCalibration.RecalculateDueDate = Me.chkDueDateRecalculation.Checked Then

                Talbedex.Session.ProcessAuditTrailLog( _
                    TalbedexLang.LangMan.GetuniversalText("Options", "Options"), _
                    TalbedexLang.LangMan.GetuniversalText("Function_Due_List", "Function Due List"), _
                    Talbedex.Session.User.DbCode, _
                    "", _
                    TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), _
                    "", "", _
                    Me.lblDueDateRecalculation.Text, _
                    Talbedex.Session.AppSettings.DueForCalibration.RecalculateDueDate, _
                    Me.chkDueDateRecalculation.Checked.ToString, _
                    False)

            End If
        End If

        ' CInt rounds numeric text with decimals, so "2.5" is stored as 2 and "3.5" as 4.
        Talbedex.Session.AppSettings.DueForCalibration.Interval = CInt(Me.txtInterval.Text)
        ' With no unit selected, the stored unit code is kept as it was.
        If Not Me.cboIntervalUnit.SelectedItem Is Nothing Then
            Talbedex.Session.AppSettings.DueForCalibration.IntervalUnit = DirectCast(Me.cboIntervalUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
        End If
        Talbedex.Session.AppSettings.DueForCalibration.RecalculateDueDate = Me.chkDueDateRecalculation.Checked
    End Sub

    ''' <summary>
    ''' Editing is always allowed on this form.
    ''' </summary>
    Public Overrides Function EditAllowed() As Boolean
        Return True
    End Function

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        Me.Select()
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        ' The base class finishes its edit first, and then the control values are copied into the
        ' session settings.
        Me.GetDataFromFields()
    End Sub

    Private Sub txtInterval_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInterval.Validating
        Dim myError As String
        ' Empty text passes this check. Otherwise the text must be numeric and lie between 0 and
        ' Short.MaxValue (32767), so "-1" or "40000" show an error. Setting e.Cancel keeps focus
        ' in the box.
        If txtInterval.Text.Length > 0 And (Not IsNumeric(Me.txtInterval.Text) OrElse CDbl(txtInterval.Text) < 0 OrElse CDbl(txtInterval.Text) > Short.MaxValue) Then
            myError = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
            Dim mystring As String = TalbedexLang.LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
            MessageBox.Show(Me, mystring, myError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Else
            ' let's check limits:
            If Not IsValidInterval() Then
                e.Cancel = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Validates the interval by turning it into a date offset from today according to the unit
    ''' code. Code -50 adds i days, -51 adds 7 × i days, -52 adds i months and -53 adds i years. For
    ''' example, 3 with unit -51 adds 21 days. Any other code, including 0 when no unit is selected,
    ''' leaves sResult at Date.MinValue and so fails. If the resulting date would pass the end of
    ''' the calendar, the Date call throws, the exception is caught and the value also fails.
    ''' </summary>
    Private Function IsValidInterval() As Boolean
        Dim i As Integer     ' the value
        Dim s As Integer = 0 ' the result 
        Dim sResult As Date = Date.MinValue
        Dim code As Integer
        Dim myError As String

        Try
            ' Text that CInt cannot convert is cleared and treated as valid.
            i = CInt(Me.txtInterval.Text)
        Catch e As Exception ' not a number
            i = 0
            Me.txtInterval.Text = ""
            Return True
        End Try

        If Not Me.cboIntervalUnit.SelectedItem Is Nothing Then
            code = CType(Me.cboIntervalUnit.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
        End If

        Try
            Select Case code
                Case -50
                    s = i
                    sResult = Date.Today.AddDays(CDbl(s))
                Case -51
                    s = 7 * i
                    sResult = Date.Today.AddDays(CDbl(s))
                Case -52
                    s = i
                    sResult = Date.Today.AddMonths(s)
                Case -53
                    s = i

                    sResult = Date.Today.AddYears(s)

            End Select
        Catch ex As Exception
            sResult = Date.MinValue
        End Try

        If sResult.Equals(Date.MinValue) Then
            myError = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
            Dim mystring As String = TalbedexLang.LangMan.GetDialogText("wrong_value", "Illegal value! The data entered in field can't be used.")
            MessageBox.Show(Me, mystring, myError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus is sent back to the interval box even when this check was started by a change
            ' of unit.
            Me.txtInterval.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub cboIntervalUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIntervalUnit.SelectedIndexChanged
        ' A change of unit can push an accepted interval out of range, so the check runs again.
        ' Its result is ignored and the selection is not reverted.
        Me.IsValidInterval()
    End Sub


    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

    End Sub
End Class
End Namespace
