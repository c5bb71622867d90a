''' <summary>
''' Checks the main form's state right after start. Both port lists contain the test ports, the
''' connection panel shows, and the results grid is empty and hidden. The TestsActivos setting
''' decides tab visibility: 2 hides the horizontal tab, 1 the vertical one, any other value shows
''' both.
''' </summary>
Public Class ArranqueTests
    <Fact>
    Public Sub ArrancaConPuertosPestanasYPanelDeConexiones()
        Ui.Arrancar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Dim Activos = Galvinia.My.MySettings.Default.TestsActivos
                            Assert.Contains(Ui.PuertoFotometro, .cmbPuertosFotometro.Items.Cast(Of String))
                            Assert.Contains(Ui.PuertoMesa, .cmbPuertosMesa.Items.Cast(Of String))
                            Assert.True(.pnlConexiones.Visible)
                            Assert.Equal(Activos <> 2, .sTabHorizontal.Visible)
                            Assert.Equal(Activos <> 1, .sTabVertical.Visible)
                            Assert.Equal(0, .dgvResultados.Rows.Count)
                            Assert.False(.pnlResultados.Visible)
                        End With
                    End Sub)
    End Sub
End Class
