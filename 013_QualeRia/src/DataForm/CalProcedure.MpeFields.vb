#Region " Imports "

Imports NorleRen
Imports RenmeNia
Imports ValleRo.TalbedexApp
Imports TalbedexAppBaseLib
Imports ValtaRa
Imports ValtaRa.TalbedexAppData
Imports FenlaTec
Imports AlmeTor
Imports BrideLia
Imports TalbedexLang.TalbedexLang
Imports GallaVik.GallaVik
Imports BxLibCS.BxLibCS
Imports PriroVio
Imports ValleRoLang.AD.MessageBox
Imports ValleRoLang

#End Region


Namespace DataForm


    Partial Public Class CalProcedure
        Inherits DtViewWithFilterBase
        Implements ValleRo.IDeletable, ValleRo.IDescriptible, IWizardCtrl

        <DebuggerStepThrough()>
        Private Sub InitializeComponentPart6()
            '
            'lblFree5
            '
            lblFree5.Location = New System.Drawing.Point(8, 3232)
            lblFree5.Name = "lblFree5"
            lblFree5.Size = New System.Drawing.Size(200, 21)
            lblFree5.TabIndex = 230
            lblFree5.Text = "Free Field 5"
            '
            'txtFree4
            '
            txtFree4.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            txtFree4.BxDblClickNotepad = False
            txtFree4.BxFieldId = "UFTEXT4"
            txtFree4.BxImportant = False
            txtFree4.BxLabelField = lblFree4
            txtFree4.BxParallelField = Nothing
            txtFree4.BxParallelParentField = Nothing
            txtFree4.BxPreviousField = txtFree3
            txtFree4.BxTableId = "CALPROCEDURE"
            txtFree4.BxUserHidable = True
            txtFree4.Enabled = False
            txtFree4.Location = New System.Drawing.Point(208, 3208)
            txtFree4.MaximumSize = New System.Drawing.Size(460, 0)
            txtFree4.MaxLength = 254
            txtFree4.Name = "txtFree4"
            txtFree4.ReadOnly = True
            txtFree4.Size = New System.Drawing.Size(460, 20)
            txtFree4.TabIndex = 229
            '
            'lblFree4
            '
            lblFree4.AutoEllipsis = True
            lblFree4.BxParallelParentField = txtFree4
            lblFree4.BxPreviousField = Nothing
            lblFree4.Location = New System.Drawing.Point(8, 3208)
            lblFree4.Name = "lblFree4"
            lblFree4.Size = New System.Drawing.Size(200, 21)
            lblFree4.TabIndex = 228
            lblFree4.Text = "Free Field 4"
            '
            'txtFree3
            '
            txtFree3.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            txtFree3.BxDblClickNotepad = False
            txtFree3.BxFieldId = "UFTEXT3"
            txtFree3.BxImportant = False
            txtFree3.BxLabelField = lblFree3
            txtFree3.BxParallelField = Nothing
            txtFree3.BxParallelParentField = Nothing
            txtFree3.BxPreviousField = txtFree2
            txtFree3.BxTableId = "CALPROCEDURE"
            txtFree3.BxUserHidable = True
            txtFree3.Enabled = False
            txtFree3.Location = New System.Drawing.Point(208, 3184)
            txtFree3.MaximumSize = New System.Drawing.Size(460, 0)
            txtFree3.MaxLength = 254
            txtFree3.Name = "txtFree3"
            txtFree3.ReadOnly = True
            txtFree3.Size = New System.Drawing.Size(460, 20)
            txtFree3.TabIndex = 227
            '
            'lblFree3
            '
            lblFree3.AutoEllipsis = True
            lblFree3.BxParallelParentField = txtFree3
            lblFree3.BxPreviousField = Nothing
            lblFree3.Location = New System.Drawing.Point(8, 3184)
            lblFree3.Name = "lblFree3"
            lblFree3.Size = New System.Drawing.Size(200, 21)
            lblFree3.TabIndex = 226
            lblFree3.Text = "Free Field 3"
            '
            'txtFree2
            '
            txtFree2.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            txtFree2.BxDblClickNotepad = False
            txtFree2.BxFieldId = "UFTEXT2"
            txtFree2.BxImportant = False
            txtFree2.BxLabelField = lblFree2
            txtFree2.BxParallelField = Nothing
            txtFree2.BxParallelParentField = Nothing
            txtFree2.BxPreviousField = txtFree1
            txtFree2.BxTableId = "CALPROCEDURE"
            txtFree2.BxUserHidable = True
            txtFree2.Enabled = False
            txtFree2.Location = New System.Drawing.Point(208, 3160)
            txtFree2.MaximumSize = New System.Drawing.Size(460, 0)
            txtFree2.MaxLength = 254
            txtFree2.Name = "txtFree2"
            txtFree2.ReadOnly = True
            txtFree2.Size = New System.Drawing.Size(460, 20)
            txtFree2.TabIndex = 225
            '
            'lblFree2
            '
            lblFree2.AutoEllipsis = True
            lblFree2.BxParallelParentField = txtFree2
            lblFree2.BxPreviousField = Nothing
            lblFree2.Location = New System.Drawing.Point(8, 3160)
            lblFree2.Name = "lblFree2"
            lblFree2.Size = New System.Drawing.Size(200, 21)
            lblFree2.TabIndex = 224
            lblFree2.Text = "Free Field 2"
            '
            'txtFree1
            '
            txtFree1.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            txtFree1.BxDblClickNotepad = False
            txtFree1.BxFieldId = "UFTEXT1"
            txtFree1.BxImportant = False
            txtFree1.BxLabelField = lblFree1
            txtFree1.BxParallelField = Nothing
            txtFree1.BxParallelParentField = Nothing
            txtFree1.BxPreviousField = txtAfterCalNote
            txtFree1.BxTableId = "CALPROCEDURE"
            txtFree1.BxUserHidable = True
            txtFree1.Enabled = False
            txtFree1.Location = New System.Drawing.Point(208, 3136)
            txtFree1.MaximumSize = New System.Drawing.Size(460, 0)
            txtFree1.MaxLength = 254
            txtFree1.Name = "txtFree1"
            txtFree1.ReadOnly = True
            txtFree1.Size = New System.Drawing.Size(460, 20)
            txtFree1.TabIndex = 223
            '
            'lblFree1
            '
            lblFree1.AutoEllipsis = True
            lblFree1.BxParallelParentField = txtFree1
            lblFree1.BxPreviousField = Nothing
            lblFree1.Location = New System.Drawing.Point(8, 3136)
            lblFree1.Name = "lblFree1"
            lblFree1.Size = New System.Drawing.Size(200, 21)
            lblFree1.TabIndex = 222
            lblFree1.Text = "Free Field 1"
            '
            'lblScaleErrorUnit2
            '
            lblScaleErrorUnit2.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit2.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit2.BxFieldId = ""
            lblScaleErrorUnit2.BxLabelField = Nothing
            lblScaleErrorUnit2.BxParallelField = Nothing
            lblScaleErrorUnit2.BxParallelParentField = Nothing
            lblScaleErrorUnit2.BxPreviousField = Nothing
            lblScaleErrorUnit2.BxTableId = ""
            lblScaleErrorUnit2.Enabled = False
            lblScaleErrorUnit2.Location = New System.Drawing.Point(610, 541)
            lblScaleErrorUnit2.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit2.Multiline = True
            lblScaleErrorUnit2.Name = "lblScaleErrorUnit2"
            lblScaleErrorUnit2.ReadOnly = True
            lblScaleErrorUnit2.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit2.TabIndex = 51
            lblScaleErrorUnit2.TabStop = False
            lblScaleErrorUnit2.WordWrap = False
            '
            'lblScaleErrorUnit3
            '
            lblScaleErrorUnit3.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit3.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit3.BxFieldId = ""
            lblScaleErrorUnit3.BxLabelField = Nothing
            lblScaleErrorUnit3.BxParallelField = Nothing
            lblScaleErrorUnit3.BxParallelParentField = Nothing
            lblScaleErrorUnit3.BxPreviousField = Nothing
            lblScaleErrorUnit3.BxTableId = ""
            lblScaleErrorUnit3.Enabled = False
            lblScaleErrorUnit3.Location = New System.Drawing.Point(610, 565)
            lblScaleErrorUnit3.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit3.Multiline = True
            lblScaleErrorUnit3.Name = "lblScaleErrorUnit3"
            lblScaleErrorUnit3.ReadOnly = True
            lblScaleErrorUnit3.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit3.TabIndex = 58
            lblScaleErrorUnit3.TabStop = False
            lblScaleErrorUnit3.WordWrap = False
            '
            'lblScaleErrorUnit4
            '
            lblScaleErrorUnit4.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit4.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit4.BxFieldId = ""
            lblScaleErrorUnit4.BxLabelField = Nothing
            lblScaleErrorUnit4.BxParallelField = Nothing
            lblScaleErrorUnit4.BxParallelParentField = Nothing
            lblScaleErrorUnit4.BxPreviousField = Nothing
            lblScaleErrorUnit4.BxTableId = ""
            lblScaleErrorUnit4.Enabled = False
            lblScaleErrorUnit4.Location = New System.Drawing.Point(610, 589)
            lblScaleErrorUnit4.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit4.Multiline = True
            lblScaleErrorUnit4.Name = "lblScaleErrorUnit4"
            lblScaleErrorUnit4.ReadOnly = True
            lblScaleErrorUnit4.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit4.TabIndex = 65
            lblScaleErrorUnit4.TabStop = False
            lblScaleErrorUnit4.WordWrap = False
            '
            'lblScaleErrorUnit5
            '
            lblScaleErrorUnit5.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit5.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit5.BxFieldId = ""
            lblScaleErrorUnit5.BxLabelField = Nothing
            lblScaleErrorUnit5.BxParallelField = Nothing
            lblScaleErrorUnit5.BxParallelParentField = Nothing
            lblScaleErrorUnit5.BxPreviousField = Nothing
            lblScaleErrorUnit5.BxTableId = ""
            lblScaleErrorUnit5.Enabled = False
            lblScaleErrorUnit5.Location = New System.Drawing.Point(610, 613)
            lblScaleErrorUnit5.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit5.Multiline = True
            lblScaleErrorUnit5.Name = "lblScaleErrorUnit5"
            lblScaleErrorUnit5.ReadOnly = True
            lblScaleErrorUnit5.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit5.TabIndex = 72
            lblScaleErrorUnit5.TabStop = False
            lblScaleErrorUnit5.WordWrap = False
            '
            'lblMPEsep1
            '
            lblMPEsep1.AutoEllipsis = True
            lblMPEsep1.BxParallelParentField = Nothing
            lblMPEsep1.BxPreviousField = Nothing
            lblMPEsep1.Location = New System.Drawing.Point(288, 518)
            lblMPEsep1.Name = "lblMPEsep1"
            lblMPEsep1.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep1.Size = New System.Drawing.Size(10, 21)
            lblMPEsep1.TabIndex = 40
            lblMPEsep1.Text = "-"
            lblMPEsep1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep5
            '
            lblMPEsep5.AutoEllipsis = True
            lblMPEsep5.BxParallelParentField = Nothing
            lblMPEsep5.BxPreviousField = Nothing
            lblMPEsep5.Location = New System.Drawing.Point(288, 614)
            lblMPEsep5.Name = "lblMPEsep5"
            lblMPEsep5.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep5.Size = New System.Drawing.Size(10, 21)
            lblMPEsep5.TabIndex = 68
            lblMPEsep5.Text = "-"
            lblMPEsep5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep4
            '
            lblMPEsep4.AutoEllipsis = True
            lblMPEsep4.BxParallelParentField = Nothing
            lblMPEsep4.BxPreviousField = Nothing
            lblMPEsep4.Location = New System.Drawing.Point(288, 590)
            lblMPEsep4.Name = "lblMPEsep4"
            lblMPEsep4.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep4.Size = New System.Drawing.Size(10, 21)
            lblMPEsep4.TabIndex = 61
            lblMPEsep4.Text = "-"
            lblMPEsep4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep3
            '
            lblMPEsep3.AutoEllipsis = True
            lblMPEsep3.BxParallelParentField = Nothing
            lblMPEsep3.BxPreviousField = Nothing
            lblMPEsep3.Location = New System.Drawing.Point(288, 566)
            lblMPEsep3.Name = "lblMPEsep3"
            lblMPEsep3.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep3.Size = New System.Drawing.Size(10, 21)
            lblMPEsep3.TabIndex = 54
            lblMPEsep3.Text = "-"
            lblMPEsep3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep2
            '
            lblMPEsep2.AutoEllipsis = True
            lblMPEsep2.BxParallelParentField = Nothing
            lblMPEsep2.BxPreviousField = Nothing
            lblMPEsep2.Location = New System.Drawing.Point(288, 544)
            lblMPEsep2.Name = "lblMPEsep2"
            lblMPEsep2.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep2.Size = New System.Drawing.Size(10, 21)
            lblMPEsep2.TabIndex = 47
            lblMPEsep2.Text = "-"
            lblMPEsep2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEhighrange1
            '
            lblMPEhighrange1.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange1.Location = New System.Drawing.Point(304, 517)
            lblMPEhighrange1.Name = "lblMPEhighrange1"
            lblMPEhighrange1.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange1.TabIndex = 41
            lblMPEhighrange1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEhighrange2
            '
            lblMPEhighrange2.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange2.Location = New System.Drawing.Point(304, 541)
            lblMPEhighrange2.Name = "lblMPEhighrange2"
            lblMPEhighrange2.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange2.TabIndex = 48
            lblMPEhighrange2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEhighrange3
            '
            lblMPEhighrange3.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange3.Location = New System.Drawing.Point(304, 565)
            lblMPEhighrange3.Name = "lblMPEhighrange3"
            lblMPEhighrange3.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange3.TabIndex = 55
            lblMPEhighrange3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEhighrange4
            '
            lblMPEhighrange4.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange4.Location = New System.Drawing.Point(304, 589)
            lblMPEhighrange4.Name = "lblMPEhighrange4"
            lblMPEhighrange4.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange4.TabIndex = 62
            lblMPEhighrange4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEhighrange5
            '
            lblMPEhighrange5.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange5.Location = New System.Drawing.Point(304, 613)
            lblMPEhighrange5.Name = "lblMPEhighrange5"
            lblMPEhighrange5.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange5.TabIndex = 69
            lblMPEhighrange5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEhighrange10
            '
            lblMPEhighrange10.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange10.Location = New System.Drawing.Point(304, 733)
            lblMPEhighrange10.Name = "lblMPEhighrange10"
            lblMPEhighrange10.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange10.TabIndex = 104
            lblMPEhighrange10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblScaleErrorUnit10
            '
            lblScaleErrorUnit10.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit10.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit10.BxFieldId = ""
            lblScaleErrorUnit10.BxLabelField = Nothing
            lblScaleErrorUnit10.BxParallelField = Nothing
            lblScaleErrorUnit10.BxParallelParentField = Nothing
            lblScaleErrorUnit10.BxPreviousField = Nothing
            lblScaleErrorUnit10.BxTableId = ""
            lblScaleErrorUnit10.Enabled = False
            lblScaleErrorUnit10.Location = New System.Drawing.Point(610, 734)
            lblScaleErrorUnit10.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit10.Multiline = True
            lblScaleErrorUnit10.Name = "lblScaleErrorUnit10"
            lblScaleErrorUnit10.ReadOnly = True
            lblScaleErrorUnit10.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit10.TabIndex = 107
            lblScaleErrorUnit10.TabStop = False
            lblScaleErrorUnit10.WordWrap = False
            '
            'lblMPEhighrange9
            '
            lblMPEhighrange9.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange9.Location = New System.Drawing.Point(304, 708)
            lblMPEhighrange9.Name = "lblMPEhighrange9"
            lblMPEhighrange9.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange9.TabIndex = 97
            lblMPEhighrange9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblScaleErrorUnit9
            '
            lblScaleErrorUnit9.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit9.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit9.BxFieldId = ""
            lblScaleErrorUnit9.BxLabelField = Nothing
            lblScaleErrorUnit9.BxParallelField = Nothing
            lblScaleErrorUnit9.BxParallelParentField = Nothing
            lblScaleErrorUnit9.BxPreviousField = Nothing
            lblScaleErrorUnit9.BxTableId = ""
            lblScaleErrorUnit9.Enabled = False
            lblScaleErrorUnit9.Location = New System.Drawing.Point(610, 711)
            lblScaleErrorUnit9.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit9.Multiline = True
            lblScaleErrorUnit9.Name = "lblScaleErrorUnit9"
            lblScaleErrorUnit9.ReadOnly = True
            lblScaleErrorUnit9.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit9.TabIndex = 100
            lblScaleErrorUnit9.TabStop = False
            lblScaleErrorUnit9.WordWrap = False
            '
            'lblMPEhighrange8
            '
            lblMPEhighrange8.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange8.Location = New System.Drawing.Point(304, 684)
            lblMPEhighrange8.Name = "lblMPEhighrange8"
            lblMPEhighrange8.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange8.TabIndex = 90
            lblMPEhighrange8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblScaleErrorUnit8
            '
            lblScaleErrorUnit8.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit8.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit8.BxFieldId = ""
            lblScaleErrorUnit8.BxLabelField = Nothing
            lblScaleErrorUnit8.BxParallelField = Nothing
            lblScaleErrorUnit8.BxParallelParentField = Nothing
            lblScaleErrorUnit8.BxPreviousField = Nothing
            lblScaleErrorUnit8.BxTableId = ""
            lblScaleErrorUnit8.Enabled = False
            lblScaleErrorUnit8.Location = New System.Drawing.Point(610, 687)
            lblScaleErrorUnit8.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit8.Multiline = True
            lblScaleErrorUnit8.Name = "lblScaleErrorUnit8"
            lblScaleErrorUnit8.ReadOnly = True
            lblScaleErrorUnit8.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit8.TabIndex = 93
            lblScaleErrorUnit8.TabStop = False
            lblScaleErrorUnit8.WordWrap = False
            '
            'lblMPEhighrange7
            '
            lblMPEhighrange7.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange7.Location = New System.Drawing.Point(304, 661)
            lblMPEhighrange7.Name = "lblMPEhighrange7"
            lblMPEhighrange7.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange7.TabIndex = 83
            lblMPEhighrange7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblScaleErrorUnit7
            '
            lblScaleErrorUnit7.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit7.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit7.BxFieldId = ""
            lblScaleErrorUnit7.BxLabelField = Nothing
            lblScaleErrorUnit7.BxParallelField = Nothing
            lblScaleErrorUnit7.BxParallelParentField = Nothing
            lblScaleErrorUnit7.BxPreviousField = Nothing
            lblScaleErrorUnit7.BxTableId = ""
            lblScaleErrorUnit7.Enabled = False
            lblScaleErrorUnit7.Location = New System.Drawing.Point(610, 660)
            lblScaleErrorUnit7.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit7.Multiline = True
            lblScaleErrorUnit7.Name = "lblScaleErrorUnit7"
            lblScaleErrorUnit7.ReadOnly = True
            lblScaleErrorUnit7.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit7.TabIndex = 86
            lblScaleErrorUnit7.TabStop = False
            lblScaleErrorUnit7.WordWrap = False
            '
            'lblMPEhighrange6
            '
            lblMPEhighrange6.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblMPEhighrange6.Location = New System.Drawing.Point(304, 636)
            lblMPEhighrange6.Name = "lblMPEhighrange6"
            lblMPEhighrange6.Size = New System.Drawing.Size(130, 21)
            lblMPEhighrange6.TabIndex = 76
            lblMPEhighrange6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblScaleErrorUnit6
            '
            lblScaleErrorUnit6.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            lblScaleErrorUnit6.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblScaleErrorUnit6.BxFieldId = ""
            lblScaleErrorUnit6.BxLabelField = Nothing
            lblScaleErrorUnit6.BxParallelField = Nothing
            lblScaleErrorUnit6.BxParallelParentField = Nothing
            lblScaleErrorUnit6.BxPreviousField = Nothing
            lblScaleErrorUnit6.BxTableId = ""
            lblScaleErrorUnit6.Enabled = False
            lblScaleErrorUnit6.Location = New System.Drawing.Point(610, 636)
            lblScaleErrorUnit6.MaximumSize = New System.Drawing.Size(288, 0)
            lblScaleErrorUnit6.Multiline = True
            lblScaleErrorUnit6.Name = "lblScaleErrorUnit6"
            lblScaleErrorUnit6.ReadOnly = True
            lblScaleErrorUnit6.Size = New System.Drawing.Size(288, 21)
            lblScaleErrorUnit6.TabIndex = 79
            lblScaleErrorUnit6.TabStop = False
            lblScaleErrorUnit6.WordWrap = False
            '
            'lblMPEsep10
            '
            lblMPEsep10.AutoEllipsis = True
            lblMPEsep10.BxParallelParentField = Nothing
            lblMPEsep10.BxPreviousField = Nothing
            lblMPEsep10.Location = New System.Drawing.Point(288, 736)
            lblMPEsep10.Name = "lblMPEsep10"
            lblMPEsep10.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep10.Size = New System.Drawing.Size(10, 21)
            lblMPEsep10.TabIndex = 103
            lblMPEsep10.Text = "-"
            lblMPEsep10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep7
            '
            lblMPEsep7.AutoEllipsis = True
            lblMPEsep7.BxParallelParentField = Nothing
            lblMPEsep7.BxPreviousField = Nothing
            lblMPEsep7.Location = New System.Drawing.Point(288, 664)
            lblMPEsep7.Name = "lblMPEsep7"
            lblMPEsep7.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep7.Size = New System.Drawing.Size(10, 21)
            lblMPEsep7.TabIndex = 82
            lblMPEsep7.Text = "-"
            lblMPEsep7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep6
            '
            lblMPEsep6.AutoEllipsis = True
            lblMPEsep6.BxParallelParentField = Nothing
            lblMPEsep6.BxPreviousField = Nothing
            lblMPEsep6.Location = New System.Drawing.Point(288, 639)
            lblMPEsep6.Name = "lblMPEsep6"
            lblMPEsep6.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep6.Size = New System.Drawing.Size(10, 21)
            lblMPEsep6.TabIndex = 75
            lblMPEsep6.Text = "-"
            lblMPEsep6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep9
            '
            lblMPEsep9.AutoEllipsis = True
            lblMPEsep9.BxParallelParentField = Nothing
            lblMPEsep9.BxPreviousField = Nothing
            lblMPEsep9.Location = New System.Drawing.Point(288, 713)
            lblMPEsep9.Name = "lblMPEsep9"
            lblMPEsep9.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep9.Size = New System.Drawing.Size(10, 21)
            lblMPEsep9.TabIndex = 96
            lblMPEsep9.Text = "-"
            lblMPEsep9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'lblMPEsep8
            '
            lblMPEsep8.AutoEllipsis = True
            lblMPEsep8.BxParallelParentField = Nothing
            lblMPEsep8.BxPreviousField = Nothing
            lblMPEsep8.Location = New System.Drawing.Point(288, 689)
            lblMPEsep8.Name = "lblMPEsep8"
            lblMPEsep8.RightToLeft = System.Windows.Forms.RightToLeft.No
            lblMPEsep8.Size = New System.Drawing.Size(10, 21)
            lblMPEsep8.TabIndex = 89
            lblMPEsep8.Text = "-"
            lblMPEsep8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'cboMPEResolution1
            '
            cboMPEResolution1.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution1.BxEditable = False
            cboMPEResolution1.BxFieldId = "SCALEREJECTIFERRORRESOLUTION"
            cboMPEResolution1.BxImportant = False
            cboMPEResolution1.BxItemAddNew = False
            cboMPEResolution1.BxItemInFilterMode = False
            cboMPEResolution1.BxItemNothing = False
            cboMPEResolution1.BxLabelField = Nothing
            cboMPEResolution1.BxListSource = Nothing
            cboMPEResolution1.BxParallelField = Nothing
            cboMPEResolution1.BxParallelParentField = Nothing
            cboMPEResolution1.BxPreviousField = Nothing
            cboMPEResolution1.BxTableId = "CALPROCEDURE"
            cboMPEResolution1.BxUserHidable = False
            cboMPEResolution1.DiscardUpdate = False
            cboMPEResolution1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution1.FormattingEnabled = True
            cboMPEResolution1.Location = New System.Drawing.Point(520, 504)
            cboMPEResolution1.Name = "cboMPEResolution1"
            cboMPEResolution1.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution1.TabIndex = 43
            '
            'cboMPEResolution2
            '
            cboMPEResolution2.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution2.BxEditable = False
            cboMPEResolution2.BxFieldId = "SCALEREJECTIFERRORRESOLUTION2"
            cboMPEResolution2.BxImportant = False
            cboMPEResolution2.BxItemAddNew = False
            cboMPEResolution2.BxItemInFilterMode = False
            cboMPEResolution2.BxItemNothing = False
            cboMPEResolution2.BxLabelField = Nothing
            cboMPEResolution2.BxListSource = Nothing
            cboMPEResolution2.BxParallelField = Nothing
            cboMPEResolution2.BxParallelParentField = Nothing
            cboMPEResolution2.BxPreviousField = Nothing
            cboMPEResolution2.BxTableId = "CALPROCEDURE"
            cboMPEResolution2.BxUserHidable = False
            cboMPEResolution2.DiscardUpdate = False
            cboMPEResolution2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution2.FormattingEnabled = True
            cboMPEResolution2.Location = New System.Drawing.Point(520, 528)
            cboMPEResolution2.Name = "cboMPEResolution2"
            cboMPEResolution2.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution2.TabIndex = 50
            '
            'cboMPEResolution3
            '
            cboMPEResolution3.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution3.BxEditable = False
            cboMPEResolution3.BxFieldId = "SCALEREJECTIFERRORRESOLUTION3"
            cboMPEResolution3.BxImportant = False
            cboMPEResolution3.BxItemAddNew = False
            cboMPEResolution3.BxItemInFilterMode = False
            cboMPEResolution3.BxItemNothing = False
            cboMPEResolution3.BxLabelField = Nothing
            cboMPEResolution3.BxListSource = Nothing
            cboMPEResolution3.BxParallelField = Nothing
            cboMPEResolution3.BxParallelParentField = Nothing
            cboMPEResolution3.BxPreviousField = Nothing
            cboMPEResolution3.BxTableId = "CALPROCEDURE"
            cboMPEResolution3.BxUserHidable = False
            cboMPEResolution3.DiscardUpdate = False
            cboMPEResolution3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution3.FormattingEnabled = True
            cboMPEResolution3.Location = New System.Drawing.Point(520, 552)
            cboMPEResolution3.Name = "cboMPEResolution3"
            cboMPEResolution3.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution3.TabIndex = 57
            '
            'cboMPEResolution4
            '
            cboMPEResolution4.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution4.BxEditable = False
            cboMPEResolution4.BxFieldId = "SCALEREJECTIFERRORRESOLUTION4"
            cboMPEResolution4.BxImportant = False
            cboMPEResolution4.BxItemAddNew = False
            cboMPEResolution4.BxItemInFilterMode = False
            cboMPEResolution4.BxItemNothing = False
            cboMPEResolution4.BxLabelField = Nothing
            cboMPEResolution4.BxListSource = Nothing
            cboMPEResolution4.BxParallelField = Nothing
            cboMPEResolution4.BxParallelParentField = Nothing
            cboMPEResolution4.BxPreviousField = Nothing
            cboMPEResolution4.BxTableId = "CALPROCEDURE"
            cboMPEResolution4.BxUserHidable = False
            cboMPEResolution4.DiscardUpdate = False
            cboMPEResolution4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution4.FormattingEnabled = True
            cboMPEResolution4.Location = New System.Drawing.Point(520, 576)
            cboMPEResolution4.Name = "cboMPEResolution4"
            cboMPEResolution4.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution4.TabIndex = 64
            '
            'cboMPEResolution5
            '
            cboMPEResolution5.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution5.BxEditable = False
            cboMPEResolution5.BxFieldId = "SCALEREJECTIFERRORRESOLUTION5"
            cboMPEResolution5.BxImportant = False
            cboMPEResolution5.BxItemAddNew = False
            cboMPEResolution5.BxItemInFilterMode = False
            cboMPEResolution5.BxItemNothing = False
            cboMPEResolution5.BxLabelField = Nothing
            cboMPEResolution5.BxListSource = Nothing
            cboMPEResolution5.BxParallelField = Nothing
            cboMPEResolution5.BxParallelParentField = Nothing
            cboMPEResolution5.BxPreviousField = Nothing
            cboMPEResolution5.BxTableId = "CALPROCEDURE"
            cboMPEResolution5.BxUserHidable = False
            cboMPEResolution5.DiscardUpdate = False
            cboMPEResolution5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution5.FormattingEnabled = True
            cboMPEResolution5.Location = New System.Drawing.Point(520, 600)
            cboMPEResolution5.Name = "cboMPEResolution5"
            cboMPEResolution5.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution5.TabIndex = 71
            '
            'cboMPEResolution6
            '
            cboMPEResolution6.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution6.BxEditable = False
            cboMPEResolution6.BxFieldId = "SCALEREJECTIFERRORRESOLUTION6"
            cboMPEResolution6.BxImportant = False
            cboMPEResolution6.BxItemAddNew = False
            cboMPEResolution6.BxItemInFilterMode = False
            cboMPEResolution6.BxItemNothing = False
            cboMPEResolution6.BxLabelField = Nothing
            cboMPEResolution6.BxListSource = Nothing
            cboMPEResolution6.BxParallelField = Nothing
            cboMPEResolution6.BxParallelParentField = Nothing
            cboMPEResolution6.BxPreviousField = Nothing
            cboMPEResolution6.BxTableId = "CALPROCEDURE"
            cboMPEResolution6.BxUserHidable = False
            cboMPEResolution6.DiscardUpdate = False
            cboMPEResolution6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution6.FormattingEnabled = True
            cboMPEResolution6.Location = New System.Drawing.Point(520, 624)
            cboMPEResolution6.Name = "cboMPEResolution6"
            cboMPEResolution6.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution6.TabIndex = 78
            '
            'cboMPEResolution7
            '
            cboMPEResolution7.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution7.BxEditable = False
            cboMPEResolution7.BxFieldId = "SCALEREJECTIFERRORRESOLUTION7"
            cboMPEResolution7.BxImportant = False
            cboMPEResolution7.BxItemAddNew = False
            cboMPEResolution7.BxItemInFilterMode = False
            cboMPEResolution7.BxItemNothing = False
            cboMPEResolution7.BxLabelField = Nothing
            cboMPEResolution7.BxListSource = Nothing
            cboMPEResolution7.BxParallelField = Nothing
            cboMPEResolution7.BxParallelParentField = Nothing
            cboMPEResolution7.BxPreviousField = Nothing
            cboMPEResolution7.BxTableId = "CALPROCEDURE"
            cboMPEResolution7.BxUserHidable = False
            cboMPEResolution7.DiscardUpdate = False
            cboMPEResolution7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution7.FormattingEnabled = True
            cboMPEResolution7.Location = New System.Drawing.Point(520, 648)
            cboMPEResolution7.Name = "cboMPEResolution7"
            cboMPEResolution7.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution7.TabIndex = 85
            '
            'cboMPEResolution8
            '
            cboMPEResolution8.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution8.BxEditable = False
            cboMPEResolution8.BxFieldId = "SCALEREJECTIFERRORRESOLUTION8"
            cboMPEResolution8.BxImportant = False
            cboMPEResolution8.BxItemAddNew = False
            cboMPEResolution8.BxItemInFilterMode = False
            cboMPEResolution8.BxItemNothing = False
            cboMPEResolution8.BxLabelField = Nothing
            cboMPEResolution8.BxListSource = Nothing
            cboMPEResolution8.BxParallelField = Nothing
            cboMPEResolution8.BxParallelParentField = Nothing
            cboMPEResolution8.BxPreviousField = Nothing
            cboMPEResolution8.BxTableId = "CALPROCEDURE"
            cboMPEResolution8.BxUserHidable = False
            cboMPEResolution8.DiscardUpdate = False
            cboMPEResolution8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution8.FormattingEnabled = True
            cboMPEResolution8.Location = New System.Drawing.Point(520, 672)
            cboMPEResolution8.Name = "cboMPEResolution8"
            cboMPEResolution8.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution8.TabIndex = 92
            '
            'cboMPEResolution9
            '
            cboMPEResolution9.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution9.BxEditable = False
            cboMPEResolution9.BxFieldId = "SCALEREJECTIFERRORRESOLUTION9"
            cboMPEResolution9.BxImportant = False
            cboMPEResolution9.BxItemAddNew = False
            cboMPEResolution9.BxItemInFilterMode = False
            cboMPEResolution9.BxItemNothing = False
            cboMPEResolution9.BxLabelField = Nothing
            cboMPEResolution9.BxListSource = Nothing
            cboMPEResolution9.BxParallelField = Nothing
            cboMPEResolution9.BxParallelParentField = Nothing
            cboMPEResolution9.BxPreviousField = Nothing
            cboMPEResolution9.BxTableId = "CALPROCEDURE"
            cboMPEResolution9.BxUserHidable = False
            cboMPEResolution9.DiscardUpdate = False
            cboMPEResolution9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution9.FormattingEnabled = True
            cboMPEResolution9.Location = New System.Drawing.Point(520, 696)
            cboMPEResolution9.Name = "cboMPEResolution9"
            cboMPEResolution9.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution9.TabIndex = 99
            '
            'cboMPEResolution10
            '
            cboMPEResolution10.BackColor = ValleRo.TalbedexApp.TalbedexAppTheme.clrControl
            cboMPEResolution10.BxEditable = False
            cboMPEResolution10.BxFieldId = "SCALEREJECTIFERRORRESOLUTION10"
            cboMPEResolution10.BxImportant = False
            cboMPEResolution10.BxItemAddNew = False
            cboMPEResolution10.BxItemInFilterMode = False
            cboMPEResolution10.BxItemNothing = False
            cboMPEResolution10.BxLabelField = Nothing
            cboMPEResolution10.BxListSource = Nothing
            cboMPEResolution10.BxParallelField = Nothing
            cboMPEResolution10.BxParallelParentField = Nothing
            cboMPEResolution10.BxPreviousField = Nothing
            cboMPEResolution10.BxTableId = "CALPROCEDURE"
            cboMPEResolution10.BxUserHidable = False
            cboMPEResolution10.DiscardUpdate = False
            cboMPEResolution10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            cboMPEResolution10.FormattingEnabled = True
            cboMPEResolution10.Location = New System.Drawing.Point(520, 720)
            cboMPEResolution10.Name = "cboMPEResolution10"
            cboMPEResolution10.Size = New System.Drawing.Size(80, 21)
            cboMPEResolution10.TabIndex = 106
            '
            'CalProcedure
            '
            Me.AutoScroll = True
            Me.AutoSize = True
            Me.BxCaption = "Calibration Procedure"
            BxDataSource = CalProcedureData1
            BxHelpURL = "WordDocuments\calibrationprocedurepropertywindowfields.htm"
            BxShowCaption = True
            Controls.Add(lblErrCalcMethodSw)
            Controls.Add(cboMPEResolution10)
            Controls.Add(cboMPEResolution9)
            Controls.Add(cboMPEResolution8)
            Controls.Add(cboMPEResolution7)
            Controls.Add(cboMPEResolution6)
            Controls.Add(cboMPEResolution5)
            Controls.Add(cboMPEResolution4)
        End Sub

    End Class


End Namespace
