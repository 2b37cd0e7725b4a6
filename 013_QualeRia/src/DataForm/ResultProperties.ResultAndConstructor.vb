Imports ValtaRa

Namespace DataForm
Partial Public Class ResultProperties
    Inherits RenmeNia.DtViewBase

#Region "Result & Calibrator Properties"
    ' ==============================================================================================================
    ' =                                     Result & Calibrator Properties                                         =
    ' ==============================================================================================================

    Public Sub SetRepeatResult(ByVal propertyData As CalnRepeatResult)
        RepeatResult = propertyData

        'set the repeatcode after first getting the data so that
        'the ui properties are hidden or shown according to resultdata
        ResultPropertyViewData1.RepeatCode = propertyData.RepeatCode

        ' Refreshed after RepeatResult and RepeatCode are set, so the unit combos read from the
        ' newly assigned result.
        cboTempUnit.BxUpdateFromSource()
        cboPressUnit.BxUpdateFromSource()

        ' Reads the procedure stored by SetCalnProcedure, so that call has to come first for each
        ' result shown.
        If CalnProcedure.InstruFunction.EventClass = Constants.EventClasses.Humidityonly Then
            txtDevTemp.Visible = False
            txtOutCalTemp.Visible = False
            txtInCalTemp.Visible = False
            txtEnvTemp2.Visible = False
            ' The caption is re-chained after a field that stays visible in this branch, here the
            ' work time field, because the outer calibrator temperature box is hidden.
            lblInputUncertCaption.BxPreviousField = Nothing
            lblInputUncertCaption.BxPreviousField = txtWorkTime
        Else
            ' The same panel can show a humidity-only result and then another kind, so visibility
            ' must be restored here, not only cleared above.
            txtDevTemp.Visible = True
            txtOutCalTemp.Visible = True
            txtInCalTemp.Visible = True
            txtEnvTemp2.Visible = True
            lblInputUncertCaption.BxPreviousField = Nothing
            ' With the temperature fields shown, the caption follows the outer calibrator
            ' temperature box again.
            lblInputUncertCaption.BxPreviousField = txtOutCalTemp
        End If

    End Sub
#End Region 'Result & Calibrator Properties

    ''' <summary>
    ''' Only stores the procedure; nothing is redrawn until SetRepeatResult runs, which reads it.
    ''' </summary>
    Public Sub SetCalnProcedure(ByVal calProc As CalnProcedure)
        CalnProcedure = calProc
    End Sub

    ''' <summary>
    ''' The stored procedure's function, its error calculation, and its input and output, which
    ''' RecalculateUncertainties reads.
    ''' </summary>
    Private ReadOnly Property InstruFunction() As ValtaRa.InstrumentFunction
        Get
            Return CalnProcedure.InstruFunction
        End Get
    End Property

    Private ReadOnly Property ErrCalculation() As ValtaRa.ErrCalculation
        Get
            Return CalnProcedure.InstruFunction.ErrCalculation
        End Get
    End Property

    Private ReadOnly Property Input() As ValtaRa.IOBlock
        Get
            Return CalnProcedure.InstruFunction.Input
        End Get
    End Property

    Private ReadOnly Property Output() As ValtaRa.IOBlock
        Get
            Return CalnProcedure.InstruFunction.Output
        End Get
    End Property

#Region "Constructor & Destructor"

    Public Sub New()

        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        _bInit = False

        AutoScroll = False

        ' Every data-aware component gets the session before BxReCreateLayout, which runs last in
        ' the constructor.
        ResultPropertyViewData1.Session = Talbedex.Session
        UnitList1.Session = Talbedex.Session
        UnitList2.Session = Talbedex.Session
        BxReCreateLayout()

    End Sub

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when the designer added no container-held components, so it
            ' is disposed only if present.
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region 'Constructor & Destructor

    'Required by the Windows Form Designer

End Class
End Namespace
