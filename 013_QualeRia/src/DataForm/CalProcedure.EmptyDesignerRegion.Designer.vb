Option Strict On

Imports TalbedexLang.Language
Imports RenmeNia
Imports ValleRo

Imports Talbedex.DbConnector.BooleanEnum
Imports PriroVio
Imports JalriZo
Imports TalbedexLang

Namespace DataForm

    Partial Public Class CalProcedure
        Inherits DtViewWithFilterBase
        Implements IWizardCtrl, IDescriptible, IDeletable

#Region "WinForm Designer code"

#End Region
    End Class

End Namespace
