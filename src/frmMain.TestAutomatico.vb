' Drives a rotating measurement table through a photometer test and mirrors the table and drive
' state on screen. ActualizarInfo redraws the position knob, the I/O icons and the status text
' from EstadosIO and S310_ESTADO, re-invoking itself on the UI thread when needed. The enable and
' disable buttons send the "EN" or "DIS" frame, switch the table and test control groups, and then
' re-read the real table state. EJECUTAR_NUEVO_TEST works out how many readings each turn takes
' from the test type and the step option. For each turn it positions the table at the start, then
' repeats reading, recording the value and angle in VectorDeTests, moving and checking arrival,
' with mvarStopTest polled before every reading.
Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " GESTIONA LA TABLA DE ESTADOS ACTUALES E IO "
    ''' <summary>
    ''' Same signature as ActualizarInfo, so the method can queue itself onto the UI thread with its
    ''' own two arguments.
    ''' </summary>
    Private Delegate Sub delegate_ActualizarInfo(ByVal velocidadreal As Decimal, ByVal posActual As Decimal)
    ''' <summary>
    ''' Actualiza la tabla de estados IO y de la mesa
    ''' </summary>
    Private Sub ActualizarInfo(ByVal velocidadreal As Decimal, ByVal posActual As Decimal)
        ' When called off the UI thread, Invoke blocks until the UI thread runs this same method
        ' with the same values; only the Else branch touches controls.
        If Me.InvokeRequired Then
            Dim d As New delegate_ActualizarInfo(AddressOf ActualizarInfo)
            Me.Invoke(d, New Object() {velocidadreal, posActual})
        Else
            ' From here on, a statement that raises an error is skipped and execution carries on
            ' with the next one, so a single failing control update does not stop the rest of the
            ' refresh.
            On Error Resume Next
            ' For a negative position the pointer turns yellow and the knob keeps its previous
            ' value; only zero or positive positions reset the colours to Nothing and move the
            ' knob.
            If posActual < 0 Then
                kncPosicionMesa.KnobColor.KnobIndicatorPointerBorderColor = Color.YellowGreen
                kncPosicionMesa.KnobColor.KnobIndicatorPointerColor = Color.Yellow
            Else
                kncPosicionMesa.KnobColor.KnobIndicatorPointerBorderColor = Nothing
                kncPosicionMesa.KnobColor.KnobIndicatorPointerColor = Nothing
                kncPosicionMesa.Value = posActual
            End If
            ' In manual mode the label holds only the position; the automatic branch starts it from
            ' the speed line.
            If mvarEsMesaManual Then
                'Actualiza la información en el lvw general 
                lblInfoActual.Text = "Posición actual: " & posActual & vbCrLf
                'CASO DE COMUNICACIÓN MANUAL DE LA MESA
                'Actualiza ventana y líneas de estado
                If lblAnguloAbsoluto.Visible Then
                    ' The absolute angle is the relative position plus PosicionAbsolutaVsRelativa,
                    ' wrapped with Mod 360, e.g. 350.5 + 20 = 370.5 gives 10.5. VB Mod keeps the
                    ' sign of the dividend, so a negative sum such as -30 stays -30. The asterisks
                    ' mark the absolute display.
                    sbarlbPosicion.Text = "Posición: *" & ((posActual + PosicionAbsolutaVsRelativa) Mod 360) & "º *"
                Else
                    ' The "##0.00" format always gives two decimals, e.g. 5 shows as "5.00" and
                    ' 123.456 as "123.46".
                    sbarlbPosicion.Text = "Posición: " & Format(posActual, "##0.00") & "º"
                End If
            Else
                'CASO DE COMUNICACIÓN AUTOMÁTICA DE LA MESA

                'Actualiza Estados IO
                If EstadosIO.IN1 = Estado_Activo.Activado Then
                    ' Each I/O icon has three states: green for Activado, red for Desactivado and
                    ' yellow for any other value. The same pattern repeats for IN2 to IN4, OUT1,
                    ' OUT2 and ENABLE.
                    sbarIcoIN1.Image = My.Resources.verde_12x12
                ElseIf EstadosIO.IN1 = Estado_Activo.Desactivado Then
                    sbarIcoIN1.Image = My.Resources.rojo_12x12
                Else
                    sbarIcoIN1.Image = My.Resources.amarillo_12x12
                End If

                If EstadosIO.IN2 = Estado_Activo.Activado Then
                    sbarIcoIN2.Image = My.Resources.verde_12x12
                ElseIf EstadosIO.IN2 = Estado_Activo.Desactivado Then
                    sbarIcoIN2.Image = My.Resources.rojo_12x12
                Else
                    sbarIcoIN2.Image = My.Resources.amarillo_12x12
                End If

                If EstadosIO.IN3 = Estado_Activo.Activado Then
                    sbarIcoIN3.Image = My.Resources.verde_12x12
                ElseIf EstadosIO.IN3 = Estado_Activo.Desactivado Then
                    sbarIcoIN3.Image = My.Resources.rojo_12x12
                Else
                    sbarIcoIN3.Image = My.Resources.amarillo_12x12
                End If

                If EstadosIO.IN4 = Estado_Activo.Activado Then
                    sbarIcoIN4.Image = My.Resources.verde_12x12
                ElseIf EstadosIO.IN4 = Estado_Activo.Desactivado Then
                    sbarIcoIN4.Image = My.Resources.rojo_12x12
                Else
                    sbarIcoIN4.Image = My.Resources.amarillo_12x12
                End If

                If EstadosIO.OUT1 = Estado_Activo.Activado Then
                    sbarIcoOUT1.Image = My.Resources.verde_12x12
                ElseIf EstadosIO.OUT1 = Estado_Activo.Desactivado Then
                    sbarIcoOUT1.Image = My.Resources.rojo_12x12
                Else
                    sbarIcoOUT1.Image = My.Resources.amarillo_12x12
                End If

                If EstadosIO.OUT2 = Estado_Activo.Activado Then
                    sbarIcoOUT2.Image = My.Resources.verde_12x12
                ElseIf EstadosIO.OUT2 = Estado_Activo.Desactivado Then
                    sbarIcoOUT2.Image = My.Resources.rojo_12x12
                Else
                    sbarIcoOUT2.Image = My.Resources.amarillo_12x12
                End If

                If EstadosIO.ENABLE = Estado_Activo.Activado Then
                    sbarIcoEnable.Image = My.Resources.verde_12x12
                ElseIf EstadosIO.ENABLE = Estado_Activo.Desactivado Then
                    sbarIcoEnable.Image = My.Resources.rojo_12x12
                Else
                    sbarIcoEnable.Image = My.Resources.amarillo_12x12
                End If

                'Actualiza la información en el lvw general
                lblInfoActual.Text = "Velocidad actual: " & velocidadreal & vbCrLf
                ' The label is rebuilt on every call: the velocity line replaces the old text, and
                ' this line and every later block append to it in a fixed order.
                lblInfoActual.Text = lblInfoActual.Text & "Posición actual: " & posActual & vbCrLf

                'Actualiza ventana y líneas de estado

                If lblAnguloAbsoluto.Visible Then
                    ' The visibility of lblAnguloAbsoluto acts as the switch between the absolute
                    ' and relative angle displays, both here and in the status bar below.
                    lblAnguloAbsoluto.Text = "Angulo absoluto: " & ((posActual + PosicionAbsolutaVsRelativa) Mod 360) & "º"
                End If

                ' Math.Round on a Decimal with one digit uses round-half-to-even by default, so
                ' 2.25 shows as "V=2.2 " and 2.35 as "V=2.4 ".
                sbarlblVelocidad.Text = "V=" & System.Math.Round(velocidadreal, 1) & " "

                If lblAnguloAbsoluto.Visible Then
                    sbarlbPosicion.Text = "Pos: *" & ((posActual + PosicionAbsolutaVsRelativa) Mod 360) & "º *"
                Else
                    sbarlbPosicion.Text = "Pos: " & Format(posActual, "##0.00") & "º"
                End If


                ' Each S310_ESTADO flag adds one line ending in SI, NO or "--", and "--" covers
                ' any value other than SI or NO. The blocks that follow repeat this format for the
                ' other flags.
                If S310_ESTADO.Output_stage_enabled = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Output stage enabled: SI" & vbCrLf
                ElseIf S310_ESTADO.Output_stage_enabled = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Output stage enabled: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Output stage enabled: --" & vbCrLf
                End If

                '--------------


                If S310_ESTADO.Controller_ready = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Controller ready: SI" & vbCrLf
                ElseIf S310_ESTADO.Controller_ready = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Controller ready: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Controller ready: --" & vbCrLf
                End If


                '-------------

                If S310_ESTADO.Password_activo = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Password activo: SI" & vbCrLf
                ElseIf S310_ESTADO.Password_activo = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Password activo: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Password activo: --" & vbCrLf
                End If


                '-------------------

                If S310_ESTADO.Service_function_activo = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Service function: SI" & vbCrLf
                ElseIf S310_ESTADO.Service_function_activo = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Service function: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Service function: --" & vbCrLf
                End If


                '-------------------


                If S310_ESTADO.PLC_passwordActivo = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Password PLC: SI" & vbCrLf
                ElseIf S310_ESTADO.PLC_passwordActivo = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Password PLC: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Password PLC: --" & vbCrLf
                End If


                '------------------

                If S310_ESTADO.Hay_HardwareReset = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Hardware reset: SI" & vbCrLf
                ElseIf S310_ESTADO.Hay_HardwareReset = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Hardware reset: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Hardware reset: --" & vbCrLf
                End If


                '-----------------
                If S310_ESTADO.Hay_ConfiguracionAlterada = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Config. alterada: SI" & vbCrLf
                ElseIf S310_ESTADO.Hay_ConfiguracionAlterada = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Config. alterada: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Config. alterada: --" & vbCrLf
                End If


                '--------------------

                If S310_ESTADO.Rele_SeguridadActivado = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Relé seguridad activo: SI" & vbCrLf
                ElseIf S310_ESTADO.Rele_SeguridadActivado = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Relé seguridad activo: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Relé seguridad activo: --" & vbCrLf
                End If

                '---------------------
                If S310_ESTADO.Hay_DiscrepanciaRamEeprom = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Discrepancia con EEPROM: SI" & vbCrLf
                ElseIf S310_ESTADO.Hay_DiscrepanciaRamEeprom = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Discrepancia con EEPROM: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Discrepancia con EEPROM: --" & vbCrLf
                End If

                '--------------------------

                If S310_ESTADO.Hay_SlotExpansion = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Hay slot expansión: SI" & vbCrLf
                ElseIf S310_ESTADO.Hay_SlotExpansion = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Hay slot expansión: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Hay slot expansión: --" & vbCrLf
                End If


                '-----------------------
                If S310_ESTADO.Hay_parametroRamModificado = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "RAM modificada: SI" & vbCrLf
                ElseIf S310_ESTADO.Hay_parametroRamModificado = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "RAM modificada: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "RAM modificada: --" & vbCrLf
                End If

                '-------------------
                Dim txtestado As String = ""
                ' txtestado builds the short status-bar summary. Only some flags add to it:
                ' hardware and software enable only when NO, reference, home and in-position
                ' always, and running and homing only when SI.
                If S310_ESTADO.Hw_enable = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Hardware enable: SI" & vbCrLf
                ElseIf S310_ESTADO.Hw_enable = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Hardware enable: NO" & vbCrLf
                    txtestado = "Hw. DISABLE"
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Hardware enable: --" & vbCrLf
                End If

                '----------------------------

                If S310_ESTADO.Sw_enable = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Software enable: SI" & vbCrLf
                ElseIf S310_ESTADO.Sw_enable = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Software enable: NO" & vbCrLf
                    ' Example summary with Hw SI, Sw SI, reference SI, home NO, position SI and
                    ' movement SI: "  Ref. OK  CERO: NO   POS.: SI  |  RUNNING  ".
                    txtestado = txtestado & "  Fw. DISABLE  "
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Software enable: --" & vbCrLf
                End If


                '----------------------
                If S310_ESTADO.Amplificador_ready = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Amplificador ready: SI" & vbCrLf
                ElseIf S310_ESTADO.Amplificador_ready = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Amplificador ready: NO" & vbCrLf
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Amplificador ready: --" & vbCrLf
                End If


                '-------------------------


                If S310_ESTADO.Referencia_set = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Punto de referencia establecido: SI" & vbCrLf
                    txtestado = txtestado & "  Ref. OK"
                ElseIf S310_ESTADO.Referencia_set = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Punto de referencia establecido: NO" & vbCrLf
                    txtestado = txtestado & "  Ref. NO"
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Punto de referencia establecido: --" & vbCrLf
                    txtestado = txtestado & "  Ref. ¿?"
                End If


                '---------------------

                If S310_ESTADO.Home_position = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Home (switch): SI" & vbCrLf
                    txtestado = txtestado & "  CERO: SI"

                ElseIf S310_ESTADO.Home_position = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Home (switch): NO" & vbCrLf
                    txtestado = txtestado & "  CERO: NO"
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Home (switch): --" & vbCrLf
                    txtestado = txtestado & "  CERO: --"
                End If

                '-------------------

                If S310_ESTADO.Signal_Position = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Señal en posición: SI" & vbCrLf
                    txtestado = txtestado & "   POS.: SI"
                ElseIf S310_ESTADO.Signal_Position = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Señal en posición: NO" & vbCrLf
                    txtestado = txtestado & "   POS.: NO"
                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Señal en posición: --" & vbCrLf
                    txtestado = txtestado & "   POS.: --"
                End If

                '-----------------

                If S310_ESTADO.Movimiento_activado = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Movimiento activado: SI" & vbCrLf
                    ' Movement adds its marker only when SI. With NO or unknown the summary gains
                    ' nothing, so an idle table shows no state word.
                    txtestado = txtestado & "  |  RUNNING  "
                ElseIf S310_ESTADO.Movimiento_activado = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Movimiento activado: NO" & vbCrLf

                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Movimiento activado: --" & vbCrLf

                End If


                '---------------

                If S310_ESTADO.Homing_progress = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Homing in progress: SI" & vbCrLf
                    ' Homing adds its marker only when SI. Jog mode, handled next, appears in the
                    ' label only and never in the summary.
                    txtestado = txtestado & "  |  HOMMING  "
                ElseIf S310_ESTADO.Homing_progress = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Homing in progress: NO" & vbCrLf

                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Homing in progress: --" & vbCrLf

                End If

                '--------------
                If S310_ESTADO.Jog_mode = Estado_SINO.SI Then
                    lblInfoActual.Text = lblInfoActual.Text & "Jog mode running: SI" & vbCrLf
                ElseIf S310_ESTADO.Jog_mode = Estado_SINO.NO Then
                    lblInfoActual.Text = lblInfoActual.Text & "Jog mode running: NO" & vbCrLf

                Else
                    lblInfoActual.Text = lblInfoActual.Text & "Jog mode running: --" & vbCrLf

                End If

                '-------------
                sbarlblEstado.Text = txtestado

            End If
            ' Refresh repaints at once instead of waiting for queued paint messages. It runs in
            ' both the manual and automatic branches, so every update becomes visible straight
            ' away.
            lblInfoActual.Refresh()
            statusBar.Refresh()
        End If
    End Sub
#End Region

#Region " GESTIONA LOS BOTONES DE HABILITADO Y DESHABILITADO "
    ''' <summary>
    ''' "EN" is always sent, but the table and test controls are enabled only when both the
    ''' photometer and table connection flags are True. Afterwards ActualizarEstadoRealMesa re-reads
    ''' the table so the display reflects what the drive reports.
    ''' </summary>
    Private Sub btnEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnabled.Click
        EnviarTramaStr("EN")
        If mvarHayConexionFotometro And mvarHayConexionMesa Then
            HabilitarControlesMesa(True)
            HabilitarControlesTest(True)
        End If
        ActualizarEstadoRealMesa()
    End Sub

    ''' <summary>
    ''' After "DIS" both control groups are switched off whatever the connection state. btnEnabled
    ''' is set enabled last, so it stays usable whatever those two calls did to it.
    ''' </summary>
    Private Sub btnDisabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisabled.Click
        EnviarTramaStr("DIS")
        HabilitarControlesMesa(False)
        HabilitarControlesTest(False)
        btnEnabled.Enabled = True
        ActualizarEstadoRealMesa()
    End Sub

