' Lists formulas of the chosen FormulaType through FormulaCalls, passing the Exclude flag along;
' both properties are read only when GetObjects runs.
Imports ValtaRa.Constants
Namespace DataAware
''' <summary>
''' 	List of all Formulas
''' </summary>
Public Class FormulaList
    Inherits ListBase

    ''' <summary>
    ''' Holds the enum's default value until the property is set.
    ''' </summary>
    Private _FormulaType As FormulaTypes
    Private _Exclude As Boolean = False

    Public Property FormulaType() As FormulaTypes
        Get
            Return _FormulaType
        End Get
        Set(ByVal Value As FormulaTypes)
            _FormulaType = Value
        End Set
    End Property

    Public Property Exclude() As Boolean
        Get
            Return _Exclude
        End Get
        Set(ByVal Value As Boolean)
            _Exclude = Value
        End Set
    End Property

    Public Overrides Function GetObjects() As ValleRo.RenleRo.Base()
        MyBase.GetObjects()
        Return FormulaCalls.GetFormulaList(_FormulaType, _Exclude, CType(_session, Session))
    End Function

End Class 'FormulaList
End Namespace
