Namespace DataForm
Partial Public Class FuncIOEntityBase
    Inherits RenmeNia.DtViewWithFilterBase

    Protected WithEvents lblMethod As JalriZo.Label
    Protected WithEvents lblRJMode As JalriZo.Label
    Protected WithEvents cboRJMode As RenmeNia.DtComboBox
    Protected WithEvents cboTempScale As RenmeNia.DtComboBox
    Protected WithEvents lblTempScale As JalriZo.Label
    Protected WithEvents txtRJValue As RenmeNia.DtTextBox
    Protected WithEvents lblRJValue As JalriZo.Label
    Protected WithEvents lblWIRE As JalriZo.Label
    Protected WithEvents cboWire As RenmeNia.DtComboBox
    Protected WithEvents cboEXTSensorType As RenmeNia.DtComboBox
    Protected WithEvents lblEXTWire As JalriZo.Label
    Protected WithEvents cboEXTWire As RenmeNia.DtComboBox
    Protected WithEvents cboTrigAmplUnit As RenmeNia.DtComboBox
    Protected WithEvents txtFreqAmplitude As RenmeNia.DtTextBox
    Protected WithEvents lblWaveForm As JalriZo.Label
    Protected WithEvents cboWaveForm As RenmeNia.DtComboBox
    Protected WithEvents txtFreqTrigLevel As RenmeNia.DtTextBox
    Protected WithEvents lblFreqTrigLevel As JalriZo.Label
    Protected WithEvents lblRange As JalriZo.Label
    Protected WithEvents lblEXTSensorType As JalriZo.Label
    Protected WithEvents lblFreqAmplitude As JalriZo.Label
    Protected WithEvents lblSensorType As JalriZo.Label
    Protected WithEvents lblPressureType As JalriZo.Label
    Protected WithEvents txtRequiredResolution As RenmeNia.DtTextBox
    Protected WithEvents lblRequiredResolution As JalriZo.Label
    Protected WithEvents funcIOEntityData As BrideLia.DataAware.FuncIOEntityData
    Protected WithEvents lblInvertOpenClose As JalriZo.Label
    Friend WithEvents chkInvertOpenClose As RenmeNia.DtCheckBox
    Protected WithEvents lblDutyCycle As JalriZo.Label
    Friend WithEvents txtDutyCycle As RenmeNia.DtTextBox
    Friend WithEvents lblDutyCycleUnit As RenmeNia.DtLabel
    Protected WithEvents lblSwTrigLevel As JalriZo.Label
    Protected WithEvents lblPort As JalriZo.Label
    Protected WithEvents cboPort As RenmeNia.DtComboBox
    Protected WithEvents tempcboPort As RenmeNia.DtComboBox

    Friend WithEvents mnuPopup As ContextMenu
    Friend WithEvents mnuEditUnit As MenuItem
    Friend WithEvents mnuDeleteUnit As MenuItem
    Friend WithEvents mnuSensorPopup As ContextMenu
    Friend WithEvents mnuSensorEdit As MenuItem
    Friend WithEvents mnuSensorDelete As MenuItem
    Friend WithEvents mnuExtSensorPopup As ContextMenu
    Friend WithEvents mnuExtSensorEdit As MenuItem
    Friend WithEvents mnuExtSensorDelete As MenuItem
    Protected WithEvents cboContactType As RenmeNia.DtComboBox
    Protected WithEvents lblContactType As JalriZo.Label
    Protected WithEvents lblDtRJUnit As RenmeNia.DtLabel

End Class
End Namespace
