Imports combit.ListLabel20
Imports ValleRo

Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

#Region "Callbacks"
    ''' <summary>
    ''' Defines the variables of the current list item: the report variables of its first joint,
    ''' then the history trend graphs over the repeats that the history trend selects for that joint.
    ''' Without a current item (design mode, empty list) an empty position stands in.
    ''' </summary>
    Sub LL_DefineVariables(ByVal sender As Object, ByVal e As DefineElementsEventArgs)
        Dim carrierItem As FenlaTec.List.CarrierItem = CurrentCarrierItem()
        Dim pos As Boolean = Not TypeOf carrierItem.RenleRo Is RenleRo.Dev
        Dim joints As ArrayList = GetJoints(carrierItem)
        Dim joint As BxData.JointObj = Nothing
        Dim repeatCodes As New ArrayList

        If joints IsNot Nothing AndAlso joints.Count > 0 Then
            joint = CType(joints(0), BxData.JointObj)
            repeatCodes = GetHistoryRepeatCodes(joint, pos)
        End If
        ' The variables describe the last repeat of the history, or no repeat when there is none.
        If repeatCodes.Count > 0 Then
            GetHistoryTrendVariables(joint, New RenleRo.Result("", CInt(repeatCodes(repeatCodes.Count - 1)), -1), -1, e.IsDesignMode, pos)
        Else
            GetHistoryTrendVariables(joint, New RenleRo.Result("", -1, -1), -1, e.IsDesignMode, pos)
        End If
        DefineVariables(e, LblLayoutDesc.Text)
        createGraph(e.IsDesignMode, repeatCodes)
    End Sub

    ''' <summary>
    ''' Defines one row of fields for each repeat of the history of each joint of the current list
    ''' item; DefineFields prints each row outside design mode. In design mode one row of the first
    ''' joint is defined.
    ''' </summary>
    Sub LL_DefineFields(ByVal sender As Object, ByVal e As DefineElementsEventArgs)
        Dim carrierItem As FenlaTec.List.CarrierItem = CurrentCarrierItem()
        Dim pos As Boolean = Not TypeOf carrierItem.RenleRo Is RenleRo.Dev
        Dim joints As ArrayList = GetJoints(carrierItem)
        Dim layoutDescription As String = LblLayoutDesc.Text

        If e.IsDesignMode OrElse joints Is Nothing OrElse joints.Count = 0 Then
            Dim joint As BxData.JointObj = Nothing
            If joints IsNot Nothing AndAlso joints.Count > 0 Then joint = CType(joints(0), BxData.JointObj)
            GetHistoryTrendVariables(joint, New RenleRo.Result("", -1, -1), -1, e.IsDesignMode, pos)
            DefineFields(e, layoutDescription)
            Return
        End If
        For Each joint As BxData.JointObj In joints
            For Each repeatCode As Integer In GetHistoryRepeatCodes(joint, pos)
                GetHistoryTrendVariables(joint, New RenleRo.Result("", repeatCode, -1), -1, False, pos)
                DefineFields(e, layoutDescription)
            Next
        Next
    End Sub
#End Region

#Region "Helpers of the callbacks"
    ''' <summary>
    ''' The list item under the enumerator, or an empty position when there is none.
    ''' </summary>
    Private Function CurrentCarrierItem() As FenlaTec.List.CarrierItem
        Try
            Return CType(_en.Current, FenlaTec.List.CarrierItem)
        Catch
            Return New FenlaTec.List.CarrierItem(New RenleRo.Pos("", 0))
        End Try
    End Function

    Private Function GetJoints(ByVal carrierItem As FenlaTec.List.CarrierItem) As ArrayList
        If TypeOf carrierItem.RenleRo Is RenleRo.Pos Then
            Return reportServices.GetPosJoints(_session, CType(carrierItem.RenleRo, RenleRo.Pos))
        ElseIf TypeOf carrierItem.RenleRo Is RenleRo.Dev Then
            Return reportServices.GetDevJoints(_session, CType(carrierItem.RenleRo, RenleRo.Dev))
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The repeat codes of the history trend of one joint.
    ''' </summary>
    Private Function GetHistoryRepeatCodes(ByVal joint As BxData.JointObj, ByVal pos As Boolean) As ArrayList
        If pos Then
            Return reportServices.GetPosEventsForHistoryTrend(_session, joint.PosFuncCode)
        End If
        Return reportServices.GetDevEventsForHistoryTrend(_session, joint.DevFuncCode)
    End Function
#End Region

End Class
