Imports CytaTor
Imports AldeNex.TextTranslationDictionary

Partial Public Class ReportServices
    Inherits System.ComponentModel.Component
    Implements ValleRo.IReportServices

End Class
