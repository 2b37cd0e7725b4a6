Imports System.Data.OleDb

Partial Public Class DbIOInstrument
    Inherits System.ComponentModel.Component

End Class
