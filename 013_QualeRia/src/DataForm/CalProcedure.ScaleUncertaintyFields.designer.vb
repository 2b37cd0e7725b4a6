Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports AlmeTor.ControlExtensions

Imports AlmeTor
Imports NorleRen
Imports RenmeNia
Imports PriroVio
Imports ValleRo
Imports ValtaRa
Imports BrideLia
Imports QualeRia.MenuDataViews
Imports QualeRia.DataForm
Imports PrivoTia
Imports SytaFen

Namespace DataForm
    Partial Public Class CalProcedure
        Inherits RenmeNia.DtViewWithFilterBase
        Implements ValleRo.IDeletable, ValleRo.IDescriptible, IWizardCtrl

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponentPart3()

            '
            'cboAdvancement
            '
            'NOTE: Advancement has been removed from use, but we're leaving this in case we want to change it later.
            '
            CType(Me.cboAdvancement, AlmeTor.ComboBox).BxLabelField = Me.lblAdvancement
            Me.cboAdvancement.BxListSource = Nothing
            CType(Me.cboAdvancement, AlmeTor.ComboBox).BxParallelField = Nothing
            CType(Me.cboAdvancement, AlmeTor.ComboBox).BxParallelParentField = Nothing
            CType(Me.cboAdvancement, AlmeTor.ComboBox).BxPreviousField = Me.cboAcceptance
            Me.cboAdvancement.BxTableId = "CALPROCEDURE"
            Me.cboAdvancement.BxUserHidable = False
            Me.cboAdvancement.DiscardUpdate = False
            Me.cboAdvancement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboAdvancement.Enabled = False
            Me.cboAdvancement.Location = New System.Drawing.Point(208, 1062)
            Me.cboAdvancement.MaximumSize = New System.Drawing.Size(360, 0)
            Me.cboAdvancement.MinimumSize = New System.Drawing.Size(300, 0)
            Me.cboAdvancement.Name = "cboAdvancement"
            Me.cboAdvancement.Size = New System.Drawing.Size(360, 21)
            Me.cboAdvancement.TabIndex = 137
            Me.cboAdvancement.Visible = False
            '
            'lblAdvancement
            '
            Me.lblAdvancement.AutoEllipsis = True
            CType(Me.lblAdvancement, AlmeTor.Label).BxParallelParentField = Me.cboAdvancement
            CType(Me.lblAdvancement, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblAdvancement.Location = New System.Drawing.Point(8, 1062)
            Me.lblAdvancement.Name = "lblAdvancement"
            Me.lblAdvancement.Size = New System.Drawing.Size(200, 21)
            Me.lblAdvancement.TabIndex = 136
            Me.lblAdvancement.Text = "Advancement"
            Me.lblAdvancement.Visible = False
            '
            'cboAcceptance
            '
            Me.cboAcceptance.BackColor = System.Drawing.SystemColors.Window
            Me.cboAcceptance.BxEditable = False
            Me.cboAcceptance.BxFieldId = "ACCEPTANCECODE"
            Me.cboAcceptance.BxImportant = False
            Me.cboAcceptance.BxItemAddNew = False
            Me.cboAcceptance.BxItemInFilterMode = False
            Me.cboAcceptance.BxItemNothing = False
            CType(Me.cboAcceptance, AlmeTor.ComboBox).BxLabelField = Me.lblAcceptance
            Me.cboAcceptance.BxListSource = Nothing
            CType(Me.cboAcceptance, AlmeTor.ComboBox).BxParallelField = Nothing
            CType(Me.cboAcceptance, AlmeTor.ComboBox).BxParallelParentField = Nothing
            CType(Me.cboAcceptance, AlmeTor.ComboBox).BxPreviousField = Me.cboErrorLimitsCalculatedFrom
            Me.cboAcceptance.BxTableId = "CALPROCEDURE"
            Me.cboAcceptance.BxUserHidable = False
            Me.cboAcceptance.DiscardUpdate = False
            Me.cboAcceptance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboAcceptance.Enabled = False
            Me.cboAcceptance.Location = New System.Drawing.Point(208, 1037)
            Me.cboAcceptance.MaximumSize = New System.Drawing.Size(360, 0)
            Me.cboAcceptance.MinimumSize = New System.Drawing.Size(300, 0)
            Me.cboAcceptance.Name = "cboAcceptance"
            Me.cboAcceptance.Size = New System.Drawing.Size(360, 21)
            Me.cboAcceptance.TabIndex = 135
            '
            'lblAcceptance
            '
            Me.lblAcceptance.AutoEllipsis = True
            CType(Me.lblAcceptance, AlmeTor.Label).BxParallelParentField = Me.cboAcceptance
            CType(Me.lblAcceptance, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblAcceptance.Location = New System.Drawing.Point(8, 1037)
            Me.lblAcceptance.Name = "lblAcceptance"
            Me.lblAcceptance.Size = New System.Drawing.Size(200, 21)
            Me.lblAcceptance.TabIndex = 134
            Me.lblAcceptance.Text = "Acceptance"
            '
            'cboErrorLimitsCalculatedFrom
            '
            Me.cboErrorLimitsCalculatedFrom.BackColor = System.Drawing.SystemColors.Window
            Me.cboErrorLimitsCalculatedFrom.BxEditable = False
            Me.cboErrorLimitsCalculatedFrom.BxFieldId = "REFERENCESIDECODE"
            Me.cboErrorLimitsCalculatedFrom.BxImportant = False
            Me.cboErrorLimitsCalculatedFrom.BxItemAddNew = False
            Me.cboErrorLimitsCalculatedFrom.BxItemInFilterMode = False
            Me.cboErrorLimitsCalculatedFrom.BxItemNothing = False
            CType(Me.cboErrorLimitsCalculatedFrom, AlmeTor.ComboBox).BxLabelField = Me.lblErrorLimitsCalculatedFrom
            Me.cboErrorLimitsCalculatedFrom.BxListSource = Nothing
            CType(Me.cboErrorLimitsCalculatedFrom, AlmeTor.ComboBox).BxParallelField = Nothing
            CType(Me.cboErrorLimitsCalculatedFrom, AlmeTor.ComboBox).BxParallelParentField = Nothing
            CType(Me.cboErrorLimitsCalculatedFrom, AlmeTor.ComboBox).BxPreviousField = Me.cboNoLoadResolutionUncertainty
            Me.cboErrorLimitsCalculatedFrom.BxTableId = "CALPROCEDURE"
            Me.cboErrorLimitsCalculatedFrom.BxUserHidable = False
            Me.cboErrorLimitsCalculatedFrom.DiscardUpdate = False
            Me.cboErrorLimitsCalculatedFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboErrorLimitsCalculatedFrom.DropDownWidth = 292
            Me.cboErrorLimitsCalculatedFrom.Enabled = False
            Me.cboErrorLimitsCalculatedFrom.Location = New System.Drawing.Point(208, 1012)
            Me.cboErrorLimitsCalculatedFrom.MaximumSize = New System.Drawing.Size(360, 0)
            Me.cboErrorLimitsCalculatedFrom.MinimumSize = New System.Drawing.Size(300, 0)
            Me.cboErrorLimitsCalculatedFrom.Name = "cboErrorLimitsCalculatedFrom"
            Me.cboErrorLimitsCalculatedFrom.Size = New System.Drawing.Size(360, 21)
            Me.cboErrorLimitsCalculatedFrom.TabIndex = 133
            '
            'lblErrorLimitsCalculatedFrom
            '
            Me.lblErrorLimitsCalculatedFrom.AutoEllipsis = True
            CType(Me.lblErrorLimitsCalculatedFrom, AlmeTor.Label).BxParallelParentField = Me.cboErrorLimitsCalculatedFrom
            CType(Me.lblErrorLimitsCalculatedFrom, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblErrorLimitsCalculatedFrom.Location = New System.Drawing.Point(8, 1012)
            Me.lblErrorLimitsCalculatedFrom.Name = "lblErrorLimitsCalculatedFrom"
            Me.lblErrorLimitsCalculatedFrom.Size = New System.Drawing.Size(200, 21)
            Me.lblErrorLimitsCalculatedFrom.TabIndex = 132
            Me.lblErrorLimitsCalculatedFrom.Text = "Error Limits Calculated From"
            '
            'cboNoLoadResolutionUncertainty
            '
            Me.cboNoLoadResolutionUncertainty.BackColor = System.Drawing.SystemColors.Window
            Me.cboNoLoadResolutionUncertainty.BxEditable = False
            Me.cboNoLoadResolutionUncertainty.BxFieldId = "NOLOADRESOLUNCERTCODE"
            Me.cboNoLoadResolutionUncertainty.BxImportant = False
            Me.cboNoLoadResolutionUncertainty.BxItemAddNew = False
            Me.cboNoLoadResolutionUncertainty.BxItemInFilterMode = False
            Me.cboNoLoadResolutionUncertainty.BxItemNothing = False
            CType(Me.cboNoLoadResolutionUncertainty, AlmeTor.ComboBox).BxLabelField = Me.lblNoLoadResolutionUncertainty
            Me.cboNoLoadResolutionUncertainty.BxListSource = Nothing
            CType(Me.cboNoLoadResolutionUncertainty, AlmeTor.ComboBox).BxParallelField = Nothing
            CType(Me.cboNoLoadResolutionUncertainty, AlmeTor.ComboBox).BxParallelParentField = Nothing
            CType(Me.cboNoLoadResolutionUncertainty, AlmeTor.ComboBox).BxPreviousField = Me.cboUncertaintyAtNoLoad
            Me.cboNoLoadResolutionUncertainty.BxTableId = "CALPROCEDURE"
            Me.cboNoLoadResolutionUncertainty.BxUserHidable = False
            Me.cboNoLoadResolutionUncertainty.DiscardUpdate = False
            Me.cboNoLoadResolutionUncertainty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboNoLoadResolutionUncertainty.Enabled = False
            Me.cboNoLoadResolutionUncertainty.Location = New System.Drawing.Point(208, 987)
            Me.cboNoLoadResolutionUncertainty.MaximumSize = New System.Drawing.Size(360, 0)
            Me.cboNoLoadResolutionUncertainty.MinimumSize = New System.Drawing.Size(300, 0)
            Me.cboNoLoadResolutionUncertainty.Name = "cboNoLoadResolutionUncertainty"
            Me.cboNoLoadResolutionUncertainty.Size = New System.Drawing.Size(360, 21)
            Me.cboNoLoadResolutionUncertainty.TabIndex = 131
            '
            'lblNoLoadResolutionUncertainty
            '
            Me.lblNoLoadResolutionUncertainty.AutoEllipsis = True
            CType(Me.lblNoLoadResolutionUncertainty, AlmeTor.Label).BxParallelParentField = Me.cboNoLoadResolutionUncertainty
            CType(Me.lblNoLoadResolutionUncertainty, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblNoLoadResolutionUncertainty.Location = New System.Drawing.Point(8, 987)
            Me.lblNoLoadResolutionUncertainty.Name = "lblNoLoadResolutionUncertainty"
            Me.lblNoLoadResolutionUncertainty.Size = New System.Drawing.Size(200, 21)
            Me.lblNoLoadResolutionUncertainty.TabIndex = 130
            Me.lblNoLoadResolutionUncertainty.Text = "No Load Resol. Uncert."
            '
            'cboUncertaintyAtNoLoad
            '
            Me.cboUncertaintyAtNoLoad.BackColor = System.Drawing.SystemColors.Window
            Me.cboUncertaintyAtNoLoad.BxEditable = False
            Me.cboUncertaintyAtNoLoad.BxFieldId = "UNCERTATNOLOADPOINTCODE"
            Me.cboUncertaintyAtNoLoad.BxImportant = False
            Me.cboUncertaintyAtNoLoad.BxItemAddNew = False
            Me.cboUncertaintyAtNoLoad.BxItemInFilterMode = False
            Me.cboUncertaintyAtNoLoad.BxItemNothing = False
            CType(Me.cboUncertaintyAtNoLoad, AlmeTor.ComboBox).BxLabelField = Me.lblUncertaintyAtNoLoadPoint
            Me.cboUncertaintyAtNoLoad.BxListSource = Nothing
            CType(Me.cboUncertaintyAtNoLoad, AlmeTor.ComboBox).BxParallelField = Nothing
            CType(Me.cboUncertaintyAtNoLoad, AlmeTor.ComboBox).BxParallelParentField = Nothing
            CType(Me.cboUncertaintyAtNoLoad, AlmeTor.ComboBox).BxPreviousField = Me.cboEccentricityUncertainty
            Me.cboUncertaintyAtNoLoad.BxTableId = "CALPROCEDURE"
            Me.cboUncertaintyAtNoLoad.BxUserHidable = False
            Me.cboUncertaintyAtNoLoad.DiscardUpdate = False
            Me.cboUncertaintyAtNoLoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboUncertaintyAtNoLoad.Enabled = False
            Me.cboUncertaintyAtNoLoad.Location = New System.Drawing.Point(208, 962)
            Me.cboUncertaintyAtNoLoad.MaximumSize = New System.Drawing.Size(360, 0)
            Me.cboUncertaintyAtNoLoad.MinimumSize = New System.Drawing.Size(300, 0)
            Me.cboUncertaintyAtNoLoad.Name = "cboUncertaintyAtNoLoad"
            Me.cboUncertaintyAtNoLoad.Size = New System.Drawing.Size(360, 21)
            Me.cboUncertaintyAtNoLoad.TabIndex = 129
            '
            'lblUncertaintyAtNoLoadPoint
            '
            Me.lblUncertaintyAtNoLoadPoint.AutoEllipsis = True
            CType(Me.lblUncertaintyAtNoLoadPoint, AlmeTor.Label).BxParallelParentField = Me.cboUncertaintyAtNoLoad
            CType(Me.lblUncertaintyAtNoLoadPoint, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblUncertaintyAtNoLoadPoint.Location = New System.Drawing.Point(8, 962)
            Me.lblUncertaintyAtNoLoadPoint.Name = "lblUncertaintyAtNoLoadPoint"
            Me.lblUncertaintyAtNoLoadPoint.Size = New System.Drawing.Size(200, 21)
            Me.lblUncertaintyAtNoLoadPoint.TabIndex = 128
            Me.lblUncertaintyAtNoLoadPoint.Text = "Uncert. at No Load Point"
            '
            'cboEccentricityUncertainty
            '
            Me.cboEccentricityUncertainty.BackColor = System.Drawing.SystemColors.Window
            Me.cboEccentricityUncertainty.BxEditable = False
            Me.cboEccentricityUncertainty.BxFieldId = "ECCENTRICITYUNCERTAINTYCODE"
            Me.cboEccentricityUncertainty.BxImportant = False
            Me.cboEccentricityUncertainty.BxItemAddNew = False
            Me.cboEccentricityUncertainty.BxItemInFilterMode = False
            Me.cboEccentricityUncertainty.BxItemNothing = False
            CType(Me.cboEccentricityUncertainty, AlmeTor.ComboBox).BxLabelField = Me.lblEccentricityUncertainty
            Me.cboEccentricityUncertainty.BxListSource = Nothing
            CType(Me.cboEccentricityUncertainty, AlmeTor.ComboBox).BxParallelField = Nothing
            CType(Me.cboEccentricityUncertainty, AlmeTor.ComboBox).BxParallelParentField = Nothing
            CType(Me.cboEccentricityUncertainty, AlmeTor.ComboBox).BxPreviousField = Me.cboMassInCalc
            Me.cboEccentricityUncertainty.BxTableId = "CALPROCEDURE"
            Me.cboEccentricityUncertainty.BxUserHidable = False
            Me.cboEccentricityUncertainty.DiscardUpdate = False
            Me.cboEccentricityUncertainty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboEccentricityUncertainty.Enabled = False
            Me.cboEccentricityUncertainty.Location = New System.Drawing.Point(208, 937)
            Me.cboEccentricityUncertainty.MaximumSize = New System.Drawing.Size(360, 0)
            Me.cboEccentricityUncertainty.MinimumSize = New System.Drawing.Size(300, 0)
            Me.cboEccentricityUncertainty.Name = "cboEccentricityUncertainty"
            Me.cboEccentricityUncertainty.Size = New System.Drawing.Size(360, 21)
            Me.cboEccentricityUncertainty.TabIndex = 127
            '
            'lblEccentricityUncertainty
            '
            Me.lblEccentricityUncertainty.AutoEllipsis = True
            CType(Me.lblEccentricityUncertainty, AlmeTor.Label).BxParallelParentField = Me.cboEccentricityUncertainty
            CType(Me.lblEccentricityUncertainty, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblEccentricityUncertainty.Location = New System.Drawing.Point(8, 937)
            Me.lblEccentricityUncertainty.Name = "lblEccentricityUncertainty"
            Me.lblEccentricityUncertainty.Size = New System.Drawing.Size(200, 21)
            Me.lblEccentricityUncertainty.TabIndex = 126
            Me.lblEccentricityUncertainty.Text = "Eccentricity Uncertainty"
            '
            'cboMassInCalc
            '
            Me.cboMassInCalc.BackColor = System.Drawing.SystemColors.Window
            Me.cboMassInCalc.BxEditable = False
            Me.cboMassInCalc.BxFieldId = "SCALEMASSCODE"
            Me.cboMassInCalc.BxImportant = False
            Me.cboMassInCalc.BxItemAddNew = False
            Me.cboMassInCalc.BxItemInFilterMode = False
            Me.cboMassInCalc.BxItemNothing = False
            CType(Me.cboMassInCalc, AlmeTor.ComboBox).BxLabelField = Me.lblMassInCalc
            Me.cboMassInCalc.BxListSource = Nothing
            CType(Me.cboMassInCalc, AlmeTor.ComboBox).BxParallelField = Nothing
            CType(Me.cboMassInCalc, AlmeTor.ComboBox).BxParallelParentField = Nothing
            CType(Me.cboMassInCalc, AlmeTor.ComboBox).BxPreviousField = Me.chkUseHystInUncertCalc
            Me.cboMassInCalc.BxTableId = "CALPROCEDURE"
            Me.cboMassInCalc.BxUserHidable = False
            Me.cboMassInCalc.DiscardUpdate = False
            Me.cboMassInCalc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboMassInCalc.Enabled = False
            Me.cboMassInCalc.Location = New System.Drawing.Point(208, 912)
            Me.cboMassInCalc.MaximumSize = New System.Drawing.Size(360, 0)
            Me.cboMassInCalc.MinimumSize = New System.Drawing.Size(300, 0)
            Me.cboMassInCalc.Name = "cboMassInCalc"
            Me.cboMassInCalc.Size = New System.Drawing.Size(360, 21)
            Me.cboMassInCalc.TabIndex = 125
            '
            'lblMassInCalc
            '
            Me.lblMassInCalc.AutoEllipsis = True
            CType(Me.lblMassInCalc, AlmeTor.Label).BxParallelParentField = Me.cboMassInCalc
            CType(Me.lblMassInCalc, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblMassInCalc.Location = New System.Drawing.Point(8, 912)
            Me.lblMassInCalc.Name = "lblMassInCalc"
            Me.lblMassInCalc.Size = New System.Drawing.Size(200, 21)
            Me.lblMassInCalc.TabIndex = 124
            Me.lblMassInCalc.Text = "Weight Mass"
            '
            'chkUseHystInUncertCalc
            '
            Me.chkUseHystInUncertCalc.BackColor = System.Drawing.SystemColors.Window
            Me.chkUseHystInUncertCalc.BxFieldId = "HYSTERESISUNCERTAINTYINCLUDED"
            Me.chkUseHystInUncertCalc.BxImportant = False
            CType(Me.chkUseHystInUncertCalc, AlmeTor.CheckBox).BxLabelField = Me.lblUseHystInUncertCalc
            CType(Me.chkUseHystInUncertCalc, AlmeTor.CheckBox).BxParallelField = Nothing
            CType(Me.chkUseHystInUncertCalc, AlmeTor.CheckBox).BxParallelParentField = Nothing
            CType(Me.chkUseHystInUncertCalc, AlmeTor.CheckBox).BxPreviousField = Me.chkServiceErrors
            Me.chkUseHystInUncertCalc.BxTableId = "CALPROCEDURE"
            Me.chkUseHystInUncertCalc.BxUserHidable = False
            Me.chkUseHystInUncertCalc.Enabled = False
            Me.chkUseHystInUncertCalc.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.chkUseHystInUncertCalc.Location = New System.Drawing.Point(208, 887)
            Me.chkUseHystInUncertCalc.Name = "chkUseHystInUncertCalc"
            Me.chkUseHystInUncertCalc.Size = New System.Drawing.Size(24, 21)
            Me.chkUseHystInUncertCalc.TabIndex = 123
            Me.chkUseHystInUncertCalc.UseVisualStyleBackColor = False
            '
            'lblUseHystInUncertCalc
            '
            Me.lblUseHystInUncertCalc.AutoEllipsis = True
            CType(Me.lblUseHystInUncertCalc, AlmeTor.Label).BxParallelParentField = Me.chkUseHystInUncertCalc
            CType(Me.lblUseHystInUncertCalc, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblUseHystInUncertCalc.Location = New System.Drawing.Point(8, 887)
            Me.lblUseHystInUncertCalc.Name = "lblUseHystInUncertCalc"
            Me.lblUseHystInUncertCalc.Size = New System.Drawing.Size(200, 21)
            Me.lblUseHystInUncertCalc.TabIndex = 122
            Me.lblUseHystInUncertCalc.Text = "Hysteresis in Uncertainty"
            '
            'chkServiceErrors
            '
            Me.chkServiceErrors.BackColor = System.Drawing.SystemColors.Window
            Me.chkServiceErrors.BxFieldId = "SCALESERVICEERROR"
            Me.chkServiceErrors.BxImportant = False
            CType(Me.chkServiceErrors, AlmeTor.CheckBox).BxLabelField = Me.lblServiceErrors
            CType(Me.chkServiceErrors, AlmeTor.CheckBox).BxParallelField = Nothing
            CType(Me.chkServiceErrors, AlmeTor.CheckBox).BxParallelParentField = Nothing
            CType(Me.chkServiceErrors, AlmeTor.CheckBox).BxPreviousField = Me.chkUsp41Repeatability
            Me.chkServiceErrors.BxTableId = "CALPROCEDURE"
            Me.chkServiceErrors.BxUserHidable = False
            Me.chkServiceErrors.Enabled = False
            Me.chkServiceErrors.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.chkServiceErrors.Location = New System.Drawing.Point(208, 862)
            Me.chkServiceErrors.Name = "chkServiceErrors"
            Me.chkServiceErrors.Size = New System.Drawing.Size(24, 21)
            Me.chkServiceErrors.TabIndex = 121
            Me.chkServiceErrors.UseVisualStyleBackColor = False
            '
            'lblServiceErrors
            '
            Me.lblServiceErrors.AutoEllipsis = True
            CType(Me.lblServiceErrors, AlmeTor.Label).BxParallelParentField = Me.chkServiceErrors
            CType(Me.lblServiceErrors, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblServiceErrors.Location = New System.Drawing.Point(8, 862)
            Me.lblServiceErrors.Name = "lblServiceErrors"
            Me.lblServiceErrors.Size = New System.Drawing.Size(200, 21)
            Me.lblServiceErrors.TabIndex = 120
            Me.lblServiceErrors.Text = "MPE in Service"
            '
            'chkUsp41Repeatability
            '
            Me.chkUsp41Repeatability.AutoSize = True
            Me.chkUsp41Repeatability.BxFieldId = "USP41REPEATABILITY"
            Me.chkUsp41Repeatability.BxImportant = False
            CType(Me.chkUsp41Repeatability, AlmeTor.CheckBox).BxLabelField = Me.lblUsp41Repeability
            CType(Me.chkUsp41Repeatability, AlmeTor.CheckBox).BxParallelField = Nothing
            CType(Me.chkUsp41Repeatability, AlmeTor.CheckBox).BxParallelParentField = Nothing
            CType(Me.chkUsp41Repeatability, AlmeTor.CheckBox).BxPreviousField = Me.txtScaRepeabilityAccuracyLimit
            Me.chkUsp41Repeatability.BxTableId = "CALPROCEDURE"
            Me.chkUsp41Repeatability.BxUserHidable = False
            Me.chkUsp41Repeatability.FlatStyle = System.Windows.Forms.FlatStyle.System
            Me.chkUsp41Repeatability.Location = New System.Drawing.Point(208, 840)
            Me.chkUsp41Repeatability.Name = "chkUsp41Repeatability"
            Me.chkUsp41Repeatability.Size = New System.Drawing.Size(35, 18)
            Me.chkUsp41Repeatability.TabIndex = 119
            Me.chkUsp41Repeatability.Text = " "
            Me.chkUsp41Repeatability.UseVisualStyleBackColor = True
            '
            'lblUsp41Repeability
            '
            Me.lblUsp41Repeability.AutoEllipsis = True
            CType(Me.lblUsp41Repeability, AlmeTor.Label).BxParallelParentField = Me.chkUsp41Repeatability
            CType(Me.lblUsp41Repeability, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblUsp41Repeability.Location = New System.Drawing.Point(8, 840)
            Me.lblUsp41Repeability.Name = "lblUsp41Repeability"
            Me.lblUsp41Repeability.Size = New System.Drawing.Size(200, 21)
            Me.lblUsp41Repeability.TabIndex = 118
            Me.lblUsp41Repeability.Text = "USP 41 Repeatability"
            '
            'txtScaRepeabilityAccuracyLimit
            '
            Me.txtScaRepeabilityAccuracyLimit.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaRepeabilityAccuracyLimit.BxDblClickNotepad = False
            Me.txtScaRepeabilityAccuracyLimit.BxFieldId = "SCAREPACCURACYLIMIT"
            Me.txtScaRepeabilityAccuracyLimit.BxImportant = False
            CType(Me.txtScaRepeabilityAccuracyLimit, AlmeTor.TextBox).BxLabelField = Me.lblScaRepeatabilityAccuracyLimit
            CType(Me.txtScaRepeabilityAccuracyLimit, AlmeTor.TextBox).BxParallelField = Me.lblScaRepeabilityAccuracyLimitUnit
            CType(Me.txtScaRepeabilityAccuracyLimit, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtScaRepeabilityAccuracyLimit, AlmeTor.TextBox).BxPreviousField = Me.txtMinimumWeightKValue
            Me.txtScaRepeabilityAccuracyLimit.BxTableId = "CALPROCEDURE"
            Me.txtScaRepeabilityAccuracyLimit.BxUserHidable = False
            Me.txtScaRepeabilityAccuracyLimit.Location = New System.Drawing.Point(208, 816)
            Me.txtScaRepeabilityAccuracyLimit.Name = "txtScaRepeabilityAccuracyLimit"
            Me.txtScaRepeabilityAccuracyLimit.ReadOnly = True
            Me.txtScaRepeabilityAccuracyLimit.Size = New System.Drawing.Size(120, 20)
            Me.txtScaRepeabilityAccuracyLimit.TabIndex = 116
            '
            'lblScaRepeatabilityAccuracyLimit
            '
            Me.lblScaRepeatabilityAccuracyLimit.AutoEllipsis = True
            CType(Me.lblScaRepeatabilityAccuracyLimit, AlmeTor.Label).BxParallelParentField = Me.txtScaRepeabilityAccuracyLimit
            CType(Me.lblScaRepeatabilityAccuracyLimit, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblScaRepeatabilityAccuracyLimit.Location = New System.Drawing.Point(8, 816)
            Me.lblScaRepeatabilityAccuracyLimit.Name = "lblScaRepeatabilityAccuracyLimit"
            Me.lblScaRepeatabilityAccuracyLimit.Size = New System.Drawing.Size(200, 21)
            Me.lblScaRepeatabilityAccuracyLimit.TabIndex = 115
            Me.lblScaRepeatabilityAccuracyLimit.Text = "Repeatability Accuracy Limit"
            '
            'lblScaRepeabilityAccuracyLimitUnit
            '
            Me.lblScaRepeabilityAccuracyLimitUnit.BackColor = System.Drawing.SystemColors.Window
            Me.lblScaRepeabilityAccuracyLimitUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblScaRepeabilityAccuracyLimitUnit.BxFieldId = "none"
            CType(Me.lblScaRepeabilityAccuracyLimitUnit, AlmeTor.TextBox).BxLabelField = Nothing
            CType(Me.lblScaRepeabilityAccuracyLimitUnit, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.lblScaRepeabilityAccuracyLimitUnit, AlmeTor.TextBox).BxParallelParentField = Me.txtScaRepeabilityAccuracyLimit
            CType(Me.lblScaRepeabilityAccuracyLimitUnit, AlmeTor.TextBox).BxPreviousField = Nothing
            Me.lblScaRepeabilityAccuracyLimitUnit.BxTableId = "none"
            Me.lblScaRepeabilityAccuracyLimitUnit.Enabled = False
            Me.lblScaRepeabilityAccuracyLimitUnit.Location = New System.Drawing.Point(334, 816)
            Me.lblScaRepeabilityAccuracyLimitUnit.Multiline = True
            Me.lblScaRepeabilityAccuracyLimitUnit.Name = "lblScaRepeabilityAccuracyLimitUnit"
            Me.lblScaRepeabilityAccuracyLimitUnit.ReadOnly = True
            Me.lblScaRepeabilityAccuracyLimitUnit.Size = New System.Drawing.Size(166, 20)
            Me.lblScaRepeabilityAccuracyLimitUnit.TabIndex = 117
            Me.lblScaRepeabilityAccuracyLimitUnit.Text = "% of load"
            Me.lblScaRepeabilityAccuracyLimitUnit.WordWrap = False
            '
            'txtMinimumWeightKValue
            '
            Me.txtMinimumWeightKValue.BackColor = System.Drawing.SystemColors.Window
            Me.txtMinimumWeightKValue.BxDblClickNotepad = False
            Me.txtMinimumWeightKValue.BxFieldId = "SCAMINIMUMWEIGHTKVALUE"
            Me.txtMinimumWeightKValue.BxImportant = False
            CType(Me.txtMinimumWeightKValue, AlmeTor.TextBox).BxLabelField = Me.lblMinimumWeightKValue
            CType(Me.txtMinimumWeightKValue, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.txtMinimumWeightKValue, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtMinimumWeightKValue, AlmeTor.TextBox).BxPreviousField = Me.txtMinimumWeightErrorLimit
            Me.txtMinimumWeightKValue.BxTableId = "CALPROCEDURE"
            Me.txtMinimumWeightKValue.BxUserHidable = False
            Me.txtMinimumWeightKValue.Enabled = False
            Me.txtMinimumWeightKValue.Location = New System.Drawing.Point(208, 792)
            Me.txtMinimumWeightKValue.Name = "txtMinimumWeightKValue"
            Me.txtMinimumWeightKValue.ReadOnly = True
            Me.txtMinimumWeightKValue.Size = New System.Drawing.Size(120, 20)
            Me.txtMinimumWeightKValue.TabIndex = 114
            '
            'lblMinimumWeightKValue
            '
            Me.lblMinimumWeightKValue.AutoEllipsis = True
            CType(Me.lblMinimumWeightKValue, AlmeTor.Label).BxParallelParentField = Me.txtMinimumWeightKValue
            CType(Me.lblMinimumWeightKValue, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblMinimumWeightKValue.Location = New System.Drawing.Point(8, 792)
            Me.lblMinimumWeightKValue.Name = "lblMinimumWeightKValue"
            Me.lblMinimumWeightKValue.Size = New System.Drawing.Size(200, 21)
            Me.lblMinimumWeightKValue.TabIndex = 113
            Me.lblMinimumWeightKValue.Text = "Minimum Weight k-value"
            '
            'txtMinimumWeightErrorLimit
            '
            Me.txtMinimumWeightErrorLimit.BackColor = System.Drawing.SystemColors.Window
            Me.txtMinimumWeightErrorLimit.BxDblClickNotepad = False
            Me.txtMinimumWeightErrorLimit.BxFieldId = "SCAMINIMUMWEIGHTUNCERTLIMIT"
            Me.txtMinimumWeightErrorLimit.BxImportant = False
            CType(Me.txtMinimumWeightErrorLimit, AlmeTor.TextBox).BxLabelField = Me.lblMinimumWeightErrorLimit
            CType(Me.txtMinimumWeightErrorLimit, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.txtMinimumWeightErrorLimit, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtMinimumWeightErrorLimit, AlmeTor.TextBox).BxPreviousField = Me.txtRepeatabilityErrorLimit
            Me.txtMinimumWeightErrorLimit.BxTableId = "CALPROCEDURE"
            Me.txtMinimumWeightErrorLimit.BxUserHidable = False
            Me.txtMinimumWeightErrorLimit.Enabled = False
            Me.txtMinimumWeightErrorLimit.Location = New System.Drawing.Point(208, 768)
            Me.txtMinimumWeightErrorLimit.Name = "txtMinimumWeightErrorLimit"
            Me.txtMinimumWeightErrorLimit.ReadOnly = True
            Me.txtMinimumWeightErrorLimit.Size = New System.Drawing.Size(120, 20)
            Me.txtMinimumWeightErrorLimit.TabIndex = 112
            '
            'lblMinimumWeightErrorLimit
            '
            Me.lblMinimumWeightErrorLimit.AutoEllipsis = True
            CType(Me.lblMinimumWeightErrorLimit, AlmeTor.Label).BxParallelParentField = Me.txtMinimumWeightErrorLimit
            CType(Me.lblMinimumWeightErrorLimit, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblMinimumWeightErrorLimit.Location = New System.Drawing.Point(8, 768)
            Me.lblMinimumWeightErrorLimit.Name = "lblMinimumWeightErrorLimit"
            Me.lblMinimumWeightErrorLimit.Size = New System.Drawing.Size(200, 21)
            Me.lblMinimumWeightErrorLimit.TabIndex = 111
            Me.lblMinimumWeightErrorLimit.Text = "Minimum Weight Limit"
            '
            'txtRepeatabilityErrorLimit
            '
            Me.txtRepeatabilityErrorLimit.BackColor = System.Drawing.SystemColors.Window
            Me.txtRepeatabilityErrorLimit.BxDblClickNotepad = False
            Me.txtRepeatabilityErrorLimit.BxFieldId = "SCAREPEATABILITYSTDDEVLIMIT"
            Me.txtRepeatabilityErrorLimit.BxImportant = False
            CType(Me.txtRepeatabilityErrorLimit, AlmeTor.TextBox).BxLabelField = Me.lblRepeatabilityErrorLimit
            CType(Me.txtRepeatabilityErrorLimit, AlmeTor.TextBox).BxParallelField = Me.lblRepStdDevLimitUnit
            CType(Me.txtRepeatabilityErrorLimit, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtRepeatabilityErrorLimit, AlmeTor.TextBox).BxPreviousField = Me.txtScaleErrorRange10
            Me.txtRepeatabilityErrorLimit.BxTableId = "CALPROCEDURE"
            Me.txtRepeatabilityErrorLimit.BxUserHidable = False
            Me.txtRepeatabilityErrorLimit.Enabled = False
            Me.txtRepeatabilityErrorLimit.Location = New System.Drawing.Point(208, 744)
            Me.txtRepeatabilityErrorLimit.Name = "txtRepeatabilityErrorLimit"
            Me.txtRepeatabilityErrorLimit.ReadOnly = True
            Me.txtRepeatabilityErrorLimit.Size = New System.Drawing.Size(120, 20)
            Me.txtRepeatabilityErrorLimit.TabIndex = 109
            '
            'lblRepeatabilityErrorLimit
            '
            Me.lblRepeatabilityErrorLimit.AutoEllipsis = True
            CType(Me.lblRepeatabilityErrorLimit, AlmeTor.Label).BxParallelParentField = Me.txtRepeatabilityErrorLimit
            CType(Me.lblRepeatabilityErrorLimit, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblRepeatabilityErrorLimit.Location = New System.Drawing.Point(8, 744)
            Me.lblRepeatabilityErrorLimit.Name = "lblRepeatabilityErrorLimit"
            Me.lblRepeatabilityErrorLimit.Size = New System.Drawing.Size(200, 21)
            Me.lblRepeatabilityErrorLimit.TabIndex = 108
            Me.lblRepeatabilityErrorLimit.Text = "Repeatability Stdev. Limit"
            '
            'lblRepStdDevLimitUnit
            '
            Me.lblRepStdDevLimitUnit.BackColor = System.Drawing.SystemColors.Window
            Me.lblRepStdDevLimitUnit.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.lblRepStdDevLimitUnit.BxFieldId = ""
            CType(Me.lblRepStdDevLimitUnit, AlmeTor.TextBox).BxLabelField = Nothing
            CType(Me.lblRepStdDevLimitUnit, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.lblRepStdDevLimitUnit, AlmeTor.TextBox).BxParallelParentField = Me.txtRepeatabilityErrorLimit
            CType(Me.lblRepStdDevLimitUnit, AlmeTor.TextBox).BxPreviousField = Nothing
            Me.lblRepStdDevLimitUnit.BxTableId = ""
            Me.lblRepStdDevLimitUnit.Enabled = False
            Me.lblRepStdDevLimitUnit.Location = New System.Drawing.Point(337, 744)
            Me.lblRepStdDevLimitUnit.Multiline = True
            Me.lblRepStdDevLimitUnit.Name = "lblRepStdDevLimitUnit"
            Me.lblRepStdDevLimitUnit.ReadOnly = True
            Me.lblRepStdDevLimitUnit.Size = New System.Drawing.Size(200, 21)
            Me.lblRepStdDevLimitUnit.TabIndex = 110
            Me.lblRepStdDevLimitUnit.TabStop = False
            Me.lblRepStdDevLimitUnit.WordWrap = False
            '
            'txtScaleErrorRange10
            '
            Me.txtScaleErrorRange10.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange10.BxDblClickNotepad = False
            Me.txtScaleErrorRange10.BxFieldId = "SCALEERRORRANGE10"
            Me.txtScaleErrorRange10.BxImportant = False
            CType(Me.txtScaleErrorRange10, AlmeTor.TextBox).BxLabelField = Me.lblRejectIfScaleError10
            CType(Me.txtScaleErrorRange10, AlmeTor.TextBox).BxParallelField = Me.txtRejectIfScaleError10
            CType(Me.txtScaleErrorRange10, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtScaleErrorRange10, AlmeTor.TextBox).BxPreviousField = Me.txtScaleErrorRange9
            Me.txtScaleErrorRange10.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange10.BxUserHidable = False
            Me.txtScaleErrorRange10.Enabled = False
            Me.txtScaleErrorRange10.Location = New System.Drawing.Point(208, 720)
            Me.txtScaleErrorRange10.Name = "txtScaleErrorRange10"
            Me.txtScaleErrorRange10.ReadOnly = True
            Me.txtScaleErrorRange10.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange10.TabIndex = 102
            '
            'lblRejectIfScaleError10
            '
            Me.lblRejectIfScaleError10.AutoEllipsis = True
            CType(Me.lblRejectIfScaleError10, AlmeTor.Label).BxParallelParentField = Me.txtScaleErrorRange10
            CType(Me.lblRejectIfScaleError10, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblRejectIfScaleError10.Location = New System.Drawing.Point(8, 720)
            Me.lblRejectIfScaleError10.Name = "lblRejectIfScaleError10"
            Me.lblRejectIfScaleError10.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError10.TabIndex = 101
            Me.lblRejectIfScaleError10.Text = "MPE Range 10"
            '
            'txtRejectIfScaleError10
            '
            Me.txtRejectIfScaleError10.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError10.BxDblClickNotepad = False
            Me.txtRejectIfScaleError10.BxFieldId = "SCALEREJECTIFERROR10"
            Me.txtRejectIfScaleError10.BxImportant = False
            CType(Me.txtRejectIfScaleError10, AlmeTor.TextBox).BxLabelField = Nothing
            CType(Me.txtRejectIfScaleError10, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.txtRejectIfScaleError10, AlmeTor.TextBox).BxParallelParentField = Me.txtScaleErrorRange10
            CType(Me.txtRejectIfScaleError10, AlmeTor.TextBox).BxPreviousField = Me.txtRejectIfScaleError9
            Me.txtRejectIfScaleError10.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError10.BxUserHidable = True
            Me.txtRejectIfScaleError10.Enabled = False
            Me.txtRejectIfScaleError10.Location = New System.Drawing.Point(430, 720)
            Me.txtRejectIfScaleError10.Name = "txtRejectIfScaleError10"
            Me.txtRejectIfScaleError10.ReadOnly = True
            Me.txtRejectIfScaleError10.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError10.TabIndex = 105
            '
            'txtRejectIfScaleError9
            '
            Me.txtRejectIfScaleError9.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError9.BxDblClickNotepad = False
            Me.txtRejectIfScaleError9.BxFieldId = "SCALEREJECTIFERROR9"
            Me.txtRejectIfScaleError9.BxImportant = False
            CType(Me.txtRejectIfScaleError9, AlmeTor.TextBox).BxLabelField = Nothing
            CType(Me.txtRejectIfScaleError9, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.txtRejectIfScaleError9, AlmeTor.TextBox).BxParallelParentField = Me.txtScaleErrorRange9
            CType(Me.txtRejectIfScaleError9, AlmeTor.TextBox).BxPreviousField = Me.txtRejectIfScaleError8
            Me.txtRejectIfScaleError9.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError9.BxUserHidable = True
            Me.txtRejectIfScaleError9.Enabled = False
            Me.txtRejectIfScaleError9.Location = New System.Drawing.Point(430, 696)
            Me.txtRejectIfScaleError9.Name = "txtRejectIfScaleError9"
            Me.txtRejectIfScaleError9.ReadOnly = True
            Me.txtRejectIfScaleError9.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError9.TabIndex = 98
            '
            'txtScaleErrorRange9
            '
            Me.txtScaleErrorRange9.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange9.BxDblClickNotepad = False
            Me.txtScaleErrorRange9.BxFieldId = "SCALEERRORRANGE9"
            Me.txtScaleErrorRange9.BxImportant = False
            CType(Me.txtScaleErrorRange9, AlmeTor.TextBox).BxLabelField = Me.lblRejectIfScaleError9
            CType(Me.txtScaleErrorRange9, AlmeTor.TextBox).BxParallelField = Me.txtRejectIfScaleError9
            CType(Me.txtScaleErrorRange9, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtScaleErrorRange9, AlmeTor.TextBox).BxPreviousField = Me.txtScaleErrorRange8
            Me.txtScaleErrorRange9.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange9.BxUserHidable = False
            Me.txtScaleErrorRange9.Enabled = False
            Me.txtScaleErrorRange9.Location = New System.Drawing.Point(208, 696)
            Me.txtScaleErrorRange9.Name = "txtScaleErrorRange9"
            Me.txtScaleErrorRange9.ReadOnly = True
            Me.txtScaleErrorRange9.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange9.TabIndex = 95
            '
            'lblRejectIfScaleError9
            '
            Me.lblRejectIfScaleError9.AutoEllipsis = True
            CType(Me.lblRejectIfScaleError9, AlmeTor.Label).BxParallelParentField = Me.txtScaleErrorRange9
            CType(Me.lblRejectIfScaleError9, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblRejectIfScaleError9.Location = New System.Drawing.Point(8, 696)
            Me.lblRejectIfScaleError9.Name = "lblRejectIfScaleError9"
            Me.lblRejectIfScaleError9.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError9.TabIndex = 94
            Me.lblRejectIfScaleError9.Text = "MPE Range 9"
            '
            'txtScaleErrorRange8
            '
            Me.txtScaleErrorRange8.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange8.BxDblClickNotepad = False
            Me.txtScaleErrorRange8.BxFieldId = "SCALEERRORRANGE8"
            Me.txtScaleErrorRange8.BxImportant = False
            CType(Me.txtScaleErrorRange8, AlmeTor.TextBox).BxLabelField = Me.lblRejectIfScaleError8
            CType(Me.txtScaleErrorRange8, AlmeTor.TextBox).BxParallelField = Me.txtRejectIfScaleError8
            CType(Me.txtScaleErrorRange8, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtScaleErrorRange8, AlmeTor.TextBox).BxPreviousField = Me.txtScaleErrorRange7
            Me.txtScaleErrorRange8.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange8.BxUserHidable = False
            Me.txtScaleErrorRange8.Enabled = False
            Me.txtScaleErrorRange8.Location = New System.Drawing.Point(208, 672)
            Me.txtScaleErrorRange8.Name = "txtScaleErrorRange8"
            Me.txtScaleErrorRange8.ReadOnly = True
            Me.txtScaleErrorRange8.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange8.TabIndex = 88
            '
            'lblRejectIfScaleError8
            '
            Me.lblRejectIfScaleError8.AutoEllipsis = True
            CType(Me.lblRejectIfScaleError8, AlmeTor.Label).BxParallelParentField = Me.txtScaleErrorRange8
            CType(Me.lblRejectIfScaleError8, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblRejectIfScaleError8.Location = New System.Drawing.Point(8, 672)
            Me.lblRejectIfScaleError8.Name = "lblRejectIfScaleError8"
            Me.lblRejectIfScaleError8.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError8.TabIndex = 87
            Me.lblRejectIfScaleError8.Text = "MPE Range 8"
            '
            'txtRejectIfScaleError8
            '
            Me.txtRejectIfScaleError8.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError8.BxDblClickNotepad = False
            Me.txtRejectIfScaleError8.BxFieldId = "SCALEREJECTIFERROR8"
            Me.txtRejectIfScaleError8.BxImportant = False
            CType(Me.txtRejectIfScaleError8, AlmeTor.TextBox).BxLabelField = Nothing
            CType(Me.txtRejectIfScaleError8, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.txtRejectIfScaleError8, AlmeTor.TextBox).BxParallelParentField = Me.txtScaleErrorRange8
            CType(Me.txtRejectIfScaleError8, AlmeTor.TextBox).BxPreviousField = Me.txtRejectIfScaleError7
            Me.txtRejectIfScaleError8.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError8.BxUserHidable = True
            Me.txtRejectIfScaleError8.Enabled = False
            Me.txtRejectIfScaleError8.Location = New System.Drawing.Point(430, 672)
            Me.txtRejectIfScaleError8.Name = "txtRejectIfScaleError8"
            Me.txtRejectIfScaleError8.ReadOnly = True
            Me.txtRejectIfScaleError8.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError8.TabIndex = 91
            '
            'txtRejectIfScaleError7
            '
            Me.txtRejectIfScaleError7.BackColor = System.Drawing.SystemColors.Window
            Me.txtRejectIfScaleError7.BxDblClickNotepad = False
            Me.txtRejectIfScaleError7.BxFieldId = "SCALEREJECTIFERROR7"
            Me.txtRejectIfScaleError7.BxImportant = False
            CType(Me.txtRejectIfScaleError7, AlmeTor.TextBox).BxLabelField = Nothing
            CType(Me.txtRejectIfScaleError7, AlmeTor.TextBox).BxParallelField = Nothing
            CType(Me.txtRejectIfScaleError7, AlmeTor.TextBox).BxParallelParentField = Me.txtScaleErrorRange7
            CType(Me.txtRejectIfScaleError7, AlmeTor.TextBox).BxPreviousField = Me.txtRejectIfScaleError6
            Me.txtRejectIfScaleError7.BxTableId = "CALPROCEDURE"
            Me.txtRejectIfScaleError7.BxUserHidable = True
            Me.txtRejectIfScaleError7.Enabled = False
            Me.txtRejectIfScaleError7.Location = New System.Drawing.Point(430, 648)
            Me.txtRejectIfScaleError7.Name = "txtRejectIfScaleError7"
            Me.txtRejectIfScaleError7.ReadOnly = True
            Me.txtRejectIfScaleError7.Size = New System.Drawing.Size(80, 20)
            Me.txtRejectIfScaleError7.TabIndex = 84
            '
            'txtScaleErrorRange7
            '
            Me.txtScaleErrorRange7.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange7.BxDblClickNotepad = False
            Me.txtScaleErrorRange7.BxFieldId = "SCALEERRORRANGE7"
            Me.txtScaleErrorRange7.BxImportant = False
            CType(Me.txtScaleErrorRange7, AlmeTor.TextBox).BxLabelField = Me.lblRejectIfScaleError7
            CType(Me.txtScaleErrorRange7, AlmeTor.TextBox).BxParallelField = Me.txtRejectIfScaleError7
            CType(Me.txtScaleErrorRange7, AlmeTor.TextBox).BxParallelParentField = Nothing
            CType(Me.txtScaleErrorRange7, AlmeTor.TextBox).BxPreviousField = Me.txtScaleErrorRange6
            Me.txtScaleErrorRange7.BxTableId = "CALPROCEDURE"
            Me.txtScaleErrorRange7.BxUserHidable = False
            Me.txtScaleErrorRange7.Enabled = False
            Me.txtScaleErrorRange7.Location = New System.Drawing.Point(208, 648)
            Me.txtScaleErrorRange7.Name = "txtScaleErrorRange7"
            Me.txtScaleErrorRange7.ReadOnly = True
            Me.txtScaleErrorRange7.Size = New System.Drawing.Size(80, 20)
            Me.txtScaleErrorRange7.TabIndex = 81
            '
            'lblRejectIfScaleError7
            '
            Me.lblRejectIfScaleError7.AutoEllipsis = True
            CType(Me.lblRejectIfScaleError7, AlmeTor.Label).BxParallelParentField = Me.txtScaleErrorRange7
            CType(Me.lblRejectIfScaleError7, AlmeTor.Label).BxPreviousField = Nothing
            Me.lblRejectIfScaleError7.Location = New System.Drawing.Point(8, 648)
            Me.lblRejectIfScaleError7.Name = "lblRejectIfScaleError7"
            Me.lblRejectIfScaleError7.Size = New System.Drawing.Size(200, 21)
            Me.lblRejectIfScaleError7.TabIndex = 80
            Me.lblRejectIfScaleError7.Text = "MPE Range 7"
            '
            'txtScaleErrorRange6
            '
            Me.txtScaleErrorRange6.BackColor = System.Drawing.SystemColors.Window
            Me.txtScaleErrorRange6.BxDblClickNotepad = False
            Me.txtScaleErrorRange6.BxFieldId = "SCALEERRORRANGE6"
            Me.txtScaleErrorRange6.BxImportant = False

        End Sub

    End Class

End Namespace
