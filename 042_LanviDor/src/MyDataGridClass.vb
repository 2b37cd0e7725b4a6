''' <summary>
''' Grid that swallows Delete key-down messages before base processing, so Delete does nothing here;
''' all other keys pass through.
''' </summary>
Friend Class MyDataGridClass
    Inherits System.Windows.Forms.DataGridView
    Const WM_KEYDOWN As Integer = &H100
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If msg.Msg = WM_KEYDOWN AndAlso keyData = Keys.Delete Then
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
