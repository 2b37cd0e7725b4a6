#Region " Imports List "
Imports System
Imports System.Windows.Forms
Imports System.Security.Principal
Imports System.Collections.Generic
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
#End Region
Friend Class OptLDAPSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls exist only after InitializeComponent runs; touching them earlier finds Nothing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
