''' <summary>
''' Drives the main form's vertical test through its own menu, chart click handler and numeric
''' controls, runs a test with Ensayo, then checks the charts, the results grid and the chart
''' titles. The first test selects the second vertical test by clicking its chart, then checks that
''' this test's angles and divergence appear only on the second chart. The second test turns on
''' sectorial mode, which rearranges the vertical tab and forces the first test. Then it checks that
''' turning the mode off brings the tab back.
''' </summary>
Public Class TestVerticalTests
    <Fact>
    Public Sub TestVertical2DesdeSuAnguloYRecorridoConDivergencia()
        Ensayo.Preparar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .mnuTestVertical.PerformClick()
                            ' The handler named for chart 1 is called with chart 2 as sender, and
                            ' the next assertion expects that sender to select the second vertical
                            ' test.
                            Mesa.Llamar("ChartVertical1_Click", .ChartVertical2, EventArgs.Empty)
                            Assert.True(.rbtnTestVert_2.Checked)
                            .nudAng_2.Value = 340
                            .nudTestVert2_Offset.Value = 40
                            .nudNumPasosTest.Value = 36
                        End With
                    End Sub)
        Ensayo.Ejecutar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            ' Only the selected test's chart gets a series, so chart 1 stays
                            ' empty.
                            Assert.Empty(.ChartVertical1.Series)
                            ' 340..380 by 10: the lamp's peak at 0 sits in the middle; 340 and 350 are drawn as -20 and -10.
                            Assert.Equal({-20R, -10R, 0R, 10R, 20R}, Ensayo.Angulos(.ChartVertical2.Series("Serie 0")))
                            Assert.Equal("Vert. 340", .dgvResultados("cModo", 0).Value)
                            Assert.Equal(2, .dgvResultados("cTipoTest", 0).Value)
                            Dim Div = Galvinia.frmMain.VectorDeTests(0).Divergencia
                            ' Only a range is checked, but the title below must show this same
                            ' value, formatted with two decimals.
                            Assert.InRange(Div, 25, 28)
                            ' Chr(176) is the degree sign.
                            Assert.Equal("Inicio = 340" & Chr(176) & "     Divergencia = " & Format(Div, "0.00") & Chr(176), .ChartVertical2.Titles(0).Text)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub ModoSectorialDejaUnaGraficaYEnsayaElTest1()
        Ensayo.Preparar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .mnuTestVertical.PerformClick()
                            .rbtnTestVert_3.Checked = True
                            .chkTestSectorial.Checked = True
                            ' Sectorial mode hides the other two chart panels and the test 2
                            ' option. It also moves the selection from test 3, checked just above,
                            ' to test 1.
                            Assert.False(.pnlChartV2.Visible Or .pnlChartV3.Visible Or .rbtnTestVert_2.Visible)
                            Assert.True(.rbtnTestVert_1.Checked)
                            Assert.Equal("Test Sectorial", .sTabVertical.Text)
                            Assert.Equal("Test Sectorial", .rbtnTestVert_1.Text)
                            .nudAng_1.Value = 350
                            .nudTestVert1_Offset.Value = 20
                            .nudNumPasosTest.Value = 36
                        End With
                    End Sub)
        Ensayo.Ejecutar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            ' The start of 350 plus an offset of 20 gives 350, 360 and 370, drawn
                            ' as -10, 0 and 10.
                            Assert.Equal({-10R, 0R, 10R}, Ensayo.Angulos(.ChartVertical1.Series("Serie 0")))
                            Assert.Equal("Vert. 350", .dgvResultados("cModo", 0).Value)
                            Assert.StartsWith("Inicio = 350", .ChartVertical1.Titles(0).Text)
                            ' Turning sectorial mode off shows both chart panels again and
                            ' restores the tab's title.
                            .chkTestSectorial.Checked = False
                            Assert.True(.pnlChartV2.Visible And .pnlChartV3.Visible)
                            Assert.Equal("Test Vertical", .sTabVertical.Text)
                        End With
                    End Sub)
    End Sub
End Class
