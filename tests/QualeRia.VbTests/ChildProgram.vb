Imports System.IO
Imports System.Reflection
Imports NorleRen.Tree
Imports QualeRia
Imports QualeRia.AppComp
Imports ValleRo
Imports ValleRo.RenleRo

''' <summary>
''' The tests' child process (this assembly run as a program): it runs one job of Talbedex with the
''' command line and the program folder the test gave it, and writes what it saw to the console.
''' Message boxes that the job raises on the way are closed, so that the run never waits for a user.
''' </summary>
Public Module ChildProgram

    <STAThread()>
    Public Function Main(ByVal args As String()) As Integer
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, AddressOf CloseOpenForms
        closer.Start()
        Select Case args(0)
            Case "cmdline"
                Try
                    Talbedex.Login()
                Catch ex As Exception
                    ' The mode is not set, so the login stops after the command line is read.
                End Try
                Console.WriteLine("ParametersUsed=" & RunWithParametersClass.ParametersUsed)
                Console.WriteLine("DatabaseName=" & RunWithParametersClass.DatabaseName)
                Console.WriteLine("Language=" & RunWithParametersClass.Language)
                Console.WriteLine("UserID=" & RunWithParametersClass.UserID)
                Console.WriteLine("DeviceID=" & RunWithParametersClass.DeviceID)
            Case "login"
                ListDatabasesInLoginForm()
            Case "drops"
                DropInTrees()
            Case "sets"
                KeepSets()
            Case "newnode"
                NewPlantNode()
            Case "deletenode"
                DeletePlantNode()
            Case "options"
                OptionsWithoutRights()
            Case "optionpages"
                OptionPages()
            Case "deleteposition"
                DeletePosition()
        End Select
        closer.Dispose()
        ' The session's keep-alive thread runs until a logout stops it: end the process here.
        Console.Out.Flush()
        Environment.Exit(0)
        Return 0
    End Function

    ''' <summary>
    ''' A stand-alone login makes the client services and the session (the login form is closed
    ''' unanswered); then, in client-server mode, a new login form lists the databases of those
    ''' client services.
    ''' </summary>
    Private Sub ListDatabasesInLoginForm()
        Talbedex.AppMode = Talbedex.AppModes.STAND_ALONE
        Try
            Talbedex.Login()
        Catch ex As Exception
            Console.WriteLine("LoginError=" & ex.Message)
        End Try
        Talbedex.AppMode = Talbedex.AppModes.CLIENT_SERVER
        Dim login As New frmLogin
        Dim cbo As ComboBox = CType(login.Controls.Find("cboDatabase", True).Single(), ComboBox)
        Dim host As Control = login.Controls.Find("lblHostName", True).Single()
        Console.WriteLine("Host=" & host.Text)
        For Each conn As Connection In cbo.Items
            Console.WriteLine("Database=" & conn.VisibleName & ";" & conn.Host)
        Next
        login.Dispose()
    End Sub

    ''' <summary>
    ''' The button that a dialog raised by a job is answered with (Mono's message box gives its
    ''' buttons no DialogResult, so the text is matched too); without one, dialogs are closed.
    ''' </summary>
    Private answer As DialogResult = DialogResult.None

    Private Sub CloseOpenForms(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Visible OrElse "host".Equals(f.Tag) Then Continue For
            ' The message: Mono's message box draws it, other dialogs show it in labels.
            Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Console.WriteLine("Dialog=" & If(message IsNot Nothing, CStr(message.GetValue(f)), String.Join(" ", AllControls(f).OfType(Of Label).Select(Function(l) l.Text))))
            Dim button As Button = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) answer <> DialogResult.None AndAlso (b.DialogResult = answer OrElse b.Text = answer.ToString()))
            If button IsNot Nothing Then button.PerformClick() Else f.Close()
        Next
    End Sub

    Private Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) New Control() {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' A supervisor's session: a stand-alone login whose form is closed unanswered, then a
    ''' supervisor as the session's user. The session's data handlers, made only by a database
    ''' login, are not to be had here, so a job's database call ends there. Panels made before the
    ''' login stay empty, and the jobs put their nodes in by hand.
    ''' </summary>
    Private Sub LogIn()
        Talbedex.AppMode = Talbedex.AppModes.STAND_ALONE
        Try
            Talbedex.Login()
        Catch ex As Exception
        End Try
        Talbedex.Session.RefreshUserData(New User("Supervisor", 1) With {.UserID = "1", .Supervisor = True})
    End Sub

    ''' <summary>Shows the panel with the given nodes, all expanded, and returns its tree.</summary>
    Private Function Shown(ByVal panel As TreeBase, ByVal ParamArray nodes As TreeNode()) As EllaLinTreeView
        Dim host As New Form With {.Tag = "host"}
        panel.Dock = DockStyle.Fill
        host.Controls.Add(panel)
        host.Show()
        Dim tree As EllaLinTreeView = CType(panel.Controls.Find("treeResults", True).Single(), EllaLinTreeView)
        tree.Nodes.AddRange(nodes)
        tree.ExpandAll()
        Application.DoEvents()
        Return tree
    End Function

    Private Function Node(ByVal obj As Base, ByVal ParamArray children As TreeNode()) As CarrierNode
        Dim carrier As New CarrierNode(obj)
        carrier.Nodes.AddRange(children)
        Return carrier
    End Function

    ''' <summary>Writes the job's name, runs it, and writes the error that ends it, if any.</summary>
    Private Sub Run(ByVal job As String, ByVal action As System.Action)
        Console.WriteLine("Job=" & job)
        Try
            action()
        Catch ex As Exception
            Console.WriteLine("Error=" & ex.GetBaseException().GetType().Name)
        End Try
    End Sub

    ''' <summary>Drops the dragged node on the target node (or on the tree's empty foot) as the mouse would.</summary>
    Private Sub Drop(ByVal job As String, ByVal tree As EllaLinTreeView, ByVal dragged As CarrierNode, ByVal target As TreeNode)
        Dim at As Drawing.Point = tree.PointToScreen(If(target Is Nothing, New Drawing.Point(2, tree.Height - 2), New Drawing.Point(target.Bounds.X + 2, target.Bounds.Y + target.Bounds.Height \ 2)))
        Dim e As New DragEventArgs(New DataObject(dragged), 0, at.X, at.Y, DragDropEffects.Copy, DragDropEffects.Copy)
        Run(job, Sub() GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, New Object() {e}))
    End Sub

    Private Sub Click(ByVal job As String, ByVal tree As EllaLinTreeView, ByVal selected As TreeNode, ByVal ParamArray menuPath As String())
        tree.SelectedNode = selected
        Dim items As Menu = tree.ContextMenu
        For Each text As String In menuPath
            items = items.MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text = text)
        Next
        Run(job, Sub() CType(items, MenuItem).PerformClick())
    End Sub

    Private Sub DropInTrees()
        Dim plant As New PlantStruct, posQuery As New PosQuery, devQuery As New DevQuery
        ' The main window, whose cursor the link paths set back when they end.
        Dim main As New frmMainMDIBase
        LogIn()
        Dim pos As CarrierNode = Node(New Pos("PT-101", 7), Node(New Dev("TT-5", 5)))
        Dim tree As EllaLinTreeView = Shown(plant, Node(New PlantItem("Area", "Area", 3), pos))
        Drop("device on position", tree, Node(New Dev("TT-9", 9)), pos)
        Dim posFunc As CarrierNode = Node(New PosFunc("PT-101 / 1", 70, False))
        tree = Shown(posQuery, Node(New Pos("PT-101", 7), posFunc))
        Drop("device function on position function", tree, Node(New DevFunc("TT-9 / 1", 90, False)), posFunc)
        tree = Shown(devQuery)
        Drop("device from its position on devices", tree, CType(pos.Nodes(0), CarrierNode), Nothing)
    End Sub

    Private Sub KeepSets()
        Dim sets As New Sets(Nothing, Nothing, RenleRo.SetTypes.POS_SET)
        LogIn()
        Dim setObj As New SetObj("Loop checks", 4, RenleRo.SetTypes.POS_SET)
        Dim pos As CarrierNode = Node(New Pos("PT-101", 7))
        Dim setNode As CarrierNode = Node(setObj, pos)
        Dim tree As EllaLinTreeView = Shown(sets, setNode)
        Dim contents As BrideLia.DataAware.SetContentsTreeView = CType(tree.BxTreeSource, BrideLia.DataAware.SetContentsTreeView)
        ' The set is chosen before the session is given, so that the tree is not read again.
        contents.SetObj = setObj
        contents.Session = Talbedex.Session
        answer = DialogResult.Yes
        Click("delete position in set", tree, pos, "Delete")
        Click("delete set", tree, setNode, "Delete")
        Drop("function on sets window", tree, Node(New PosFunc("PT-102 / 1", 71, False)), Nothing)
        Run("new set", Sub() sets.Controls.OfType(Of Button).Single().PerformClick())
    End Sub

    Private Sub NewPlantNode()
        Dim plant As New PlantStruct
        LogIn()
        Dim area As CarrierNode = Node(New PlantItem("Area", "Area", 3))
        Click("new node", Shown(plant, area), area, "New", "Node...")
    End Sub

    ''' <summary>Whether positions lie under the node, and the one right the user lacks (0: none).</summary>
    Private positionsLinked As Boolean, deniedRight As Integer

    Private Function PositionsUnderNode(ByRef __result As Boolean) As Boolean
        __result = positionsLinked
        Return False
    End Function

    Private Function ActionAllowed(ByVal nActionCode As Integer, ByRef __result As Boolean) As Boolean
        __result = nActionCode <> deniedRight
        Return False
    End Function

    ''' <summary>
    ''' Deletes a plant node with and without positions under it, with the answers and rights of each
    ''' of the plant view's branches. Both are read from the database: the reads are answered here.
    ''' </summary>
    Private Sub DeletePlantNode()
        Dim harmony As New HarmonyLib.Harmony("TreeTests")
        harmony.Patch(GetType(BrideLia.DataAware.PlantTreeView).GetMethod("IsPositionsLinkedToNode"), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "PositionsUnderNode"))
        harmony.Patch(GetType(BrideLia.Session).GetMethod("ActionAllowed", New Type() {GetType(Integer)}), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "ActionAllowed"))
        Dim plant As New PlantStruct
        LogIn()
        Dim area As CarrierNode = Node(New PlantItem("Area", "Area", 3))
        Dim tree As EllaLinTreeView = Shown(plant, area)
        Dim deleteDevices As FieldInfo = GetType(Talbedex).GetField("_DeleteDevicesUnderPlant", BindingFlags.NonPublic Or BindingFlags.Static)
        ' The loop sets the module's answer.
        For Each job In New Tuple(Of Boolean, DialogResult, Integer)() {
                Tuple.Create(True, DialogResult.No, 0), Tuple.Create(True, DialogResult.OK, 0), Tuple.Create(False, DialogResult.Yes, 0),
                Tuple.Create(True, DialogResult.Yes, 0), Tuple.Create(True, DialogResult.OK, -6300), Tuple.Create(True, DialogResult.Yes, -6200)}
            positionsLinked = job.Item1
            answer = job.Item2
            deniedRight = job.Item3
            Click(String.Format("delete node, positions {0}, {1}, without {2}", positionsLinked, answer, deniedRight), tree, area, "Delete")
            Console.WriteLine("DeleteDevicesUnderPlant=" & deleteDevices.GetValue(Nothing).ToString())
        Next
    End Sub

    Private Function NoRight(ByRef __result As Boolean) As Boolean
        __result = False
        Return False
    End Function

    ''' <summary>The options window of all settings, opened and closed by a user who holds none of the option rights.</summary>
    Private Sub OptionsWithoutRights()
        Dim harmony As New HarmonyLib.Harmony("OptionsTests")
        harmony.Patch(GetType(BrideLia.Session).GetMethod("ActionAllowed", New Type() {GetType(Integer)}), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "NoRight"))
        LogIn()
        Dim options As VeltaRia.TOptions = Talbedex.Session.GetSAMModuleOptions
        Dim window As New frmOptions(Settings.ALL, options)
        Run("close options", Sub() window.Menu.MenuItems(0).MenuItems(0).PerformClick())
    End Sub

    ''' <summary>A prefix that skips the method: no settings rows, no table, no tree.</summary>
    Private Function Skip() As Boolean
        Return False
    End Function

    ''' <summary>The session's settings as a database without settings rows gives them: all defaults.</summary>
    Private Sub DefaultSettings(ByVal harmony As HarmonyLib.Harmony)
        harmony.Patch(HarmonyLib.AccessTools.Method(GetType(BrideLia.Config), "LoadGlobalData"), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "Skip"))
        GetType(BrideLia.Session).GetField("_appSettings", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Talbedex.Session, New BrideLia.AppSettings(CType(Talbedex.Session, BrideLia.Session)))
    End Sub

    Private Function NoRows(ByRef __result As Base()) As Boolean
        __result = New Base() {}
        Return False
    End Function

    ''' <summary>
    ''' The options window opened on one page, for the pages behind the key's options (the
    ''' evaluation key has Change Management and Mobile Security Plus, not LDAP): writes the view
    ''' shown. The stored settings and the unit list, read from the database, are given here.
    ''' </summary>
    Private Sub OptionPages()
        Dim harmony As New HarmonyLib.Harmony("OptionsTests")
        harmony.Patch(GetType(BrideLia.Session).GetMethod("ActionAllowed", New Type() {GetType(Integer)}), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "NoRight"))
        harmony.Patch(GetType(BrideLia.DataAware.UnitList).GetMethod("GetObjects"), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "NoRows"))
        LogIn()
        DefaultSettings(harmony)
        Talbedex.Session.AppSettings.GeneralSettings.MobileSecurityPlus = True
        For Each page As Settings In New Settings() {Settings.MOBILESECURITY, Settings.CHANGEMANAGEMENT}
            Run("options page " & page.ToString(), Sub()
                                                       Dim window As New frmOptions(page, Talbedex.Session.GetSAMModuleOptions)
                                                       ' The list raises its selection when its handle is made, as when the window is shown.
                                                       Dim list As IntPtr = window.Controls.Find("BxListViewOptions", True).Single().Handle
                                                       Console.WriteLine("View=" & window.Controls.Find("panContainer", True).Single().Controls(0).GetType().Name)
                                                   End Sub)
        Next
    End Sub

    Private Function TwoDevices(ByRef __result As ArrayList) As Boolean
        __result = New ArrayList From {5, 6}
        Return False
    End Function

    ''' <summary>Every signature is given but device 5's.</summary>
    Private Function SignAllButDevice5(ByVal signatureParent As BxConst.QSignatureTargets, ByVal dbCode As Integer, ByRef __result As Boolean) As Boolean
        Console.WriteLine("Signature=" & signatureParent.ToString() & " " & dbCode)
        __result = Not (signatureParent = BxConst.QSignatureTargets.DEVCODE AndAlso dbCode = 5)
        Return False
    End Function

    Private Function PositionDeleted() As Boolean
        Console.WriteLine("PositionDeleted")
        Return False
    End Function

    ''' <summary>
    ''' Deletes a position with two devices (Yes To All) under electronic signatures, where the
    ''' first device's signature is refused. The database calls are answered here.
    ''' </summary>
    Private Sub DeletePosition()
        Dim harmony As New HarmonyLib.Harmony("PosViewTests")
        harmony.Patch(GetType(BrideLia.Session).GetMethod("ActionAllowed", New Type() {GetType(Integer)}), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "ActionAllowed"))
        harmony.Patch(GetType(BrideLia.DataAware.PosViewData).GetMethod("GetDeviceCodesToSign"), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "TwoDevices"))
        harmony.Patch(GetType(BrideLia.DataAware.PosViewData).GetMethod("Delete"), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "PositionDeleted"))
        harmony.Patch(GetType(Talbedex).GetMethod("SaveElectronicSignature", New Type() {GetType(BxConst.QSignatureTargets), GetType(Integer), GetType(Integer)}), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "SignAllButDevice5"))
        ' The view's position table (Mono's OleDb) and the plant tree of its plant dialog are not made.
        harmony.Patch(GetType(FensaVik.dalPosition).GetConstructor(Type.EmptyTypes), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "Skip"))
        harmony.Patch(GetType(EllaLinTreeView).GetMethod("BxUpdateFromSource", New Type() {GetType(Boolean)}), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "Skip"))
        harmony.Patch(GetType(BrideLia.DataAware.SignatureList).GetMethod("GetObjects"), New HarmonyLib.HarmonyMethod(GetType(ChildProgram), "NoRows"))
        LogIn()
        DefaultSettings(harmony)
        Dim view As New DataForm.PosView()
        view.BxDataSource.RenleRo = New Pos("PT-101", 7)
        Talbedex.Session.AppSettings.AuditTrail.ElectronicSignature = True
        Dim host As New Form With {.Tag = "host"}
        host.Controls.Add(view)
        host.Show()
        answer = DialogResult.OK
        Run("delete position", AddressOf view.Delete)
    End Sub

End Module
