Imports System.ComponentModel
Imports ValleRo.RenleRo
Imports ValtaRa
Imports SytaFen
Imports BrideLia
Imports RenmeNia
Imports JalriZo

Namespace DataForm
Partial Public Class ResultView
#Region " Windows Form Designer generated code "
    'Clean up any resources being used.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            _calibratorList = Nothing
            Talbedex.Session.InstrumentServices.ClearAverageCalibratorList()
            For Each i As ResultProperties In resultPropertyView
                i.clearCalibratorList()
            Next i
        End If
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        If Not disposing Then Exit Sub

        For Each i As ResultRegularGridUI In resultGridView
            i.Dispose()
        Next i

        For Each i As ResultRegularProperty In regularPropertyView
            i.Dispose()
        Next i

        For Each i As ResultProperties In resultPropertyView
            i.Dispose()
        Next i

        For Each i As ResultSwitchProperty In switchPropertyView
            i.Dispose()
        Next i

        If Not graphView Is Nothing Then
            graphView.Dispose()
        End If
        If Not signatureView Is Nothing Then
            signatureView.Dispose()
        End If
        If Not DocumentLinkView Is Nothing Then
            DocumentLinkView.Dispose()
        End If
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    Protected WithEvents ResultViewData1 As BrideLia.DataAware.ResultViewData
    Protected WithEvents panContainer As System.Windows.Forms.Panel
    Protected WithEvents Panel1 As System.Windows.Forms.Panel
    Protected WithEvents Splitter1 As System.Windows.Forms.Splitter
    Protected WithEvents lblValidResult As JalriZo.Label
    Protected WithEvents chkValidResult As DtCheckBox
    Friend WithEvents ResultSummaryUI1 As SytaFen.ResultSummaryUI
    Protected WithEvents txtCertNo As DtImprovedTextBox
    Protected WithEvents txtProcWONumber As DtImprovedTextBox
    Protected WithEvents txtPosWONumber As DtImprovedTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ResultViewData1 = New BrideLia.DataAware.ResultViewData()
        Me.panContainer = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ResultSummaryUI1 = New SytaFen.ResultSummaryUI()
        Me.txtPosWONumber = New RenmeNia.DtImprovedTextBox()
        Me.txtProcWONumber = New RenmeNia.DtImprovedTextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.chkValidResult = New RenmeNia.DtCheckBox()
        Me.lblValidResult = New JalriZo.Label()
        Me.txtCertNo = New RenmeNia.DtImprovedTextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ResultViewData1
        '
        Me.ResultViewData1.RenleRo = Nothing
        Me.ResultViewData1.EventTime = Nothing
        Me.ResultViewData1.FuncAbbr = Nothing
        Me.ResultViewData1.OwnerFuncCode = Nothing
        Me.ResultViewData1.ResultEventName = Nothing
        Me.ResultViewData1.ResultObj = Nothing
        Me.ResultViewData1.Session = Nothing
        Me.ResultViewData1.SourceDataChangedTimeStamp = New Date(2005, 4, 4, 12, 46, 13, 443)
        '
        'panContainer
        '
        Me.panContainer.AutoScroll = True
        Me.panContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panContainer.Location = New System.Drawing.Point(0, 215)
        Me.panContainer.Name = "panContainer"
        Me.panContainer.Size = New System.Drawing.Size(812, 645)
        Me.panContainer.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.ResultSummaryUI1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(812, 212)
        Me.Panel1.TabIndex = 0
        '
        'ResultSummaryUI1
        '
        Me.ResultSummaryUI1.BackColor = System.Drawing.SystemColors.Window
        Me.ResultSummaryUI1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultSummaryUI1.Location = New System.Drawing.Point(0, 0)
        Me.ResultSummaryUI1.Name = "ResultSummaryUI1"
        Me.ResultSummaryUI1.PosWONumber = ""
        Me.ResultSummaryUI1.ProcWONumber = ""
        Me.ResultSummaryUI1.Size = New System.Drawing.Size(812, 212)
        Me.ResultSummaryUI1.TabIndex = 0
        '
        'txtPosWONumber
        '
        Me.txtPosWONumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPosWONumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtPosWONumber.BxDblClickNotepad = False
        Me.txtPosWONumber.BxFieldId = ""
        Me.txtPosWONumber.BxImportant = False
        Me.txtPosWONumber.BxLabelField = Nothing
        Me.txtPosWONumber.BxParallelField = Nothing
        Me.txtPosWONumber.BxParallelParentField = Nothing
        Me.txtPosWONumber.BxPreviousField = Nothing
        Me.txtPosWONumber.BxTableId = ""
        Me.txtPosWONumber.BxUserHidable = True
        Me.txtPosWONumber.Enabled = False
        Me.txtPosWONumber.Location = New System.Drawing.Point(180, 112)
        Me.txtPosWONumber.MaximumSize = New System.Drawing.Size(300, 0)
        Me.txtPosWONumber.MinimumSize = New System.Drawing.Size(80, 0)
        Me.txtPosWONumber.Name = "txtPosWONumber"
        Me.txtPosWONumber.ReadOnly = True
        Me.txtPosWONumber.Size = New System.Drawing.Size(226, 20)
        Me.txtPosWONumber.TabIndex = 5
        '
        'txtProcWONumber
        '
        Me.txtProcWONumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcWONumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtProcWONumber.BxDblClickNotepad = False
        Me.txtProcWONumber.BxFieldId = ""
        Me.txtProcWONumber.BxImportant = False
        Me.txtProcWONumber.BxLabelField = Nothing
        Me.txtProcWONumber.BxParallelField = Nothing
        Me.txtProcWONumber.BxParallelParentField = Nothing
        Me.txtProcWONumber.BxPreviousField = Nothing
        Me.txtProcWONumber.BxTableId = ""
        Me.txtProcWONumber.BxUserHidable = True
        Me.txtProcWONumber.Enabled = False
        Me.txtProcWONumber.Location = New System.Drawing.Point(180, 152)
        Me.txtProcWONumber.MaximumSize = New System.Drawing.Size(300, 0)
        Me.txtProcWONumber.MinimumSize = New System.Drawing.Size(80, 0)
        Me.txtProcWONumber.Name = "txtProcWONumber"
        Me.txtProcWONumber.ReadOnly = True
        Me.txtProcWONumber.Size = New System.Drawing.Size(226, 20)
        Me.txtProcWONumber.TabIndex = 5
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 212)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(812, 3)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'chkValidResult
        '
        Me.chkValidResult.BackColor = System.Drawing.SystemColors.Window
        Me.chkValidResult.BxFieldId = "ISVALIDEVENT"
        Me.chkValidResult.BxImportant = False
        Me.chkValidResult.BxLabelField = Me.lblValidResult
        Me.chkValidResult.BxParallelField = Nothing
        Me.chkValidResult.BxParallelParentField = Nothing
        Me.chkValidResult.BxPreviousField = Nothing
        Me.chkValidResult.BxTableId = "EVENTHISTORY"
        Me.chkValidResult.BxUserHidable = False
        Me.chkValidResult.Enabled = False
        Me.chkValidResult.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkValidResult.Location = New System.Drawing.Point(180, 72)
        Me.chkValidResult.Name = "chkValidResult"
        Me.chkValidResult.Size = New System.Drawing.Size(24, 16)
        Me.chkValidResult.TabIndex = 2
        Me.chkValidResult.UseVisualStyleBackColor = False
        '
        'lblValidResult
        '
        Me.lblValidResult.AutoEllipsis = True
        Me.lblValidResult.BackColor = System.Drawing.SystemColors.Window
        Me.lblValidResult.BxParallelParentField = Me.chkValidResult
        Me.lblValidResult.BxPreviousField = Nothing
        Me.lblValidResult.Location = New System.Drawing.Point(10, 72)
        Me.lblValidResult.Name = "lblValidResult"
        Me.lblValidResult.Size = New System.Drawing.Size(148, 16)
        Me.lblValidResult.TabIndex = 1
        Me.lblValidResult.Text = "Valid Result"
        '
        'txtCertNo
        '
        Me.txtCertNo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCertNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtCertNo.BxDblClickNotepad = False
        Me.txtCertNo.BxFieldId = "CERTIFICATENO"
        Me.txtCertNo.BxImportant = False
        Me.txtCertNo.BxLabelField = Nothing
        Me.txtCertNo.BxParallelField = Nothing
        Me.txtCertNo.BxParallelParentField = Nothing
        Me.txtCertNo.BxPreviousField = Nothing
        Me.txtCertNo.BxTableId = "EVENTHISTORY"
        Me.txtCertNo.BxUserHidable = True
        Me.txtCertNo.Enabled = False
        Me.txtCertNo.Location = New System.Drawing.Point(180, 90)
        Me.txtCertNo.MaximumSize = New System.Drawing.Size(300, 0)
        Me.txtCertNo.MinimumSize = New System.Drawing.Size(80, 0)
        Me.txtCertNo.Name = "txtCertNo"
        Me.txtCertNo.ReadOnly = True
        Me.txtCertNo.Size = New System.Drawing.Size(226, 20)
        Me.txtCertNo.TabIndex = 3
        '
        'ResultView
        '
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(752, 0)
        Me.BxCaption = "Calibration"
        Me.BxDataSource = Me.ResultViewData1
        Me.BxHelpURL = "WordDocuments\resultwindow.htm"
        Me.Controls.Add(Me.txtCertNo)
        Me.Controls.Add(Me.txtPosWONumber)
        Me.Controls.Add(Me.txtProcWONumber)
        Me.Controls.Add(Me.chkValidResult)
        Me.Controls.Add(Me.lblValidResult)
        Me.Controls.Add(Me.panContainer)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ResultView"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.Size = New System.Drawing.Size(812, 862)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
End Namespace
