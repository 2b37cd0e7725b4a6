' Provides a work order view with filter support: work order number, status, start date and end
' date are exposed as properties over their input controls, and the label texts and the controls
' can be read out. The status combo is filled from ProcWOViewData1's status list. It is disabled
' on BeginEdit, CreateNew and BxUpdateFromSource. Create-filter mode enables the whole view and
' has the base rebuild its layout.
Imports NorleRen
Imports BrideLia.DataAware
Imports ValleRo.RenleRo
Imports RenmeNia
Imports AlmeTor

Public Class CalProcedureWorkOrderView
    Inherits DtViewWithFilterBase

#Region "Constructors"

    ''' <summary>
    ''' Controls exist only after InitializeComponent, so the session and the status list source are
    ''' wired after it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Me.ProcWOViewData1.Session = Talbedex.Session
        Me.cboWOStatus.BxListSource = Me.ProcWOViewData1.WorkOrderStatusList

    End Sub

#End Region

#Region "Properties"

    Public Property WONumber() As String
        Get
            Return Me.txtWONumber.Text
        End Get
        Set(ByVal Value As String)
            Me.txtWONumber.Text = Value
        End Set
    End Property

    Public Property WOStatus() As Integer
        Get
            ' With no selection the getter returns 6 instead of failing on a Nothing cast.
            If Not Me.cboWOStatus.SelectedItem Is Nothing Then
                Return CType(Me.cboWOStatus.SelectedItem, ListObj).DbCode
            Else
                Return 6
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Finds the first ListObj whose DbCode equals Value. If none matches, match stays
            ' Nothing and the selection is cleared, so setting 99 with no such code makes a later
            ' get return 6.
            Dim match As Object = Nothing
            For Each item As Object In Me.cboWOStatus.Items
                If TypeOf item Is ListObj AndAlso CType(item, ListObj).DbCode = Value Then
                    match = item
                    Exit For
                End If
            Next
            Me.cboWOStatus.SelectedItem = match
        End Set
    End Property

    Public Property WOStartDate() As String
        Get
            Return Me.DtWOStartDate.Text
        End Get
        Set(ByVal Value As String)
            Me.DtWOStartDate.Text = Value
        End Set
    End Property

    Public Property WOEndDate() As String
        Get
            Return Me.DtWOEndDate.Text
        End Get
        Set(ByVal Value As String)
            Me.DtWOEndDate.Text = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' BxUpdateFromSource calls this, so the status combo stays disabled after each refresh from
    ''' the source.
    ''' </summary>
    Public Sub BxChangeLayout()
        Me.cboWOStatus.Enabled = False

    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()

        Me.cboWOStatus.Enabled = False

    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
    End Sub

    Public Overrides Sub CreateNew()
        MyBase.CreateNew()
        Me.cboWOStatus.Enabled = False

    End Sub

    Public Overrides Sub BxUpdateFromSource()
        BxChangeLayout()
    End Sub

    Public Overrides Sub BxSetContainerInCreateFilterMode()
        ' The base call runs first, then the view is enabled and the base layout is recreated.
        MyBase.BxSetContainerInCreateFilterMode()
        Me.Enabled = True
        MyBase.BxReCreateLayout()
    End Sub

    Public Function GetWONumberLabelText() As String
        Return Me.lblWONumber.Text
    End Function

    Public Function GetWOStatusLabelText() As String
        Return Me.lblWOStatus.Text
    End Function

    Public Function GetWOStartDateLabelText() As String
        Return Me.lblWOStartDate.Text
    End Function

    Public Function GetWOEndDateLabelText() As String
        Return Me.lblWOEndDate.Text
    End Function

    Public Function GetWorkOrderSubViewControls() As IDtControl()
        ' Controls are returned in this fixed order: status, end date, start date, number.
        Dim listWorkOrderControls As New List(Of IDtControl)
        listWorkOrderControls.Add(Me.cboWOStatus)
        listWorkOrderControls.Add(Me.DtWOEndDate)
        listWorkOrderControls.Add(Me.DtWOStartDate)
        listWorkOrderControls.Add(Me.txtWONumber)

        Return listWorkOrderControls.ToArray

    End Function

End Class
