Imports Galvinia.mod_S310

''' <summary>
''' Device jobs: the photometer, the connection panel and the table behind the licence check,
''' each through the program's own handlers against the stand-ins.
''' </summary>
Public Class DispositivosTests
    ' Each My.Resources access makes a new Bitmap, so images are compared by a pixel's colour.
    Private Shared Function Tono(ByVal Imagen As Image) As Color
        ' One pixel stands for the whole image, so two icons count as equal when that pixel
        ' matches. The cast requires the image to be a Bitmap.
        Return CType(Imagen, Bitmap).GetPixel(6, 6)
    End Function
    ''' <summary>
    ''' Reference colours are sampled once from the two status icons. Each assertion samples a
    ''' label's current image the same way and compares the colours.
    ''' </summary>
    Private Shared ReadOnly Verde As Color = Tono(Galvinia.My.Resources.verde_12x12)
    Private Shared ReadOnly Rojo As Color = Tono(Galvinia.My.Resources.rojo_12x12)

    ''' <summary>Program start, both devices (the table behind the check), Continuar, the table's
    ''' tab; fast moves.</summary>
    Private Shared Sub Banco()
        ' Later Banco calls start the program again, so every test that uses it begins from a
        ' fresh form.
        Ui.Arrancar()
        Mesa.ConectarBanco()
        Ui.Ejecutar(Sub()
                        Ui.Principal.SuperTabControl1.SelectedTab = Ui.Principal.stabControl
                        ' 90 is the top speed the simulated table honours, since it bounds ordered
                        ' speeds to 5..90 deg/s. A move of 15 degrees then takes about 0.17 s.
                        Ui.Principal.sldVelocidad.Value = 90
                        Ui.Principal.sldSegundosRampas.Value = 1
                        Ui.Principal.chkVerificarPosicionDestino.Checked = True
                    End Sub)
    End Sub

    Private Shared Function Posicion() As Decimal
        ' The read goes through Ui.Leer, like every other access to the program here, and returns
        ' the table's angle as a Decimal.
        Return Ui.Leer(Function() S310_PosicionActualMesa())
    End Function

    ' An absolute move by the program's own order, waited for.
    Private Shared Sub Ir(ByVal Angulo As Decimal)
        Ui.Ejecutar(Sub() S310_Posicionar_With_Task_Absoluto(Angulo, 90, 1))
        ' The wait needs the read angle to equal the target exactly, not just come near it, with
        ' 10 as Esperar's limit.
        Ui.Esperar(Function() S310_PosicionActualMesa() = Angulo, 10)
    End Sub

    <Fact>
    Public Sub FotometroConectaDesconectaYSinDispositivoAvisa()
        Ui.Arrancar()
        ' The collected messages are emptied first, so the check after the block sees only what
        ' this test raised.
        Ui.Mensajes.Clear()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .cmbPuertosFotometro.SelectedItem = Ui.PuertoFotometro
                            .btnConectar.PerformClick()
                            ' Ready appears only once the init exchange succeeds. The simulated
                            ' photometer answers the init frame (function code 54) with its ready
                            ' frame.
                            Assert.Equal("Ready", .lblUltimaMedidaTomada.Text)
                            Assert.Equal(Verde, Tono(.lblIcoEstadoFotometro.Image))
                            Assert.Equal("Desconectar", .btnConectar.Text)
                            .btnConectar.PerformClick()
                            Assert.Equal(Rojo, Tono(.lblIcoEstadoFotometro.Image))
                            Assert.Equal("Conectar", .btnConectar.Text)
                            ' Disconnecting must also close the serial port, not just change the
                            ' icon and the button text.
                            Assert.False(.ComFotometro.IsOpen)
                            ' The table's port: no photometer answers there.
                            .cmbPuertosFotometro.SelectedItem = Ui.PuertoMesa
                            .btnConectar.PerformClick()
                            Assert.Equal(Rojo, Tono(.lblIcoEstadoFotometro.Image))
                            Assert.Equal("Conectar", .btnConectar.Text)
                            Assert.False(.ComFotometro.IsOpen)
                        End With
                    End Sub)
        ' This is checked after Ejecutar returns, once the failed connection on the table's port
        ' has produced its message.
        Assert.Contains(Ui.Mensajes, Function(m) m.StartsWith("No se ha podido conectar con el fotómetro"))
    End Sub

    <Fact>
    Public Sub MedidaUnicaAplicaAByDistancia()
        Banco()
        Dim Medir = Function(A As String, B As String, Distancia As Decimal) Ui.Leer(Function()
                                                                                       With Ui.Principal
                                                                                           .txtA.Text = A
                                                                                           .txtB.Text = B
                                                                                           .nudDistancia.Value = Distancia
                                                                                           .btnMedida.PerformClick()
                                                                                           Return .lblUltimaMedidaTomada.Text
                                                                                       End With
                                                                                   End Function)
        ' A is not a number and B is empty, so the first reading must come back unchanged. Its
        ' candela line equals the lux at distance 1.
        Dim Bruto = Medir("x", "", 1)
        Dim Lux = CDec(Bruto.Substring(0, Bruto.IndexOf(" lx")))
        ' The simulated lamp gives 20 lx at 180 degrees and 1000 lx at 0, so any table angle falls
        ' in this range.
        Assert.InRange(Lux, 20D, 1000D)
        Assert.Equal(Format(Lux, "##,###,#0.0###") & " lx" & vbCrLf & Format(Lux, "##,###,##0.0###") & " cd", Bruto)
        Dim Corregido = 2 * Lux + 0.5D
        ' The table has not moved between the two readings, so the lamp gives the same value and
        ' the expected text comes from the first one. With 500 lx it is 1,000.5 lx (2 × 500 + 0.5)
        ' and 9,004.5 cd. The factor is 9 at distance 3 and 1 at distance 1, the square of the
        ' distance.
        Assert.Equal(Format(Corregido, "##,###,#0.0###") & " lx" & vbCrLf & Format(Corregido * 9, "##,###,##0.0###") & " cd", Medir("2", "0.5", 3))
        ' From a worker thread, as the continuous mode asks for it, the reading comes back too.
        Dim Forma = Ui.Leer(Function() Ui.Principal)
        ' TomarMedidaFotometro is private, so it is found by reflection as a non-public instance
        ' method.
        Dim Tomar = GetType(Galvinia.frmMain).GetMethod("TomarMedidaFotometro", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Task.Run puts the call on a pool thread instead of the form's thread, and Result blocks
        ' until it returns. The Object from Invoke becomes a MedidaFotometro on assignment.
        Dim Medida As Galvinia.frmMain.MedidaFotometro = Threading.Tasks.Task.Run(Function() Tomar.Invoke(Forma, Nothing)).Result
        Assert.True(Medida.ResultadoMedicion)
        Assert.True(Medida.Lux > 0)
    End Sub

    <Fact>
    Public Sub ModoContinuoMideCadaMedioSegundoYPara()
        Banco()
        Ui.Ejecutar(Sub()
                        ' The label is emptied before the mode starts, so any text seen later was
                        ' written by the measuring thread.
                        Ui.Principal.lblUltimaMedidaTomada.Text = ""
                        Ui.Principal.ModoContinuoToolStripMenuItem.PerformClick()
                    End Sub)
        ' The private HiloFotometro field is read by reflection, and the Thread object is then
        ' watched from the test thread.
        Dim Hilo = CType(Ui.Leer(Function() GetType(Galvinia.frmMain).GetField("HiloFotometro", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Ui.Principal)), Threading.Thread)
        Assert.True(Hilo.IsAlive)
        ' The label is emptied before each wait, so each pass needs a new reading. Two passes show
        ' the thread keeps measuring instead of filling the label once.
        For i = 1 To 2
            Ui.Ejecutar(Sub() Ui.Principal.lblUltimaMedidaTomada.Text = "")
            Ui.Esperar(Function() Ui.Principal.lblUltimaMedidaTomada.Text.EndsWith(" cd"), 3)
        Next
        Ui.Ejecutar(Sub() Ui.Principal.ModoContinuoToolStripMenuItem.PerformClick())
        ' Join(3000) waits up to 3000 ms and returns False if the thread is still running, so a
        ' second click must end it.
        Assert.True(Hilo.Join(3000))
        ' The test-mode menu entry must be usable again once continuous mode has stopped.
        Assert.True(Ui.Leer(Function() Ui.Principal.ModoTestToolStripMenuItem.Enabled))
    End Sub

    <Fact>
    Public Sub MesaConNumeroDeSerieNoAceptadoSeRechazaConColdstart()
        Ui.Arrancar()
        Ui.Mensajes.Clear()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .cmbPuertosMesa.SelectedItem = Ui.PuertoMesa
                            .btnConectarMesa.PerformClick()
                            ' The connection is refused outright: the button still offers to
                            ' connect, the port is closed and Home stays off.
                            Assert.Equal("Conectar", .btnConectarMesa.Text)
                            Assert.Equal(Rojo, Tono(.sbarIcoEstadoMesa.Image))
                            Assert.False(.ComMotor.IsOpen)
                            Assert.False(.btnHome.Enabled)
                        End With
                    End Sub)
        ' Assert.Equal on the sequence checks order and count together. First comes the
        ' serial-number error naming 700123456, the number the simulated table reports, then the
        ' loss of communication.
        Assert.Equal({"Error de conexión a la mesa nº: 700123456", "Sin comunicaciones con la mesa"}, Ui.Mensajes)
    End Sub

    <Fact>
    Public Sub RefrescarPuertosRellenaAmbasListas()
        Ui.Arrancar()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .cmbPuertosFotometro.Items.Clear()
                            .cmbPuertosMesa.Items.Clear()
                            ' The link handler is called by name through Mesa.Llamar, with no
                            ' sender or event args. Both lists must come back holding both test
                            ' ports, so one refresh fills each list with every port.
                            Mesa.Llamar("lnkRefrescarPuertosCom_LinkClicked", Nothing, Nothing)
                            For Each Lista In { .cmbPuertosFotometro, .cmbPuertosMesa}
                                Assert.Contains(Ui.PuertoFotometro, Lista.Items.Cast(Of String))
                                Assert.Contains(Ui.PuertoMesa, Lista.Items.Cast(Of String))
                            Next
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub ContinuarPideDispositivosOModoTest()
        Ui.Arrancar()
        Ui.Mensajes.Clear()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .btnContinuar.PerformClick()
                            ' With nothing connected, Continuar leaves the connection panel in
                            ' place.
                            Assert.True(.pnlConexiones.Visible)
                            .cmbPuertosFotometro.SelectedItem = Ui.PuertoFotometro
                            .btnConectar.PerformClick()
                            .chkModoTest.Checked = True
                            .btnContinuar.PerformClick()
                            Assert.False(.pnlConexiones.Visible)
                            ' Entering test mode closes the photometer connected just before, and
                            ' the measure button goes off with it.
                            Assert.False(.ComFotometro.IsOpen)
                            Assert.EndsWith(" - MODO TEST", .Text)
                            Assert.False(.btnMedida.Enabled)
                        End With
                    End Sub)
        ' Exactly one message is expected. Only the first Continuar, with nothing connected,
        ' complains; the test-mode path continues without a message.
        Assert.Equal({"Debe conectar todos los dispositivos para continuar"}, Ui.Mensajes)
        ' A fresh start with both devices connected by ConectarBanco must pass the panel in normal
        ' mode with the device buttons usable.
        Ui.Arrancar()
        Mesa.ConectarBanco()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Assert.False(.pnlConexiones.Visible)
                            Assert.False(.Text.EndsWith(" - MODO TEST"))
                            Assert.True(.btnMedida.Enabled AndAlso .btnHome.Enabled AndAlso .btnEjecutarTest.Enabled)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub ColdstartReiniciaYVuelveAHabilitar()
        Banco()
        Ui.Ejecutar(Sub()
                        Ui.Principal.btnDisabled.PerformClick()
                        Assert.Equal(Rojo, Tono(Ui.Principal.sbarIcoEnable.Image))
                        ' The cold-start handler is called directly, then the position refresh
                        ' reads the table's state back.
                        Ui.Principal.lnkColdstart_LinkClicked(Nothing, Nothing)
                        Mesa.Llamar("lnkActualizarPosicionMesa_LinkClicked", Nothing, Nothing)
                    End Sub)
        ' The simulated controller leaves the table disabled after COLDSTART and only EN enables
        ' it again. A green icon here therefore shows the program sent its own enable after the
        ' cold start.
        Assert.Equal(Verde, Ui.Leer(Function() Tono(Ui.Principal.sbarIcoEnable.Image)))
        Assert.Equal(Estado_SINO.SI, S310_ESTADO.Sw_enable)
    End Sub

    <Fact>
    Public Sub DeshabilitarYHabilitarLaMesa()
        Banco()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .btnDisabled.PerformClick()
                            ' Disabling must show in three places: the icon, the status text and
                            ' the buttons. Home goes off and only the enable button stays usable.
                            Assert.Equal(Rojo, Tono(.sbarIcoEnable.Image))
                            Assert.Contains("Fw. DISABLE", .sbarlblEstado.Text)
                            Assert.False(.btnHome.Enabled)
                            Assert.True(.btnEnabled.Enabled)
                            .btnEnabled.PerformClick()
                            Assert.Equal(Verde, Tono(.sbarIcoEnable.Image))
                            Assert.DoesNotContain("DISABLE", .sbarlblEstado.Text)
                            Assert.True(.btnHome.Enabled)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub HomeLlevaLaMesaACero()
        Banco()
        ' Starting from 15 makes Home a real move, not a no-op at zero.
        Ir(15)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            ' The assertions follow the click directly, so the Home handler must
                            ' return only once the table is at zero. The simulated table then sets
                            ' its home bit, which the status line shows as CERO: SI.
                            .btnHome.PerformClick()
                            Assert.Equal(0D, S310_PosicionActualMesa())
                            Assert.Equal(0D, .kncPosicionMesa.Value)
                            Assert.Equal("0º", .lblAnguloMesa.Text)
                            Assert.Contains("CERO: SI", .sbarlblEstado.Text)
                            Assert.True(.btnHome.Enabled)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub PosicionarEnElAnguloDelMando()
        Banco()
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .kncPosicionMesa.Value = 20
                            ' Running the knob's click handler marks a chosen but not yet reached
                            ' angle with a red pointer border.
                            Mesa.Llamar("kncPosicionMesa_MouseClick", Nothing, Nothing)
                            Assert.Equal(Color.Red, .kncPosicionMesa.KnobColor.KnobIndicatorPointerBorderColor)
                            ' The click must return with the move done, so the read angle and
                            ' labels are already 20. The red border is cleared back to Color.Empty
                            ' once the table is there.
                            .btnPosicionarMesaEn.PerformClick()
                            Assert.Equal(20D, S310_PosicionActualMesa())
                            Assert.Equal("20º", .lblAnguloMesa.Text)
                            ' The expected text is formatted with the same pattern and culture as
                            ' the program's, so the decimal sign matches either way.
                            Assert.Equal("Pos: " & Format(20, "##0.00") & "º", .sbarlbPosicion.Text)
                            Assert.Equal(Color.Empty, .kncPosicionMesa.KnobColor.KnobIndicatorPointerBorderColor)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub PasosPorTag()
        Banco()
        ' Each step is checked against a running total that starts at 10.
        Ir(10)
        Dim Esperado = 10D
        For Each Paso In {">1", ">01", ">001", "<001", "<01", "<1"}
            ' For ">1" the length is 2, so the step is 1. For ">01" and ">001", Val of "0." plus
            ' the text after the sign and first digit gives 0.1 and 0.01. The total goes 10, 11,
            ' 11.1, 11.11, 11.1, 11, 10.
            Esperado += If(Paso(0) = ">"c, 1, -1) * CDec(If(Paso.EndsWith("1") AndAlso Paso.Length = 2, 1D, Val("0." & Paso.Substring(2))))
            Ui.Ejecutar(Sub()
                            With Ui.Principal
                                ' The button is picked by its Tag, not by its name, so each Tag
                                ' must match one step text exactly, or First throws.
                                Dim Boton = { .btnAvanza1Grado, .btnAvanza01Grado, .btnAvanza001Grado, .btnRetrocede1Grado, .btnRetrocede01Grado, .btnRetrocede001Grado}.First(Function(b) CStr(b.Tag) = Paso)
                                Boton.PerformClick()
                                Assert.Equal(Esperado, S310_PosicionActualMesa())
                                Assert.Equal(Esperado, CDec(.lblAnguloMesa.Text.TrimEnd("º"c)))
                            End With
                        End Sub)
        Next
    End Sub

    ' Jogs with a button until Parar; gives back the turn made, forwards positive.
    Private Shared Function Jog(ByVal Boton As Func(Of Button)) As Decimal
        ' The form reference is needed here to call BeginInvoke on it from the test thread.
        Dim Principal = Ui.Leer(Function() Ui.Principal)
        Dim Inicio = Posicion()
        ' The JOG handler loops until Parar, so it is started without waiting for it.
        Principal.BeginInvoke(New Action(Sub()
                                             ' Boton is a function so the button is looked up on
                                             ' the form's thread inside the queued call.
                                             Principal.sldVelocidad.Value = 20
                                             Boton().PerformClick()
                                         End Sub))
        ' Jogging has started only when the trajectory reports jog active and Home has gone off.
        ' The limit is 5.
        Ui.Esperar(Function() S310_EstadoTRJ.JogMoveActive = Estado_SINO.SI AndAlso Not Ui.Principal.btnHome.Enabled, 5)
        ' The table turns for at least this half second before Parar, giving a turn large enough
        ' to measure.
        Threading.Thread.Sleep(500)
        Ui.Ejecutar(Sub() Ui.Principal.btnPararMesa.PerformClick())
        Ui.Esperar(Function() Ui.Principal.btnHome.Enabled, 5)
        Dim Parada = Posicion()
        ' A second read 300 ms later must match the first, proving the table really stopped and is
        ' not coasting.
        Threading.Thread.Sleep(300)
        Assert.Equal(Parada, Posicion())
        ' The difference is folded into -180..180 so a jog across zero keeps its sign. From 350 to
        ' 5: -345 + 540 = 195, mod 360 is 195, minus 180 gives 15. From 5 to 350 it gives -15.
        Return (Parada - Inicio + 540) Mod 360 - 180
    End Function

    <Fact>
    Public Sub JogAvanzarYRetrocederHastaParar()
        Banco()
        ' At slider 20 the turn lasts at least the 500 ms sleep. The 5 to 60 degree band allows
        ' for the waits around it, and the sign checks the direction.
        Assert.InRange(Jog(Function() Ui.Principal.btnAvanzarMjog), 5D, 60D)
        Assert.InRange(Jog(Function() Ui.Principal.btnRetrocederMJog), -60D, -5D)
    End Sub

    <Fact>
    Public Sub CeroRelativoYCeroFisico()
        Banco()
        Ir(30)
        ' A queued answer for the confirmation dialog the relative-zero button shows.
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .btnEstablecerPosicionCeroRelativo.PerformClick()
                            Assert.Equal(0D, S310_PosicionActualMesa())
                            Assert.True(.lblAnguloAbsoluto.Visible)
                            ' The new relative zero must read as 0 while the label keeps the
                            ' physical angle it was set at.
                            Assert.Equal("Ángulo absoluto: 30", .lblAnguloAbsoluto.Text)
                            Assert.Equal("0º", .lblAnguloMesa.Text)
                        End With
                    End Sub)
        Ir(10)
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            Mesa.Llamar("lnkActualizarPosicionMesa_LinkClicked", Nothing, Nothing)
                            ' The table is now 10 degrees past a relative zero set at physical 30,
                            ' so the status shows 40 with asterisks.
                            Assert.Equal("Pos: *40º *", .sbarlbPosicion.Text)
                            .btnResetCeroFisico.PerformClick()
                            ' Resetting the physical zero hides the absolute-angle label and
                            ' brings the read angle back to 0.
                            Assert.False(.lblAnguloAbsoluto.Visible)
                            Assert.Equal(0D, S310_PosicionActualMesa())
                            Assert.Equal("Pos: " & Format(0, "##0.00") & "º", .sbarlbPosicion.Text)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub ActualizarEstadoDeLaMesa()
        Banco()
        Ir(12)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .kncPosicionMesa.Value = 0
                            ' The knob and the status text are blanked first, so the values
                            ' checked below must have been written by the refresh.
                            .sbarlblEstado.Text = ""
                            Mesa.Llamar("lnkActualizarPosicionMesa_LinkClicked", Nothing, Nothing)
                            Assert.Equal(12D, .kncPosicionMesa.Value)
                            Assert.Equal("12º", .lblAnguloMesa.Text)
                            Assert.Equal("Pos: " & Format(12, "##0.00") & "º", .sbarlbPosicion.Text)
                            ' V answers 0 while the table is at rest, shown as V=0 with a trailing
                            ' space.
                            Assert.Equal("V=0 ", .sbarlblVelocidad.Text)
                            Assert.Contains("Posición actual: 12", .lblInfoActual.Text)
                            ' Reference set, not at the relative zero (12 degrees) and in
                            ' position. The exact spacing of the status line is part of the check.
                            Assert.Equal("  Ref. OK  CERO: NO   POS.: SI", .sbarlblEstado.Text)
                            For Each Led In { .sbarIcoIN1, .sbarIcoIN2, .sbarIcoIN3, .sbarIcoIN4, .sbarIcoOUT1, .sbarIcoOUT2}
                                ' The simulated STATIO line reports 0 for every input and output
                                ' field, so each LED must show red. Only the enable field is 1,
                                ' which turns the enable icon green.
                                Assert.Equal(Rojo, Tono(Led.Image))
                            Next
                            Assert.Equal(Verde, Tono(.sbarIcoEnable.Image))
                        End With
                    End Sub)
    End Sub

    ' The table's state words: bits of TRJSTAT, STATUS, STAT and STATIO while moving and at rest.
    <Fact>
    Public Sub EstadoDeLaMesaSaleDeSusBits()
        Banco()
        Ui.Ejecutar(Sub()
                        ' Speed 20 over a 90-degree target keeps the table moving well past the
                        ' state read that follows, so that read sees a motion task running.
                        S310_Posicionar_With_Task_Absoluto(90, 20, 1)
                        S310_LeerEstadoActual()
                        Assert.Equal(Estado_SINO.SI, S310_EstadoTRJ.MotionTaskActivo)
                        Assert.Equal(Estado_SINO.NO, S310_EstadoTRJ.InPosition)
                        Assert.Equal(Estado_SINO.SI, S310_ESTADO.Movimiento_activado)
                        ' STOP ends the move and DIS switches off the output stage, so the next
                        ' read must see the table at rest, in position, with the reference still
                        ' set and enable off.
                        EnviarTramaStr("STOP")
                        EnviarTramaStr("DIS")
                        S310_LeerEstadoActual()
                        Assert.Equal(Estado_SINO.NO, S310_EstadoTRJ.MotionTaskActivo)
                        Assert.Equal(Estado_SINO.SI, S310_EstadoTRJ.InPosition)
                        Assert.Equal(Estado_SINO.SI, S310_EstadoTRJ.ReferencePointSet)
                        Assert.Equal(Estado_SINO.NO, S310_ESTADO.Output_stage_enabled)
                        Assert.Equal(Estado_SINO.NO, S310_ESTADO.Sw_enable)
                        Assert.Equal(Estado_Activo.Desactivado, EstadosIO.ENABLE)
                        ' LimpiarRespuesta must drop the echoed command with its -->PFB prefix and
                        ' the CR LF endings, leaving only the value.
                        Assert.Equal("1234", LimpiarRespuesta("-->PFB" & vbCrLf & "1234" & vbCrLf, "PFB"))
                        ' Commands sent back to back all arrive: a send drops no earlier command.
                        For i = 1 To 12
                            ' Odd passes send EN and even passes DIS. The fifth STATIO field must
                            ' follow each one at once, 1 after EN and 0 after DIS.
                            EnviarTramaStr(If(i Mod 2 = 0, "DIS", "EN"))
                            Assert.StartsWith("0 0 0 0 " & If(i Mod 2 = 0, "0", "1"), EnviarTramaStr_EsperarRespuesta("STATIO", 100))
                        Next
                    End Sub)
    End Sub

    ' Photometer frames: error flags ask to cancel, "7" does not; battery; exponent.
    <Fact>
    Public Sub TramaDeMedidaBanderasYExponente()
        Ui.Arrancar()
        Ui.Mensajes.Clear()
        ' The frame is STX, function 0010, origin, error flag, lamp, battery, sign, the digits
        ' 1234 and the exponent e. It is read as 1234 × 10^(e−4): exponent 2 gives 12.34, 0 gives
        ' 0.1234, 6 gives 123400, 4 gives 1234.
        Dim Trama = Function(Fallo As String, Bat As String, Exp As String) Chr(2) & "0010" & "0" & Fallo & "0" & Bat & "+1234" & Exp
        Dim Lux = Function(T As String) CType(Mesa.Llamar("ProcesarNuevaMedidaFotometro", T), Galvinia.frmMain.MedidaFotometro)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            ' A 1 and B 0 let each value pass through uncorrected, so the lux
                            ' equals the frame's value.
                            .txtA.Text = "1"
                            .txtB.Text = "0"
                            Assert.Equal(12.34D, Lux(Trama(" ", "0", "2")).Lux)
                            ' Error flag 7 still yields the value and raises no message.
                            Assert.Equal(0.1234D, Lux(Trama("7", "0", "0")).Lux)
                            Assert.Empty(Ui.Mensajes)
                            ' Battery flag 2 swaps the battery icon for the low-battery one.
                            Assert.Equal(123400D, Lux(Trama(" ", "2", "6")).Lux)
                            Assert.Equal(Tono(Galvinia.My.Resources.bateriaKO), Tono(.pboxEstadoBateria.Image))
                            ' Flag 3 raises two dialogs, answered in queue order. OK to the first
                            ' and No to the second keeps the reading.
                            Ui.Respuestas.Enqueue(DialogResult.OK)
                            Ui.Respuestas.Enqueue(DialogResult.No)
                            Assert.Equal(1234D, Lux(Trama("3", "0", "4")).Lux)
                            ' Answering Yes to the second dialog cancels the reading instead. The
                            ' result is marked failed and the label shows dashes.
                            Ui.Respuestas.Enqueue(DialogResult.OK)
                            Ui.Respuestas.Enqueue(DialogResult.Yes)
                            Assert.False(Lux(Trama("3", "0", "4")).ResultadoMedicion)
                            Assert.Equal("----- lx" & vbCrLf & "----- cd", .lblUltimaMedidaTomada.Text)
                        End With
                    End Sub)
        ' Four messages in all: the two dialogs of each frame with flag 3, the first naming the
        ' reference value.
        Assert.Equal(4, Ui.Mensajes.Count)
        Assert.StartsWith("Error en el valor de referencia", Ui.Mensajes(0))
    End Sub
End Class
