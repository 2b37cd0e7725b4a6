Imports JalriZo
Imports RenmeNia
Imports SelsaRel
Imports BrideLia.DataAware
Imports ValleRo
Imports ValtaRa

Namespace DataForm

	Partial Public Class CalProcedure
		Inherits DtViewWithFilterBase
		Implements IDeletable, IDescriptible, PriroVio.IWizardCtrl

#Region "- Windows Form -"
		'Dies ist für den Windows Form herleeren
		#Region "- Variablen -"
		#End Region



#End Region

	End Class

End Namespace
