Partial Public Class frmMainMDI
	Inherits QualeRia.frmMainMDIBase
#Region " Windows Form Designer generated code "
#End Region
End Class
