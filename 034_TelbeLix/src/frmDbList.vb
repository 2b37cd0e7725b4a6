''' <summary>
''' Lists the saved database connections from the shared client service and lets the user add, edit
''' or remove them, saving the whole list after each accepted change. The list box acts as the
''' working copy: a change is applied to its items, rebuilt into a new connection list, saved
''' through the service, and then the box is reloaded from the service. The service sits in a shared
''' field set by the parameterized constructor, so ConnectionExists works only once a form has been
''' built that way. Edit and Remove are enabled only while an item is selected.
''' </summary>
Public Class frmDbList

    ''' <summary>
    ''' Shared so the shared ConnectionExists can reach it; each newly constructed form overwrites
    ''' the value for all instances.
    ''' </summary>
    Private Shared clientSer As BrideLia.ClientServices

    Public Sub New(clientSer As BrideLia.ClientServices)
        Me.New()
        ' Must be assigned before UpdateUI runs, since UpdateUI reads the shared service.
        frmDbList.clientSer = clientSer

        UpdateUI()
        SetButtonStates()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub UpdateUI()
        lstConnections.Items.Clear()
        lstConnections.Items.AddRange(clientSer.GetAvailableDatabases().Connections)
    End Sub

    Private Sub lstConnections_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConnections.DoubleClick
        EditConnection()
    End Sub

    Private Sub butRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butRemove.Click
        If lstConnections.SelectedItem IsNot Nothing Then
            lstConnections.Items.Remove(lstConnections.SelectedItem)
            clientSer.SaveConnectionList(CreateConnectionsList())
            UpdateUI()
        End If
    End Sub

    Private Sub butAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butAdd.Click
        ' Defaults for a new connection come from the optional DbConnection configuration section;
        ' when the section is absent, the connection keeps the empty values passed to its
        ' constructor.
        Dim appSetting = CType(System.Configuration.ConfigurationManager.GetSection("DbConnection"), System.Collections.IDictionary)

        Dim conn As New ValleRo.Connection("New Connection", "", "", "", "", "", True)

        If Not appSetting Is Nothing Then
            conn.Host = appSetting("Host").ToString
            conn.Provider = appSetting("Provider").ToString
            conn.User = appSetting("User").ToString
            conn.P = appSetting("Password").ToString
            conn.DbName = appSetting("DbName").ToString
        End If

        Using frmDbConn As New frmDbConnection(conn, False)
            If frmDbConn.ShowDialog() = Windows.Forms.DialogResult.OK Then
                lstConnections.Items.Add(frmDbConn.Connection)
                clientSer.SaveConnectionList(CreateConnectionsList())
                UpdateUI()
            End If
        End Using
        SetButtonStates()
    End Sub

    Private Sub EditConnection()
        If lstConnections.SelectedItem IsNot Nothing Then
            ' Only the list items are saved afterwards, so a change reaches storage only if it is
            ' made on this same connection object.
            Using frmDbConn As New frmDbConnection(CType(lstConnections.SelectedItem, ValleRo.Connection), True)
                If frmDbConn.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    clientSer.SaveConnectionList(CreateConnectionsList())
                    UpdateUI()
                End If
            End Using
        End If
    End Sub

    Friend Shared Function ConnectionExists(cnctn As ValleRo.Connection) As Boolean
        ' Matching is by visible name only, so any stored connection with the same visible name
        ' counts as existing.
        Return ( _
            clientSer.GetAvailableDatabases().GetConnectionByName(cnctn.VisibleName) IsNot Nothing _
        )
    End Function

    Private Function CreateConnectionsList() As ValleRo.ConnectionList
        Dim lst As New ValleRo.ConnectionList
        For Each listItem As Object In lstConnections.Items
            lst.AddConnection(CType(listItem, ValleRo.Connection))
        Next
        Return lst
    End Function

    Private Sub SetButtonStates()
        butEdit.Enabled = lstConnections.SelectedItem IsNot Nothing
        butRemove.Enabled = lstConnections.SelectedItem IsNot Nothing


    End Sub
    Private Sub butEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butEdit.Click
        EditConnection()
    End Sub

    Private Sub butClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butClose.Click
        Close()
    End Sub

    Private Sub lstConnections_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConnections.SelectedIndexChanged
        SetButtonStates()
    End Sub

End Class
