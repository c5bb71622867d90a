' Lays out the vertical-test tab of frmMain and opens, identifies and closes the serial link on
' ComMotor. The resize handler picks one of two layouts from chkTestSectorial. It then calls
' Redimensionar_pboxColor, which sizes the colour image and calls Posicionar_Puntero_Color to move
' lblPuntero over it. A double-click maximises a panel and marks it in its Tag, and restoring
' hands the layout back to the resize handler. btnConectarMesa_Click polls the device's serial
' number and chooses the motorised or manual path from it, sharing mvarHayConexionMesa and
' mvarEsMesaManual with the rest of the form. The step controls keep interval times point count
' near 360.
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on every resize and on each toggle of chkTestSectorial, so switching mode re-lays the
    ''' whole tab. The Visible guard skips layout while the form is hidden, and any layout error is
    ''' silently dropped by the empty Catch.
    ''' </summary>
    Private Sub Supertabpanel_Vertical_Resize(sender As Object, e As EventArgs) Handles Supertabpanel_Vertical.Resize, chkTestSectorial.CheckedChanged
        Try
            If Me.Visible Then
                ' The Double quotient is rounded to even when stored, so 601/2 gives 300 and 603/2
                ' gives 302.
                Dim AltoMitad As Integer = Supertabpanel_Vertical.Height / 2
                ' Width halves round to even the same way, so a 1001 px tab gives AnchoMitad 500.
                Dim AnchoMitad As Integer = Supertabpanel_Vertical.Width / 2
                ' Width-to-height ratio of pboxColor; Redimensionar_pboxColor holds the same
                ' constant and both must change together. For example, a 500 px high image gets a
                ' width of 462.
                Dim ProporcionRecorte As Double = 0.9242424242424242
                'Posicionamiento de los gráficos pequeños (tab vertical 2)
                'y posicionamiento del gráfico grande (tab vertical 1)
                If chkTestSectorial.Checked = False Then
                    ' Quadrant layout: chart 1 top-left, chart 2 bottom-left, chart 3 bottom-right
                    ' and the info panel top-right.
                    pnlChartV1.Left = 0
                    pnlChartV1.Top = 0
                    pnlChartV1.Width = AnchoMitad
                    pnlChartV1.Height = AltoMitad
                    pnlChartV2.Left = 0
                    pnlChartV2.Top = AltoMitad
                    pnlChartV2.Width = AnchoMitad
                    pnlChartV2.Height = AltoMitad
                    pnlChartV3.Left = AnchoMitad
                    pnlChartV3.Top = AltoMitad
                    pnlChartV3.Width = AnchoMitad
                    pnlChartV3.Height = AltoMitad
                    pnlVertInfo.Left = AnchoMitad
                    pnlVertInfo.Top = 0
                    pnlVertInfo.Width = AnchoMitad
                    pnlVertInfo.Height = AltoMitad
                    pnlInfoIzq.Left = 5
                    pnlInfoIzq.Top = 4
                    ' Must run after pnlVertInfo has its new size, because it reads that panel's
                    ' Width and Height to fit pboxColor.
                    Redimensionar_pboxColor()
                    ' The text panel fills what the image leaves, never under 186 px: with
                    ' pnlVertInfo 400 wide and pboxColor 200, 400-200-20=180 becomes 186.
                    pnlInfoIzq.Width = Math.Max(186, pnlVertInfo.Width - pboxColor.Width - 20)
                    ' Height is at least 261 px and never shorter than the image beside it.
                    pnlInfoIzq.Height = Math.Max(AltoMitad - 10, Math.Max(186 + 75, pboxColor.Height))
                    Ocultar_Controles_Test_Sectorial(False)
                    Expandir_rbtTest_SiEsPosible()

                Else
                    ' Sectorial layout stacks image and text panel in one right-hand column. For a
                    ' 1041 px tab the image is 300 wide and 300/0.924 = 324.6, stored as 325 high.
                    pboxColor.Width = Supertabpanel_Vertical.Width / 3.47
                    pboxColor.Height = pboxColor.Width / ProporcionRecorte
                    pnlInfoIzq.Width = Math.Max(186, pboxColor.Width)
                    ' Uses twice the rounded half, so it can differ from the real height by one
                    ' pixel.
                    pnlVertInfo.Height = AltoMitad * 2 - 40
                    pnlVertInfo.Left = Supertabpanel_Vertical.Width - pnlInfoIzq.Width
                    pnlVertInfo.Width = Math.Max(186, pboxColor.Width)
                    pnlInfoIzq.Left = 0
                    pnlInfoIzq.Top = pboxColor.Height + 20
                    pnlInfoIzq.Height = Math.Max(186 + 75, pnlVertInfo.Height - 20 - pboxColor.Height)
                    pnlInfoIzq.Width = Math.Max(186, pnlInfoIzq.Width)
                    pboxColor.Left = 0
                    ' Reserves at least 261 px plus a 10 px margin at the right edge for the info
                    ' column.
                    pnlVertInfo.Left = Supertabpanel_Vertical.Width - Math.Max(186 + 75, pnlInfoIzq.Width) - 10
                    pnlChartV1.Left = 0
                    pnlChartV1.Top = 0
                    pnlChartV1.Width = AnchoMitad
                    pnlChartV1.Height = AltoMitad
                    ' Chart 1 takes all width left of the info column, with 30 px spare.
                    pnlChartV1.Width = AnchoMitad * 2 - pnlVertInfo.Width - 30
                    ' Height grows by the same factor the width grew, keeping a quadrant's shape.
                    ' With AnchoMitad 500 and a 700 px chart, proporcion is 0.714 and the height
                    ' becomes 1.4 times AltoMitad.
                    Dim proporcion As Double = CDbl(AnchoMitad) / CDbl(pnlChartV1.Width)
                    pnlChartV1.Height = AltoMitad / proporcion
                    ' In sectorial mode only test 1 exists, so the controls of tests 2 and 3 and
                    ' their charts are hidden.
                    Ocultar_Controles_Test_Sectorial(True)
                End If
                ' Keeps test 1 selected in sectorial mode and renames the tab to match the mode.
                If chkTestSectorial.Checked Then
                    rbtnTestVert_1.Checked = True
                    sTabVertical.Text = "Test Sectorial"
                Else
                    sTabVertical.Text = "Test Vertical"
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fits the image to pnlVertInfo's height minus 5, then narrows it if under 186 px would remain
    ''' for text. Example: panel 400x300 gives height 295 and width 273. Since 400-273 &lt; 186, the
    ''' width becomes 200, the height 216 and Left 195, flush right with a 5 px margin.
    ''' </summary>
    Private Sub Redimensionar_pboxColor()
        Try
            Dim ProporcionRecorte As Double = 0.9242424242424242
            pboxColor.Height = (pnlVertInfo.Height - 5)
            pboxColor.Width = pboxColor.Height * ProporcionRecorte
            If pnlVertInfo.Width - pboxColor.Width < 186 Then
                pboxColor.Width = pnlVertInfo.Width - 200
                pboxColor.Height = pboxColor.Width / ProporcionRecorte
            End If
            pboxColor.Left = pnlVertInfo.Width - pboxColor.Width - 5
            ' The pointer's pixel position depends on pboxColor's displayed size, so it is
            ' recomputed after every resize of the image.
            Posicionar_Puntero_Color()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Called from both layouts on every resize, so each call reselects test 1 and overwrites
    ''' whatever the user typed in txtTestVertTextoLibre_1.
    ''' </summary>
    Private Sub Ocultar_Controles_Test_Sectorial(ByVal Ocultar As Boolean)
        Try
            pnlChartV2.Visible = Not Ocultar
            pnlChartV3.Visible = Not Ocultar

            rbtnTestVert_2.Visible = Not Ocultar
            txtTestVertTextoLibre_2.Visible = Not Ocultar
            Label6.Visible = Not Ocultar
            nudAng_2.Visible = Not Ocultar
            nudTestVert2_Offset.Visible = Not Ocultar
            rbtnTestVert_3.Visible = Not Ocultar
            txtTestVertTextoLibre_3.Visible = Not Ocultar
            Label1.Visible = Not Ocultar
            nudAng_3.Visible = Not Ocultar
            nudTestVert3_Offset.Visible = Not Ocultar
            rbtnTestVert_1.Checked = True

            If Ocultar Then
                rbtnTestVert_1.Text = "Test Sectorial"
                txtTestVertTextoLibre_1.Text = "Test Sectorial"
            Else
                rbtnTestVert_1.Text = "Test Vertical"
                txtTestVertTextoLibre_1.Text = "Test Vertical c0"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Spreads the three test rows evenly between chkTestSectorial and Label41 when there is room;
    ''' otherwise it leaves them where they are.
    ''' </summary>
    Private Sub Expandir_rbtTest_SiEsPosible()
        Try
            Dim PosicionYTestH0 As Integer
            Dim PosicionYLabelH, PosicionFinNudAngH As Integer
            Dim EspacioEntreTest As Integer
            PosicionYTestH0 = chkTestSectorial.Top + chkTestSectorial.Height + 10
            PosicionYLabelH = Label41.Top
            ' Bottom reference built from a fixed 159 plus nudAng_3's height, independent of where
            ' nudAng_3 currently sits.
            PosicionFinNudAngH = (159 + nudAng_3.Height)
            ' Gap per row: with Label41.Top 400 and nudAng_3 height 20, (400-179-50)/3 = 57, then
            ' capped to 20. A gap of zero or less skips the move entirely.
            EspacioEntreTest = (PosicionYLabelH - PosicionFinNudAngH - 50) / 3

            If EspacioEntreTest > 20 Then EspacioEntreTest = 20
            If EspacioEntreTest > 0 Then
                rbtnTestVert_1.Top = PosicionYTestH0 + EspacioEntreTest
                txtTestVertTextoLibre_1.Top = PosicionYTestH0 + EspacioEntreTest
                Label20.Top = rbtnTestVert_1.Top + rbtnTestVert_1.Height + 10
                nudAng_1.Top = rbtnTestVert_1.Top + rbtnTestVert_1.Height + 10
                nudTestVert1_Offset.Top = rbtnTestVert_1.Top + rbtnTestVert_1.Height + 10
                ' Each following row starts below the previous row's offset control, so rows
                ' cascade top to bottom.
                PosicionYTestH0 = nudTestVert1_Offset.Top + nudTestVert1_Offset.Height

                rbtnTestVert_2.Top = PosicionYTestH0 + EspacioEntreTest
                txtTestVertTextoLibre_2.Top = PosicionYTestH0 + EspacioEntreTest
                Label6.Top = rbtnTestVert_2.Top + rbtnTestVert_2.Height + 10
                nudAng_2.Top = rbtnTestVert_2.Top + rbtnTestVert_2.Height + 10
                nudTestVert2_Offset.Top = rbtnTestVert_2.Top + rbtnTestVert_2.Height + 10
                PosicionYTestH0 = nudTestVert2_Offset.Top + nudTestVert2_Offset.Height

                rbtnTestVert_3.Top = PosicionYTestH0 + EspacioEntreTest
                txtTestVertTextoLibre_3.Top = PosicionYTestH0 + EspacioEntreTest
                Label1.Top = rbtnTestVert_3.Top + rbtnTestVert_3.Height + 10
                nudAng_3.Top = rbtnTestVert_3.Top + rbtnTestVert_3.Height + 10
                nudTestVert3_Offset.Top = rbtnTestVert_3.Top + rbtnTestVert_3.Height + 10
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a chart or the colour image toggles that panel between full-tab size and its
    ''' normal place.
    ''' </summary>
    Private Sub ChartVertical_DoubleClick(sender As Object, e As EventArgs) Handles ChartVertical1.DoubleClick, ChartVertical3.DoubleClick, ChartVertical2.DoubleClick, pboxColor.DoubleClick
        Try
            Dim Actualizar As Boolean = False
            Dim AnchoMaximo As Integer = Supertabpanel_Vertical.Width
            Dim AltoMaximo As Integer = Supertabpanel_Vertical.Height


            ' Late-bound read of sender's Name; the match is by control name, so renamed controls
            ' need the cases updated.
            Select Case sender.name
                Case ChartVertical1.Name
                    ' An empty Tag counts as not yet maximised, so the first double-click always
                    ' maximises.
                    If pnlChartV1.Tag = "Min" Or pnlChartV1.Tag = "" Then
                        pnlChartV1.BringToFront()
                        pnlChartV1.Left = 0
                        pnlChartV1.Top = 0
                        pnlChartV1.Width = AnchoMaximo
                        pnlChartV1.Height = AltoMaximo
                        pnlChartV1.Tag = "Max"
                    Else
                        ' Restoring sets no bounds here; the resize handler called at the end
                        ' recomputes every panel's normal position.
                        Actualizar = True
                        pnlChartV1.Tag = "Min"
                    End If
                Case ChartVertical2.Name
                    If pnlChartV2.Tag = "Min" Or pnlChartV2.Tag = "" Then
                        pnlChartV2.BringToFront()
                        pnlChartV2.Left = 0
                        pnlChartV2.Top = 0
                        pnlChartV2.Width = AnchoMaximo
                        pnlChartV2.Height = AltoMaximo
                        pnlChartV2.Tag = "Max"
                    Else
                        Actualizar = True
                        pnlChartV2.Tag = "Min"
                    End If
                Case ChartVertical3.Name
                    If pnlChartV3.Tag = "Min" Or pnlChartV3.Tag = "" Then
                        pnlChartV3.BringToFront()
                        pnlChartV3.Left = 0
                        pnlChartV3.Top = 0
                        pnlChartV3.Width = AnchoMaximo
                        pnlChartV3.Height = AltoMaximo
                        pnlChartV3.Tag = "Max"
                    Else
                        Actualizar = True
                        pnlChartV3.Tag = "Min"
                    End If
                ' The colour image maximises its parent pnlVertInfo and hides the text panel, so
                ' Redimensionar_pboxColor can fit the image to the whole tab.
                Case pboxColor.Name
                    If pnlVertInfo.Tag = "Min" Or pnlVertInfo.Tag = "" Then
                        pnlVertInfo.BringToFront()
                        pnlVertInfo.Left = 0
                        pnlVertInfo.Top = 0
                        pnlVertInfo.Width = AnchoMaximo
                        pnlVertInfo.Height = AltoMaximo
                        pnlInfoIzq.Visible = False
                        pnlVertInfo.Tag = "Max"
                        Redimensionar_pboxColor()
                    Else
                        Actualizar = True
                        ' The text panel must be visible again before the resize handler re-lays
                        ' it out.
                        pnlInfoIzq.Visible = True
                        pnlVertInfo.Tag = "Min"
                        Redimensionar_pboxColor()
                    End If
            End Select

            If Actualizar Then
                ' Passing Nothing is fine because the handler reads neither argument.
                Supertabpanel_Vertical_Resize(Nothing, Nothing)
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Either coordinate box changing moves the pointer immediately.
    ''' </summary>
    Private Sub txtColorPos_TextChanged(sender As Object, e As EventArgs) Handles txtColorPosY.TextChanged, txtColorPosX.TextChanged
        Posicionar_Puntero_Color()
    End Sub


    ''' <summary>
    ''' Maps the X/Y values typed in the boxes to a pixel on the displayed colour image. Each unit
    ''' is 560 image pixels from origin (34,19), Y counts down from 0.9, and the result is scaled by
    ''' displayed/real size. Empty or unparsable text, or no image, throws and is ignored, leaving
    ''' the pointer in place.
    ''' </summary>
    Private Sub Posicionar_Puntero_Color()
        Try
            Dim PuntoInicio As Point
            Dim RelacionPixelesXMedida As Point

            'CONSTANTES DE LA IMAGEN ESCALE

            PuntoInicio.X = 34
            PuntoInicio.Y = 19
            RelacionPixelesXMedida.X = 56
            RelacionPixelesXMedida.Y = 56


            Dim AnchoImagenReal As Integer = pboxColor.Image.Width
            Dim AltoImagenReal As Integer = pboxColor.Image.Height
            Dim AnchoImagenMostrada As Integer = pboxColor.Width
            Dim AltoImagenMostrada As Integer = pboxColor.Height

            ' X=0.3 gives 34+0.3*560 = 202 image pixels; on a 600 px image shown 300 wide that is
            ' 101 px.
            Dim PosicionX As Double = (PuntoInicio.X + CDbl(txtColorPosX.Text) * 10 * RelacionPixelesXMedida.X) * AnchoImagenMostrada / AnchoImagenReal
            ' Y is inverted: Y=0.9 lands at the top offset 19, and smaller Y moves down.
            Dim PosicionY As Double = (PuntoInicio.Y + (0.9 - CDbl(txtColorPosY.Text)) * 10 * RelacionPixelesXMedida.Y) * AltoImagenMostrada / AltoImagenReal
            ' Subtracting half the label's size centres the pointer label on the computed point.
            lblPuntero.Left = CInt(PosicionX) - CInt(lblPuntero.Width / 2)
            lblPuntero.Top = CInt(PosicionY) - CInt(lblPuntero.Height / 2)

        Catch ex As Exception
        End Try
    End Sub


    Delegate Sub Delegate_Debug(ByVal texto As String)

    ''' <summary>
    ''' Safe to call from the serial port's background thread: off the UI thread it re-posts itself
    ''' with BeginInvoke and returns at once, and on the UI thread it writes to the console.
    ''' </summary>
    Public Sub Debug(ByVal texto As String)
        Try
            If Me.InvokeRequired Then
                Dim dele As New Delegate_Debug(AddressOf Debug)
                Me.BeginInvoke(dele, New Object() {texto})
            Else
                Console.WriteLine(texto)
            End If
        Catch ex As Exception
        End Try
    End Sub

    'FUNCIONES DEL GUI

    Private Sub btnConectarMesa_Click(sender As Object, e As EventArgs) Handles btnConectarMesa.Click
        ' Acts as connect or disconnect depending on the button's current text.
        Try
            Dim EsMesaManual As Boolean
            '******************************************************************
            '******************************************************************
            If btnConectarMesa.Text = "Conectar" Then
                '******************************************************************
                '******************************************************************
                If cmbPuertosMesa.Text = "" Then
                    MsgBox("Debe seleccionar un puerto serie válido", MsgBoxStyle.Information, "")
                    Exit Sub
                End If
                Me.Cursor = Cursors.WaitCursor
                '
                ' Configurar el puerto.
                '
                ComMotor.PortName = cmbPuertosMesa.SelectedItem
                ComMotor.BaudRate = 38400
                ComMotor.Parity = Parity.None
                ComMotor.StopBits = StopBits.One
                ComMotor.DataBits = 8
                ComMotor.Handshake = Handshake.None
                ' Read and write operations give up after 3000 ms; LeerRespuestaDeDispositivo
                ' later lowers the read timeout to 500.
                ComMotor.ReadBufferSize = 10000
                ComMotor.ReadTimeout = 3000
                ComMotor.WriteTimeout = 3000
                ComMotor.Open()              ' Abrir el puerto.
                ' Yellow marks port open but device not yet identified; green follows
                ' identification and red follows disconnect.
                sbarIcoEstadoMesa.Image = My.Resources.amarillo_12x12   'Cambia estado icono en barra inferior
                ' Set before identification so that the recursive call at the unknown-device
                ' branch enters the disconnect branch and closes the port.
                btnConectarMesa.Text = "Desconectar"

                Dim respuesta As String = ""
                Dim trama As String = ""
                Dim i As Integer = 0
                'Quitamos el onDataReceived porque al poner "LOG OFF", podría generar un evento que duplique lo leído. Si el go off funciona, lanzará un ok y vaciará la cola
                'de tareas y no habrá que quitar el lsitener
                RemoveHandler ComMotor.DataReceived, AddressOf ComMotor_DataReceived

                ' Up to 10 attempts, each after a 100 ms Delay, so about a second passes before an
                ' empty serial number is accepted.
                While respuesta = "" And i < 10
                    Delay(100)
                    respuesta = S310_NumeroSerie()
                    i = i + 1
                End While


                'Si esta en modo debug y no se detecta licencia (lo que indicará que no se ha hecho login aún),
                'asignaremos automáticamente la de mesa manual de demostraciones
                If MODODEBUG = True And respuesta.Trim <> SN_MESA_MANUAL_DEMO Then
                    respuesta = S310_NUMLICENCIA_MEXICO
                End If

                ' Either licence number selects the motorised path; anything else falls to the
                ' manual-demo check and then to failure.
                If respuesta.Trim = S310_NUMLICENCIA_MEXICO Or respuesta.Trim = S310_NUMLICENCIA_DALLETRA Then
                    'Modificacion para poder configurar la mesa de forma automática en otros idiomas diferentes al español o inglés.
                    mvarEsMesaManual = False
                    'poner a cero cualquier motor que haya podido quedar habilitado
                    S310_InicializacionBasica()
                    sbarIcoEstadoMesa.Image = My.Resources.verde_12x12   'Cambia estado icono en barra inferior
                    mvarHayConexionMesa = True
                    S310_LeerEstadoActual()
                    'Para compensar la latencia de la interface I2C 
                    'del motor de azimut, leeremos la velocidad del mismo y, si
                    'supera los 2000, la limitaremos.
                    Dim VelocidadPaMedirSEnsor As String = EnviarTramaStr_EsperarRespuesta("VLIM", 10)
                    ' A reply that CInt cannot parse raises to the outer Catch, which shows its
                    ' message.
                    VelocidadPaMedirSEnsor = LimpiarRespuesta(VelocidadPaMedirSEnsor, "VLIM")
                    ' An empty VLIM reply leaves the speed slider's Maximum as it was.
                    If VelocidadPaMedirSEnsor.Length > 0 Then
                        If CInt(VelocidadPaMedirSEnsor) > 2000 Then
                            ' Values over 2000 are stored back as the text "2000", so the slider
                            ' never exceeds 2000.
                            VelocidadPaMedirSEnsor = 2000
                        End If
                        sldVelocidad.Maximum = CInt(VelocidadPaMedirSEnsor)
                    End If


                    lnkColdstart.Visible = True
                    ActualizarEstadoRealMesa()

                    MsgBox("Poscione la mesa en cero usando el control 'Ir a cero'", MsgBoxStyle.Information, "Atención")
                    PanelEx1.Enabled = True
                ElseIf respuesta.Trim = SN_MESA_MANUAL_DEMO Then
                    sbarIcoEstadoMesa.Image = My.Resources.verde_12x12   'Cambia estado icono en barra inferior
                    mvarHayConexionMesa = True
                    mvarEsMesaManual = True
                    'Si es una mesa en modo manual o de demo , hay que configurar el puerto serie
                    Dim m As String = EnviarTramaStr_EsperarRespuesta("LOG ON", 100)
                    If m.ToUpper.Contains("OK") = True Then
                        AddHandler ComMotor.DataReceived, AddressOf ComMotor_DataReceived
                        Me.Cursor = Cursors.Default
                        MsgBox("Se ha detectado una mesa con movimiento manual. " + Chr(13) + Chr(10) + "Se deshabilitarán las opciones de movimiento automático", MsgBoxStyle.Information, "Atención")
                    Else
                        GoTo Falla
                    End If
                Else
                    ' Unknown serial number: after reporting it, calling this handler again runs
                    ' the disconnect branch because the button already reads "Desconectar".
                    lnkColdstart_LinkClicked(Nothing, Nothing)
                    'no se detecta ninguna mesa
                    Me.Cursor = Cursors.Default
                    MsgBox("Error de conexión a la mesa nº: " & respuesta, MsgBoxStyle.Critical, "Fallo de conexión")
                    btnConectarMesa_Click(Nothing, Nothing)
                End If
                Me.Cursor = Cursors.Default

                '******************************************************************
                '******************************************************************
            Else
' Disconnect path, reached by a click while connected or by the GoTo on a failed manual LOG ON.
' LOG OFF is sent before the port is closed, since it needs the open port.
Falla:
                '******************************************************************
                '******************************************************************
                Me.Cursor = Cursors.Default
                MsgBox("Sin comunicaciones con la mesa", MsgBoxStyle.Information)
                HabilitarControlesMesa(False)
                HabilitarControlesTest(False)
                ActivarConexionMesa(False)

                ' Close only when open, because the port may have failed to open or been closed
                ' already.
                If ComMotor.IsOpen = True Then ComMotor.Close()
                sbarIcoEstadoMesa.Image = My.Resources.rojo_12x12   'Cambia estado icono en barra inferior
                btnConectarMesa.Text = "Conectar"
                mvarHayConexionMesa = False
                lnkColdstart.Visible = False
            End If
        Catch ex As Exception
            ' Any exception only restores the cursor and reports it; connection flags and button
            ' text keep whatever state they had reached.
            Me.Cursor = Cursors.Default
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Sends LOG ON or LOG OFF and judges success only from mvarRespuestaLogMesa, which is cleared
    ''' first so an earlier OK cannot count. Declared without a return type, it returns Nothing when
    ''' an exception occurs.
    ''' </summary>
    Private Function ActivarConexionMesa(ByVal activar As Boolean)
        Try
            Me.Cursor = Cursors.WaitCursor
            If activar = True Then
                mvarRespuestaLogMesa = ""
                EnviarTramaStr_EsperarRespuesta("LOG ON", 500)
                If mvarRespuestaLogMesa.ToUpper.Contains("OK") Then
                    Me.Cursor = Cursors.Default
                    Return True
                Else
                    Me.Cursor = Cursors.Default
                    Return False
                End If
            Else
                mvarRespuestaLogMesa = ""
                EnviarTramaStr_EsperarRespuesta("LOG OFF", 500)
                If mvarRespuestaLogMesa.ToUpper.Contains("OK") Then
                    ' The DataReceived handler is detached only once LOG OFF is acknowledged.
                    RemoveHandler ComMotor.DataReceived, AddressOf ComMotor_DataReceived
                    Me.Cursor = Cursors.Default
                    Return True
                Else
                    Me.Cursor = Cursors.Default
                    Return False
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Function

    ''' <summary>
    ''' ReadExisting returns whatever is already buffered without waiting, so this gives "" when
    ''' nothing has arrived. The 500 ms ReadTimeout set here also stays for later reads.
    ''' </summary>
    Public Function LeerRespuestaDeDispositivo() As String
        Try
            Dim respuesta As String = ""
            ComMotor.ReadTimeout = 500
            respuesta = ComMotor.ReadExisting()
            If respuesta.Length > 0 Then
                Debug("<<:" & respuesta)
            End If
            Return respuesta
        Catch ex As Exception
            MsgBox("Error al leer la respuesta del dispostivo:" & ex.Message, MsgBoxStyle.Critical, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Busy-waits on the wall clock while pumping messages, so the UI stays responsive. Clicks and
    ''' other events can run during the wait; zero or negative ms returns at once.
    ''' </summary>
    Public Sub Delay(ByVal ms As Integer)
        Try
            Dim deadline As Date = Now.AddMilliseconds(ms)
            Do While Now < deadline
                Application.DoEvents()
            Loop
        Catch ex As Exception
            Debug("Error delay: " & ex.Message)
        End Try
    End Sub


    Private Sub sldSegundosRampas_ValueChanged(sender As Object, e As EventArgs) Handles sldSegundosRampas.ValueChanged
        ' 1500 shows as "1500 ms. (1.5 s.)", with the decimal separator of the current culture.
        lblSegRampa.Text = sldSegundosRampas.Value & " ms. (" & sldSegundosRampas.Value / 1000 & " s.)"
    End Sub


    Private Sub sldVelocidad_ValueChanged(sender As Object, e As EventArgs) Handles sldVelocidad.ValueChanged
        lblVelocidad.Text = sldVelocidad.Value
    End Sub


    Private Sub rbnPaso1grado_CheckedChanged(sender As Object, e As EventArgs) Handles rbnPaso1grado.CheckedChanged
        If rbnPaso1grado.Checked Then
            ' Setting the interval also fires nudIntervaloPaso_ValueChanged, which recomputes the
            ' same count; each preset keeps interval times count at 360.
            nudIntervaloPaso.Value = 1
            nudNumPasosTest.Value = 360
        End If
    End Sub

    Private Sub rbnPaso01grado_CheckedChanged(sender As Object, e As EventArgs) Handles rbnPaso01grado.CheckedChanged
        If rbnPaso01grado.Checked Then
            nudIntervaloPaso.Value = 0.1
            nudNumPasosTest.Value = 3600
        End If
    End Sub

    Private Sub rbnPaso001grado_CheckedChanged(sender As Object, e As EventArgs) Handles rbnPaso001grado.CheckedChanged
        If rbnPaso001grado.Checked Then
            nudIntervaloPaso.Value = 0.01
            nudNumPasosTest.Value = 36000
        End If
    End Sub

    Private Sub rbnPasoConfig_CheckedChanged(sender As Object, e As EventArgs) Handles rbnPasoConfig.CheckedChanged
        ' The interval box is editable only in the custom-step mode.
        nudIntervaloPaso.Enabled = rbnPasoConfig.Checked
    End Sub


    ''' <summary>
    ''' The interval and count handlers update each other and stop once a value no longer changes.
    ''' Interval 0.7 gives round(514.29) = 514 points, and the count handler then sets 360/514 ≈
    ''' 0.7004. A zero interval or an out-of-range result throws and is ignored.
    ''' </summary>
    Private Sub nudIntervaloPaso_ValueChanged(sender As Object, e As EventArgs) Handles nudIntervaloPaso.ValueChanged
        Try
            nudNumPasosTest.Value = Convert.ToInt32(360 / nudIntervaloPaso.Value)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A zero count yields infinity, whose conversion to the control's Decimal Value throws and is
    ''' ignored.
    ''' </summary>
    Private Sub nudNumPasosTest_ValueChanged(sender As Object, e As EventArgs) Handles nudNumPasosTest.ValueChanged
        Try
            nudIntervaloPaso.Value = 360 / CDbl(nudNumPasosTest.Value)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub kncPosicionMesa_ValueChanged(sender As Object, e As DevComponents.Instrumentation.ValueChangedEventArgs) Handles kncPosicionMesa.ValueChanged
        lblAnguloMesa.Text = kncPosicionMesa.Value & "º"
    End Sub


    Private Sub rbnNumPuntos_CheckedChanged(sender As Object, e As EventArgs) Handles rbnNumPuntos.CheckedChanged
        ' The point-count box is editable only while rbnNumPuntos is checked.
        nudNumPasosTest.Enabled = rbnNumPuntos.Checked
    End Sub

End Class
