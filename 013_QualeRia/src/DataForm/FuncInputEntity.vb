' Specializes the shared function input/output entity editor for the input side. Assigning a data
' source tags the quantity, method and category lists as input and binds them to their combo
' boxes. Field captions get a localized "Input" prefix, and ToString supplies the control's
' localized caption.
Namespace DataForm

    Public Class FuncInputEntity
        Inherits FuncIOEntityBase

#Region "IDtViewDataSource Implementation"

        ''' <summary>
        ''' Hidden from designer serialization, so the data source is assigned at runtime rather
        ''' than written into designer code.
        ''' </summary>
        <System.ComponentModel.DesignerSerializationVisibility( _
            ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property BxDataSource() As ValleRo.IDtViewDataSource
            Get
                Return MyBase.BxDataSource
            End Get
            Set(ByVal value As ValleRo.IDtViewDataSource)
                ' The base setter runs first; a Nothing value then returns early, leaving the
                ' combo boxes' existing list sources untouched.
                MyBase.BxDataSource = value
                If value Is Nothing Then Return
                ' Each list is marked as input before it is bound, so its combo box receives a
                ' list already set to the input direction.
                funcIOEntityData.QuantityList.InputOutput = ValleRo.InOutCodes.INPUT
                cboQuantity.BxListSource = funcIOEntityData.QuantityList
                funcIOEntityData.MethodList.InputOutput = ValleRo.InOutCodes.INPUT
                cboDIOMethod.BxListSource = funcIOEntityData.MethodList
                funcIOEntityData.CategoryList.InputOutput = ValleRo.InOutCodes.INPUT
                cboCategory.BxListSource = funcIOEntityData.CategoryList
            End Set
        End Property

#End Region

        Protected Overrides Function GetFriendlyNameByField(ByVal sTable As String, ByVal sField As String) As String
            ' Every caption returned starts with this prefix; with default texts, RANGE0 yields
            ' "Input Low Range".
            Dim sInput As String = TalbedexLang.LangMan.GetuniversalText("Input", "Input") & " "
            Select Case sField
                Case "RANGE0"
                    Return sInput & TalbedexLang.LangMan.GetuniversalText("Range_0", "Low Range")
                Case "RANGE100"
                    Return sInput & TalbedexLang.LangMan.GetuniversalText("Range_100", "High Range")
                Case "RANGEUNITCODE"
                    Return sInput & TalbedexLang.LangMan.GetuniversalText("Range_Unit", "Range Unit")
                Case "RJUNITCODE"
                    Return sInput & TalbedexLang.LangMan.GetuniversalText("RJ_Unit", "RJ Unit")
                Case "TRIGAMPLUNITCODE"
                    ' The caption for this field depends on whether the trigger-level label is
                    ' visible when the call is made.
                    If Me.lblFreqTrigLevel.Visible Then
                        Return sInput & TalbedexLang.LangMan.GetuniversalText("Freq_Trigger_Level_Unit", "Frequency Trigger Level Unit ")
                    Else
                        Return sInput & TalbedexLang.LangMan.GetuniversalText("Freq_Amplitude_Unit", "Frequency Amplitude Unit")
                    End If
                Case Else
                    ' Unlisted fields take the base caption, still prefixed.
                    Return sInput & MyBase.GetFriendlyNameByField(sTable, sField)
            End Select

        End Function

        Public Overrides Function ToString() As String
            Return TalbedexLang.LangMan.GetFormText("InputEntity", "Input", TalbedexLang.LangMan.ReturnTextTypes.Caption)
        End Function

    End Class

End Namespace
