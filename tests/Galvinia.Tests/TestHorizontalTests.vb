Imports System.Reflection

''' <summary>A fresh start with the bench connected, the test data filled, the fastest table speed, one turn.</summary>
Public Module Ensayo
    ''' <summary>
    ''' Queued dialog answers and recorded messages are cleared before Arrancar, so nothing left
    ''' from an earlier test is consumed or asserted here. Manual is passed straight to
    ''' Mesa.ConectarBanco.
    ''' </summary>
    Public Sub Preparar(Optional ByVal Manual As Boolean = False)
        Ui.Respuestas.Clear()
        Ui.Mensajes.Clear()
        Ui.Arrancar()
        Mesa.ConectarBanco(Manual)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            ' Each required text field gets "1" so the missing-fields prompt stays
                            ' away unless a test blanks fields itself. Blanking txtUsuario gives
                            ' "Faltan 1 campos", and blanking txtModelo and txtColor gives "Faltan
                            ' 2 campos".
                            For Each Campo As Control In New Control() {.txtNumSerie, .txtTemperatura, .txtModelo, .txtTension, .txtColor, .txtCorriente, .txtPotencia, .txtUsuario}
                                Campo.Text = "1"
                            Next
                            .sldVelocidad.Value = .sldVelocidad.Maximum
                            .nudNumVueltasXtest.Value = 1
                            ' With rbnNumPuntos chosen, tests split the turn by setting
                            ' nudNumPasosTest. For example, 4 steps yield readings at 0, 90, 180
                            ' and 270 and then back at 0.
                            .rbnNumPuntos.Checked = True
                        End With
                    End Sub)
    End Sub

    ''' <summary>Clicks Ejecutar test; with PararCon, a timer queued first clicks Parar test once lblNumMedidas shows that text.</summary>
    Public Sub Ejecutar(Optional ByVal PararCon As String = Nothing)
        ' The Windows Forms timer is created inside Ui.Ejecutar, so its Tick runs on the UI
        ' thread. There it can read lblNumMedidas and click btnPararTest while the test is
        ' running.
        Ui.Ejecutar(Sub()
                        If PararCon IsNot Nothing Then
                            Dim Reloj As New Timer With {.Interval = 50}
                            AddHandler Reloj.Tick, Sub()
                                                       ' The handler matches on a prefix of the progress
                                                       ' counter. With "2/" it fires when the label reads
                                                       ' "2/37". The timer is stopped before the click so
                                                       ' Parar test is pressed only once.
                                                       If Not Ui.Principal.lblNumMedidas.Text.StartsWith(PararCon) Then Return
                                                       Reloj.Stop()
                                                       Ui.Principal.btnPararTest.PerformClick()
                                                   End Sub
                            Reloj.Start()
                        End If
                        Ui.Principal.btnEjecutarTest.PerformClick()
                    End Sub)
    End Sub

    ''' <summary>
    ''' The field is read by reflection from the live form, Ui.Principal. A wrong name makes
    ''' GetField return Nothing, and GetValue then throws.
    ''' </summary>
    Public Function Privado(ByVal Nombre As String) As Object
        Return GetType(Galvinia.frmMain).GetField(Nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Ui.Principal)
    End Function

    ''' <summary>
    ''' X values are rounded to one decimal so they compare equal to whole angles such as 120,
    ''' despite small floating-point differences in the plotted points.
    ''' </summary>
    Public Function Angulos(ByVal Serie As DataVisualization.Charting.Series) As Double()
        Return Serie.Points.Select(Function(p) Math.Round(p.XValue, 1)).ToArray()
    End Function
End Module

Public Class TestHorizontalTests
    <Fact>
    Public Sub TipoDeTestMuestraPestanasYCambiaSeriesPorPlano()
        ' Choosing the vertical test hides the horizontal tab and selects the vertical one. The
        ' combined menu shows both tabs but sets mvarTipoTest to "Horz.". Two turns of two steps
        ' then give one series per turn.
        Ensayo.Preparar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .mnuTestVertical.PerformClick()
                            Assert.False(.sTabHorizontal.Visible)
                            Assert.True(.sTabVertical.Visible)
                            Assert.Same(.sTabVertical, .SuperTabControl1.SelectedTab)
                            Assert.Equal("Vert.", Galvinia.mvarTipoTest)
                            .mnuTestHor_Vert.PerformClick()
                            Assert.True(.sTabHorizontal.Visible And .sTabVertical.Visible)
                            Assert.Equal("Horz.", Galvinia.mvarTipoTest)
                            .nudNumVueltasXtest.Value = 2
                            .nudNumPasosTest.Value = 2
                        End With
                    End Sub)
        Ensayo.Ejecutar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Assert.Equal({"Serie 0", "Serie 1"}, .chartTest.Series.Select(Function(s) s.Name).ToArray())
                            ' Both turns get a grid row, but the results panel explains it only
                            ' shows figures for a single series.
                            Assert.Equal(2, .dgvResultados.Rows.Count)
                            Assert.Equal("Los resultados solo se muestran para una sola serie.", .lblResultados.Text)
                            ' Switching tabs swaps the test state. The vertical tab has no run, so
                            ' VectorDeTests is Nothing and the turn count shows 1. Returning to
                            ' the horizontal tab restores both series and the count of 2.
                            .SuperTabControl1.SelectedTab = .sTabVertical
                            Assert.Null(Galvinia.frmMain.VectorDeTests)
                            Assert.Equal(1D, .nudNumVueltasXtest.Value)
                            .SuperTabControl1.SelectedTab = .sTabHorizontal
                            Assert.Equal({"Serie 0", "Serie 1"}, Galvinia.frmMain.VectorDeTests.Select(Function(s) s.NombreDeLaSerie).ToArray())
                            Assert.Equal(2D, .nudNumVueltasXtest.Value)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub PasoConfiguradoYDeslizadoresDanAngulosYRpmEnAbsolutoYCartesianaEnCadaVuelta()
        Ensayo.Preparar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .rbnPasoConfig.Checked = True
                            ' The fixed-step options disable the interval box and set the step
                            ' count to 360 divided by the step. So 0.1 gives 3600, 0.01 gives
                            ' 36000 and 1 gives 360.
                            Assert.True(.nudIntervaloPaso.Enabled)
                            .rbnPaso01grado.Checked = True
                            Assert.False(.nudIntervaloPaso.Enabled)
                            Assert.Equal({0.1D, 3600D}, {.nudIntervaloPaso.Value, CDec(.nudNumPasosTest.Value)})
                            .rbnPaso001grado.Checked = True
                            Assert.Equal({0.01D, 36000D}, {.nudIntervaloPaso.Value, CDec(.nudNumPasosTest.Value)})
                            .rbnPaso1grado.Checked = True
                            Assert.Equal({1D, 360D}, {.nudIntervaloPaso.Value, CDec(.nudNumPasosTest.Value)})
                            .rbnPasoConfig.Checked = True
                            .nudIntervaloPaso.Value = 120
                            .rbnMovimientoAbsoluto.Checked = True
                            .nudNumVueltasXtest.Value = 2
                            .rbtnVisual_Cartesiana.Checked = True
                            ' A configured interval of 120 gives 360 / 120 = 3 steps per turn.
                            Assert.Equal(3, .nudNumPasosTest.Value)
                            .sldSegundosRampas.Value = 1500
                            Assert.StartsWith("1500 ms. (1", .lblSegRampa.Text)
                            .sldVelocidad.Value = 400
                            Assert.Equal("400", .lblVelocidad.Text)
                        End With
                    End Sub)
        Ensayo.Ejecutar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            For Each Vuelta In Galvinia.frmMain.VectorDeTests
                                ' In absolute mode every turn starts again at 0. The first four
                                ' angles of each turn are therefore 0, 120, 240 and then the
                                ' return to 0.
                                Assert.Equal({0R, 120R, 240R, 0R}, Vuelta.MedidasAngulos.Take(4).Select(Function(a) Math.Round(a, 1)).ToArray())
                            Next
                            ' Cartesian: the curve is closed at 360 with the first reading.
                            Assert.Equal({0R, 120R, 240R, 0R, 360R}, Ensayo.Angulos(.chartTest.Series(0)))
                            ' The point count is the 3 steps plus the closing reading back at 0.
                            Assert.Equal(4, .dgvResultados("cNumPtos", 0).Value)
                            Assert.Equal(2.0R, CDbl(.dgvResultados("cRPM", 0).Value))
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub TestHorizontalDejaSerieEnGraficaYFilaEnGrid()
        Ensayo.Preparar()
        ' The Yes answers the prompt caused by blanking txtUsuario, which is the one missing
        ' field, so the test goes ahead.
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .txtUsuario.Text = ""
                            .nudNumPasosTest.Value = 4
                            ' MELODIA points at a wav file next to the application assembly. The
                            ' later check on the private Reproductor field confirms that the sound
                            ' was loaded.
                            Mesa.Campo("MELODIA", Path.Combine(Path.GetDirectoryName(GetType(Galvinia.frmMain).Assembly.Location), "ecarr.wav"))
                        End With
                    End Sub)
        Ensayo.Ejecutar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Assert.Equal({"Faltan 1 campos por rellenar." & vbCrLf & "¿Desea continuar de todas maneras?", "Test finalizado"}, Ui.Mensajes)
                            ' Serie 0 (polar, closed by repeating its first reading) and the summary line.
                            Assert.Equal({"Serie 0", "Percentil"}, .chartTest.Series.Select(Function(s) s.Name).ToArray())
                            ' Four steps give the readings 0, 90, 180, 270 and 0. The plotted
                            ' series then adds a final point repeating the first reading to close
                            ' the polar curve.
                            Assert.Equal({0R, 90R, 180R, 270R, 0R, 0R}, Ensayo.Angulos(.chartTest.Series(0)))
                            Dim Serie = Galvinia.frmMain.VectorDeTests(0)
                            Assert.Equal(5, Serie.NumPuntosSerie())
                            Assert.Equal(Serie.MedidasIluminancia.Max, Serie.Maximo)
                            Assert.Equal(0R, Serie.AnguloDelMaximo)
                            ' 90, 180 and 270 all read the lamp's floor, 20 lx: the first one is taken.
                            Assert.Equal(90R, Serie.AnguloDelMinimo)
                            ' Grid cells combine the value to two decimals, " Cd + ", the angle
                            ' and a degree sign (Chr(176)).
                            Assert.Equal(FormatNumber(Serie.Maximo, 2) & " Cd + 0" & Chr(176), .dgvResultados("cMax", 0).Value)
                            Assert.Equal(FormatNumber(Serie.Minimo, 2) & " Cd + 90" & Chr(176), .dgvResultados("cMin", 0).Value)
                            For Each Columna In {"cMedia", "cMediana", "cPercentil", "cDesTip", "cTVuelta"}
                                Assert.NotEqual("", CStr(.dgvResultados(Columna, 0).Value))
                            Next
                            Assert.Equal(2.5R, CDbl(.dgvResultados("cRPM", 0).Value))
                            Assert.True(.pnlResultados.Visible)
                            Assert.Equal(.txtRes_Max.Text, FormatNumber(Serie.Maximo, 2) & " Cd")
                            Assert.Equal(.txtRes_Percentil10.Text, FormatNumber(Serie.Percentil10, 2) & " Cd")
                            ' The "Percentil" series is drawn as a flat line at Percentil10, so
                            ' every one of its points has that Y value.
                            Assert.All(.chartTest.Series(1).Points, Sub(p) Assert.Equal(Serie.Percentil10, p.YValues(0)))
                            Assert.True(CType(Ensayo.Privado("Reproductor"), Media.SoundPlayer).IsLoadCompleted)
                            Assert.True(.btnEjecutarTest.Enabled)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub PulsarElTituloDelPanelDeProgresoNoInterrumpeElTest()
        Ensayo.Preparar()
        Dim Pulsado = False
        Dim Fallo As Exception = Nothing
        Ui.Ejecutar(Sub()
                        Ui.Principal.nudNumPasosTest.Value = 4
                        Dim Reloj As New Timer With {.Interval = 50}
                        AddHandler Reloj.Tick, Sub()
                                                   If Not Ui.Principal.pnlProgreso.Visible Then Return
                                                   Reloj.Stop()
                                                   Try
                                                       GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ui.Principal.lblPanelInfo, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                                                       Pulsado = True
                                                   Catch ex As Exception
                                                       Fallo = ex
                                                   End Try
                                               End Sub
                        Reloj.Start()
                    End Sub)
        Ensayo.Ejecutar()
        Assert.Null(Fallo)
        Assert.True(Pulsado)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            ' After the click the run still ends normally. It shows "Test
                            ' finalizado", keeps the form open and adds one result row.
                            Assert.Equal({"Test finalizado"}, Ui.Mensajes)
                            Assert.True(.Visible And Not .IsDisposed)
                            Assert.Equal(1, .dgvResultados.Rows.Count)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub PararTestAMitadNoDejaResultados()
        Ensayo.Preparar()
        ' With 36 steps the counter shows a total of 37, which is the steps plus the return
        ' reading. The timer stops the run when the counter reaches 2.
        Ui.Ejecutar(Sub() Ui.Principal.nudNumPasosTest.Value = 36)
        Ensayo.Ejecutar(PararCon:="2/")
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Assert.Equal("Test cancelado", .lblProgresoTest.Text)
                            Assert.Equal("2/37", .lblNumMedidas.Text)
                            ' MedidasIluminancia holds one more entry than the counter shows, so
                            ' its length minus one equals the 2 taken before stopping.
                            Assert.Equal(2, Galvinia.frmMain.VectorDeTests(0).MedidasIluminancia.Length - 1)
                            ' A cancelled run adds no grid row and shows no message. It re-enables
                            ' Ejecutar test, disables Parar test and hides the progress panel.
                            Assert.Equal(0, .dgvResultados.Rows.Count)
                            Assert.Empty(Ui.Mensajes)
                            Assert.True(.btnEjecutarTest.Enabled)
                            Assert.False(.btnPararTest.Enabled Or .pnlProgreso.Visible)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub EjecutarTestNoEmpiezaSiFaltanDatosYSeContestaNo()
        Ensayo.Preparar()
        ' The No answers the prompt for the two fields blanked below. The button is clicked
        ' directly rather than through Ensayo.Ejecutar, because no timer is needed when the run
        ' never starts.
        Ui.Respuestas.Enqueue(DialogResult.No)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .txtModelo.Text = ""
                            .txtColor.Text = ""
                            .btnEjecutarTest.PerformClick()
                            Assert.StartsWith("Faltan 2 campos", Ui.Mensajes.Single())
                            ' Declining leaves the chart with no series and the buttons as they
                            ' were before the click.
                            Assert.Empty(.chartTest.Series)
                            Assert.False(.btnPararTest.Enabled)
                            Assert.True(.btnEjecutarTest.Enabled)
                        End With
                    End Sub)
    End Sub
End Class
