' A combo box that loads its items from an IListDataSource and maps the selected item to and from
' a numeric database code. It can also add a blank entry, a "New..." entry and a filter entry.
' Assigning BxListSource registers the control as a client of the source. The source can then call
' ForceUpdate to force a reload, while BxSetData and the DropDown handler reload only when the
' source's change time stamp is later than the one recorded at the last load. BxPopulate builds
' the list, swapping display texts for language file texts when the table and field ids map to a
' pickup list name. BxGetData can first add typed text to the source as a new object. A
' non-editable combo placed in a DtViewBase ignores key-down and left-click messages.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports ValleRo
Imports AlmeTor
Imports TalbedexLang
Imports System.Runtime.InteropServices

Public Class DtComboBox
    Inherits AlmeTor.ComboBox
    Implements IDtControl, IFieldClass, IDataAwareClientControl

    ''' <summary>
    ''' Raised from OnSelectionChangeCommitted when the user commits the AddNewItem; a handler can
    ''' call BxReturnToSelectionBeforeAddNew to put the previous item back.
    ''' </summary>
    Public Event BxAddNewSelected(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised from OnSelectedIndexChanged in place of the base SelectedIndexChanged event whenever
    ''' the NothingItem becomes selected.
    ''' </summary>
    Public Event BxNothingSelected(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        MyBase.New()
        ' Starts non-editable, so inside a DtViewBase parent the combo ignores clicks and keys
        ' until BxEditable is set True.
        Me.BxEditable = False
        Me.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Public Property BxImportant As Boolean _
    Implements IFieldClass.BxImportant

    Public Property BxUserHidable As Boolean Implements IFieldClass.BxUserHidable

    ''' <summary>
    ''' When True, BxPopulate appends an AddNewItem; the BxListSource setter resets it to False if
    ''' the source does not allow adding.
    ''' </summary>
    Public Property BxItemAddNew As Boolean

    ''' <summary>
    ''' When True, BxPopulate appends a NothingItem after the source objects, whether or not the
    ''' source returned any.
    ''' </summary>
    Public Property BxItemNothing As Boolean

    ''' <summary>
    ''' When True and the source returned at least one object, BxPopulate appends a filter entry
    ''' with text "IS NULL" and code -5555.
    ''' </summary>
    Public Property BxItemInFilterMode As Boolean

    ''' <summary>
    ''' Assigning a source does not load items; loading happens later through BxUpdateFromSource,
    ''' ForceUpdate, or a stale-list check in BxSetData or on DropDown.
    ''' </summary>
    Public Property BxListSource() As IListDataSource
        Get
            Return Me._BxListSource
        End Get
        Set(ByVal Value As IListDataSource)
            Me._BxListSource = Value
            If Not Me._BxListSource Is Nothing Then
                ' This registration is what allows the source to call ForceUpdate on this control
                ' later.
                CType(Me._BxListSource, IDataAware).RegisterClient(Me)

                ' Only when the parent is a DtViewBase is the parent view registered as a sponsor
                ' on the source's remoting lease; any exception here, for example from a source
                ' that is not a MarshalByRefObject, is caught and ignored so the rest of the
                ' setter still runs.
                Try
                    If TypeOf (MyBase.Parent) Is DtViewBase Then
                        Dim objectLease As System.Runtime.Remoting.Lifetime.ILease
                        objectLease = CType(
                            System.Runtime.Remoting.RemotingServices.GetLifetimeService(
                                CType(Me._BxListSource, MarshalByRefObject)),
                                    System.Runtime.Remoting.Lifetime.ILease)
                        If Not objectLease Is Nothing Then
                            objectLease.Register(
                                        CType(MyBase.Parent, DtViewBase))
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' Free typing is kept only if the source accepts new objects; otherwise a DropDown
                ' style becomes DropDownList, while the other styles are left as they are.
                If (Me.DropDownStyle = ComboBoxStyle.DropDown) AndAlso
                        (Not Me._BxListSource.IsAddNewAllowed) Then
                    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
                End If
                If Me._BxItemAddNew AndAlso
                        Not Me._BxListSource.IsAddNewAllowed Then
                    Me._BxItemAddNew = False
                End If
            End If
        End Set
    End Property
    Private _BxListSource As IListDataSource


    ''' <summary>
    ''' Unconditional reload. It records the server time stamp that SourceDataChanged later compares
    ''' against; ForceUpdate and BxGetData both rely on it.
    ''' </summary>
    Public Sub BxUpdateFromSource()
        If Not Me._BxListSource Is Nothing Then
            Me.Items.Clear()
            Me.BxPopulate(Me._BxListSource.GetObjects)
            Me.lastUpdatedTimeStamp = CType(Me._bxListSource, IDataAware).GetServerTimeStamp
        End If
    End Sub

    ''' <summary>
    ''' Restores the last item recorded by OnSelectedIndexChanged, which is never an AddNewItem or
    ''' NothingItem, but may be Nothing.
    ''' </summary>
    Public Sub BxReturnToSelectionBeforeAddNew()
        Me.SelectedItem = Me.selectionBeforeAddNew
    End Sub

    ''' <summary>
    ''' Reloads only when stale. For example, a source change stamp of 10:05 against a last load at
    ''' 10:00 clears and refills the list; equal stamps leave the items untouched.
    ''' </summary>
    Protected Sub BxUpdateListIfDataDirty()
        If Not Me._BxListSource Is Nothing Then
            If Me.SourceDataChanged Then
                Me.Items.Clear()
                Me.BxPopulate(Me._BxListSource.GetObjects)
                Me.lastUpdatedTimeStamp = CType(Me._bxListSource, IDataAware).GetServerTimeStamp
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the Text is reset; the item list is kept.
    ''' </summary>
    Public Sub BxClear() Implements IDtControl.BxClear
        Me.Text = Nothing
    End Sub

    Public Property BxFieldId() As String _
    Implements IDtControl.BxFieldId
        Get
            Return Me._BxFieldId
        End Get
        Set(ByVal Value As String)
            Me._BxFieldId = Value
        End Set
    End Property
    Private _BxFieldId As String


    Public Property BxTableId() As String _
    Implements IDtControl.BxTableId
        Get
            Return Me._BxTableId
        End Get
        Set(ByVal Value As String)
            Me._BxTableId = Value
        End Set
    End Property
    Private _BxTableId As String


    ''' <summary>
    ''' Returns the DbCode of the selected ordinary item, or Nothing for the NothingItem, the
    ''' AddNewItem or no selection, clearing Text in those cases. If Text was typed without matching
    ''' a list entry, the text is first added to the source, the list is reloaded, and the matching
    ''' item is selected. For example, typing "Foo" calls AddNewObject("Foo"), reloads, selects the
    ''' item shown as "Foo" and returns its code; if no reloaded item shows "Foo", Nothing is
    ''' returned.
    ''' </summary>
    Friend Function BxGetData() As Object _
    Implements IDtControl.BxGetData
        ' Datenbank kann nur Integer

        ' Is the selecteditem a Nothing Item???
        If (TypeOf Me.SelectedItem Is DtComboBox.NothingItem) OrElse
                (TypeOf Me.SelectedItem Is DtComboBox.AddNewItem) Then
        Else
            ' An index of -1 with non-empty Text means the user typed something that is not an
            ' entry in the list.
            If Me.SelectedIndex = -1 Then
                If Not (Me.Text = "") Then

                    Me.BxListSource.AddNewObject(Me.Text)               ' L/S/B für sich selbst
                    Me.BxUpdateFromSource()                             ' S/B: Am Server neuen LS/M/B einfügen

                    ' jetzt selektiert alleine in der Combo
                    For Each item As Object In Me.Items
                        ' The first item whose display text equals the typed text exactly is
                        ' taken.
                        If item.ToString = Me.Text Then
                            Me.SelectedItem = item
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

        If (TypeOf Me.SelectedItem Is DtComboBox.NothingItem) OrElse
                (TypeOf Me.SelectedItem Is DtComboBox.AddNewItem) Then
            Me.Text = ""
            Return Nothing
        ElseIf Me.SelectedIndex > -1 Then
            ' Ordinary items are read as RenleRo.ListObj, and their DbCode is the value stored in
            ' the database.
            Return CType(Me.SelectedItem, RenleRo.ListObj).DbCode
        Else
            Me.Text = ""
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Refreshes a stale list first so that newly added codes can be found. A String only sets the
    ''' trimmed Text, Nothing clears text and selection, and an Integer or Decimal selects the first
    ''' RenleRo.ListObj with that DbCode. With no match the current selection stays; any other type
    ''' throws NotSupportedException.
    ''' </summary>
    Friend Sub BxSetData(ByVal Value As Object) _
    Implements IDtControl.BxSetData
        '    Die Steuerung übernimmt überlicherweise eine Form.
        ' Datenbank kann nur Integer

        '  ist diese LiListe veraltet?
        Me.BxUpdateListIfDataDirty()

        If TypeOf Value Is String Then
            ' No item lookup happens here; for example, " abc " just becomes the text "abc".
            Me.Text = CType(Value, String).Trim
        ElseIf Value Is Nothing Then
            Me.Text = ""
            Me.SelectedItem = Nothing
        ElseIf TypeOf Value Is Integer Then
            Dim listObjenum As IEnumerator = Me.Items.GetEnumerator
            Dim tempObject As Object
            While listObjenum.MoveNext
                tempObject = listObjenum.Current
                ' The TypeOf test skips NothingItem, AddNewItem and any other item that is not a
                ' RenleRo.ListObj.
                If TypeOf tempObject Is RenleRo.ListObj AndAlso
                        CType(tempObject, RenleRo.ListObj).DbCode = CType(Value, Integer) Then
                    Me.SelectedItem = tempObject
                    Exit While
                End If
            End While
        ElseIf TypeOf Value Is Decimal Then
            Dim listObjenum As IEnumerator = Me.Items.GetEnumerator
            Dim tempObject As Object
            While listObjenum.MoveNext
                tempObject = listObjenum.Current
                ' Same first-match search as the Integer branch, for values that arrive as
                ' Decimal.
                If TypeOf tempObject Is RenleRo.ListObj AndAlso
                        CType(tempObject, RenleRo.ListObj).DbCode = CType(Value, Decimal) Then
                    Me.SelectedItem = tempObject
                    Exit While
                End If
            End While
        Else
            Throw New System.NotSupportedException("Data type not supported")
        End If
    End Sub


    ''' <summary>
    ''' Limits the length of typed text, which is the text BxGetData may pass to AddNewObject.
    ''' </summary>
    Friend Sub BxSetMaxLength(ByVal maxLength As Integer) _
    Implements IDtControl.BxSetMaxLength
        MyBase.MaxLength = maxLength
    End Sub


    ''' <summary>
    ''' Read only by IsDisabledNicely; setting it does not change Enabled or DropDownStyle.
    ''' </summary>
    Public Property BxEditable() As Boolean _
    Implements IDtControl.BxEditable
        Get
            Return m_BxEditable
        End Get
        Set(ByVal Value As Boolean)
            m_BxEditable = Value
        End Set
    End Property
    Private m_BxEditable As Boolean

    ''' <summary>
    ''' Only appends, so callers clear Items first. The order is: the source objects (translated if
    ''' mapped), then NothingItem, then AddNewItem, then the filter entry. BeginUpdate and EndUpdate
    ''' bracket the additions so the control repaints once.
    ''' </summary>
    Protected Sub BxPopulate(ByVal bxObjects() As RenleRo.Base)
        Me.BeginUpdate()

        If Not bxObjects Is Nothing Then
            ' This value is non-empty only when the table and field id pair maps to a pickup list
            ' name.
            Dim tempTableAndFieldID As String = Me.checkTableAndFieldID

            If tempTableAndFieldID <> "" Then
                ' Put the texts from the language file into the array
                bxObjects = Me.getLanguageFileValues(bxObjects, tempTableAndFieldID)
                Me.Items.AddRange(bxObjects)
            Else
                Me.Items.AddRange(bxObjects)
            End If
        End If

        If Me._BxItemNothing Then
            Me.Items.Add(New NothingItem)
        End If

        If Me._BxItemAddNew Then
            Me.Items.Add(New AddNewItem)
        End If

        ' The filter entry's type follows the first object so it matches the other items; for
        ' example, a first Calibrator gives a Calibrator("IS NULL", -5555). After translation the
        ' array holds plain RenleRo.ListObj objects, so the last branch is taken.
        Dim renleRoNameValue As Object = Nothing
        If Not bxObjects Is Nothing AndAlso bxObjects.Length <> 0 Then
            If TypeOf bxObjects(0) Is RenleRo.Calibrator Then
                renleRoNameValue = New RenleRo.Calibrator("IS NULL", -5555)
            ElseIf TypeOf bxObjects(0) Is RenleRo.CalModule Then
                renleRoNameValue = New RenleRo.CalModule("IS NULL", -5555, False)
            ElseIf TypeOf bxObjects(0) Is RenleRo.UserGroup Then
                renleRoNameValue = New RenleRo.UserGroup("IS NULL", -5555)
            Else
                renleRoNameValue = New RenleRo.ListObj("IS NULL", -5555)
            End If
        End If

        If (Not bxObjects Is Nothing) AndAlso Me._BxItemInFilterMode And (bxObjects.Length <> 0) Then
            ' add a filter possibility
            'der Wert "-5555" wird später in eine IS NULL Bedingung umgewandelt  !!!!!
            Me.Items.Add(renleRoNameValue)
        End If

        Me.EndUpdate()
    End Sub

    ''' <summary>
    ''' lastUpdatedTimeStamp is Date.MinValue until the first load, so any later source stamp counts
    ''' as a change.
    ''' </summary>
    Private Function SourceDataChanged() As Boolean
        Return CType(Me._BxListSource, IDataAware).SourceDataChangedTimeStamp > Me.lastUpdatedTimeStamp
    End Function

    ''' <summary>
    ''' Server time stamp taken right after the last reload.
    ''' </summary>
    Private lastUpdatedTimeStamp As Date

    ''' <summary>
    ''' Called through the IDataAwareClientControl registration made in the BxListSource setter. A
    ''' disposed control is ignored, and DiscardUpdate skips exactly one call and then resets
    ''' itself. Invoke runs the reload on the control's own thread when the call arrives from
    ''' another thread.
    ''' </summary>
    Private Sub ForceUpdate() Implements IDataAwareClientControl.ForceUpdate
        If Not ((Me.IsDisposed)) Then
            If Me._DiscardUpdate Then
                Me._DiscardUpdate = False
            Else
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(AddressOf Me.BxUpdateFromSource))
                Else
                    Me.BxUpdateFromSource()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' One-shot flag: when True, the next ForceUpdate is skipped and the flag is set back to False.
    ''' </summary>
    Public Property DiscardUpdate() As Boolean
        Get
            Return Me._DiscardUpdate
        End Get
        Set(ByVal Value As Boolean)
            Me._DiscardUpdate = Value
        End Set
    End Property
    Private _DiscardUpdate As Boolean


    ''' <summary>
    ''' Refreshes a stale list just before the dropdown opens.
    ''' </summary>
    Private Sub BxComboBase_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DropDown
        Me.BxUpdateListIfDataDirty()
    End Sub


    Private selectionBeforeAddNew As Object


    ''' <summary>
    ''' Selecting the AddNewItem neither raises the base event nor overwrites selectionBeforeAddNew.
    ''' The NothingItem raises BxNothingSelected instead of the base event. Any other selection,
    ''' including none, is recorded and passed to the base.
    ''' </summary>
    Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
        If Not (TypeOf Me.SelectedItem Is AddNewItem) Then
            If TypeOf Me.SelectedItem Is NothingItem Then
                RaiseEvent BxNothingSelected(Me, e)
            Else
                Me.selectionBeforeAddNew = Me.SelectedItem
                MyBase.OnSelectedIndexChanged(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' False only while BxAddNewSelected is being raised, so a nested commit of the AddNewItem from
    ''' inside a handler does not raise it again.
    ''' </summary>
    Dim bRunRaiseEvent As Boolean = True

    Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As EventArgs)
        ' The base runs first, so SelectionChangeCommitted subscribers see the change before
        ' BxAddNewSelected is raised.
        MyBase.OnSelectionChangeCommitted(e)
        If TypeOf Me.SelectedItem Is AddNewItem Then
            If bRunRaiseEvent Then
                bRunRaiseEvent = False
                RaiseEvent BxAddNewSelected(Me, e)
            End If
        End If
        bRunRaiseEvent = True
    End Sub

    ' #######################################################
    '  nichts tut?? Darf sich die combo einklappen oder nicht?

    Private Function IsDisabledNicely() As Boolean
        ' True for a non-editable combo whose direct parent is a DtViewBase.
        Return Not Me.m_BxEditable AndAlso
               (TypeOf MyBase.Parent Is DtViewBase)
    End Function

    'Schliessen, wenn PopUp sichtbar und auf Keyboard geklickt wird
    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_KEYDOWN As Integer = 256
        Const WM_LBUTTONDOWN As Integer = 513
        Select Case m.Msg
            ' Dropping these two messages stops the list from opening by click or key while the
            ' control still looks enabled; every other message reaches the base.
            Case WM_KEYDOWN, WM_LBUTTONDOWN
                If Not Me.IsDisabledNicely() Then
                    MyBase.WndProc(m)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)

        ' Enabled is switched off and straight back on each time a nicely disabled combo gains
        ' focus, so it always ends up enabled.
        If Me.IsDisabledNicely() Then
            Me.Enabled = False
            Me.Enabled = True
        End If
    End Sub

    'change the text export data for translating
    Private Function getLanguageFileValues(ByVal bxObjects() As RenleRo.Base, ByVal sPickupListName As String) As RenleRo.Base()
        Dim ListOfNewObjects As New ArrayList
        Dim oldObject As RenleRo.ListObj

        For Each oldObject In bxObjects
            ListOfNewObjects.Add(New RenleRo.ListObj(LangMan.GetuniversalText("CBO-" + sPickupListName + oldObject.DbCode.ToString, oldObject.ToString), oldObject.DbCode))
        Next
        Return CType(ListOfNewObjects.ToArray(GetType(RenleRo.Base)), RenleRo.Base())
    End Function

    ''' <summary>
    ''' Maps the table id, then the field id, to a pickup list name; any unmapped pair returns ""
    ''' and its items are shown untranslated. For example, "CALPROCEDURE" with "DELAYUNITCODE" gives
    ''' "MEASUNIT".
    ''' </summary>
    Protected Function checkTableAndFieldID() As String
        'Debug: writeToFile method can be used to write table and fieldname pairs to a file

        Dim sReturn As String = ""

        Select Case Me._BxTableId
            Case "FUNC"
                sReturn = Me.checkField1()
            Case "MODULEMODEL"
                sReturn = Me.checkField2()
            ' These three tables share one field mapping.
            Case "SETTINGS", "CALIBRATOR", "CALMODULE"
                sReturn = Me.checkField3()
            Case "CALPROCEDURE"
                sReturn = Me.checkField4()
            Case "MODRANGE"
                sReturn = Me.checkField6()
            Case "ENTITY"
                sReturn = Me.checkField5()
        End Select
        Return (sReturn)
    End Function

    Private Function checkField1() As String
        Select Case Me._BxFieldId
            Case "TRANSFCODE"
                Return "TRANSFERFUNCTION"
            Case "REPEATABILITYFORMULACODE"
                Return "FORMULA"
            Case Else
                Return ""
        End Select
    End Function

    Private Function checkField2() As String
        Select Case Me._BxFieldId
            Case "TYPECODE"
                Return "MODULETYPE"
            Case Else
                Return ""
        End Select
    End Function

    Private Function checkField3() As String
        Select Case Me._BxFieldId
            Case "INTERVALUNITCODE"
                Return "MEASUNIT"
            Case Else
                Return ""
        End Select
    End Function

    Private Function checkField4() As String
        Select Case Me._BxFieldId
            Case "INTERVALMODECODE"
                Return "INTERVALMODE"
            Case "SWPRESCANPOINTDELAYUNITCODE", "INTERVALUNITCODE", "SWTRAVELTIMEUNITCODE", "SWFINALRAMPDELAYUNITCODE", "DELAYUNITCODE"
                Return "MEASUNIT"
            Case "LOOPSUPPLYCODE", "INPUTLOOPSUPPLYCODE"
                Return "LOOPSUPPLY"
            Case "ECCENTRICITYUNCERTAINTYCODE"
                Return "ECCENTRICITYUNCERTAINTY"
            Case "ERRORTYPECODE"
                Return "FORMULA"
            Case "ACCEPTANCECODE"
                Return "ACCEPTANCE"
            Case "SCALEMASSCODE"
                Return "SCALEMASS"
            Case "SCALEACCURACYCLASSCODE"
                Return "ACCURACYCLASS"
            Case "UNCERTATNOLOADPOINTCODE"
                Return "UNCERTAINTYATNOLOADPOINT"
            Case "STARTDATEMODECODE"
                Return "STARTDATEMODE"
            Case "SWSETERRDIRCODE", "SWRESETERRDIRCODE"
                Return "SWERRORDIRECTION"
            Case "REFERENCESIDECODE"
                Return "REFERENCESIDE"
            Case "WORKORDERSTATUSCODE"
                Return "WORKORDERSTATUS"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Several of these field ids are repeated in checkField6 with the same list names; the two
    ''' tables' mappings must be changed separately.
    ''' </summary>
    Private Function checkField5() As String
        Select Case Me._BxFieldId
            Case "WAVEFORMCODE"
                Return "WAVEFORM"
            Case "WIRECOUNTCODE"
                Return "WIRECOUNT"
            Case "DIOMCODE"
                Return "DIOMETHOD"
            Case "TEMPSCALECODE"
                Return "TEMPERATURESCALE"
            Case "RJMODECODE"
                Return "RJMODE"
            Case "EXTWIRECOUNTCODE"
                Return "WIRECOUNT"
            Case "CATEGORYCODE"
                Return "CATEGORY"
            Case "PTYPECODE"
                Return "PRESSTYPE"
            Case "CONTACTTYPECODE"
                Return "CONTACTTYPE"
            Case "QUANTITYCODE"
                Return "QUANTITY"
            Case Else
                Return ""
        End Select
    End Function

    Private Function checkField6() As String
        Select Case Me._BxFieldId
            Case "SUPERPOSMETHODCODE"
                Return "SUPERPOSMETHOD"
            Case "TEMPSCALECODE"
                Return "TEMPERATURESCALE"
            Case "DIOMCODE"
                Return "DIOMETHOD"
            Case "WIRECOUNTCODE"
                Return "WIRECOUNT"
            Case "QUANTITYCODE"
                Return "QUANTITY"
            Case "EXTWIRECOUNTCODE"
                Return "WIRECOUNT"
            Case "RJMODECODE"
                Return "RJMODE"
            Case "PTYPECODE"
                Return "PRESSTYPE"
            Case Else
                Return ""
        End Select
    End Function

    'for debuging usage only
    Protected Sub writeToFile(ByVal sTableID As String, ByVal sFieldID As String)
        ' Appends a "table-/-field" line only when Languages\TEMP.txt already exists under the
        ' startup path; the file is never created here.
        Dim sString As String = sTableID + "-/-" + sFieldID + ControlChars.NewLine
        Dim sFileDir As String = System.IO.Path.Combine(Application.StartupPath, "Languages\TEMP.txt")
        If System.IO.File.Exists(sFileDir) Then
            Dim objWriter As New System.IO.StreamWriter(sFileDir, True)
            objWriter.Write(sString)
            objWriter.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shown using the language text "combo_new" with "New..." as the fallback; committing it
    ''' raises BxAddNewSelected, and BxGetData returns Nothing for it.
    ''' </summary>
    Public Class AddNewItem
        Public Overrides Function ToString() As String
            Return LangMan.GetuniversalText("combo_new", "New...")
        End Function
    End Class

    ''' <summary>
    ''' Its empty text makes it a blank entry; selecting it raises BxNothingSelected, and BxGetData
    ''' returns Nothing for it.
    ''' </summary>
    Public Class NothingItem
        Public Overrides Function ToString() As String
            Return ""
        End Function
    End Class


#Region " Nested Messages "
    ''' <summary>
    ''' Win32 message ids; inside WndProc, local constants with the same values shadow WM_KEYDOWN
    ''' and WM_LBUTTONDOWN.
    ''' </summary>
    Private Const WM_MOUSEMOVE As Integer = &H200


    Private Const WM_LBUTTONDOWN As Integer = 513


    Private Const WM_LBUTTONUP As Integer = 514


    Private Const WM_LBUTTONDBLCLK As Integer = 515


    Private Const WM_RBUTTONDOWN As Integer = 516


    Private Const WM_RBUTTONUP As Integer = 517


    Private Const WM_RBUTTONDBLCLK As Integer = 518


    Private Const WM_MBUTTONDOWN As Integer = 519


    Private Const WM_MBUTTONUP As Integer = 520


    Private Const WM_MBUTTONDBLCLK As Integer = 521
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SETFOCUS As Integer = 7


#End Region


End Class
