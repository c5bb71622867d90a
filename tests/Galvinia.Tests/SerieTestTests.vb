Public Class SerieTestTests
    Private Shared Function Analizar(ByVal Angulos() As Double, ByVal Valores() As Double) As Galvinia.clsSerieTest
        Dim Serie As Galvinia.clsSerieTest = Nothing
        Ui.Ejecutar(Sub()
                        Serie = New Galvinia.clsSerieTest
                        For i = 0 To Valores.Length - 1
                            Serie.AddValorYIluminancia(Valores(i))
                            Serie.AddValorAngulo(Angulos(i))
                        Next
                        Serie.EjecutarAnalisisTest()
                    End Sub)
        Return Serie
    End Function

    <Fact>
    Public Sub AnalisisDaMaximoMinimoMediaMedianaPercentilYDesviacion()
        Ui.Arrancar()
        Galvinia.mvarNumTestVertical = 0
        Dim S = Analizar({0, 90, 180, 270, 300}, {10, 40, 20, 30, 50})
        Assert.Equal({50R, 300R, 10R, 0R, 30R, 30R, 10R, 14.14R, 0R}, {S.Maximo, S.AnguloDelMaximo, S.Minimo, S.AnguloDelMinimo, S.Media, S.Mediana, S.Percentil10, S.DesviacionTipica, S.Divergencia})
        Assert.Equal(5, S.NumPuntosSerie())
        ' Even count: the median averages the two middle values; 20 readings: the 10th percentile is the 3rd lowest.
        S = Analizar(Enumerable.Range(0, 20).Select(Function(i) CDbl(i)).ToArray(), Enumerable.Range(1, 20).Select(Function(i) CDbl(i * 10)).ToArray())
        Assert.Equal({105R, 30R, 105R, 57.66R}, {S.Mediana, S.Percentil10, S.Media, S.DesviacionTipica})
    End Sub

    <Fact>
    Public Sub DivergenciaEntreLosPuntosDeMediaIntensidad()
        Ui.Arrancar()
        Try
            Galvinia.mvarNumTestVertical = 1
            ' Both half-intensity crossings found: interpolated at 15 and 25, the falling one at the last reading.
            Assert.Equal(10R, Analizar({0, 10, 20, 30}, {0, 0, 100, 0}).Divergencia, 3)
            ' Only the falling crossing (17.5) found: mirrored around the first angle, 0.
            Assert.Equal(35R, Analizar({0, 10, 20, 30}, {100, 80, 40, 20}).Divergencia, 3)
            ' No crossing at all.
            Assert.Equal(0R, Analizar({0, 10, 20}, {90, 100, 95}).Divergencia)
        Finally
            Galvinia.mvarNumTestVertical = 0
        End Try
    End Sub
End Class
