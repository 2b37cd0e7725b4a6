Imports System.Reflection
Imports System.Runtime.Serialization

''' <summary>
''' The change-reason dialog of the audit trail: a blank reason is not accepted.
''' </summary>
Public Class ChangeReasonTests

    <Fact>
    Public Sub EnterOnTheSaveBoxWithABlankReasonDoesNotAcceptTheDialog()
        ' GetUninitializedObject creates the handler without running any constructor, so all its
        ' fields keep their default values.
        Dim handler As LanviDor.AuditTrailHandler = CType(FormatterServices.GetUninitializedObject(GetType(LanviDor.AuditTrailHandler)), LanviDor.AuditTrailHandler)
        Using dlg As New LanviDor.frmChangeReason(handler, True)
            dlg.Show()
            Dim saveBox As Control = dlg.Controls.Find("chkSaveAsTemplate", True).Single()
            ' OnKeyUp is protected on Control, so reflection raises an Enter key-up on the
            ' checkbox. With the reason left blank, DialogResult must stay None.
            GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(saveBox, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal(DialogResult.None, dlg.DialogResult)
        End Using
    End Sub

End Class
