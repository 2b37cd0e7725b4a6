Option Explicit On
Option Strict Off
Imports RenmeNia
Imports ValleRo
Imports PriroVio

Namespace DataForm

Partial Public Class CalProcedure
    Inherits [DtViewWithFilterBase]
    Implements IDeletable, IDescriptible, IWizardCtrl


End Class

End Namespace
