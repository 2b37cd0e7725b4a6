' Turns the panel's date range, person, calibrator, module, checkbox and sign-status inputs into
' an array of filter criteria, added after whatever the base class returns. When a query object
' has been assigned through QueryToExecute and is one of two known query types, the same checkbox
' states and sign status are also copied onto it while the criteria are built, so the query must
' be set before BxGetFilterCriterias runs. On load the history checkbox is made two-state and
' checked. Resizing splits the free width between the two date fields, and picking a date adds a
' start-of-day or end-of-day time. The constructor localizes labels, gives the list controls the
' session, and shows the sign-status combo only when electronic signatures are on.
Imports AlmeTor
Imports ValleRo
Imports RenmeNia
Imports ValleRo.RenleRo
Imports SytaFen

Namespace DataForm
Public Class ResultFilterView

    Private _ImageList As System.Windows.Forms.ImageList
    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return _ImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            _ImageList = Value
        End Set
    End Property

#Region "DataForm framework requirements"

    ''' <summary>
    ''' Reports every unbound field as handled without keeping the value.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Gives no value for any unbound field.
    ''' </summary>
    Protected Overrides Function BxRequestUnboundValue(ByVal sTable As String, ByVal sField As String) As Object
        Return Nothing
    End Function

    Public Overrides Sub BxEnterUIEditMode(ByVal uIEditHandler As RenmeNia.IUIEditHandler)
        MyBase.BxEnterUIEditMode(uIEditHandler)
    End Sub

    Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
        Return MyBase.GetFriendlyNameByField(sTable, sField)
    End Function

    ''' <summary>
    ''' Checkbox criteria use the view name as the table and the control name as the field, so
    ''' whatever reads them has to recognize these names rather than treat them as real columns.
    ''' </summary>
    Public Overrides Function BxGetFilterCriterias() As ValleRo.RenleRo.FilterCriteria()
        Dim aryList As New ArrayList()
        Dim filters() As ValleRo.RenleRo.FilterCriteria

        filters = MyBase.BxGetFilterCriterias()

        ' The base criteria come first, and this view's own criteria follow them in the order of
        ' the checks below.
        If filters.Length > 0 Then aryList.AddRange(filters)

        Dim crit As ValleRo.RenleRo.FilterCriteria
        ' IsDate keeps text that is not a date out of CDate. The two bounds are independent:
        ' filling only From gives one REPEATTIME criterion with " >=".
        If DtFromCalTime.Text.Length > 0 AndAlso IsDate(DtFromCalTime.Text) Then
            crit = New ValleRo.RenleRo.FilterCriteria("CALREPEATHISTORY", "REPEATTIME", CDate(DtFromCalTime.Text))
            crit.Comparison = " >="
            aryList.Add(crit)
        End If
        If DtToCalTime.Text.Length > 0 AndAlso IsDate(DtToCalTime.Text) Then
            crit = New ValleRo.RenleRo.FilterCriteria("CALREPEATHISTORY", "REPEATTIME", CDate(DtToCalTime.Text))
            crit.Comparison = " <="
            aryList.Add(crit)
        End If

        ' Two criteria are added for one person, on MADEBY and on MADEBY2. The second carries
        ' Condition " OR ", unlike the first.
        If cboPerson.Text.Length > 0 Then
            crit = New ValleRo.RenleRo.FilterCriteria("CALREPEATHISTORY", "MADEBY", cboPerson.Text)
            aryList.Add(crit)
            'Handle multiuser field.
            crit = New ValleRo.RenleRo.FilterCriteria("CALREPEATHISTORY", "MADEBY2", cboPerson.Text)
            crit.Condition = " OR "
            aryList.Add(crit)
        End If

        ' Both an empty selection and the combo's NothingItem placeholder mean no calibrator
        ' filter. Otherwise the selected Calibrator's DbCode is used.
        If Not cboCalibrator.SelectedItem Is Nothing AndAlso Not TypeOf cboCalibrator.SelectedItem Is DtComboBox.NothingItem Then
            crit = New ValleRo.RenleRo.FilterCriteria("CALIBRATOR", "CALIBRATORCODE", CType(cboCalibrator.SelectedItem, ValleRo.RenleRo.Calibrator).DbCode)
            aryList.Add(crit)
        End If

        If Not cboModule.SelectedItem Is Nothing AndAlso Not TypeOf cboModule.SelectedItem Is DtComboBox.NothingItem Then
            crit = New ValleRo.RenleRo.FilterCriteria("CALMODULE", "CALMODULECODE", CType(cboModule.SelectedItem, ValleRo.RenleRo.CalModule).DbCode)
            aryList.Add(crit)
        End If

        ' An Indeterminate state adds nothing. Checked or unchecked adds a criterion whose value
        ' is True or False.
        If Not chkApproved.CheckState = CheckState.Indeterminate Then
            crit = New ValleRo.RenleRo.FilterCriteria("ResultFilterView", "chkApproved", chkApproved.Checked)
            aryList.Add(crit)
        End If

        If Not chkAsFound.CheckState = CheckState.Indeterminate Then
            crit = New ValleRo.RenleRo.FilterCriteria("ResultFilterView", "chkAsFound", chkAsFound.Checked)
            aryList.Add(crit)
        End If

        If Not chkAsLeft.CheckState = CheckState.Indeterminate Then
            crit = New ValleRo.RenleRo.FilterCriteria("ResultFilterView", "chkAsLeft", chkAsLeft.Checked)
            aryList.Add(crit)
        End If

        If Not chkSearchCalHistory.CheckState = CheckState.Indeterminate Then
            crit = New ValleRo.RenleRo.FilterCriteria("ResultFilterView", "chkSearchCalHistory", chkSearchCalHistory.Checked)
            aryList.Add(crit)
        End If

        If Not cboSignStatus.SelectedItem Is Nothing AndAlso Not TypeOf cboSignStatus.SelectedItem Is DtComboBox.NothingItem Then
            crit = New ValleRo.RenleRo.FilterCriteria("ResultFilterView", "cboSignStatus", CType(cboSignStatus.SelectedItem, ValleRo.RenleRo.ListObj).DbCode)
            aryList.Add(crit)
        End If


        ' The query object also receives the raw CheckState values, including Indeterminate, even
        ' though Indeterminate adds nothing to the criteria list. Only the two query types tested
        ' here are updated; any other QueryBase gets no settings.
        If Not QueryToExecute Is Nothing Then
            If TypeOf QueryToExecute Is ElreTix.Position.QueryPosBase Then
                With CType(QueryToExecute, ElreTix.Position.QueryPosBase)
                    .RESApproved = chkApproved.CheckState
                    If cboSignStatus.SelectedItem Is Nothing Or TypeOf cboSignStatus.SelectedItem Is DtComboBox.NothingItem Then
                        ' A status code of 0 stands for no sign-status selection, for both the
                        ' placeholder and an empty selection.
                        .RESStatusCode = 0
                    Else
                        .RESStatusCode = CType(cboSignStatus.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
                    End If
                    ' SearchHistory takes a Boolean, because OnLoad turns this box into a
                    ' two-state box.
                    .SearchHistory = chkSearchCalHistory.Checked
                    .AsFoundRepeat = chkAsFound.CheckState
                    .AsLeftRepeat = chkAsLeft.CheckState
                End With
            ElseIf TypeOf QueryToExecute Is ElreTix.Device.QueryDevBase Then
                With CType(QueryToExecute, ElreTix.Device.QueryDevBase)
                    .RESApproved = chkApproved.CheckState
                    If cboSignStatus.SelectedItem Is Nothing Or TypeOf cboSignStatus.SelectedItem Is DtComboBox.NothingItem Then
                        .RESStatusCode = 0
                    Else
                        .RESStatusCode = CType(cboSignStatus.SelectedItem, ValleRo.RenleRo.ListObj).DbCode
                    End If
                    .SearchHistory = chkSearchCalHistory.Checked
                    .AsFoundRepeat = chkAsFound.CheckState
                    .AsLeftRepeat = chkAsLeft.CheckState
                End With
            End If
        End If


        ' ToArray with the element type builds a typed array, so the cast to FilterCriteria()
        ' succeeds.
        Return CType(aryList.ToArray(GetType(ValleRo.RenleRo.FilterCriteria)), ValleRo.RenleRo.FilterCriteria())
    End Function

    ''' <summary>
    ''' Set by the caller and read only in BxGetFilterCriterias. It stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Private _QueryToExecute As ValleRo.RenleRo.QueryBase

    Public Property QueryToExecute() As ValleRo.RenleRo.QueryBase
        Get
            Return _QueryToExecute
        End Get
        Set(ByVal Value As ValleRo.RenleRo.QueryBase)
            _QueryToExecute = Value
        End Set
    End Property

#End Region

#Region "Calibration date control handling"

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        ' Without the third state, clicks only move between checked and unchecked, so
        ' BxGetFilterCriterias adds the history criterion.
        Me.chkSearchCalHistory.ThreeState = False
        Me.chkSearchCalHistory.Checked = False

        'Force rise of Checked status event.
        Me.chkSearchCalHistory.Checked = True

    End Sub

    Private Sub ResultFilterView_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Half of the width left after the From field's left edge, the dash label and a 16 px
        ' margin, kept between 124 and 222. For example, Width 500, Left 100 and a label width of
        ' 10 give (500-100-10-16)/2 = 187. Width 300 gives 87, which is raised to 124.
        DtFromCalTime.Width = CInt((Me.Width - DtFromCalTime.Left - lblViiva.Width - 16) / 2)

        If DtFromCalTime.Width < 124 Then
            DtFromCalTime.Width = 124
        ElseIf DtFromCalTime.Width > 222 Then
            DtFromCalTime.Width = 222
        End If

        ' The dash sits 2 px after the From field, and the To field, with the same width, starts 4
        ' px after the dash.
        lblViiva.Left = DtFromCalTime.Left + DtFromCalTime.Width + 2
        DtToCalTime.Width = DtFromCalTime.Width
        DtToCalTime.Left = lblViiva.Left + lblViiva.Width + 4
    End Sub

    Private Sub DtFromCalTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtFromCalTime.Click
        ' Only a click that carries DateRangeEventArgs changes the text. A plain click leaves it
        ' as it is.
        If TypeOf e Is System.Windows.Forms.DateRangeEventArgs Then

            If DtFromCalTime.Text.Trim.Length > 0 Then
                ' Adds midnight in the culture's long time pattern ("T"), so the " >=" bound
                ' covers the whole chosen day.
                DtFromCalTime.Text = DtFromCalTime.Text.Trim & " " & Format(CDate("00:00:00"), "T")
            End If
        End If
    End Sub

    Private Sub DtToCalTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtToCalTime.Click
        If TypeOf e Is System.Windows.Forms.DateRangeEventArgs Then

            If DtToCalTime.Text.Trim.Length > 0 Then
                ' Adds 23:59:59 so the " <=" bound includes the whole chosen day up to its last
                ' second.
                DtToCalTime.Text = DtToCalTime.Text.Trim & " " & Format(CDate("23:59:59"), "T")
            End If
        End If
    End Sub

#End Region

#Region "Constructors"

    Public Sub New(ByVal plantItem As ValleRo.RenleRo.PlantItem)
        ' MyClass.New runs this class's parameterless constructor, so both constructors end up
        ' with the same setup.
        MyClass.New()

    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Label texts come from LangMan by a form name and a control key. Some use keys from other
        ' forms (ResultView, ResultSummaryUI1), lblWorkTime reads the lblWorkHours key, and
        ' lblIncompleteCalibration uses GetuniversalText instead.
        lblFree1.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFree1", "Free Text 1")
        lblFree2.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFree2", "Free Text 2")
        lblFree3.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFree3", "Free Text 3")
        lblFree4.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFree4", "Free Text 4")
        lblFree5.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFree5", "Free Text 5")
        lblFreeCheck1.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFreeCheck1", "Free Check 1")
        lblFreeCheck2.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFreeCheck2", "Free Check 2")
        lblFreeCheck3.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFreeCheck3", "Free Check 3")
        lblFreeCheck4.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFreeCheck4", "Free Check 4")
        lblFreeCheck5.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblFreeCheck5", "Free Check 5")

        lblWorkTime.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblWorkHours", "Time Spent")
        lblCalNote.Text = TalbedexLang.LangMan.GetFormText("ResultProperties", "lblCalNote", "Calibration Note")
        lblValidResult.Text = TalbedexLang.LangMan.GetFormText("ResultView", "lblValidResult", "Valid Result")
        lblIncompleteCalibration.Text = TalbedexLang.LangMan.GetuniversalText("FilterIncompleteCalibration", "Incomplete Calibration")

        lblCertificate.Text = TalbedexLang.LangMan.GetFormText("ResultSummaryUI1", "lblCertNumber", "Certificate number")

        ' All four list controls share the single application session.
        Me.UserList1.Session = Talbedex.Session
        Me.CalibratorList1.Session = Talbedex.Session
        Me.CalibratorModuleList1.Session = Talbedex.Session
        Me.SignStatusList.Session = Talbedex.Session

        ' The session is cast to BrideLia.Session to read the audit-trail setting.
        If CType(Talbedex.Session, BrideLia.Session).AppSettings.AuditTrail.ElectronicSignature Then
            Me.cboSignStatus.Visible = True
        Else
            Me.cboSignStatus.Visible = False
        End If

        ' Called after the label texts and the sign-status visibility are set.
        BxReCreateLayout()
    End Sub

#End Region

End Class
End Namespace
