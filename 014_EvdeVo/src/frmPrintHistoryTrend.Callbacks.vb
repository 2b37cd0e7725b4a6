Imports combit.ListLabel20
Imports ValleRo

Partial Public Class frmPrintHistoryTrend
    Inherits frmBase

#Region "Callbacks"
    ''' <summary>
    ''' Defines the variables of the current list item (a position or device function): the report
    ''' variables of the last repeat of its history trend, then the history trend graphs over all
    ''' those repeats. Without a current item (design mode, empty list) an empty joint stands in,
    ''' and the services give it no repeat.
    ''' </summary>
    Sub LL_DefineVariables(ByVal sender As Object, ByVal e As DefineElementsEventArgs)
        Dim pos As Boolean
        Dim joint As BxData.JointObj = CurrentJoint(pos)
        Dim repeatCodes As ArrayList = GetHistoryRepeatCodes(joint, pos)

        If repeatCodes.Count > 0 Then
            GetHistoryTrendVariables(joint, New RenleRo.Result("", CInt(repeatCodes(repeatCodes.Count - 1)), -1), -1, e.IsDesignMode, pos)
        Else
            GetHistoryTrendVariables(joint, New RenleRo.Result("", -1, -1), -1, e.IsDesignMode, pos)
        End If
        DefineVariables(e, LblLayoutDesc.Text)
        createGraph(e.IsDesignMode, repeatCodes)
    End Sub

    ''' <summary>
    ''' Defines one row of fields for each repeat of the history trend of the current list item;
    ''' DefineFields prints each row outside design mode. In design mode, or without repeats, one
    ''' row is defined.
    ''' </summary>
    Sub LL_DefineFields(ByVal sender As Object, ByVal e As DefineElementsEventArgs)
        Dim pos As Boolean
        Dim joint As BxData.JointObj = CurrentJoint(pos)
        Dim repeatCodes As ArrayList = GetHistoryRepeatCodes(joint, pos)
        Dim layoutDescription As String = LblLayoutDesc.Text

        If e.IsDesignMode OrElse repeatCodes.Count = 0 Then
            GetHistoryTrendVariables(joint, New RenleRo.Result("", -1, -1), -1, e.IsDesignMode, pos)
            DefineFields(e, layoutDescription)
            Return
        End If
        For Each repeatCode As Integer In repeatCodes
            GetHistoryTrendVariables(joint, New RenleRo.Result("", repeatCode, -1), -1, False, pos)
            DefineFields(e, layoutDescription)
        Next
    End Sub
#End Region

#Region "Helpers of the callbacks"
    ''' <summary>
    ''' The joint of the function under the enumerator (pos tells a position function from a device
    ''' function), or an empty joint (codes 0) when there is none, as frmPrintReport uses an empty
    ''' position.
    ''' </summary>
    Private Function CurrentJoint(ByRef pos As Boolean) As BxData.JointObj
        Dim func As Object = Nothing
        pos = True
        Try
            func = CType(_en.Current, FenlaTec.List.CarrierItem).RenleRo
        Catch
        End Try
        If TypeOf func Is RenleRo.PosFunc Then
            Return reportServices.GetPosJointByFuncCode(_session, CType(func, RenleRo.PosFunc).FuncCode)
        ElseIf TypeOf func Is RenleRo.DevFunc Then
            pos = False
            Return reportServices.GetDevJointByFuncCode(_session, CType(func, RenleRo.DevFunc).FuncCode)
        End If
        Return New BxData.JointObj(0, 0, 0, 0)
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
