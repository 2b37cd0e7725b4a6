' Declares one part of a view class derived from RenmeNia.DtViewBase. Two public setters let a
' caller hand in a grid-data delegate and a results-update delegate, which are kept in private
' fields. The class also holds eight measured quantities, each as a Value with a Boolean _AT flag,
' plus an old_ copy of both. The rest is the controls it exposes, plus unit codes, option flags
' and caption strings.
Imports BrideLia.DataAware
Imports ValtaRa
Imports BrideLia

Namespace DataForm
Partial Public Class ResultProperties
    Inherits RenmeNia.DtViewBase

    ''' <summary>
    ''' Stores the caller's delegate in SetDataToGrid. A second call replaces the first, and passing
    ''' Nothing leaves the field empty.
    ''' </summary>
    Public Sub SetSetDataToGrid(setGridData As SetGridDataDelegate)
        SetDataToGrid = setGridData
    End Sub

    ''' <summary>
    ''' Stores the caller's delegate in UpdateResults, the same way as SetSetDataToGrid. The latest
    ''' call wins.
    ''' </summary>
    Public Sub SetUpdateResults(updateRes As UpdateResultsDelegate)
        UpdateResults = updateRes
    End Sub

#Region "Variables..."
    ''' <summary>
    ''' These two fields are written only by the public setters above, so they stay Nothing until a
    ''' caller supplies a delegate.
    ''' </summary>
    Private SetDataToGrid As SetGridDataDelegate
    Private UpdateResults As UpdateResultsDelegate
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private lines around it.
    ''' </summary>
    Dim RepeatResult As CalnRepeatResult
    Private CalnProcedure As ValtaRa.CalnProcedure
    ''' <summary>
    ''' Eight Value fields, from envHumiValue through rjTempValue. Each one has a Boolean field of
    ''' the same name ending in _AT.
    ''' </summary>
    Private envHumiValue As Value
    Private envPressureValue As Value
    Private envTempValue As Value
    Private envTemp2Value As Value
    Private devTempValue As Value
    Private iCalibTempValue As Value
    Private oCalibTempValue As Value
    Private rjTempValue As Value
    ''' <summary>
    ''' The _AT flags pair one-to-one with the Value fields above, in the same order. All start as
    ''' False.
    ''' </summary>
    Private envHumiValue_AT As Boolean
    Private envPressureValue_AT As Boolean
    Private envTempValue_AT As Boolean
    Private envTemp2Value_AT As Boolean
    Private devTempValue_AT As Boolean
    Private iCalibTempValue_AT As Boolean
    Private oCalibTempValue_AT As Boolean
    Private rjTempValue_AT As Boolean
    ''' <summary>
    ''' The old_ set mirrors the current set name for name: eight Values and then eight _AT flags.
    ''' Adding a quantity to one set means adding it to the other to keep the pairs matched.
    ''' </summary>
    Private old_envHumiValue As Value
    Private old_envPressureValue As Value
    Private old_envTempValue As Value
    Private old_envTemp2Value As Value
    Private old_devTempValue As Value
    Private old_iCalibTempValue As Value
    Private old_oCalibTempValue As Value
    Private old_rjTempValue As Value
    Private old_envHumiValue_AT As Boolean
    Private old_envPressureValue_AT As Boolean
    Private old_envTempValue_AT As Boolean
    Private old_envTemp2Value_AT As Boolean
    Private old_devTempValue_AT As Boolean
    Private old_iCalibTempValue_AT As Boolean
    Private old_oCalibTempValue_AT As Boolean
    Private old_rjTempValue_AT As Boolean
    ''' <summary>
    ''' Starts as False, since Boolean fields default to False.
    ''' </summary>
    Private _bInit As Boolean

