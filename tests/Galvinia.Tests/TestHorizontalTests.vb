Public Class TestHorizontalTests
    <Fact>
    Public Sub TestHorizontalDejaSerieEnGraficaYFilaEnGrid()
        Ui.Arrancar()
        Mesa.ConectarBanco()
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .rbnNumPuntos.Checked = True
                            .nudNumVueltasXtest.Value = 1
                            .nudNumPasosTest.Value = 4
                            .btnEjecutarTest.PerformClick()
                        End With
                    End Sub)
        Ui.Esperar(Function() Ui.Principal.dgvResultados.Rows.Count > 0, 120)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Assert.Equal(1, .chartTest.Series.Count)
                            Assert.Equal(5, .chartTest.Series(0).Points.Count)
                        End With
                    End Sub)
    End Sub
End Class
