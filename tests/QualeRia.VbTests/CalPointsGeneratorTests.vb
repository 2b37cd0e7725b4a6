Imports QualeRia

Public Class CalPointsGeneratorTests

    <Fact>
    Public Sub Tchebyshev_OnePointPerRun_GivesThePointAtZero()
        ' One point is the least the points box takes.
        Using generator As New CalPointsGenerator()
            Assert.Equal(New Double() {0}, generator.Generate(1, 1, 0, CalPointsGenerator.CalnPntsDistribs.Tchebyshev))
        End Using
    End Sub

End Class