#End Region


#Region " EJECUTAR TEST "
    ''' <summary>
    ''' Runs one full test: validates the setup, derives the number of readings and the step, then
    ''' for each turn positions the table, loops over read, record, move and verify, and finally
    ''' analyses the results. Every early exit goes through btnPararTest_Click.
    ''' </summary>
    Private Sub EJECUTAR_NUEVO_TEST()
        Try

            Dim mvarVueltaActual As Integer 'Registra el número de vuelta actual


            Dim mvarMedicionFotometro As MedidaFotometro 'Valor nuevo leido en el fotómetro
            Dim mvarIndiceDeMedidaActual As Integer = 0 'Registra el la lectura tomando en la de medicion
            Dim mvarAnguloTeoricoActual As Decimal 'Angulo actual teório en el que se ha posicionado la mesa
            Dim mvarAnguloTeoricoAcumulado As Decimal = 0 'Variable de soporte que registra el ángulo teòrico de manera acumulado
            Dim mvarRealPosicionActual As Decimal 'Posición actual según estado de IOs de la mesa
            Dim mvarAnguloFinal As Decimal 'Angulo al que se quiere llegar después de dar la vuelta
            Dim mvarIncrementoPaso As Decimal
            Dim mvarAnguloOffset As Decimal



            ' Holds the result of positioning the table at the start of each turn.
            Dim salida As Boolean = False


            ' Without a VectorDeTests array there is nowhere to store series, so the test is
            ' stopped before anything moves.
            If IsNothing(VectorDeTests) Then
                MessageBox.Show(Me, "Seleccione una ventana de gráfica y pulse Ejecutar Test", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnPararTest_Click(Nothing, Nothing)
                Exit Sub
            End If

            'POR EL OFFSET (EL TIPO DE TEST)
            If ModPrincipal.mvarTipoTest = "Horz." Then
                ' A horizontal test covers a full 360º per turn starting from 0.
                mvarAnguloOffset = 360 'Si es test horizontal el ángulo máximo a recorrer para cada medida es el de vuelta entera (360º). El Offset no se requiere ya que siempre medimos a 180º
                mvarAnguloFinal = 0
                mvarAnguloTeoricoAcumulado = 0
            Else
                'Test vertical, determinar en cual de los 3 ángulos vamos a medir y si es a 180º
                If rbtnTestVert_1.Checked Then
                    ' For a vertical test the checked radio button supplies both the sweep width
                    ' (its offset box) and the start angle (its entry in
                    ' mvarVectorAngulosTestVertical). If none is checked the offset stays 0, the
                    ' reading count becomes 0, and the interval error below stops the test.
                    mvarAnguloOffset = nudTestVert1_Offset.Value 'Offset nos informará del ángulo máximo a recorrer para cada medida en los test verticales
                    mvarAnguloTeoricoAcumulado = ModPrincipal.mvarVectorAngulosTestVertical(0)
                ElseIf rbtnTestVert_2.Checked Then
                    mvarAnguloOffset = nudTestVert2_Offset.Value  'Offset nos informará del ángulo máximo a recorrer para cada medida en los test verticales
                    mvarAnguloTeoricoAcumulado = ModPrincipal.mvarVectorAngulosTestVertical(1)
                ElseIf rbtnTestVert_3.Checked Then
                    mvarAnguloTeoricoAcumulado = ModPrincipal.mvarVectorAngulosTestVertical(2)
                    mvarAnguloOffset = nudTestVert3_Offset.Value  'Offset nos informará del ángulo máximo a recorrer para cada medida en los test verticales
                End If
                ' Uses the last entry of the vertical angle vector, so mvarNumTestVertical must be
                ' at least 1. With 0 the index is -1, which throws and lands in the Catch.
                mvarAnguloFinal = ModPrincipal.mvarVectorAngulosTestVertical(ModPrincipal.mvarNumTestVertical - 1)
            End If
            ' Kept so that every turn can restart its accumulated target from the same angle.
            Dim mvarAnguloInicioTest As Decimal = mvarAnguloTeoricoAcumulado


            'Calculamos el vector de medidas ( número de datos y la posicion absoluta donde buscar)
            Dim mvarNumDatosXTest As Integer 'Nos indica el número de mediciones a realizar antes de terminar el test
            ' Reading count = sweep width / step. Under Option Strict Off the quotient is
            ' converted implicitly to Integer with round-half-to-even: 360/1 gives 360, 90/0.1
            ' gives 900, and 360/0.7 = 514.28 gives 514.
            If rbnPaso1grado.Checked = True Then
                'De uno en uno
                mvarNumDatosXTest = mvarAnguloOffset / 1
                mvarIncrementoPaso = 1
            ElseIf rbnPaso01grado.Checked Then
                ' The literal 0.1 is a Double, so this division runs in Double. The small binary
                ' error disappears when the result is rounded to Integer, e.g. 360/0.1 gives 3600.
                mvarNumDatosXTest = (mvarAnguloOffset / 0.1)
                mvarIncrementoPaso = 0.1
            ElseIf rbnPaso001grado.Checked Then
                mvarNumDatosXTest = (mvarAnguloOffset / 0.01)
                mvarIncrementoPaso = 0.01
            ElseIf rbnPasoConfig.Checked Then
                'Establecido desde el nudo de configuración
                mvarNumDatosXTest = (mvarAnguloOffset / nudIntervaloPaso.Value)
                ' A configured step of 0 makes the division above throw; that ends in the Catch
                ' and its generic message.
                mvarIncrementoPaso = nudIntervaloPaso.Value
            ElseIf rbnNumPuntos.Checked Then 'Opción de crear un determiado número de puntos
                Dim mvarFactorIncrementoPaso As Decimal
                If ModPrincipal.mvarTipoTest = "Horz." Then
                    ' In point-count mode the horizontal count is taken directly from the box.
                    ' Both orientations still move by nudIntervaloPaso, so the points span count
                    ' times that step, not necessarily 360º.
                    mvarNumDatosXTest = nudNumPasosTest.Value
                Else
                    ' Vertical point-count example: with 72 points the factor (step) is 5, and an
                    ' offset of 90 gives 18 readings.
                    mvarFactorIncrementoPaso = 360 / nudNumPasosTest.Value
                    ' The factor only decides how many readings fit in the vertical offset; the
                    ' movement step is set separately below.
                    mvarNumDatosXTest = (mvarAnguloOffset / mvarFactorIncrementoPaso)
                End If
                mvarIncrementoPaso = nudIntervaloPaso.Value
            End If


            ' Zero or negative counts come from a zero offset, a step larger than the sweep (e.g.
            ' 0.3/1 rounds to 0) or negative settings.
            If mvarNumDatosXTest <= 0 Then
                MessageBox.Show(Me, "Revise el intervalo entre mediciones", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnPararTest_Click(Nothing, Nothing)
                Exit Sub
            End If

            ' One extra reading includes both ends of the sweep: a 360º sweep at 1º gives 361
            ' readings, from the start angle through start + 360.
            mvarNumDatosXTest = mvarNumDatosXTest + 1
            'Saltamos NumVuelta

            Establecer_Charts_Inactivos(True)
            ' The stop flag is cleared before the turns begin and polled before each reading. Once
            ' it is True, control jumps to stopTest and result analysis is skipped.
            ModPrincipal.mvarStopTest = False
            ' The turn count comes from the numeric box. Each turn writes slot mvarVueltaActual,
            ' so VectorDeTests needs that many slots; a short array throws into the Catch.
            For mvarVueltaActual = 0 To nudNumVueltasXtest.Value - 1

                lblProgresoTest.Text = "Posicionando mesa"
                ' Every turn starts again from the test's start angle, so its absolute targets
                ' repeat the first turn's.
                mvarAnguloTeoricoAcumulado = mvarAnguloInicioTest
                ' If positioning is ambiguous the user decides. Answering No carries on with the
                ' turn from wherever the table is.
                salida = PosicionarMesaInicioTest()
                If salida = False Then
                    If MessageBox.Show(Me, "Ambiguedad al posicionar la mesa en el origen del test." & vbCrLf & "Test comprometido. ¿Desea cancelar?", "Test comprometido", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        btnPararTest_Click(Nothing, Nothing)
                        Exit Sub
                    End If
                End If


                'Creamos objeto TEST ACTUAL
                VectorDeTests(mvarVueltaActual) = New clsSerieTest
                ' Each turn replaces its slot with a fresh series and stamps its start time; the
                ' series name counts from "Serie 0", while the label shows the turn from 1.
                VectorDeTests(mvarVueltaActual).HoraInicioVuelta = Now
                VectorDeTests(mvarVueltaActual).NombreDeLaSerie = "Serie " & mvarVueltaActual
                lblNumVuelta.Text = mvarVueltaActual + 1

                'Si hemos llegado a la posición de inicio informamos y empezamos a vulcar medidas:

                'comenzamos un bucle de medidas que abarcá el numero de medidas a tomar
                lblProgresoTest.Text = "Test iniciado"
                ' The reading counter restarts for each series, so lblNumMedidas shows progress
                ' within the current turn only.
                mvarIndiceDeMedidaActual = 0 'El índice de medidas lo sacamos de ENTRE AQUI. ANTES ERA LA SUMA DE TODAS LAS VUELTAS REALIZADAS. AHORA, POR SERIE.
                ' In debug mode a simulated angle stands in for the table. It restarts every turn
                ' at the last vertical angle, or at 0 when no vertical angles are set.
                If MODODEBUG Then
                    If ModPrincipal.mvarNumTestVertical = 0 Then
                        mvarAnguloTeoricoActual = 0
                    Else
                        mvarAnguloTeoricoActual = ModPrincipal.mvarVectorAngulosTestVertical(ModPrincipal.mvarNumTestVertical - 1)
                    End If
                End If
                For i = 0 To mvarNumDatosXTest - 1
                    If mvarStopTest = True Then
                        GoTo stopTest
                    End If


                    ' A failed reading skips the rest of the body: the table does not move and the
                    ' counter does not rise, so the next iteration reads again at the same angle
                    ' and the series ends with fewer points.
                    mvarMedicionFotometro = TomarMedidaFotometro()

                    If mvarMedicionFotometro.ResultadoMedicion Then


                        ' incrementamos el índice de medidas
                        mvarIndiceDeMedidaActual = mvarIndiceDeMedidaActual + 1
                        ' Shown as readings done over readings planned, e.g. "5/361".
                        lblNumMedidas.Text = mvarIndiceDeMedidaActual & "/" & mvarNumDatosXTest


                        ' The position is read before the move; it becomes the stored angle
                        ' outside debug mode and the base for the relative target below.
                        mvarRealPosicionActual = ActualizarEstadoRealMesa()

                        'la ventana pondra el valor Lux o Cd por defecto como está establecido en pantalla principal
                        'Determinaremos con precisión el valor necesario mas adelante,pues tenemos 4 funciones
                        'que se van a ejecutar, dependiendo del tipo de test, vertical/lineal

                        'MODIFICADO 17/5/2012
                        If rbnInformeEnCandelas.Checked Then
                            ' The unit is chosen per reading from the radio button, so changing it
                            ' during a test mixes candelas and lux in one series.
                            VectorDeTests(mvarVueltaActual).AddValorYIluminancia(mvarMedicionFotometro.Cd)
                        Else
                            VectorDeTests(mvarVueltaActual).AddValorYIluminancia(mvarMedicionFotometro.Lux)
                        End If
                        'FIN MODIFICADO 17/5/2012
                        If MODODEBUG Then
                            mvarRealPosicionActual = mvarAnguloTeoricoActual
                            VectorDeTests(mvarVueltaActual).AddValorAngulo(mvarAnguloTeoricoActual)
                            ' The simulated angle advances by the step and wraps, e.g. 359.5 + 1
                            ' gives 0.5.
                            mvarAnguloTeoricoActual = ((mvarAnguloTeoricoActual) + mvarIncrementoPaso) Mod 360
                        Else
                            VectorDeTests(mvarVueltaActual).AddValorAngulo(mvarRealPosicionActual)
                        End If

                        'Establecemos el valor de Angulo absoluto
                        mvarAnguloTeoricoAcumulado = ((mvarAnguloTeoricoAcumulado) + mvarIncrementoPaso) Mod 360

                        ' ENVIAR AVANCE A LA MESA
                        Dim SalidaAvance As Boolean = False
                        ' Absolute mode sends the accumulated target, which wraps through Mod 360
                        ' (start 350 with step 5 gives 355, then 0, then 5). Relative mode sends
                        ' only the step size.
                        If rbnMovimientoAbsoluto.Checked Then
                            SalidaAvance = S310_Posicionar_With_Task_Absoluto(mvarAnguloTeoricoAcumulado, sldVelocidad.Value, sldSegundosRampas.Value, 0)
                        Else
                            SalidaAvance = S310_Posicionar_With_Task_Relativo(mvarIncrementoPaso, sldVelocidad.Value, Tipo_Movimiento.Avanzar, sldSegundosRampas.Value, 0)
                        End If
                        ' A rejected move stops the whole test rather than retrying.
                        If SalidaAvance = False Then
                            MessageBox.Show(Me, "Fallo de avance en la rotación. Test comprometido", "Fallo motor", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            btnPararTest_Click(Nothing, Nothing)
                            Exit Sub
                        End If

                        'Esperamos a llegar al ángulo de destino
                        If rbnMovimientoAbsoluto.Checked Then
                            'espera llegar a punto absoluto
                            EsperarLlegarDestino(mvarAnguloTeoricoAcumulado)
                        Else
                            '12/06/2013 YA NO PASAMOS UNA VARIABLE DE DESTINO PREDEEFINIDO (NO COMO LO HACIMOS EN MOVIMIENTO ABSOLUTO)
                            ''En el caso de avance relativo, mvarRealPosicion hay que recalcularla antes de lanzar esperarLlegarDestino.
                            'Envia punto relativo AVISO DE DESTINO
                            EsperarLlegarDestino((mvarRealPosicionActual + mvarIncrementoPaso) Mod 360)
                        End If

                        ' In debug mode the position after the move is the simulated angle, which
                        ' has already been advanced.
                        Dim mvarRealPosicionTrasAvance As Decimal

                        If MODODEBUG Then
                            mvarRealPosicionTrasAvance = mvarAnguloTeoricoActual
                        Else
                            mvarRealPosicionTrasAvance = ActualizarEstadoRealMesa()
                        End If

                        '
                        'Cálculo del supuesto error de posición final y si es mayor de 0.2ª se avisa al usuario 
                        '

                        Dim mvarErrorPosicion As Decimal = 0
                        If rbnMovimientoAbsoluto.Checked Then
                            ' In absolute mode the error is measured against the accumulated
                            ' target.
                            mvarErrorPosicion = Math.Abs(mvarRealPosicionTrasAvance - mvarAnguloTeoricoAcumulado)
                        Else
                            ' In relative mode the target is the position read before the move
                            ' plus the step, wrapped, e.g. 359.5 + 1 gives 0.5. A reading of 0.6
                            ' then gives an error of 0.1.
                            mvarErrorPosicion = Math.Abs(mvarRealPosicionTrasAvance - ((mvarRealPosicionActual + mvarIncrementoPaso) Mod 360))
                        End If

                        ' Up to 0.2º of difference between target and reached position is accepted
                        ' without any prompt.
                        If (mvarErrorPosicion <= 0.2) Then
                            Console.WriteLine("Listos para la siguiente medida")

                        Else
                            Console.WriteLine("Fallo al alcanzar la posición de destino")

                            ' The prompt appears only when chkVerificarPosicionDestino is checked;
                            ' AndAlso skips the dialog otherwise. Answering No stops the test,
                            ' while Yes or an unchecked box moves on to the next reading.
                            If (chkVerificarPosicionDestino.Checked = True) AndAlso (MessageBox.Show(Me, "La posición actual (" & mvarRealPosicionTrasAvance.ToString & ") es diferente a la deseada (" & ((mvarRealPosicionActual + mvarIncrementoPaso) Mod 360).ToString & ")" & vbCrLf & "¿Desea continuar con el test?", "Test comprometido", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No) Then

                                btnPararTest_Click(Nothing, Nothing)
                                Exit Sub
                            Else
                                Continue For
                            End If
                        End If

                    Else
                        ' The message box waits for the user, then the loop uses up this iteration
                        ' without moving the table.
                        MessageBox.Show(Me, "Revise la conexión con el fotómetro." & vbCrLf & "No se reciben mediciones correctas", "Fotómetro", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Next
                ' The end time is stamped only for a turn that runs through all its readings;
                ' early exits leave it unset.
                VectorDeTests(mvarVueltaActual).HoraFinVuelta = Now
            Next

            ' The progress label is updated through Invoke with the Invk_ActualizarInfoControl
            ' delegate before the finished series are analysed.
            Me.Invoke(Invk_ActualizarInfoControl, lblProgresoTest, "Analizando resultados")
            AnalizarResultadosDeTestFinalizado()
' A stop request jumps here, past the analysis, so the charts and table controls are still
' restored.
stopTest:
            Establecer_Charts_Inactivos(False)
            HabilitarControlesMesa(True)

        Catch er As Exception
            ' Any exception restores the charts and table controls and runs the stop handler. The
            ' message is the same whatever the cause, including indexing and division errors.
            Establecer_Charts_Inactivos(False)
            btnPararTest_Click(Nothing, Nothing)
            HabilitarControlesMesa(True)
            MessageBox.Show(Me, "Falta alguna condición para inciar el test", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
