Namespace DataForm
    Partial Public Class FuncOutputEntity
        Inherits FuncIOEntityBase

        'Required by the Windows.Forms Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows.Forms Form Designer
        'It can be modified using the Windows.Forms Form Designer.  
        'Do not modify it using the code editor.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.SuspendLayout()
            '
            'lblSwTrigLevel
            '
            Me.lblSwTrigLevel.BxPreviousField = Me.lblContactType
            Me.lblSwTrigLevel.Location = New System.Drawing.Point(8, 367)
            '
            'FuncOutputEntity
            '
            Me.BxCaption = "Output"
            Me.BxCaptionStyle = JalriZo.DtViewBase.CaptionStyles.csCaption
            Me.EntityRole = ValtaRa.Constants.EntityRoles.Output
            Me.Name = "FuncOutputEntity"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

    End Class

End Namespace