#End Region

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Protected WithEvents txtTempUnit5 As AlmeTor.Label
    Protected WithEvents txtEnvTemp2 As RenmeNia.DtTextBox
    Protected WithEvents lblEnvTemp2 As JalriZo.Label
    Protected WithEvents lblTimeSpentUnit As JalriZo.Label

    Protected WithEvents lblEnvTemp As JalriZo.Label
    Protected WithEvents lblDevTemp As JalriZo.Label
    Protected WithEvents lblInCalTEmp As JalriZo.Label
    Protected WithEvents lblOutCalTemp As JalriZo.Label
    Protected WithEvents lblEnvHum As JalriZo.Label
    Protected WithEvents txtOutCalTemp As RenmeNia.DtTextBox
    Protected WithEvents txtDevTemp As RenmeNia.DtTextBox
    Protected WithEvents txtInCalTemp As RenmeNia.DtTextBox
    Protected WithEvents txtEnvHumi As RenmeNia.DtTextBox
    Protected WithEvents txtEnvTemp As RenmeNia.DtTextBox
    Protected WithEvents lblHumiUnit As AlmeTor.Label
    Protected WithEvents UnitList1 As BrideLia.DataAware.UnitList
    Protected WithEvents cboTempUnit As RenmeNia.DtComboBox
    Protected WithEvents txtTempUnit1 As AlmeTor.Label
    Protected WithEvents txtTempUnit3 As AlmeTor.Label
    Protected WithEvents txtTempUnit2 As AlmeTor.Label

    Private components As System.ComponentModel.IContainer
    Private NoteText As String

    Protected Friend WithEvents txtCalNote As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblCalNote As JalriZo.Label
    Protected WithEvents lblEnvPress As JalriZo.Label
    Protected WithEvents UnitList2 As BrideLia.DataAware.UnitList
    Protected WithEvents cboPressUnit As RenmeNia.DtComboBox
    Protected WithEvents txtEnvPress As RenmeNia.DtTextBox
    Friend WithEvents ResultPropertyViewData1 As BrideLia.DataAware.ResultPropertyViewData
    Protected WithEvents lblFree1 As JalriZo.Label
    Protected WithEvents lblFree2 As JalriZo.Label
    Protected WithEvents lblFree3 As JalriZo.Label
    Protected WithEvents lblFree4 As JalriZo.Label
    Protected WithEvents lblFree5 As JalriZo.Label
    ''' <summary>
    ''' Five check boxes, five free text boxes, five free labels and five free check labels, all
    ''' numbered 1 to 5.
    ''' </summary>
    Protected WithEvents DtCheckBox1 As RenmeNia.DtCheckBox
    Protected WithEvents DtCheckBox2 As RenmeNia.DtCheckBox
    Protected WithEvents DtCheckBox3 As RenmeNia.DtCheckBox
    Protected WithEvents DtCheckBox4 As RenmeNia.DtCheckBox
    Protected WithEvents DtCheckBox5 As RenmeNia.DtCheckBox
    Protected WithEvents txtFree1 As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree2 As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree3 As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree4 As RenmeNia.DtImprovedTextBox
    Protected WithEvents txtFree5 As RenmeNia.DtImprovedTextBox
    Protected WithEvents lblWorkHours As JalriZo.Label
    Protected WithEvents txtWorkTime As RenmeNia.DtTextBox
    Protected WithEvents lblFreeCheck2 As JalriZo.Label
    Protected WithEvents lblFreeCheck1 As JalriZo.Label
    Protected WithEvents lblFreeCheck5 As JalriZo.Label
    Protected WithEvents lblFreeCheck4 As JalriZo.Label
    Protected WithEvents lblFreeCheck3 As JalriZo.Label

    Protected WithEvents lblRJTemp As JalriZo.Label
    Protected WithEvents txtTempUnit4 As AlmeTor.Label
    Protected WithEvents txtRJTemp As RenmeNia.DtTextBox
    ''' <summary>
    ''' Input uncertainty entry, with its label, unit label and caption label.
    ''' </summary>
    Protected WithEvents txtInputUncert1 As RenmeNia.DtTextBox
    Protected WithEvents lblInputUncert1 As JalriZo.Label
    Protected WithEvents txtInputUncert1Unit As AlmeTor.Label
    Protected WithEvents lblInputUncertCaption As JalriZo.Label

    Private _calibratorList As CalibratorList
    ''' <summary>
    ''' One Dim statement declares both Integer codes, and each starts at 0.
    ''' </summary>
    Dim _TempUnitCode, _PressUnitCode As Integer
    ''' <summary>
    ''' All three option flags start as False.
    ''' </summary>
    Dim _IsAverage, _IsAsFound, _IsRoundAwayFromZero As Boolean

    ''' <summary>
    ''' Both caption strings start as Nothing until assigned.
    ''' </summary>
    Private _sInUnCertCaption, _sOutUnCertCaption As String
End Class
End Namespace
