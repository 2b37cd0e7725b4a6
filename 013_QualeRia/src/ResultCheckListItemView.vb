' Shows one check result as a list row, with a localized status label and icon plus a description
' and optional result note. Setting ResultStatus updates the stored value and the status label and
' image together. UpdateControlHeight sizes the text boxes from their line counts, stacks them and
' moves the status row to the bottom. Call it after the texts are filled, because it reads them to
' decide sizes and whether the note is shown.
Imports TalbedexLang

Public Class ResultCheckListItemView

#Region " Methods "

    ''' <summary>
    ''' The edit lifecycle overrides only pass through to the base class.
    ''' </summary>
    Public Overrides Sub CreateNew()
        MyBase.CreateNew()

    End Sub

    Public Overrides Sub BeginEdit()
        MyBase.BeginEdit()

    End Sub

    Public Overrides Sub CancelEdit()
        MyBase.CancelEdit()

    End Sub

    Public Overrides Sub EndEdit()
        MyBase.EndEdit()

    End Sub

#End Region

#Region " Properties "

    Public Property ResultStatus As ValtaRa.Constants.CheckStatus
        Get
            Return _resultStatus
        End Get
        Set(value As ValtaRa.Constants.CheckStatus)
            _resultStatus = value
            ' Images 0, 1 and 2 of ImageList1 must be Passed, Failed and Skipped, in that order.
            ' Any other value shows "Not set" and no icon.
            Select Case _resultStatus
                Case ValtaRa.Constants.CheckStatus.Passed
                    lblResultStatus.Text = LangMan.GetuniversalText("CheckStatus_Passed", "Passed")
                    picResultStatus.Image = ImageList1.Images(0)
                Case ValtaRa.Constants.CheckStatus.Failed
                    lblResultStatus.Text = LangMan.GetuniversalText("CheckStatus_Failed", "Failed")
                    picResultStatus.Image = ImageList1.Images(1)
                Case ValtaRa.Constants.CheckStatus.Skipped
                    lblResultStatus.Text = LangMan.GetuniversalText("CheckStatus_Skipped", "Skipped")
                    picResultStatus.Image = ImageList1.Images(2)
                Case Else
                    lblResultStatus.Text = LangMan.GetuniversalText("CheckStatus_NotSet", "Not set")
                    picResultStatus.Image = Nothing
            End Select
        End Set
    End Property

    Private Property _resultStatus As ValtaRa.Constants.CheckStatus

#End Region

    Public Sub UpdateControlHeight()
        Dim rowCount As Integer
        rowCount = txtDescription.Lines.Length
        ' Each line is 15 pixels, capped at 10 lines, so 3 lines gives a height of 45.
        txtDescription.Height = 15 * Math.Min(rowCount, 10)

        If txtResultNote.TextLength > 0 Then
            rowCount = txtResultNote.Lines.Length
            txtResultNote.Height = 15 * Math.Min(rowCount, 10)
        Else
            ' An empty note hides both the note box and its label.
            txtResultNote.Visible = False
            lblResultNote.Visible = False
        End If

        Dim totalHeight As Integer = 0
        totalHeight = txtDescription.Height + 40
        If txtResultNote.Visible = True Then
            txtResultNote.Top = txtDescription.Top + txtDescription.Height + 7
            totalHeight = totalHeight + txtResultNote.Height + 30
        Else
            totalHeight = totalHeight + 23
        End If

        ' Example: 3 description lines and no note give 45+40+23=108, so the status row sits at
        ' 86.
        lblResult.Top = totalHeight - 22
        lblResultStatus.Top = totalHeight - 22
        picResultStatus.Top = totalHeight - 22

        Me.Height = totalHeight
    End Sub

End Class
