' Shows a set object through the embedded SetViewData1 control, passing it the object, its set
' type and the shared session. The object constructor builds the layout first, then loads data
' from the source.
Imports TalbedexLang
Imports ValleRo.RenleRo
Imports BrideLia.DataAware
Imports ValleRo

Namespace DataForm
Partial Public Class SetView
    Inherits RenmeNia.DtViewBase


#Region " Variables Declaration "

    Private _setType As ValleRo.RenleRo.SetTypes
  
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Runs the parameterless constructor first, so components and session exist before the object,
    ''' type and open flag are applied; only then does it refresh from source.
    ''' </summary>
    Public Sub New(ByVal setObj As SetObj)
        Me.new()
        Me.SetViewData1.SetObj = setObj
        Me.SetType = setObj.SetType
        Me.SetViewData1.NormalViewOpen = True
        Me.BxUpdateFromSource()
    End Sub

    Public Sub New()
        MyBase.new()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        SetViewData1.Session = Talbedex.Session

    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property BxSetObj() As SetObj
        Get
            Return Me.SetViewData1.SetObj
        End Get
    End Property

    ''' <summary>
    ''' Setting this also pushes the value into SetViewData1, keeping both in step.
    ''' </summary>
    Public Property SetType() As ValleRo.RenleRo.SetTypes
        Get
            Return _setType
        End Get
        Set(ByVal Value As ValleRo.RenleRo.SetTypes)
            _setType = Value
            Me.SetViewData1.SetType = _setType
        End Set
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Returns True for every table, field and value without using them.
    ''' </summary>
    Protected Overrides Function BxHandleUnboundData(ByVal sTable As String, ByVal sField As String, ByVal value As Object) As Boolean
        Return True
    End Function
    
    Public Overrides Function ToString() As String
        Return LangMan.GetuniversalText("SET", "Set")
    End Function

#End Region

End Class
End Namespace
