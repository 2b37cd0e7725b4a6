Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Lifetime

Partial Class DtViewBase

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

        Dim lease As ILease = DirectCast(RemotingServices.GetLifetimeService(DirectCast(Me._BxDataSource, MarshalByRefObject)), ILease)
        If lease IsNot Nothing Then
            lease.Unregister(Me)
        End If

    End Sub


    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.   
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

End Class
