Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Declaración de vector de series de test

    'Modis de test y modo de depuración

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Bloqueo de la mesa  hasta que se cumplen 3 ciclos seguidos sin movimiento y mesa en destino
    ''' </summary>
    Private Function EsperarLlegarDestino(PosDestino As Decimal) As Boolean
        'Nos quedamos hasta que posicione bien la mesa. 
        'La mesa puede cambiar de estado desde movimiento activado -> Posicionando +destino ok -> finalizado
        'Cuando finaliza de posicionar a veces envía más de una vez la orden de posicionado
        'Lo correcto es esperar y asegurar 3 veces el estado con no movimiento y en destino con 100 ms
        Try
            'Caso modo depuración:
            If MODODEBUG = True Then
                ' Debug mode returns before the cursor or the progress item is touched.
                Return True
            End If

            ' A target of 360 is compared as 0, so a full-turn target matches a table reading of
            ' 0.
            If PosDestino = 360 Then PosDestino = 0
            Me.Cursor = Cursors.WaitCursor
            sbarPosicionando.Visible = True

            Dim ModoOK As Boolean = False
            Dim posRecibida As Decimal = 0
            Dim contCiclosSeguidosOK As Integer

            ' Each of the three passes polls until a single reading shows no homing, no jog, no
            ' motion task and, if checked, the target position, then waits 100 ms. A pass that
            ' sees movement keeps polling inside that same pass, and passes already finished are
            ' not undone.
            For contCiclosSeguidosOK = 1 To 3
                ModoOK = False
                ' This loop has no timeout. It only ends when the table reports settled or
                ' mvarStopMesa is set, so a table that never reaches the target keeps the form
                ' here.
                While ModoOK <> True
                    'Actualizamos estado de mesa
                    posRecibida = ActualizarEstadoRealMesa()

                    'Seguimos esperando:
                    ModoOK = True
                    If mvarStopMesa = True Then
                        ' A stop skips the remaining passes and the final 100 ms, but still
                        ' refreshes the table state and returns True. Callers cannot tell a stop
                        ' from an arrival.
                        GoTo L0
                    End If
                    If mod_S310.S310_EstadoTRJ.HomeMovingActivate = Estado_SINO.SI Then
                        ModoOK = False
                    End If
                    If mod_S310.S310_EstadoTRJ.JogMoveActive = Estado_SINO.SI Then
                        ModoOK = False
                    End If
                    If mod_S310.S310_EstadoTRJ.MotionTaskActivo = Estado_SINO.SI Then
                        ModoOK = False
                    End If
                    If chkVerificarPosicionDestino.Checked Then 'Verificar posición destino
                        ' This is exact Decimal equality, so any difference in the reported
                        ' position keeps the pass waiting.
                        If PosDestino <> posRecibida Then
                            ModoOK = False
                        End If
                    End If
                    Application.DoEvents() 'Evento para que en la gui se refresque el estado de la mesa.
                End While
                Delay(100)
            Next

            Delay(100)

L0:

            'Actualizamos estado de mesa
            posRecibida = ActualizarEstadoRealMesa()


            Me.Cursor = Cursors.Default
            sbarPosicionando.Visible = False
            statusBar.Refresh()
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            sbarPosicionando.Visible = False
            ' On any exception the cursor and progress item are restored and False is returned,
            ' without refreshing the status bar.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Nos quedamos hasta que posicione bien la mesa. 
    ''' La mesa puede cambiar de estado desde movimiento activado -> Posicionando +destino ok -> finalizado
    ''' Cuando finaliza de posicionar a veces envía más de una vez la orden de posicionado
    ''' Entonces, NO salimos de la función hasta que no lleva tres tramas seguidas con estado NO MOVIMIENTO y DESTINO OK
    ''' </summary>
    Private Function EsperarLlegarDestinoOLD(PosDestino As Decimal) As Boolean
        Try
            'Caso modo depuración:
            If MODODEBUG = True Then
                Return True
            End If

            If PosDestino = 360 Then PosDestino = 0
            Me.Cursor = Cursors.WaitCursor
            sbarPosicionando.Visible = True

            Dim ModoOK As Boolean = False
            Dim posRecibida As Decimal = 0
            Dim contCiclosSeguidosOK As Integer

            For contCiclosSeguidosOK = 1 To 3
                ModoOK = False
                While ModoOK <> True
                    'Actualizamos estado de mesa
                    posRecibida = ActualizarEstadoRealMesa()
                    ModoOK = True
                    If mod_S310.S310_ESTADO.Homing_progress = Estado_SINO.SI Then
                        ModoOK = False
                    End If
                    If mod_S310.S310_ESTADO.Movimiento_activado = Estado_SINO.SI Then
                        ModoOK = False
                    End If
                    If chkVerificarPosicionDestino.Checked Then
                        If PosDestino <> posRecibida Then
                            ModoOK = False
                        End If
                    End If

                    If mvarStopTest = True Then Return True
                    Application.DoEvents() 'Evento para que en la gui se refresque el estado de la mesa.
                End While
                Delay(100)
            Next

            Delay(100)
            'Actualizamos estado de mesa
            posRecibida = ActualizarEstadoRealMesa()

            Me.Cursor = Cursors.Default
            sbarPosicionando.Visible = False
            statusBar.Refresh()
            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            sbarPosicionando.Visible = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' coloca la mesa en la posición de incio para el test
    ''' </summary>
    Private Function PosicionarMesaInicioTest() As Boolean
        Dim ANGULO_INICIO As Decimal
        Try
            'Primero nos aseguramos el punto 0:
            Dim PosAbsolutaInicial As Decimal = ActualizarEstadoRealMesa()
            'Error de comunicación
            If PosAbsolutaInicial = -1 Then Return False
            ' This is an exact, case-sensitive match on "Horz.". Any other value is treated as a
            ' vertical test.
            If mvarTipoTest = "Horz." Then
                ANGULO_INICIO = 0

                If lblAnguloAbsoluto.Visible Then
                    'No podemos ir arriba del todo, agujero ciego
                    'Home con la posición relativa:
                    mod_S310.S310_Posicionar_With_Task_Absoluto(ANGULO_INICIO, sldVelocidad.Value, sldSegundosRampas.Value, 0)
                Else
                    ' Without the absolute angle display the start is reached with a Home order,
                    ' and only if the table is not already at 0.
                    If PosAbsolutaInicial <> 0 Then
                        'Enviamos orden
                        mod_S310.S310_Mover_a_Home()
                    End If
                End If
            Else
                ' If no vertical option is checked, ANGULO_INICIO keeps its default of 0.
                If rbtnTestVert_1.Checked = True Then
                    ANGULO_INICIO = mvarVectorAngulosTestVertical(0)
                ElseIf rbtnTestVert_2.Checked = True Then
                    ANGULO_INICIO = mvarVectorAngulosTestVertical(1)
                ElseIf rbtnTestVert_3.Checked = True Then
                    ANGULO_INICIO = mvarVectorAngulosTestVertical(2)
                End If
                'Enviamos la orden
                mod_S310.S310_Posicionar_With_Task_Absoluto(ANGULO_INICIO, sldVelocidad.Value, sldSegundosRampas.Value, 0)
            End If

            'Caso modo depuración:
            If MODODEBUG = True Then
                Return True
            End If

            If EsperarLlegarDestino(ANGULO_INICIO) = False Then Return False

            Dim PosicionReal As Decimal = ActualizarEstadoRealMesa()

            ' This exact match is required even when chkVerificarPosicionDestino is off, so a wait
            ' without position checking can still end in False here.
            If ANGULO_INICIO = PosicionReal Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub mnuConexionDispositivos_Click(sender As Object, e As EventArgs) Handles mnuConexionDispositivos.Click
        ' This centres the panel on the outer form size, borders included. With a 600 px form and
        ' a 200 px panel, Top is 200.
        pnlConexiones.Top = Me.Height / 2 - pnlConexiones.Height / 2
        pnlConexiones.Left = Me.Width / 2 - pnlConexiones.Width / 2
        pnlConexiones.Visible = True
    End Sub

    Private Sub btnContinuar_Click(sender As Object, e As EventArgs) Handles btnContinuar.Click
        Try
            If chkModoTest.Checked = True Then
                mvarModoTest = True

                ' Test mode runs without hardware, so an open connection is closed first through
                ' the connect handlers, only when the button reads "Desconectar" and the port is
                ' open.
                If btnConectar.Text = "Desconectar" And ComFotometro.IsOpen = True Then btnConectar_Click(Nothing, Nothing)
                If btnConectarMesa.Text = "Desconectar" And ComMotor.IsOpen = True Then btnConectarMesa_Click(Nothing, Nothing)

                HabilitarControlesTest(True)
                Habilitar_Controles_ModoTest(False)

                pnlConexiones.Visible = False

                ' Both the prefix and the suffix are removed first, so repeated clicks do not
                ' stack them. For example, "Sybevio X - MODO TEST" becomes "X" and is then
                ' rebuilt the same way.
                Dim NuevoTexto As String = Me.Text.Replace("Sybevio ", "").Replace(" - MODO TEST", "")
                Me.Text = "Sybevio " + NuevoTexto + " - MODO TEST"
            Else
                mvarModoTest = False
                'si no esta en modo prueba
                'Debemos tener los dos dispositivos conectados:
                Habilitar_Controles_ModoTest(True)

                If mvarHayConexionFotometro = True And mvarHayConexionMesa = True Then

                    Habilitar_Controles_ModoTest(True)

                    'Habilitamos controles de test
                    HabilitarControlesTest(True)

                    ' A manual table receives no frames, so its drive controls and the timer I/O
                    ' items on the status bar are hidden.
                    If mvarEsMesaManual = True Then
                        'No hay que enviar tramas
                        'Deshabilitamos los controles de mesa
                        HabilitarControlesMesa(False)

                        'Hacemos un refresco estático (la mesa puede estar apagada)
                        'Actualizamos estado de mesa
                        ActualizarEstadoRealMesa()

                        'Inhabilitamos salidas temporizador
                        sbarIcoIN1.Visible = False
                        sbarIcoIN2.Visible = False
                        sbarIcoIN3.Visible = False
                        sbarIcoIN4.Visible = False
                        sbarIcoOUT1.Visible = False
                        sbarIcoOUT2.Visible = False
                        sbarIcoEnable.Visible = False
                        sbarlblIN1.Visible = False
                        sbarlblIN2.Visible = False
                        sbarlblIN3.Visible = False
                        sbarlblIN4.Visible = False
                        sbarlblOUT1.Visible = False
                        sbarlblOUT2.Visible = False
                        sbarlblEnable.Visible = False
                        sbarlblVelocidad.Visible = False
                        sbarlblEstado.Visible = False
                        sbarlblEstadoMesa.Text = "Modo manual     "
                        statusBar.Refresh()
                    Else
                        'Habilitamos controles de mesa
                        HabilitarControlesMesa(True)
                    End If

                    'Inhabilitamos el panel flotante de conexiones
                    pnlConexiones.Visible = False
                Else
                    MsgBox("Debe conectar todos los dispositivos para continuar", MsgBoxStyle.Information, "")
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error comenzando")
        End Try
    End Sub

    Private Sub Habilitar_Controles_ModoTest(ByVal estado As Boolean)
        'Ambos estados (conectado o desconectado en modo test)
        Try
            stabControl.Visible = estado
            btnMedida.Enabled = estado
            btnEjecutarTest.Enabled = estado
            'MUEVO AQUÍ DE MÉTODO TEST AUTO
            mnuEjecutarTest.Enabled = estado
            chkVerificarPosicionDestino.Enabled = estado
            'instrucción para activar y desactivar el modo contunio.
            ModoContinuoToolStripMenuItem.Enabled = estado

            ' The stop button is disabled here whatever estado is.
            btnPararTest.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error habilitando controles en modo test.")
        End Try
    End Sub

    Private Sub lnkRefrescarPuertosCom_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkRefrescarPuertosCom.LinkClicked
        'Refrescamos la lista de puertos com disponibles
        cmbPuertosFotometro.Items.Clear()
        cmbPuertosMesa.Items.Clear()

        ' Both lists are cleared and refilled, so any current selection is lost. GetPortNames does
        ' not guarantee any order.
        cmbPuertosFotometro.Items.AddRange(SerialPort.GetPortNames)
        cmbPuertosMesa.Items.AddRange(SerialPort.GetPortNames)
    End Sub

    Private Sub Establecer_Charts_Inactivos(ByVal Opcion As Boolean)
        Try
            If Opcion = True Then
                stabControl.Enabled = False
                ' 0 means horizontal. 1 to 3 keep only the matching vertical panel enabled. Any
                ' other value disables only stabControl.
                Select Case mvarNumTestVertical
                    Case 0 'horizontal
                        sTabVertical.Enabled = False
                    Case 1
                        sTabHorizontal.Enabled = False
                        pnlChartV2.Enabled = False
                        pnlChartV3.Enabled = False
                    Case 2
                        sTabHorizontal.Enabled = False
                        pnlChartV1.Enabled = False
                        pnlChartV3.Enabled = False
                    Case 3
                        sTabHorizontal.Enabled = False
                        pnlChartV1.Enabled = False
                        pnlChartV2.Enabled = False
                End Select
            Else
                stabControl.Enabled = True
                sTabVertical.Enabled = True
                sTabHorizontal.Enabled = True
                pnlChartV1.Enabled = True
                pnlChartV2.Enabled = True
                pnlChartV3.Enabled = True
            End If
        Catch ex As Exception
            'Si no hay controles visibles, todo disponible...
            sTabVertical.Enabled = True
            sTabHorizontal.Enabled = True
            pnlChartV1.Enabled = False
            pnlChartV2.Enabled = False
            pnlChartV3.Enabled = False
        End Try
    End Sub

    Private Sub lnkHabilitar_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkHabilitar.LinkClicked
        'De esta manera demonio permitimos habilitar los controles de la mesa 
        HabilitarControlesMesa(True)
    End Sub

    Public Sub lnkColdstart_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkColdstart.LinkClicked

        ' The driver is disabled before COLDSTART. The 10 s delay blocks the form while the drive
        ' resets, and only then is the basic setup sent again.
        mod_S310.EnviarTramaStr_EsperarRespuesta("DIS", 10)  'desconectamos el driver
        mod_S310.EnviarTramaStr_EsperarRespuesta("COLDSTART", 10)

        Delay(10000) 'Esperamos a que acavbe el reset
        mod_S310.S310_InicializacionBasica()
    End Sub

    Private Sub Supertabpanel_Control_Resize(sender As Object, e As EventArgs) Handles Supertabpanel_Control.Resize
        Try
            ' The layout is skipped while the form is not yet visible.
            If Me.Visible Then
                ' Width follows height so the knob stays square.
                kncPosicionMesa.Width = kncPosicionMesa.Height

                'Metemos el label de ángulo mesa relativo dentro del control:
                lblAnguloMesa.Parent = kncPosicionMesa
                lblAnguloMesa.Left = (kncPosicionMesa.Width - lblAnguloMesa.Width) / 2
                ' Both labels are centred on the knob. The relative one sits half its height above
                ' the centre and the absolute one half its height below, so they stack. With a 200
                ' px knob and 20 px labels the tops are 80 and 100.
                lblAnguloMesa.Top = CInt((kncPosicionMesa.Height - lblAnguloMesa.Height) / 2) - CInt(lblAnguloMesa.Height / 2)

                'Metemos el label de ángulo mesa absoluto dentro del control:
                lblAnguloAbsoluto.Parent = kncPosicionMesa
                lblAnguloAbsoluto.Left = (kncPosicionMesa.Width - lblAnguloAbsoluto.Width) / 2
                lblAnguloAbsoluto.Top = CInt((kncPosicionMesa.Height - lblAnguloAbsoluto.Height) / 2) + CInt(lblAnguloAbsoluto.Height / 2)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        lblTituloEjeYpolar.Left = chartTest.Width / 2 + 8
        lblTituloEjeXpolar.Left = chartTest.Width / 2 + 30
        lblTituloEjeXpolar.Top = chartTest.Height - 45
    End Sub


    ''' <summary>
    ''' This has no Handles clause, so it only runs once attached with AddHandler. SerialPort raises
    ''' DataReceived on a secondary thread, not the UI thread.
    ''' </summary>
    Private Sub ComMotor_DataReceived(sender As Object, e As SerialDataReceivedEventArgs)
        Try
            'Si la mesa está en manual, recibiremos un valor por línea serie
            Dim myString As String = ""

            myString = ComMotor.ReadExisting()

            If myString.Contains("ERROR") Then
                Console.WriteLine("Posción= ERROR")

            ElseIf myString.Contains("ok") Then
                mvarRespuestaLogMesa = "ok"
            ElseIf myString(myString.Length - 1) = vbLf And myString.Contains("POS=") Then
                'hemos recibido un \n al final y el valor del potenciometro enviado
                mvarPosicionMesaManual = CorreccionDecimal(Mid(myString, myString.LastIndexOf("POS=") + 5))
                ActualizarEstadoRealMesa()
                Console.WriteLine("Posición=" & mvarPosicionMesaManual)
            End If

        Catch ex As Exception
            Console.WriteLine("Error en datareceived:" & ex.Message, "Error")
        End Try
    End Sub

    Private Sub EJECUTAR_TEST_MANUAL()
        Try
            Dim MedidaFotometroActual As MedidaFotometro

            Dim ContadorMedidas As Integer = 0 'Cuantas medidas hay en la gráfica actual.

            'Vamos a barrer todas las gráficas:

            'Primero comprobamos si hay seleccionado algún visor de gráficas:
            If VectorDeTests Is Nothing Then
                MessageBox.Show(Me, "Seleccione una ventana de gráfica y pulse Ejecutar Test", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnPararTest_Click(Nothing, Nothing)
                Exit Sub
            End If

            'Ponemos los controles inactivos:
            Establecer_Charts_Inactivos(True)

            'Habilitamos la continuación del test
            mvarStopTest = False

            'Var que indica el número de vuelta actual
            lblProgresoTest.Text = "Posicionando mesa"
            Dim POS_ACTUAL As Decimal

            'Colocamos a la mesa en columna en la posición a
            Dim IndiceSerie As Byte
            IndiceSerie = 0

            'Si el test no es horizonal, sólo inicializará el vector 0
            ReDim VectorDeTests(IndiceSerie) ' A manual test records a single series.
            VectorDeTests(IndiceSerie) = New clsSerieTest
            VectorDeTests(IndiceSerie).HoraInicioVuelta = Now
            VectorDeTests(IndiceSerie).NombreDeLaSerie = "Serie " & IndiceSerie

            lblNumVuelta.Text = IndiceSerie + 1
            lblProgresoTest.Text = "Test iniciado"
            ContadorMedidas = 0

            'Mandamos ordenar y borrar la previsualización de los valores actuales
            VectorDeTests(0).VisualizarDatosTest_Previsualizacion(VectorDeTests(0).CTE_PREVISUALIZACION_INICIALIZAR)

            'Realizamos nuestro propio avance centésima a centésima, en lugar de realizar un avance 
            'fragmentado. Esto "canaliza" mejor el uso del canal en cuestión.

            'TENGA O NO TEST HORIZONTAL, TENEMOS UNA RUTINA DE TEST VERTICAL, ADAPTADA TAMBIÉN PARA EL TEST HORIZONTAL
            'Una vez colocada la mesa, comenzamos el test:
            While Not mvarStopTest
                'Esperamos una décima mínima para que la medida sea estable:
                Delay(250)

                'Realizamos la medida:
                MedidaFotometroActual = TomarMedidaFotometro()
                'Actualizamos:
                POS_ACTUAL = ActualizarEstadoRealMesa()

                'Error de posicionamiento (exit brusco)
                If POS_ACTUAL < 0 Then

                    MessageBox.Show(Me, "Fallo de avance en la rotación. Test comprometido", "Fallo motor", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    btnPararTest_Click(Nothing, Nothing)
                    Exit Sub
                End If

                If MedidaFotometroActual.ResultadoMedicion = True And POS_ACTUAL >= 0 Then
                    ContadorMedidas = ContadorMedidas + 1
                    lblNumMedidas.Text = ContadorMedidas
                    My.Application.DoEvents()

                    If rbnInformeEnCandelas.Checked Then
                        ' The value and the angle go in through separate calls. Both must be added
                        ' for every accepted reading so the two lists stay the same length and
                        ' paired by index.
                        VectorDeTests(IndiceSerie).AddValorYIluminancia(Convert.ToDouble(MedidaFotometroActual.Cd))
                    Else
                        VectorDeTests(IndiceSerie).AddValorYIluminancia(Convert.ToDouble(MedidaFotometroActual.Lux))
                    End If

                    VectorDeTests(IndiceSerie).AddValorAngulo(POS_ACTUAL)

                    'Previsualización del punto añadido:
                    VectorDeTests(0).VisualizarDatosTest_Previsualizacion(VectorDeTests(0).CTE_PREVISUALIZACION_ADD_PTO)
                End If
            End While

            ' The order matters: the series is closed, then sorted, then the repeated last point
            ' is removed, and only then is the chart refreshed and analysed.
            VectorDeTests(IndiceSerie).HoraFinVuelta = Now
            'Comprobamos que las series visualizadas cumplen el ordenamiento correcto de resultados erroneos
            VectorDeTests(0).VisualizarDatosTest_Previsualizacion(VectorDeTests(0).CTE_PREVISUALIZACION_ORDENAR_SERIE)
            'Borramos el último punto repetido del test realizado así como el valor último del vector de series en ángulo y y iluminancia
            VectorDeTests(0).VisualizarDatosTest_Previsualizacion(VectorDeTests(0).CTE_PREVISUALIZACION_BORRAR_SERIE)
            'Refrescamos la gráfica al terminar el test
            chartTest.Refresh()

            Invoke(Invk_ActualizarInfoControl, lblProgresoTest, "Analizando resultados")
            AnalizarResultadosDeTestFinalizado()

            'Reactivamos los botones al finalizar el test
            Establecer_Charts_Inactivos(False)
            HabilitarControlesMesa(True)

        Catch ex As Exception
            'Interrupción brusca del test
            Establecer_Charts_Inactivos(False)
            btnPararTest_Click(Nothing, Nothing)
            HabilitarControlesMesa(True)

            MessageBox.Show(Me, "Falta alguna condición para inciar el test", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents sbarPosicionando As DevComponents.DotNetBar.ProgressBarItem
    Friend WithEvents chkVerificarPosicionDestino As System.Windows.Forms.CheckBox
    Friend WithEvents lblTituloEjeXpolar As System.Windows.Forms.Label
    Friend WithEvents lblTituloEjeYpolar As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkModoTest As System.Windows.Forms.CheckBox
End Class
