' Edits one ID-generation tag, made of a prefix, a number and a suffix, for the tag type set in
' TagType. BxUpdateFromSource loads the tag from the session settings into three text boxes. Each
' edit shows the joined sample and warns when it is longer than MaxItemLength. EndEdit writes the
' values back and, when the audit trail is on, logs each part that changed. TagType must be set
' before loading, and saving relies on the tag that loading stored in tagData.
Imports JalriZo
Imports TalbedexLang
Imports SelsaRel
Imports ValleRo
Imports RenmeNia

Namespace DataForm
Public Class OptLabelView
    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' The tag as last loaded; GetDataFromFields compares against it for the audit log, then
    ''' changes and saves this same object.
    ''' </summary>
    Private tagData As ObjectTag
    Private _TagType As ObjectTag.Types
    Public Property TagType() As ObjectTag.Types
        Get
            Return _TagType
        End Get
        Set(ByVal Value As ObjectTag.Types)
            _TagType = Value
        End Set
    End Property

    ''' <summary>
    ''' Only limits the length warning in ShowWholeTag; nothing is cut or refused.
    ''' </summary>
    Private _MaxItemLength As Integer = 25
    Public Property MaxItemLength() As Integer
        Get
            Return _MaxItemLength
        End Get
        Set(ByVal Value As Integer)
            _MaxItemLength = Value
        End Set
    End Property

    ''' <summary>
    ''' True only while PutDataInFields fills the boxes, so the TextChanged handlers refresh the
    ''' sample without showing the length warning.
    ''' </summary>
    Private bPutData As Boolean = False

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
    Public Overrides Sub BxUpdateFromSource()
        PutDataInFields()
    End Sub
    Public Sub PutDataInFields()
        ' Without a session nothing is loaded and the boxes keep their previous text.
        If Not Talbedex.Session Is Nothing Then
            bPutData = True
            tagData = Talbedex.Session.AppSettings.GetObjectTag(Me._TagType)
            txtPrefix.Text = tagData.Prefix
            txtNumber.Text = tagData.Number.ToString()
            txtSuffix.Text = tagData.Suffix
            bPutData = False
        End If

    End Sub
    Public Sub GetDataFromFields()

        ' Non-numeric text such as "12a" makes the method return without saving or logging
        ' anything.
        If (txtNumber.Text.Length > 0 And IsNumeric(txtNumber.Text) = False) Then
            Exit Sub
        End If
        ' An empty number is saved as 0; setting the text also fires TextChanged and refreshes the
        ' sample.
        If (txtNumber.Text.Length = 0) Then
            txtNumber.Text = "0"
        End If


        If Talbedex.Session.AppSettings.AuditTrail.Enabled Then
            Dim tag_type As String = Nothing
            ' For any other tag type tag_type stays Nothing, and the log path becomes just "ID
            ' Generation/".
            If tagData.Type = ObjectTag.Types.Position Then
                tag_type = TalbedexLang.LangMan.GetuniversalText("Position_ID", "Position ID")
            End If
            If tagData.Type = ObjectTag.Types.Device Then
                tag_type = TalbedexLang.LangMan.GetuniversalText("Device_ID", "Device ID")
            End If
            If tagData.Type = ObjectTag.Types.Certificate Then
                tag_type = TalbedexLang.LangMan.GetuniversalText("Certificate_Number", "Certificate number")
            End If

            ' Each part is compared and logged separately with its label, old value and new value,
            ' so only the parts that changed are logged.
            If txtPrefix.Text <> tagData.Prefix Then
                Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("ID_Generation", "ID Generation") + "/" + tag_type, Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblPrefix.Text, tagData.Prefix, txtPrefix.Text, False)
            End If
            ' The comparison is on text, so "007" against a stored 7 is logged as a change
            ' although 7 is saved.
            If txtNumber.Text <> tagData.Number.ToString() Then
                Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("ID_Generation", "ID Generation") + "/" + tag_type, Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblNumber.Text, tagData.Number, txtNumber.Text, False)
            End If
            If txtSuffix.Text <> tagData.Suffix Then
                Talbedex.Session.ProcessAuditTrailLog(TalbedexLang.LangMan.GetuniversalText("Options", "Options"), TalbedexLang.LangMan.GetuniversalText("ID_Generation", "ID Generation") + "/" + tag_type, Talbedex.Session.User.DbCode, "", TalbedexLang.LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", lblSuffix.Text, tagData.Suffix, txtSuffix.Text, False)
            End If
        End If

        ' The values are assigned only after logging, so the log above still sees the old values.
        tagData.Prefix = txtPrefix.Text
        ' The Validating range check keeps accepted text within Integer range before this
        ' conversion.
        tagData.Number = CType(txtNumber.Text, Integer)
        tagData.Suffix = txtSuffix.Text
        Talbedex.Session.AppSettings.SetObjectTag(tagData)

    End Sub
    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()
        Me.Select()
    End Sub
    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()
    End Sub
    Public Overrides Sub EndEdit()
        MyBase.EndEdit()
        ' Saving runs after the base EndEdit.
        GetDataFromFields()
    End Sub

    Private Sub txtPrefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrefix.TextChanged
        ShowWholeTag()
    End Sub
    Private Sub txtSuffix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuffix.TextChanged
        ShowWholeTag()
    End Sub
    Private Sub txtNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumber.TextChanged
        ShowWholeTag()
    End Sub

    Private Sub ShowWholeTag()
        ' Example: "POS-", "15" and "/A" give "POS-15/A", which has 8 characters and so stays
        ' under the default limit of 25.
        lblSample.Text = txtPrefix.Text & txtNumber.Text & txtSuffix.Text
        If Me.bPutData = False Then
            ' While the text is over the limit, the warning appears again on every keystroke.
            If lblSample.Text.Length > Me._MaxItemLength Then
                Dim sTitle As String = TalbedexLang.LangMan.GetuniversalText("Generated_Data", "Generated Data")
                Dim sMessage As String = TalbedexLang.LangMan.GetDialogText("TooLongGeneratedData", _
                        "Entered values generate too long Data. " & _
                        "Enter shorter values, otherwise ELVILIX database saving will truncate the generated Data.")
                MessageBox.Show(Me, sMessage, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    Private Sub txtNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNumber.Validating
        ' Range (-2000000000 to 2000000000) is checked to avoid exponent values
        If (txtNumber.Text.Length > 0 And (IsNumeric(txtNumber.Text) = False OrElse CDbl(txtNumber.Text) > 2000000000 OrElse CDbl(txtNumber.Text) < -2000000000)) Then
            Dim sCaption As String = TalbedexLang.LangMan.GetuniversalText("invalid_data", "Invalid Data")
            Dim sMessage As String = TalbedexLang.LangMan.GetDialogText("wrong_data", "Wrong data! The data entered in field can't be formatted to correct type.")
            MessageBox.Show(Me, sMessage, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

End Class
End Namespace
