' Drives a rotary table from the main form by sending text commands through EnviarTramaStr and the
' S310_ helpers, and reads its position back through ActualizarEstadoRealMesa. Each move handler
' disables the table controls but leaves the stop button and the position knob usable. It then
' sends its commands and either polls until the stop button clears mvarMovimientoContinuo or waits
' in EsperarLlegarDestino for an expected angle. PosicionAbsolutaVsRelativa holds the offset
' between the physical zero and a user-set relative zero, with -1 meaning no relative zero is set.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Position reported while mvarEsMesaManual is set; ActualizarEstadoRealMesa returns it in
    ''' place of a controller reading and shows it with speed 0.
    ''' </summary>
    Private mvarPosicionMesaManual As Decimal

    'guardar cuanto me tengo que mover para establecer cero absoluto

    Private Sub btnPonerEnMarcha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanzarMesa.Click, btnRetrocederMesa.Click
        Try
            ' A zero speed would start a move that never turns, so the command is refused.
            If sldVelocidad.Value = 0 Then
                MsgBox("Operación no válida: primero seleccione la velocidad deseada", MsgBoxStyle.Information, "Error")
            Else
                ' The whole table group is disabled first, then stop and the knob are re-enabled
                ' so they are the only usable controls while the table moves.
                HabilitarControlesMesa(False)
                btnPararMesa.Enabled = True
                kncPosicionMesa.Enabled = True
                ' Continuous mode uses OPMODE 0 with ACC/DEC ramps and a J speed; the JOG handler
                ' below uses OPMODE 8 with ACCR/DECR and VJOG instead.
                EnviarTramaStr("OPMODE 0")
                EnviarTramaStr("ACC " & sldSegundosRampas.Value)
                EnviarTramaStr("DEC " & sldSegundosRampas.Value)
                ' Direction comes from the late-bound button caption: any caption other than
                ' "Avanzar" sends a negative speed.
                If sender.text = "Avanzar" Then
                    EnviarTramaStr("J " & sldVelocidad.Value)
                Else
                    EnviarTramaStr("J -" & sldVelocidad.Value)
                End If
                mvarMovimientoContinuo = True
                ' Busy loop that refreshes the readout; Application.DoEvents lets
                ' btnPararMesa_Click run and clear mvarMovimientoContinuo, which ends the loop.
                While mvarMovimientoContinuo
                    Me.Cursor = Cursors.WaitCursor
                    ActualizarEstadoRealMesa()
                    Application.DoEvents()
                End While
                HabilitarControlesMesa(True)
                ' After the loop ends, OPMODE 8 is sent so the controller is left in the same mode
                ' that the stop handler and the JOG handler use.
                EnviarTramaStr("OPMODE 8")
            End If
        Catch ex As Exception
            ' Any exception during setup or polling ends the move loop, so the controls are
            ' re-enabled here instead.
            HabilitarControlesMesa(True)
            Exit Sub
        End Try
    End Sub

    Private Sub btnMovimientoJOG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanzarMjog.Click, btnRetrocederMJog.Click
        Try
            If sldVelocidad.Value = 0 Then
                MsgBox("Operación no válida: primero seleccione la velocidad deseada", MsgBoxStyle.Information, "Error")
            Else
                HabilitarControlesMesa(False)
                btnPararMesa.Enabled = True
                kncPosicionMesa.Enabled = True
                ' Same flow as btnPonerEnMarcha_Click, but it stays in OPMODE 8, so no mode change
                ' is sent after the loop.
                EnviarTramaStr("OPMODE 8")
                EnviarTramaStr("ACCR " & sldSegundosRampas.Value)
                EnviarTramaStr("DECR " & sldSegundosRampas.Value)
                If sender.text = "Avanzar" Then
                    EnviarTramaStr("VJOG " & sldVelocidad.Value)
                Else
                    EnviarTramaStr("VJOG -" & sldVelocidad.Value)
                End If
                mvarMovimientoContinuo = True
                While mvarMovimientoContinuo
                    Me.Cursor = Cursors.WaitCursor
                    ActualizarEstadoRealMesa()
                    Application.DoEvents()
                End While
                HabilitarControlesMesa(True)
            End If
        Catch ex As Exception
            HabilitarControlesMesa(True)
            Exit Sub
        End Try
    End Sub

    Private Sub btnPararMesa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPararMesa.Click
        ' STOP goes out before the loop flag is cleared, so the table is told to halt before the
        ' polling loop in the move handlers exits. Each command is sent through
        ' EnviarTramaStr_EsperarRespuesta with 10 as its second argument.
        EnviarTramaStr_EsperarRespuesta("STOP", 10)
        EnviarTramaStr_EsperarRespuesta("OPMODE 8", 10)
        mvarMovimientoContinuo = False
        ' Besides ending the polling loops, the stop also raises mvarStopMesa.
        mvarStopMesa = True
    End Sub

    Private Sub btnHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.Click
        HabilitarControlesMesa(False)
        btnPararMesa.Enabled = True
        kncPosicionMesa.Enabled = True
        S310_Mover_a_Home()
        ' Home is treated as angle 0, so the wait target is 0.
        EsperarLlegarDestino(0)
        HabilitarControlesMesa(True)
    End Sub

    Private Sub btnEstablecerPosicionCeroRelativo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEstablecerPosicionCeroRelativo.Click

        Dim cantidadMover As Decimal = 0
        Try

            If MsgBox("Se va a establecer la posición actual como el nuevo cero relativo" & vbCrLf &
                       "¿Desea continuar (la mesa se moverá)?", MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then Exit Sub


            'CALCULAR POSICION restante, PARA SABER CUANTO ROTAR
            cantidadMover = S310_PosicionActualMesa()

            If Not S310_SetReferenciaHome(0) Then
                MsgBox("Error en al enviar la orden")
            Else
                Me.lblAnguloAbsoluto.Visible = True
                ' With -1 (no relative zero yet), the measured angle becomes the offset. Otherwise
                ' it adds to the existing offset, e.g. 350 + 20 = 370, which wraps to 10.
                If PosicionAbsolutaVsRelativa = -1 Then
                    PosicionAbsolutaVsRelativa = cantidadMover
                Else
                    PosicionAbsolutaVsRelativa += cantidadMover
                    ' Only one 360 is subtracted, which is enough because both addends are
                    ' expected to be under 360.
                    If PosicionAbsolutaVsRelativa >= 360 Then
                        PosicionAbsolutaVsRelativa = PosicionAbsolutaVsRelativa - 360 'por si al sumar se pasa de 360
                    End If
                End If

                Me.lblAnguloAbsoluto.Text = "Ángulo absoluto: " & PosicionAbsolutaVsRelativa


                ' The current spot is the new zero, so the knob and label are reset to match.
                kncPosicionMesa.Value = 0
                lblAnguloMesa.Text = "0º"
            End If

        Catch ex As Exception
            MsgBox("Error al establecer la posición de inicio: " & Err.Description, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub btnResetCeroFisico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetCeroFisico.Click
        Try
            If MsgBox("Se va a establecer el cero con la referencia física" & vbCrLf &
                       "¿Desea continuar (la mesa se moverá)?", MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then Exit Sub

            ' Uses argument 1 where the relative-zero handler uses 0. On success the relative
            ' offset is discarded and the table is sent home.
            If Not S310_SetReferenciaHome(1) Then
                MsgBox("Error en al enviar la orden")
            Else
                ' -1 is the sentinel that btnEstablecerPosicionCeroRelativo_Click checks to start
                ' a fresh offset.
                PosicionAbsolutaVsRelativa = -1 'asociado al ajuste de ángulo
                Me.lblAnguloAbsoluto.Visible = False

                S310_Mover_a_Home()
                EsperarLlegarDestino(0)
            End If
        Catch ex As Exception
            MsgBox("Error al establecer la posición de inicio: " & Err.Description, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub kncPosicionMesa_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles kncPosicionMesa.MouseClick
        ' Turning the pointer red and enabling btnPosicionarMesaEn marks the knob value as a
        ' pending target not yet sent to the table.
        kncPosicionMesa.KnobColor.KnobIndicatorPointerBorderColor = Color.Red
        kncPosicionMesa.KnobColor.KnobIndicatorPointerColor = Color.FromArgb(255, 192, 192)
        btnPosicionarMesaEn.Enabled = True
    End Sub

    ''' <summary>
    ''' Both KeyDown and KeyUp are handled, so moving the knob from the keyboard marks a pending
    ''' target the same way a click does.
    ''' </summary>
    Private Sub kncPosicionMesa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles kncPosicionMesa.KeyDown, kncPosicionMesa.KeyUp
        kncPosicionMesa.KnobColor.KnobIndicatorPointerBorderColor = Color.Red
        kncPosicionMesa.KnobColor.KnobIndicatorPointerColor = Color.FromArgb(255, 192, 192)
        btnPosicionarMesaEn.Enabled = True
    End Sub

    Private Sub lnkActualizarPosicionMesa_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkActualizarPosicionMesa.LinkClicked
        ActualizarEstadoRealMesa()
    End Sub

    Private Sub btnPosicionarMesaEn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPosicionarMesaEn.Click


        Try
            HabilitarControlesMesa(False)
            btnPararMesa.Enabled = True
            kncPosicionMesa.Enabled = True
            ' The knob value is an absolute angle. The wait runs only when the command is
            ' accepted, and controls are re-enabled either way.
            If S310_Posicionar_With_Task_Absoluto(kncPosicionMesa.Value, sldVelocidad.Value, sldSegundosRampas.Value, 0) Then
                EsperarLlegarDestino(kncPosicionMesa.Value)
            End If

            HabilitarControlesMesa(True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            HabilitarControlesMesa(True)
            Exit Sub
        End Try

    End Sub

    Private Sub btnRetrocede1Grado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetrocede1Grado.Click, btnAvanza1Grado.Click, btnRetrocede01Grado.Click, btnAvanza01Grado.Click, btnRetrocede001Grado.Click, btnAvanza001Grado.Click
        Try
            HabilitarControlesMesa(False)
            btnPararMesa.Enabled = True
            kncPosicionMesa.Enabled = True
            Dim destino As Decimal = 0
            ' The current angle is the base for the expected destination that
            ' EsperarLlegarDestino waits on.
            destino = ActualizarEstadoRealMesa()


            ' The button Tag selects step size and direction. A Tag matching no case sends no
            ' move, and the wait then targets the current angle.
            Select Case sender.tag
                Case ">1" 'avanzar 1
                    'ir al procedimiento de dentro de la mesa
                    S310_Posicionar_With_Task_Relativo(1, sldVelocidad.Value, Tipo_Movimiento.Avanzar, sldSegundosRampas.Value)
                    ' Forward steps wrap with Mod, e.g. 359.5 + 1 = 360.5 becomes 0.5.
                    destino = (destino + 1) Mod 360
                Case ">01" 'avanzar 0.1
                    'ir al procedimiento de dentro de la mesa
                    S310_Posicionar_With_Task_Relativo(0.1, sldVelocidad.Value, Tipo_Movimiento.Avanzar, sldSegundosRampas.Value)
                    destino = (destino + 0.1) Mod 360
                Case ">001" 'avanzar 0.01
                    'ir al procedimiento de dentro de la mesa
                    S310_Posicionar_With_Task_Relativo(0.01, sldVelocidad.Value, Tipo_Movimiento.Avanzar, sldSegundosRampas.Value)
                    destino = (destino + 0.01) Mod 360
                Case "<1"
                    'ir al procedimiento de dentro de la mesa
                    S310_Posicionar_With_Task_Relativo(1, sldVelocidad.Value, Tipo_Movimiento.Retroceder, sldSegundosRampas.Value)
                    destino = destino - 1
                    ' Backward steps wrap by hand, e.g. 0.5 - 1 = -0.5 becomes 360 - 0.5 = 359.5.
                    If destino < 0 Then destino = 360 - Math.Abs(destino)
                Case "<01"
                    'ir al procedimiento de dentro de la mesa
                    S310_Posicionar_With_Task_Relativo(0.1, sldVelocidad.Value, Tipo_Movimiento.Retroceder, sldSegundosRampas.Value)
                    destino = destino - 0.1
                    If destino < 0 Then destino = 360 - Math.Abs(destino)
                Case "<001"
                    'ir al procedimiento de dentro de la mesa
                    S310_Posicionar_With_Task_Relativo(0.01, sldVelocidad.Value, Tipo_Movimiento.Retroceder, sldSegundosRampas.Value)
                    destino = destino - 0.01
                    If destino < 0 Then destino = 360 - Math.Abs(destino)
            End Select
            EsperarLlegarDestino(destino)
            ' After arrival, the readout is refreshed from a fresh reading rather than from the
            ' computed destino.
            lnkActualizarPosicionMesa_LinkClicked(Nothing, Nothing)
            HabilitarControlesMesa(True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            HabilitarControlesMesa(True)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns the current angle and updates the display through ActualizarInfo. On any exception
    ''' it shows a message and returns -1.
    ''' </summary>
    Public Function ActualizarEstadoRealMesa() As Decimal
        Dim Velocidad As Decimal = 0
        Dim posicion As Decimal = 0

        Try
            If mvarEsMesaManual Then

                posicion = mvarPosicionMesaManual
                ActualizarInfo(0, posicion)
                ActualizarEstadoRealMesa = posicion
            Else
                Velocidad = S310_VelocidadActual()
                posicion = S310_PosicionActualMesa()

                ' S310_LeerEstadoActual is called after both readings, and its result is not used
                ' here.
                S310_LeerEstadoActual()
                'Cargar si el modo debug esta activo
                If MODODEBUG Then
                    ' In MODODEBUG the real readings are still taken but are replaced with random
                    ' values: an angle in [0, 360) and a speed in [1, 101).
                    posicion = 360 * Rnd()
                    Velocidad = 100 * Rnd() + 1
                End If

                ActualizarInfo(Velocidad, posicion)

                ActualizarEstadoRealMesa = posicion
            End If

        Catch excepcion As Exception
            MessageBox.Show(Me, "Error en la monitorización del estado : " & vbNewLine & excepcion.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

End Class
