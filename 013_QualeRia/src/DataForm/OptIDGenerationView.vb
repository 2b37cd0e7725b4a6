' Edits three ID-generation options in the session's application settings through checkboxes, and
' keeps two child label views enabled only while the matching checkbox is checked. BeginEdit loads
' the settings into the boxes and starts the child edits. EndEdit ends the child edits and then
' writes the boxes back to the settings. When audit trail is on, it first logs each value that
' changed. The change handlers keep device ID generation and position ID copying from both being
' checked.
Option Explicit On
Option Strict On
Imports RenmeNia
Imports JalriZo
Imports TalbedexLang
Imports ValleRo
Imports FenlaTec
Imports System.Windows.Forms.Form
Imports QualeRia.BxConst
Imports AlmeTor
Imports System.Windows.Forms
Imports QualeRia.DataForm
Imports NorleRen

Namespace DataForm
Public Class OptIDGenerationView
    Inherits RenmeNia.DtViewBase


    Sub New()
        MyBase.New()
        'This call is required by the Win Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.OptLabelPosID.Enabled = chkPosIDGen.Checked
        ' At this point the boxes still hold their designer values, because no settings have been
        ' loaded yet.
        Me.OptLabelDevID.Enabled = chkDevIDGen.Checked
    End Sub

    Public Overrides Sub BxUpdateFromSource()
        PutDataInFields()
    End Sub

    Public Sub PutDataInFields()
        ' The change handlers fire during these assignments, so their order matters. If both
        ' CopyPosID and GenDevID are stored as True, checking copy first clears dev, then checking
        ' dev clears copy. The boxes end up with dev checked and copy unchecked.
        chkPosIDGen.Checked = Talbedex.Session.AppSettings.IDGeneration.GenPosID
        chkCopyPosID.Checked = Talbedex.Session.AppSettings.IDGeneration.CopyPosID
        chkDevIDGen.Checked = Talbedex.Session.AppSettings.IDGeneration.GenDevID
    End Sub

    Public Sub GetDataFromFields()
        ' The audit comparisons must run before the writes below. After those writes, the old and
        ' new values would match and nothing would be logged.
        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then
            If Talbedex.Session.AppSettings.IDGeneration.GenPosID <> chkPosIDGen.Checked Then
                Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("ID_Generation", "ID Generation"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblPosIDGen.Text, Talbedex.Session.AppSettings.IDGeneration.GenPosID, chkPosIDGen.Checked.ToString, False)
            End If

            If Talbedex.Session.AppSettings.IDGeneration.CopyPosID <> chkCopyPosID.Checked Then
                Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("ID_Generation", "ID Generation"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblCopyPosID.Text, Talbedex.Session.AppSettings.IDGeneration.CopyPosID, chkCopyPosID.Checked.ToString, False)
            End If

            If Talbedex.Session.AppSettings.IDGeneration.GenDevID <> chkDevIDGen.Checked Then
                Talbedex.Session.ProcessAuditTrailLog(LangMan.GetuniversalText("Options", "Options"), LangMan.GetuniversalText("ID_Generation", "ID Generation"), Talbedex.Session.User.DbCode, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", Me.lblDevIDGen.Text, Talbedex.Session.AppSettings.IDGeneration.GenDevID, chkDevIDGen.Checked.ToString, False)
            End If

        End If

        ' These writes happen whether or not auditing is enabled, so the settings always end up
        ' matching the boxes.
        Talbedex.Session.AppSettings.IDGeneration.GenPosID = chkPosIDGen.Checked
        Talbedex.Session.AppSettings.IDGeneration.CopyPosID = chkCopyPosID.Checked
        Talbedex.Session.AppSettings.IDGeneration.GenDevID = chkDevIDGen.Checked
    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        Me.BxUpdateFromSource()
        Me.OptLabelPosID.BeginEdit()
        Me.OptLabelDevID.BeginEdit()
        ' Re-applied after the child views' BeginEdit, so a label view stays enabled only while
        ' its box is checked.
        Me.OptLabelDevID.Enabled = chkDevIDGen.Checked
        Me.OptLabelPosID.Enabled = chkPosIDGen.Checked
        Me.Select()
    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
        ' No settings are written on cancel, and the next BeginEdit reloads the boxes from the
        ' settings.
        Me.OptLabelPosID.CancelEdit()
        Me.OptLabelDevID.CancelEdit()
    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        Me.OptLabelPosID.EndEdit()
        Me.OptLabelDevID.EndEdit()
        ' The settings are written only after both child views have ended their edits.
        Me.GetDataFromFields()
    End Sub

    Private Sub chkDevIDGen_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles chkDevIDGen.CheckedChanged
        Me.OptLabelDevID.Enabled = chkDevIDGen.Checked
        ' Inside this branch the assignment always sets False. Unchecking device generation leaves
        ' the copy box unchanged. The copy handler then runs, but it does nothing while unchecked,
        ' so the two handlers cannot loop.
        If chkDevIDGen.Checked Then
            Me.chkCopyPosID.Checked = Not Me.chkDevIDGen.Checked
        End If
    End Sub

    Private Sub chkPosIDGen_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles chkPosIDGen.CheckedChanged
        Me.OptLabelPosID.Enabled = chkPosIDGen.Checked
    End Sub

    Private Sub chkCopyPosID_CheckedChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles chkCopyPosID.CheckedChanged
        ' This mirrors the device handler. Clearing the device box here also fires that handler,
        ' which disables the device label view.
        If chkCopyPosID.Checked Then
            Me.chkDevIDGen.Checked = Not Me.chkCopyPosID.Checked
        End If
    End Sub

End Class
End Namespace
