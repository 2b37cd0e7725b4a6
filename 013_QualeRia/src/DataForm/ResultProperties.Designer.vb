Imports RenmeNia

Namespace DataForm
Partial Public Class ResultProperties
    Inherits DtViewBase

    Protected WithEvents txtInputUncert2Unit As AlmeTor.Label
    Protected WithEvents txtInputUncert2 As DtTextBox
    Protected WithEvents lblInputUncert2 As JalriZo.Label
    Protected WithEvents txtInputUncert3Unit As AlmeTor.Label
    Protected WithEvents txtInputUncert3 As DtTextBox
    Protected WithEvents lblInputUncert3 As JalriZo.Label
    Protected WithEvents txtInputUncert4Unit As AlmeTor.Label
    Protected WithEvents txtInputUncert4 As DtTextBox
    Protected WithEvents lblInputUncert4 As JalriZo.Label
    Protected WithEvents txtOutputUncert4Unit As AlmeTor.Label
    Protected WithEvents txtOutputUncert4 As DtTextBox
    Protected WithEvents lblOutputUncert4 As JalriZo.Label
    Protected WithEvents txtOutputUncert3 As DtTextBox
    Protected WithEvents lblOutputUncert3 As JalriZo.Label
    Protected WithEvents txtOutputUncert2 As DtTextBox
    Protected WithEvents lblOutputUncert2 As JalriZo.Label
    Protected WithEvents txtOutputUncert1 As DtTextBox
    Protected WithEvents lblOutputUncert1 As JalriZo.Label
    Protected WithEvents lblOutputUncertCaption As JalriZo.Label
    Protected WithEvents txtOutputUncert3Unit As AlmeTor.Label
    Protected WithEvents txtOutputUncert2Unit As AlmeTor.Label
    Protected WithEvents txtOutputUncert1Unit As AlmeTor.Label
End Class
End Namespace
