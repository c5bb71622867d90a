Public Class TestManualTests
    <Fact>
    Public Sub TestManualTomaLasPosicionesQueEnviaLaMesa()
        Ensayo.Preparar(Manual:=True)
        ' Vueltas/test as saved by default: a manual test still records one series.
        Ui.Ejecutar(Sub() Ui.Principal.nudNumVueltasXtest.Value = 2)
        ' Mono's SerialPort never raises DataReceived: a thread raises it, as .NET does, while bytes wait.
        Dim Forma = Ui.Leer(Function() Ui.Principal)
        Dim Recibir = GetType(Galvinia.frmMain).GetMethod("ComMotor_DataReceived", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim Activo = True
        Dim Hilo As New Threading.Thread(Sub()
                                             Try
                                                 Do While Activo
                                                     If Forma.ComMotor.BytesToRead > 0 Then Recibir.Invoke(Forma, {Forma.ComMotor, Nothing})
                                                     Threading.Thread.Sleep(20)
                                                 Loop
                                             Catch
                                             End Try
                                         End Sub) With {.IsBackground = True}
        Hilo.Start()
        Try
            Ensayo.Ejecutar(PararCon:="6")
            Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Dim Serie = Galvinia.frmMain.VectorDeTests(0)
                            ' Stopped at the 6th reading (or the 7th). Readings are kept one per pushed angle (the
                            ' stand-in turns by itself at 10 deg/s), and the analysis drops the last one.
                            Assert.InRange(Serie.NumPuntosSerie(), 5, 6)
                            Assert.Equal(1, .dgvResultados.Rows.Count)
                            Assert.Equal(Serie.NumPuntosSerie(), .dgvResultados("cNumPtos", 0).Value)
                            Assert.Equal({"Serie 0"}, .chartTest.Series.Select(Function(s) s.Name).Where(Function(n) n.StartsWith("Serie")))
                            Assert.Equal({"Test finalizado"}, Ui.Mensajes)
                            ' Each pushed position replaces the line before it.
                            Assert.Matches("^Posición actual: [0-9.,]+\r\n$", .lblInfoActual.Text)
                        End With
                    End Sub)
        Finally
            Activo = False
            Hilo.Join()
            ' As the program's closing does: the stand-in stops turning by itself for the next tests.
            Ui.Ejecutar(Sub() Galvinia.mod_S310.EnviarTramaStr_EsperarRespuesta("LOG OFF", 100))
        End Try
    End Sub
End Class
