' Each facade instance creates its leg-unit data accessor on first read of LegUnitDAX, passes
' itself to the accessor's constructor, and reuses that instance on later reads.
Partial Public Class FensaVikFacade
    Implements IFensaVikFacade

    Private _LegUnitDAX As ILegUnitDAX
    Private ReadOnly Property _LegUnitDAXX() As ILegUnitDAX
        Get
            If _LegUnitDAX Is Nothing Then
                _LegUnitDAX = New LegUnitDAX(Me)
            End If
            Return _LegUnitDAX
        End Get
    End Property


    Public ReadOnly Property LegUnitDAX As ILegUnitDAX
        Get
            Return Me._LegUnitDAXX
        End Get
    End Property

End Class 'FensaVikFacade
