' Drives a serial-port photometer from the main window. The connect button opens the port and
' sends an initialization frame; each reading sends a request frame, reads one reply line and
' decodes it into lux and candela. Replies are routed by their characters at positions 4–5: the
' ready reply marks the link as up, and a measurement reply is parsed from fixed positions and
' shown on the last-reading label. Measurement and result reporting may be called from a worker
' thread, so they marshal onto the UI thread through delegate fields before touching controls. The
' connection flag is the shared state: initialization and reply decoding set it, disconnect clears
' it, and every measurement checks it, while debug mode replaces port replies with random lines
' from a preloaded array.
Imports System.Threading
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The extra extended-style bit is OR-ed onto the base parameters, so every style the base
    ''' class already set is kept.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property
    ''' <summary>
    ''' Mouse-down on the panel, its label or its picture all send to the panel's own handle, so
    ''' pressing any of the three behaves the same. Capture is released first so the clicked control
    ''' no longer holds the mouse when the panel receives the message.
    ''' </summary>
    Private Sub pnlProgreso_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPanelInfo.MouseDown, picPanelInfo.MouseDown, pnlProgreso.MouseDown
        ReleaseCapture()
        SendMessage(pnlProgreso.Handle, &H112, &HF012, 0)
    End Sub
    ''' <summary>
    ''' Win32 imports; SendMessage uses the ANSI entry point and passes both message parameters as
    ''' plain integers.
    ''' </summary>
    Private Declare Function ReleaseCapture Lib "user32.dll" () As Boolean
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Dim com As SerialPort
    ''' <summary>
    ''' Assigned a fixed distributor during load, where it selects the logo image.
    ''' </summary>
    Friend mvarVersionActual As enumDistribuidor

    ''' <summary>
    ''' Path to a sound file beside the executable, built once when the form is created.
    ''' </summary>
    Private MELODIA As String = My.Application.Info.DirectoryPath & "\ecarr.wav"

    ''' <summary>
    ''' True once the photometer answers initialization; every measurement request is refused while
    ''' it is False.
    ''' </summary>
    Private mvarHayConexionFotometro As Boolean = False
    Private mvarHayConexionMesa As Boolean = False
    Private mvarEsMesaManual As Boolean = False
    Private mvarRespuestaLogMesa As String = ""

    ''' <summary>
    ''' When True, a missing connection during a measurement also stops the measurement thread; any
    ''' measurement exception resets it to False.
    ''' </summary>
    Private mvarModoInterrogacionContinua As Boolean = False
    Private mvarMovimientoContinuo As Boolean = False
    Friend MODODEBUG As Boolean = False
    ''' <summary>
    ''' Debug-mode replies read in place of the port. A random index up to 3989 is used, so the
    ''' loaded array must hold at least 3990 entries.
    ''' </summary>
    Private mvarMiTramaFicticia() As String = Nothing

    Private mvarModoTest As Boolean = False

    Private PosicionAbsolutaVsRelativa As Decimal = -1
    Private mvarNombreSeriePrevioAlCambio As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets the caption from the assembly version, chooses the logo and finishes form setup, then
    ''' centres and raises the progress and connection panels. Any exception here is swallowed, so a
    ''' failure leaves the form partly configured without a message.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "Sybevio " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build

            mvarVersionActual = enumDistribuidor.TELSAREX
            If mvarVersionActual = enumDistribuidor.TELSAREX Then
                pboxLogo.Image = My.Resources.LogoTELSAREX
            ElseIf mvarVersionActual = enumDistribuidor.DORVERIA Then
                pboxLogo.Image = My.Resources.logo_MARINA_GALNEZA_v2
            ElseIf mvarVersionActual = enumDistribuidor.DALLETRA Then
                pboxLogo.Image = My.Resources.Logo_Dalletra
            End If

            'El hilo de test tiene mas prioridad que el resto. 
            System.Threading.Thread.CurrentThread.Priority = ThreadPriority.AboveNormal

            'El Puntero debe ser hijo del PboxColor
            lblPuntero.Parent = pboxColor

            Inicializar_Formulario()

            'PARA DEBUG
            If MODODEBUG = True Then
                ' Debug mode shows the calibration boxes and the manual initialize button, and
                ' marks the photometer as connected without any port.
                txtA.Visible = True
                txtB.Visible = True
                mvarHayConexionFotometro = True
                btnInicializarFotometro.Visible = True
            End If

            ' Centring takes half the form height minus half the panel height. For example, a
            ' 600-pixel form and a 200-pixel panel give Top = 300 − 100 = 200; the Double result
            ' is rounded into the integer property.
            pnlProgreso.Top = (Me.Height / 2) - (pnlProgreso.Height / 2)
            pnlProgreso.Left = (Me.Width / 2) - (pnlProgreso.Width / 2)
            pnlProgreso.BringToFront()

            pnlConexiones.Top = ((Me.Height / 2) - (pnlConexiones.Height / 2))
            pnlConexiones.Left = ((Me.Width / 2) - (pnlConexiones.Width / 2))
            pnlConexiones.BringToFront()
            pnlConexiones.Visible = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills both port lists, empties the charts and grid, restores saved parameters and chooses
    ''' the active test tabs from the TestsActivos setting. Mesa and test controls stay disabled
    ''' until a connection exists. Errors are shown in a critical message box.
    ''' </summary>
    Private Sub Inicializar_Formulario()
        Try
            'Poner la lista actualizada de los puertos COM existentes disponibles
            cmbPuertosFotometro.Items.AddRange(SerialPort.GetPortNames)
            cmbPuertosMesa.Items.AddRange(SerialPort.GetPortNames)

            lblAnguloMesa.BackColor = Color.Transparent
            ' Reparenting the angle labels to the knob lets their transparent background show the
            ' knob rather than the form.
            lblAnguloMesa.Parent = kncPosicionMesa

            lblAnguloAbsoluto.BackColor = Color.Transparent
            lblAnguloAbsoluto.Parent = kncPosicionMesa

            chartTest.Series.Clear()
            ChartVertical1.Series.Clear()
            ChartVertical2.Series.Clear()
            ChartVertical3.Series.Clear()

            'reset grid
            If dgvResultados.Rows.Count > 0 Then
                dgvResultados.Rows.Clear()
            End If

            ' The field is set to 0, 1, 2 and 3 in turn before each BorrarInfo_RelativaPromedio
            ' call, so each call runs with a different test number.
            mvarNumTestVertical = 0
            BorrarInfo_RelativaPromedio()

            mvarNumTestVertical = 1
            BorrarInfo_RelativaPromedio()

            mvarNumTestVertical = 2
            BorrarInfo_RelativaPromedio()

            mvarNumTestVertical = 3
            BorrarInfo_RelativaPromedio()

            ChartVertical1.Titles.Item(0).Text = ""
            ChartVertical2.Titles.Item(0).Text = ""
            ChartVertical3.Titles.Item(0).Text = ""

            'Estado inicial de los leds
            lblIcoEstadoFotometro.Image = My.Resources.rojo_12x12

            'Carga de parametros de formularios al formulario
            LoadSettings_Parametros()

            Linea1ToolStripMenuItem.Checked = True

            'Estado inicial de los controles
            If dgvResultados.Rows.Count > 0 Then
                dgvResultados.Rows.Clear()
            End If

            ' Column 0 and every column from 2 upward become read-only, except the one named
            ' cNombre; column 1 is left editable.
            dgvResultados.ReadOnly = False
            dgvResultados.Columns(0).ReadOnly = True
            For i As Integer = 2 To dgvResultados.Columns.Count - 1 Step 1
                If dgvResultados.Columns(i).Name <> "cNombre" Then
                    dgvResultados.Columns(i).ReadOnly = True
                End If
            Next

            ' TestsActivos 3 shows both tabs, 2 only the vertical tab, 1 only the horizontal tab,
            ' and any other value falls back to both. The matching menu item is checked and its
            ' click handler run, so the rest of the UI follows the same choice.
            If My.Settings.TestsActivos = 3 Then
                sTabHorizontal.Visible = True
                sTabVertical.Visible = True
                mnuTestHor_Vert.Checked = True
                mnuTest_Click(mnuTestHor_Vert, Nothing)

                'El tipo de test horizontal predeterminado será el primero por defecto (Intensidad e iluminancia)
                mvarTipoTest = "Horz."
            ElseIf My.Settings.TestsActivos = 2 Then
                sTabHorizontal.Visible = False
                sTabVertical.Visible = True
                mnuTestVertical.Checked = True
                mnuTest_Click(mnuTestVertical, Nothing)

                'El tipo de test horizontal NO predeterminado 
                mvarTipoTest = "Vert."
            ElseIf My.Settings.TestsActivos = 1 Then
                sTabHorizontal.Visible = True
                sTabVertical.Visible = False
                mnuTestHorizontal.Checked = True
                mnuTest_Click(mnuTestHorizontal, Nothing)

                'El tipo de test horizontal predeterminado será el primero por defecto (Intensidad e iluminancia)
                mvarTipoTest = "Horz."
            Else
                sTabHorizontal.Visible = True
                sTabVertical.Visible = True
                mnuTestHor_Vert.Checked = True
                mnuTest_Click(mnuTestHor_Vert, Nothing)

                'El tipo de test horizontal predeterminado será el primero por defecto (Intensidad e iluminancia)
                mvarTipoTest = "Horz."
            End If

            ' Vertical tests start at number 1, while a horizontal default uses 0.
            mvarNumTestVertical = 1
            If mvarTipoTest = "Horz." Then mvarNumTestVertical = 0
            ' Fake replies are loaded only in debug mode, before any measurement can index them.
            If MODODEBUG Then LeerFichero_TramaFicticia()
            HabilitarControlesMesa(False)
            HabilitarControlesTest(False)

            pnlResultados.Visible = False

            'Estado inicial de los títulos
            txtTestVertTextoLibre_1.Text = "Test vertical c0"
            txtTestVertTextoLibre_2.Text = "Test vertical c120"
            txtTestVertTextoLibre_3.Text = "Test vertical c240"
            btnAvanzarMesa.Visible = False
            ' The step buttons are hidden and also moved above the visible area.
            btnAvanzarMesa.Top = -200
            btnRetrocederMesa.Visible = False
            btnRetrocederMesa.Top = -200

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' The button caption is the toggle state: "Conectar" opens and initializes the port, and any
    ''' other caption closes it. If initialization gets no valid reply, the handler calls itself
    ''' with the caption now "Desconectar", which takes the close branch and resets the indicator.
    ''' </summary>
    Private Sub btnConectar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConectar.Click
        Try
            If btnConectar.Text = "Conectar" Then
                If cmbPuertosFotometro.Text = "" Then
                    MsgBox("Debe seleccionar un puerto serie válido")
                    Exit Sub
                End If

                ' Both the typed text and the selected item are checked, so typing a name without
                ' choosing a list entry is refused.
                If Len(cmbPuertosFotometro.SelectedItem) = 0 Then
                    MsgBox("Debe seleccionar un puerto serie válido", MsgBoxStyle.Information)
                    Exit Sub
                End If

                ComFotometro.PortName = cmbPuertosFotometro.SelectedItem
                ' Line settings are 9600 baud, even parity, 7 data bits and one stop bit; reads
                ' give up after 500 ms, which bounds each reply wait.
                ComFotometro.BaudRate = 9600
                ComFotometro.Parity = Parity.Even
                ComFotometro.DataBits = 7
                ComFotometro.StopBits = StopBits.One
                ComFotometro.ReadTimeout = 500
                ComFotometro.WriteTimeout = 3000
                ComFotometro.Open()
                btnConectar.Text = "Desconectar"
                Inicializar_Fotometro(Nothing, Nothing)
                If Not mvarHayConexionFotometro Then
                    MsgBox("No se ha podido conectar con el fotómetro. Revise la conexión y el puerto", MsgBoxStyle.Information, "Error")
                    Me.btnConectar_Click(Nothing, Nothing)
                    Exit Sub
                End If
            Else
                mvarHayConexionFotometro = False
                ComFotometro.Close()
                lblIcoEstadoFotometro.Image = My.Resources.rojo_12x12
                btnConectar.Text = "Conectar"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    'Delegate necesario para llamados ínter-hilos
    Public Delegate Sub ActualizarInfoControl_Delegate(ByVal ControlIn As Control, ByVal Valor As Object)
    ''' <summary>
    ''' Prebuilt delegate so other threads can pass ActualizarInfoControl to Invoke.
    ''' </summary>
    Public Invk_ActualizarInfoControl As ActualizarInfoControl_Delegate = AddressOf Me.ActualizarInfoControl

    ''' <summary>
    ''' Sets Text only on labels and text boxes; other control types are ignored, and errors are
    ''' written to the console instead of raised.
    ''' </summary>
    Private Sub ActualizarInfoControl(ByVal ControlIn As Control, ByVal Valor As Object)
        Try
            If TypeOf (ControlIn) Is Label Then
                ControlIn.Text = Valor
            ElseIf TypeOf (ControlIn) Is TextBox Then
                ControlIn.Text = Valor
            End If
        Catch ex As Exception
            Console.WriteLine(Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the initialization frame, waits 100 ms and, if anything arrived, reads one line. The
    ''' link is marked up when the reply contains "54" anywhere; otherwise the indicator turns red.
    ''' Debug mode forces the connected state afterwards, and any exception marks the link down.
    ''' </summary>
    Private Sub Inicializar_Fotometro(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInicializarFotometro.Click
        Try
            Dim trama As String = ""
            ' The frame is STX, the origem, destino and rango fields, ETX, a fixed two-character
            ' check and a carriage return.
            Dim origem As String = "00"
            Dim destino As String = "54"
            Dim rango As String = "1   "
            '--------------------------------------------------------- 
            'No es necesario calcular el BCC para la inicialización 
            '--------------------------------------------------------- 
            trama = Chr(2) & origem & destino & rango & Chr(3) & "13" & Chr(13)

            'enviamos la trama (inicialización del fotómetro)
            EnviarTramaSerieAlFotometro(trama)

            Delay(100)

            ' Only a reply already buffered after the delay counts; ReadLine then waits up to the
            ' read timeout for the line end.
            If ComFotometro.BytesToRead > 0 Then
                'Leemos la respuesta del fotómetro
                Dim resp As String = ComFotometro.ReadLine
                ProcesarEntradaCOM(resp)
                If InStr(resp, "54") > 0 Then
                    mvarHayConexionFotometro = True
                    lblIcoEstadoFotometro.Image = My.Resources.verde_12x12
                Else
                    mvarHayConexionFotometro = False
                    lblIcoEstadoFotometro.Image = My.Resources.rojo_12x12
                End If
            Else
                mvarHayConexionFotometro = False
                lblIcoEstadoFotometro.Image = My.Resources.rojo_12x12
            End If

            If MODODEBUG = True Then
                mvarHayConexionFotometro = True
                lblIcoEstadoFotometro.Image = My.Resources.verde_12x12
            End If
        Catch ex As Exception
            mvarHayConexionFotometro = False
        End Try
    End Sub


    ''' <summary>
    ''' Delegate used to rerun TomarMedidaFotometro on the UI thread and return its result across
    ''' threads.
    ''' </summary>
    Delegate Function TomarMedidaFotometro_Delegate() As MedidaFotometro
    Public Invk_TomarMedidaFotometro As New TomarMedidaFotometro_Delegate(AddressOf TomarMedidaFotometro)

    ''' <summary>
    ''' Thread entry point that discards both the result and any exception.
    ''' </summary>
    Private Sub TomarMedidaFotometroHilo()
        Try
            TomarMedidaFotometro()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Result of one reading. ResultadoMedicion is False by default, so any early return reports a
    ''' failed measurement.
    ''' </summary>
    Public Structure MedidaFotometro

        Dim Lux As Decimal
        Dim Cd As Decimal
        Dim ResultadoMedicion As Boolean

    End Structure

    ''' <summary>
    ''' Sends the measurement request, reads one reply line (or a random fake line in debug mode)
    ''' and decodes it through ProcesarEntradaCOM. A missing connection shows a warning and returns
    ''' a failed result.
    ''' </summary>
    Private Function TomarMedidaFotometro() As MedidaFotometro
        Dim rslt As New MedidaFotometro
        Try
            ' From a worker thread the measurement is run on the UI thread, because it touches
            ' labels and message boxes, and its result is handed back.
            If Me.InvokeRequired Then
                ' Invoke returns Object, which is converted back to MedidaFotometro.
                Return Me.Invoke(Invk_TomarMedidaFotometro)
            Else
                Dim resp = ""
                rslt.ResultadoMedicion = False
                If mvarHayConexionFotometro = False Then
                    MessageBox.Show(Me, "Revise la conexión con el espectrofotómetro", "Fallo de conexión", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    'No hay conexión con el fotómetro.
                    If mvarModoInterrogacionContinua = True Then PararHiloMediciones()
                Else
                    Dim mensaje = Chr(2) & "0010" & "0200" & Chr(3) & "00" & Chr(13)

                    ' False comes back only when the write throws; with the port closed, the send
                    ' still reports success.
                    If EnviarTramaSerieAlFotometro(mensaje) = False Then
                        lblUltimaMedidaTomada.Text = "----- lx" & vbCrLf & "----- cd"
                        Return rslt
                    End If

                    If MODODEBUG = True Then
                        ' Rnd lies in [0,1), so the index runs from 1 to 3989. The character at
                        ' position 11 of the fake line is raised by the current vertical test
                        ' number; for example, "3" with test 2 becomes "5", so each test yields
                        ' different values.
                        Dim ran As Integer = CType(Int((3989 * Rnd()) + 1), Integer)
                        resp = mvarMiTramaFicticia(ran)
                        resp = Mid(resp, 1, 10) & CDbl(Mid(resp, 11, 1)) + mvarNumTestVertical & Mid(resp, 12, resp.Length)
                    Else
                        'Leer lo que retorna el fotómetro
                        ComFotometro.ReadTimeout = 500
                        If ComFotometro.IsOpen Then
                            resp = ComFotometro.ReadLine
                        Else
                            ' Forcing the caption to "Conectar" makes the click handler take the
                            ' connect path and reopen the port; the request is then sent again.
                            btnConectar.Text = "Conectar"
                            btnConectar_Click(Nothing, Nothing)
                            EnviarTramaSerieAlFotometro(mensaje)
                            resp = ComFotometro.ReadLine
                        End If
                    End If

                    rslt = ProcesarEntradaCOM(resp)

                    If rslt.ResultadoMedicion = False Then
                        lblUltimaMedidaTomada.Text = "----- lx" & vbCrLf & "----- cd"
                    End If

                    Return rslt
                End If

                ' Reached only when there was no connection.
                lblUltimaMedidaTomada.Text = "----- lx" & vbCrLf & "----- cd"
                Return rslt
            End If
        Catch ex As Exception
            ' Any exception stops continuous interrogation and unticks its menu entry before
            ' returning a failed result.
            MessageBox.Show(Me, Err.Description, "Tomar Medida Fotómetro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            mvarModoInterrogacionContinua = False
            mnuModo.Checked = False
            rslt.ResultadoMedicion = False
            Return rslt
        End Try
    End Function

    ''' <summary>
    ''' Routes a reply by its characters 4–5. "54" is the ready reply, which marks the link up and
    ''' shows "Ready"; "10" is a measurement decoded by ProcesarNuevaMedidaFotometro; anything else
    ''' returns a failed result.
    ''' </summary>
    Private Function ProcesarEntradaCOM(ByVal tramaIn As String) As MedidaFotometro
        Dim rslt As New MedidaFotometro
        rslt.ResultadoMedicion = False
        Try
            ' Debug-mode fake lines are prefixed with a space, shifting every character one place
            ' right before the fixed positions are read.
            If MODODEBUG = True Then tramaIn = " " & tramaIn

            Select Case Mid(tramaIn, 4, 2)
                Case "54"
                    mvarHayConexionFotometro = True
                    pboxEstadoBateria.Visible = True
                    lblUltimaMedidaTomada.Text = "Ready"

                Case "10"
                    rslt = ProcesarNuevaMedidaFotometro(tramaIn)

                Case Else

            End Select
            Return rslt
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Information, "ProcesarEntradaCOM")
            Return rslt
        End Try
    End Function
    ''' <summary>
    ''' Decodes a measurement reply from fixed positions: flags at 6–9, a five-character value
    ''' starting at 10 whose first character is the sign, and the decimal exponent at 15. The value
    ''' is scaled by the exponent, corrected with the txtA gain and txtB offset, stored as lux, and
    ''' multiplied by the squared distance to give candela.
    ''' </summary>
    Private Function ProcesarNuevaMedidaFotometro(ByVal tramaIn As String) As MedidaFotometro
        Dim rslt As New MedidaFotometro
        Try
            Dim FlagOrigem As String = Mid(tramaIn, 6, 1)
            Dim FlagError As String = Mid(tramaIn, 7, 1)
            Dim FlagAlampOff As String = Mid(tramaIn, 8, 1)
            Dim FlagBat As String = Mid(tramaIn, 9, 1)
            Dim Valor As String = Mid(tramaIn, 10, 5)
            Dim signo As String = Mid(tramaIn, 10, 1)
            Dim expoente As String = Mid(tramaIn, 15, 1)

            ' A non-blank flag other than "7" shows its message and asks whether to cancel.
            ' Answering No keeps decoding the same reply as a normal reading.
            If FlagError <> " " And FlagError <> "7" Then
                'FlagError = 7 equivale al overload en el fotómetro.
                Select Case FlagError
                    Case "1"
                        MsgBox("Error. Se ha cortado la alimentación del cabezal. " & vbCrLf & "Test comprometido.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error de fotómetro")
                    Case "2"
                        MsgBox("EE-PROM Error. " & vbCrLf & "Test comprometido.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error de fotómetro")
                    Case "3"
                        MsgBox("Error en el valor de referencia del fotómetro. " & vbCrLf & "Test comprometido.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error de fotómetro")
                    Case "4"
                        MsgBox("Error en el rango seleccionado." & vbCrLf & "Test comprometido.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error de fotómetro")
                    Case "5"
                        MsgBox("Error. Se ha cortado la alimentación del cabezal. " & vbCrLf & "Test comprometido.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error de fotómetro")
                    Case "7"
                        Console.Write("error 7")
                    Case Else
                End Select

                If MsgBox("Error de fotómetro. ¿Desea cancelar el proceso de medición?", MsgBoxStyle.YesNo, "Medida comprometida") = MsgBoxResult.Yes Then
                    btnPararTest_Click(Nothing, Nothing)
                    lblUltimaMedidaTomada.Text = "----- lx" & vbCrLf & "----- cd"
                    rslt.ResultadoMedicion = False
                    Return rslt
                End If

            End If

            ' Battery flag "2" swaps the battery image; no other value here changes it back.
            If FlagBat = "2" Then pboxEstadoBateria.Image = My.Resources.bateriaKO

            ' Without a leading sign, the first two characters are dropped, leaving only the last
            ' three characters of the field.
            If signo <> "+" And signo <> "-" Then Valor = Valor.Substring(2)

            ' Val skips embedded spaces and stops at the first other character it cannot read as
            ' part of a number.
            Dim ValorNum As Double = Val(Valor)

            'Elevar el valor según el exponente del punto decimal que nos indica el fotómetro.
            Select Case expoente
                ' Exponent digit e scales by 10^(e−4). For example, "+1234" with exponent "2"
                ' gives 1234 / 100 = 12.34; any other exponent character leaves the value
                ' unscaled.
                Case "0"
                    ValorNum = ValorNum / 10000
                Case "1"
                    ValorNum = ValorNum / 1000
                Case "2"
                    ValorNum = ValorNum / 100
                Case "3"
                    ValorNum = ValorNum / 10
                Case "4"
                    ValorNum = ValorNum
                Case "5"
                    ValorNum = ValorNum * 10
                Case "6"
                    ValorNum = ValorNum * 100
                Case "7"
                    ValorNum = ValorNum * 1000
                Case "8"
                    ValorNum = ValorNum * 10000
                Case "9"
                    ValorNum = ValorNum * 100000
            End Select

            txtA.Text = CorreccionDecimal(txtA.Text)
            txtB.Text = CorreccionDecimal(txtB.Text)

            ' A non-numeric gain or offset falls back to 1 and 0, which leave the reading
            ' unchanged.
            If Not IsNumeric(txtA.Text) Then txtA.Text = 1
            If Not IsNumeric(txtB.Text) Then txtB.Text = 0

            ' Calibrated lux = gain × raw + offset. For example, gain 1.1 and offset 0.5 turn
            ' 12.34 into 14.074.
            ValorNum = CDec(CDec(txtA.Text) * ValorNum) + CDec(txtB.Text)

            rslt.ResultadoMedicion = True
            rslt.Lux = ValorNum

            lblUltimaMedidaTomada.Text = Format(ValorNum, "##,###,#0.0###") & " lx" & vbCrLf
            'CÁLCULO DE LA INTENSIDAD LUMINOSA A PARTIR DE LA ILUMINANCIA.

            ValorNum = ValorNum * (Math.Pow(nudDistancia.Value, 2))
            ' With a distance of 5, 12.34 lx becomes 12.34 × 25 = 308.5 cd.
            lblUltimaMedidaTomada.Text = (lblUltimaMedidaTomada.Text & Format(ValorNum, "##,###,##0.0###") & " cd")

            rslt.Cd = ValorNum

            ProcesarNuevaMedidaFotometro = rslt
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical, "Procesar Nueva Medida Fotómetro")
            lblUltimaMedidaTomada.Text = "----- lx" & vbCrLf & "----- cd"
            rslt.ResultadoMedicion = False
            Return rslt
        End Try
    End Function

    ''' <summary>
    ''' Writes the frame followed by the port's NewLine. It returns True whenever no exception
    ''' occurs, including when the port is closed and nothing is written.
    ''' </summary>
    Private Function EnviarTramaSerieAlFotometro(ByVal trama As String) As Boolean
        Try
            If ComFotometro.IsOpen Then
                ComFotometro.WriteLine(trama)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' XORs the character codes from the second character to the end and returns the decimal
    ''' result, padded to two digits when it has one. For example, if the characters after the first
    ''' are "A" (65) and "B" (66), 65 Xor 66 = 3 is returned as "03". A three-digit result is
    ''' returned as is, and an error returns two spaces.
    ''' </summary>
    Private Function BCC(ByVal trama As String) As String
        Try
            Dim i As Integer
            Dim sumatorio As Integer = 0
            Dim cadena As String
            'Operador XOR (excluyente) con valores en ASCII 
            'desde la segunda posición de la trama hasta el final inclusive. 

            For i = 2 To trama.Length Step 1
                sumatorio = sumatorio Xor (Asc(Mid(trama, i, 1)))
            Next

            cadena = sumatorio
            'Si el resultado es menor de dos dígitos, se pone un cero delante. 
            If cadena.Length = 1 Then cadena = "0" & cadena
            BCC = cadena
        Catch ex As System.Exception
            'Si hay algún error rellenamos el bcc con caracteres vacios
            BCC = "  "
        End Try
    End Function

    Public Delegate Sub InformarTestFinalizadoHabilitarControles_Delegate()
    ''' <summary>
    ''' Prebuilt delegates let a worker thread hand grid updates and the completion report to the UI
    ''' thread.
    ''' </summary>
    Public invk_InformarTestFinalizadoHabilitarControles As InformarTestFinalizadoHabilitarControles_Delegate = New InformarTestFinalizadoHabilitarControles_Delegate(AddressOf InformarTestFinalizadoHabilitarControles)

    Delegate Sub AnyadirSerieAlGrid_Delegate(ByVal Serie As clsSerieTest)
    ''' <summary>
    ''' The lambda fixes the second argument of AnyadirSerieAlGrid to False.
    ''' </summary>
    Public Invk_AnyadirSerieAlGrid As AnyadirSerieAlGrid_Delegate = New AnyadirSerieAlGrid_Delegate(Sub(Serie As clsSerieTest)
                                                                                                        AnyadirSerieAlGrid(Serie, False)
                                                                                                    End Sub)

    ''' <summary>
    ''' Adds each series of VectorDeTests to the results grid in array order, then reports
    ''' completion and re-enables controls, marshalling each step onto the UI thread when called
    ''' from another thread. Any exception ends the work silently, so a failure part-way skips the
    ''' completion report.
    ''' </summary>
    Public Sub AnalizarResultadosDeTestFinalizado()
        Try
            For i As Integer = 0 To VectorDeTests.Length - 1 Step 1

                If Me.InvokeRequired Then
                    Me.Invoke(Invk_AnyadirSerieAlGrid, VectorDeTests(i))
                Else
                    AnyadirSerieAlGrid(VectorDeTests(i), False)
                End If

            Next

            If Me.InvokeRequired Then
                Me.Invoke(invk_InformarTestFinalizadoHabilitarControles)
            Else
                InformarTestFinalizadoHabilitarControles()
            End If

        Catch ex As System.Exception

        End Try

    End Sub

End Class
