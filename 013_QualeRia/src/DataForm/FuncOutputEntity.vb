' Output variant of the function entity form. When a data source is attached, it marks the
' quantity, method and category lists as Output and binds them to their combo boxes. It also
' builds field names for messages, each prefixed with the localized word "Output".
Imports System.ComponentModel
Imports TalbedexLang

Namespace DataForm
    Partial Public Class FuncOutputEntity

        Public Sub New()
            'This call is required by the Windows.Forms Form Designer.
            InitializeComponent()
        End Sub


        ''' <summary>
        ''' Hidden serialization stops the designer from writing this property into generated code.
        ''' The base setter runs before the lists are configured. Assigning Nothing only passes
        ''' through to the base and leaves the combos bound as they were.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Overrides Property BxDataSource() As ValleRo.IDtViewDataSource
            Get
                Return MyBase.BxDataSource
            End Get
            Set(ByVal Value As ValleRo.IDtViewDataSource)
                MyBase.BxDataSource = Value
                If Not Value Is Nothing Then
                    ' Each list has InputOutput set to Output before it becomes a combo's list
                    ' source.
                    MyBase.funcIOEntityData.QuantityList.InputOutput = ValleRo.InOutCodes.Output
                    Me.cboQuantity.BxListSource = MyBase.funcIOEntityData.QuantityList

                    MyBase.funcIOEntityData.MethodList.InputOutput = ValleRo.InOutCodes.Output
                    Me.cboDIOMethod.BxListSource = MyBase.funcIOEntityData.MethodList

                    MyBase.funcIOEntityData.CategoryList.InputOutput = ValleRo.InOutCodes.Output
                    Me.cboCategory.BxListSource = MyBase.funcIOEntityData.CategoryList
                End If
            End Set
        End Property


        ''' <summary>
        ''' With the default texts, sField "RANGE0" yields "Output Low Range". For TRIGAMPLUNITCODE,
        ''' a frequency quantity yields the trigger-level-unit name; otherwise the result depends on
        ''' whether lblFreqTrigLevel is visible. Any other field falls back to the base name, still
        ''' carrying the "Output " prefix.
        ''' </summary>
        Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
            Dim strName As String = LangMan.GetuniversalText("Output", "Output") + " "
            If sField = "RANGE0" Then
                Return strName + LangMan.GetuniversalText("Range_0", "Low Range")
            ElseIf sField = "RANGE100" Then
                Return strName + LangMan.GetuniversalText("Range_100", "High Range")
            ElseIf sField = "RANGEUNITCODE" Then
                Return strName + LangMan.GetuniversalText("Range_Unit", "Range Unit")
            ElseIf sField = "RJUNITCODE" Then
                Return strName + LangMan.GetuniversalText("RJ_Unit", "RJ Unit")
            ElseIf sField = "TRIGAMPLUNITCODE" Then
                If Me.Quantity = ValtaRa.Constants.Quantities.eqFREQUENCY Then
                    Return strName + LangMan.GetuniversalText("Trigger_Level_Unit", "Trigger Level Unit")
                Else
                    If Me.lblFreqTrigLevel.Visible Then
                        Return strName + LangMan.GetuniversalText("Freq_Trigger_Level_Unit", "Frequency Trigger Level Unit ")
                    Else
                        Return strName + LangMan.GetuniversalText("Freq_Amplitude_Unit", "Frequency Amplitude Unit")
                    End If
                End If
            Else
                Return strName + MyBase.GetFriendlyNameByField(sTable, sField)
            End If
        End Function

        Public Overrides Function ToString() As String
            ' The localized form title, with shortcut markers removed, is what the form shows when
            ' converted to a string.
            Return LangMan.GetFormText("OutputEntity", "Output", TalbedexLang.LangMan.ReturnTextTypes.ctNoShortcuts)
        End Function

    End Class

End Namespace
