' Holds one measured series: intensity readings, plotted in candelas, paired with angles in
' degrees, plus the form data captured when the series is created and the statistics computed from
' the readings. Each reading is written into a spare last slot of the arrays, which then grow by
' one, so EjecutarAnalisisTest must drop that slot before Calculo_ResultadosTest fills the result
' fields. Both plotting routines draw on frmMain.Chart_Actual and read mvarNumTestVertical and
' mvarTipoTest to choose polar or spline and to wrap vertical angles. The preview routine builds
' lstPuntos point by point and can rebuild the arrays from it sorted by angle.
Imports System.Windows.Forms.DataVisualization.Charting
Public Class clsSerieTest
    Public NumVueltasTest As Integer
    ''' <summary>
    ''' Starts with one element that serves as the write slot for the next reading, so during
    ''' acquisition Length is always readings plus one.
    ''' </summary>
    Public MedidasIluminancia(0) As Double
    ''' <summary>
    ''' Grows in step with MedidasIluminancia; index i of both arrays describes the same point,
    ''' which the preview and result code rely on.
    ''' </summary>
    Public MedidasAngulos(0) As Double
    Public HoraInicioVuelta As Date
    Public HoraFinVuelta As Date
    'Datos previos al test.
    Public ModeloLinterna As String
    Public NumeroDeSerie As String
    Public Color As String
    Public Potencia As String
    Public Tension As String
    Public Corriente As String
    Public FechaInicio As String
    Public Usuario As String
    Public NombreFichero As String
    Public Temperatura As String
    Public Observaciones As String
    Public NombreTest As String
    Public A As String
    Public B As String
    Public NombreDeLaSerie As String
    Public Distancia As Integer

    Public Maximo As Double
    Public Minimo As Double
    Public Media As Double
    Public Mediana As Double
    Public Percentil10 As Double
    Public DesviacionTipica As Double
    Public AnguloDelMaximo As Double
    Public AnguloDelMinimo As Double
    Public Divergencia As Double
    ''' <summary>
    ''' Left and right half-maximum crossings (angle in X, intensity in Y); Y = -1 marks a side
    ''' where no crossing was found.
    ''' </summary>
    Public PtoDiv_1 As System.Drawing.PointF
    Public PtoDiv_2 As System.Drawing.PointF

    ''' <summary>
    ''' Stores the Name of the rbnPercentil control, not whether it is checked.
    ''' </summary>
    Public GraficaResumen As String
    ''' <summary>
    ''' Keyed by angle, so the keys come back in ascending order; only created by the initialize
    ''' preview state.
    ''' </summary>
    Public lstPuntos As SortedList(Of Double, Double)

    ''' <summary>
    ''' Reads the current text of frmMain's fields, so it must run while that form's controls hold
    ''' the values for this series. The NumericUpDown values are Decimal and are converted
    ''' implicitly to Integer.
    ''' </summary>
    Public Sub New()
        ModeloLinterna = frmMain.txtModelo.Text
        NumeroDeSerie = frmMain.txtNumSerie.Text
        Color = frmMain.txtColor.Text
        Potencia = frmMain.txtPotencia.Text
        Tension = frmMain.txtTension.Text
        Corriente = frmMain.txtCorriente.Text
        FechaInicio = frmMain.txtFechaIni.Text
        Usuario = frmMain.txtUsuario.Text
        NombreFichero = frmMain.txtFichero.Text
        Temperatura = frmMain.txtTemperatura.Text
        Distancia = frmMain.nudDistancia.Value
        NumVueltasTest = frmMain.nudNumVueltasXtest.Value
        GraficaResumen = frmMain.rbnPercentil.Name
    End Sub

    ''' <summary>
    ''' Copies this instance into Destino. The arrays get fresh copies, so later additions to
    ''' either object do not affect the other. lstPuntos, NombreTest, A, B and Observaciones are not
    ''' copied. An exception leaves a partial copy and is only written to the console.
    ''' </summary>
    Public Sub Copiar(ByRef Destino As clsSerieTest)
        ' Destino must already exist: only its members are assigned, never the reference itself,
        ' so a Nothing argument throws here and nothing is copied.
        Try
            'Datos del test.
            Destino.NumVueltasTest = Me.NumVueltasTest
            ' Sizing the copy from Count keeps the spare trailing slot if the source is still
            ' acquiring.
            ReDim Destino.MedidasIluminancia(Me.MedidasIluminancia.Count - 1)
            ReDim Destino.MedidasAngulos(Me.MedidasAngulos.Count - 1)
            Array.Copy(Me.MedidasIluminancia, Destino.MedidasIluminancia, Me.MedidasIluminancia.Count)
            Array.Copy(Me.MedidasAngulos, Destino.MedidasAngulos, Me.MedidasAngulos.Count)
            Destino.HoraInicioVuelta = Me.HoraInicioVuelta
            Destino.HoraFinVuelta = Me.HoraFinVuelta
            'Datos previos al test.
            Destino.ModeloLinterna = Me.ModeloLinterna
            Destino.NumeroDeSerie = Me.NumeroDeSerie
            Destino.Color = Me.Color
            Destino.Potencia = Me.Potencia
            Destino.Tension = Me.Tension
            Destino.Corriente = Me.Corriente
            Destino.FechaInicio = Me.FechaInicio
            Destino.Usuario = Me.Usuario
            Destino.NombreFichero = Me.NombreFichero
            Destino.Temperatura = Me.Temperatura
            Destino.NombreDeLaSerie = Me.NombreDeLaSerie
            Destino.Distancia = Me.Distancia
            'Resultados del test.
            Destino.NumVueltasTest = Me.NumVueltasTest
            Destino.Maximo = Me.Maximo
            Destino.Minimo = Me.Minimo
            Destino.Media = Me.Media
            Destino.Mediana = Me.Mediana
            Destino.Percentil10 = Me.Percentil10
            Destino.DesviacionTipica = Me.DesviacionTipica
            Destino.AnguloDelMaximo = Me.AnguloDelMaximo
            Destino.AnguloDelMinimo = Me.AnguloDelMinimo
            Destino.Divergencia = Me.Divergencia
            Destino.PtoDiv_1 = Me.PtoDiv_1
            Destino.PtoDiv_2 = Me.PtoDiv_2
            Destino.GraficaResumen = Me.GraficaResumen
        Catch ex As Exception
            Console.WriteLine("Error en clsSerieTest, Copiar. Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes into the spare last slot and then adds a new empty slot. For example, length 3
    ''' holding two readings becomes length 4 holding three.
    ''' </summary>
    Public Sub AddValorYIluminancia(ByVal Valor As Double)
        Try
            MedidasIluminancia(MedidasIluminancia.Length - 1) = Valor
            ReDim Preserve MedidasIluminancia(MedidasIluminancia.Length)
        Catch ex As Exception
            Console.WriteLine("Error en addvaloryIluminancia: " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the intensity array. The Decimal angle is widened to Double on assignment.
    ''' </summary>
    Public Sub AddValorAngulo(ByVal angulo As Decimal)
        Try
            MedidasAngulos(MedidasAngulos.Length - 1) = angulo
            ReDim Preserve MedidasAngulos(MedidasAngulos.Length)
        Catch ex As Exception
            Console.WriteLine("Error en addvaloryIluminancia: " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the raw array length, which counts the spare slot until EjecutarAnalisisTest removes
    ''' it.
    ''' </summary>
    Public Function Lengh() As Integer
        'Devuelve el número de puntos leidos.
        Return MedidasIluminancia.Length
    End Function

    ''' <summary>
    ''' Uses only TimeOfDay, so the date part of both times is ignored. The difference is formatted
    ''' to two decimals and the text converted back to Double, e.g. 12.5 s returns 12.5.
    ''' </summary>
    Public Function TiempoDeVuelta() As Double
        Try
            Return Format(HoraFinVuelta.TimeOfDay.TotalSeconds - HoraInicioVuelta.TimeOfDay.TotalSeconds, "######0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo del tiempo de vuelta de la serie.", vbOKOnly + vbCritical)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Laps per minute from one lap's duration: a 30 s lap is 0.5 min, giving 1 / 0.5 = 2. Double
    ''' division does not throw, so equal start and end times give infinity, not -1.
    ''' </summary>
    Public Function Calculo_RPM() As Double
        Try
            Return 1 / (HoraFinVuelta.TimeOfDay.TotalMinutes - HoraInicioVuelta.TimeOfDay.TotalMinutes)
        Catch ex As Exception
            MsgBox("Error en el cálculo de las RPM de la serie.", vbOKOnly + vbCritical)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Trims the spare trailing slot (length n+1 becomes n) so the statistics see only real
    ''' readings, then computes them. Calling it twice would drop a real reading.
    ''' </summary>
    Public Sub EjecutarAnalisisTest()
        Try
            ReDim Preserve MedidasIluminancia(0 To MedidasIluminancia.Length - 2)
            Calculo_ResultadosTest()
        Catch ex As Exception
            Console.WriteLine("Error en EjecutarAnalisisTest. Error: " & ex.Message)
        End Try
    End Sub

    Public Sub Calculo_ResultadosTest()
        Try
            'Datos calculados.
            If MedidasIluminancia.Count > 0 Then
                Me.Media = PromedioSerie()
                Me.Mediana = MedianaSerie()
                Me.Maximo = MaximoSerie()
                ' The two angle results come from the same arrays and need no other result first.
                Me.AnguloDelMaximo = Calculo_AnguloDelMaximo()
                Me.AnguloDelMinimo = Calculo_AnguloDelMinimo()
                Me.Minimo = MinimoSerie()
                Me.Percentil10 = Percentil10Serie()
                Me.DesviacionTipica = DesviacionTipicaSerie()
                ' PtoDiv_1 and PtoDiv_2 must be assigned before Calculo_Divergencia, which reads
                ' and may adjust these fields.
                Me.PtoDiv_1 = Calculo_PtoDiv_1()
                Me.PtoDiv_2 = Calculo_PtoDiv_2()
                Me.Divergencia = Calculo_Divergencia()
            End If

        Catch ex As Exception
            Console.WriteLine("Error en Calculo_ResultadosTest. Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses -1 as the "not computed" marker, the same value the calculation functions return when
    ''' they fail.
    ''' </summary>
    Public Sub Inicializar_ResultadosTest()
        Me.Media = -1
        Me.Mediana = -1
        Me.Maximo = -1
        Me.AnguloDelMaximo = -1
        Me.AnguloDelMinimo = -1
        Me.Minimo = -1
        Me.Percentil10 = -1
        Me.DesviacionTipica = -1
        Me.Divergencia = -1
        Me.PtoDiv_1 = New System.Drawing.PointF(-1, -1)
        Me.PtoDiv_2 = New System.Drawing.PointF(-1, -1)
    End Sub


    ''' <summary>
    ''' Modes for VisualizarDatosTest_Previsualizacion. They are ordinary instance fields, so their
    ''' values can be changed at run time.
    ''' </summary>
    Public CTE_PREVISUALIZACION_INICIALIZAR As Integer = 0
    Public CTE_PREVISUALIZACION_ADD_PTO As Integer = 1
    Public CTE_PREVISUALIZACION_ORDENAR_SERIE As Integer = 2
    Public CTE_PREVISUALIZACION_BORRAR_SERIE As Integer = 3
    ''' <summary>
    ''' Live preview during acquisition: initialize once, then add one point per reading, then sort
    ''' to copy lstPuntos back into the arrays, and finally delete the series when it is no longer
    ''' wanted. The series is looked up by NombreDeLaSerie, or created if absent.
    ''' </summary>
    Public Sub VisualizarDatosTest_Previsualizacion(ByVal EstadoIn As Integer)
        Dim seriePrev As Series
        Dim Chart_Visualizar As Chart
        Dim Indice As MarkerStyle

        Try
            'Comprobar si ya existe la serie.
            Chart_Visualizar = frmMain.Chart_Actual

            If Chart_Visualizar.Series.IndexOf(Me.NombreDeLaSerie) > -1 Then
                seriePrev = Chart_Visualizar.Series(Me.NombreDeLaSerie)
            Else
                seriePrev = Chart_Visualizar.Series.Add(Me.NombreDeLaSerie)
            End If

            If EstadoIn = CTE_PREVISUALIZACION_INICIALIZAR Then
                lstPuntos = New SortedList(Of Double, Double)
                If frmMain.MostrarPuntosToolStripMenuItem.CheckState = CheckState.Checked Then
                    seriePrev.MarkerStyle = MarkerStyle.Circle
                Else
                    seriePrev.MarkerStyle = MarkerStyle.None
                End If
                seriePrev.MarkerSize = 4

                ' A non-zero mvarNumTestVertical forces a spline, so vertical tests are always
                ' drawn as cartesian curves.
                If mvarNumTestVertical = 0 Then
                    If frmMain.rbtnVisual_Polar.Checked Then
                        seriePrev.ChartType = SeriesChartType.Polar
                    Else
                        seriePrev.ChartType = SeriesChartType.Spline
                    End If
                Else
                    seriePrev.ChartType = SeriesChartType.Spline
                End If

                seriePrev.ShadowColor = System.Drawing.Color.LightGray
                seriePrev.ShadowOffset = 1

                Indice = MarkerStyle.None
                If frmMain.MostrarPuntosToolStripMenuItem.Checked = True Then
                    Indice = MarkerStyle.Circle
                End If
                seriePrev.MarkerStyle = Indice

                Chart_Visualizar.Refresh()

            ElseIf EstadoIn = CTE_PREVISUALIZACION_ADD_PTO Then
                ' Length - 2 is the last reading written, just before the spare slot, so at least
                ' one reading must exist. If that angle is already stored, its old value is
                ' dropped so lstPuntos keeps only the latest reading per angle.
                If lstPuntos.ContainsKey(Me.MedidasAngulos(Me.MedidasAngulos.Length - 2)) Then
                    lstPuntos.Remove(Me.MedidasAngulos(Me.MedidasAngulos.Length - 2))
                End If
                If Not lstPuntos.ContainsKey(Me.MedidasAngulos(Me.MedidasAngulos.Length - 2)) Then
                    ' The earlier chart point for a repeated angle is not removed here; only
                    ' lstPuntos is deduplicated.
                    Chart_Visualizar.Series(Me.NombreDeLaSerie).Points.AddXY(Me.MedidasAngulos((Me.MedidasAngulos.Length - 2)), Me.MedidasIluminancia((Me.MedidasAngulos.Length - 2)))
                    lstPuntos.Add(Me.MedidasAngulos(Me.MedidasAngulos.Length - 2), Me.MedidasIluminancia(Me.MedidasAngulos.Length - 2))
                End If
            ElseIf EstadoIn = CTE_PREVISUALIZACION_ORDENAR_SERIE Then
                ' Rebuilds both arrays in ascending angle order with exactly one element per point
                ' and no spare slot.
                ReDim MedidasAngulos(lstPuntos.Count - 1)
                ReDim MedidasIluminancia(lstPuntos.Count - 1)
                For i As Integer = 0 To lstPuntos.Count - 1
                    MedidasAngulos(i) = lstPuntos.Keys(i)
                    MedidasIluminancia(i) = lstPuntos.Values(i)
                Next
            ElseIf EstadoIn = CTE_PREVISUALIZACION_BORRAR_SERIE Then
                ' Removing the series from the chart means a later call with the same name creates
                ' a new series.
                seriePrev.Points.Clear()
                Chart_Visualizar.Series.Remove(seriePrev)
            End If

        Catch ex As Exception

            ' Any failure while the intensity array is empty is reported as "no data" instead of
            ' showing the exception text.
            If MedidasIluminancia.Count = 0 Then
                MsgBox("La serie " & Me.NombreDeLaSerie & " no se grafica ya que no contiene datos.", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Error al visualizar los datos del test: " & ex.Message, vbOKOnly + vbCritical)
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Plots the finished series on frmMain.Chart_Actual as a new series. It adjusts the X-axis
    ''' range and titles for the chosen chart type and, for horizontal tests, closes the curve.
    ''' </summary>
    Public Sub VisualizarDatosTest()
        Dim optTest As Series
        Dim Chart_Visualizar As Chart
        Dim Indice As MarkerStyle
        Dim AnguloTemp As Double
        Dim MinAngVert As Double = 1000000
        Dim MaxAngVert As Double = -1000000
        Try
            'Comprobar si ya existe la serie.
            Chart_Visualizar = frmMain.Chart_Actual

            ' A clash with an existing series name renames this series to "Temp" plus the current
            ' short time, so the new series never replaces the one already plotted.
            If Chart_Visualizar.Series.IndexOf(Me.NombreDeLaSerie) > -1 Then
                Me.NombreDeLaSerie = "Temp " & FormatDateTime(Now, DateFormat.ShortTime)
            End If

            optTest = Chart_Visualizar.Series.Add(Me.NombreDeLaSerie)
            'Configuración inicial y estatica del resto de tests.
            If frmMain.MostrarPuntosToolStripMenuItem.CheckState = CheckState.Checked Then
                optTest.MarkerStyle = MarkerStyle.Circle
            Else
                optTest.MarkerStyle = MarkerStyle.None
            End If
            optTest.MarkerSize = 4

            If mvarNumTestVertical = 0 Then
                If frmMain.rbtnVisual_Polar.Checked Then
                    optTest.ChartType = SeriesChartType.Polar
                Else
                    optTest.ChartType = SeriesChartType.Spline
                End If
            Else
                optTest.ChartType = SeriesChartType.Spline
            End If
            optTest.ShadowColor = System.Drawing.Color.LightGray
            optTest.ShadowOffset = 1

            Indice = MarkerStyle.None
            If frmMain.MostrarPuntosToolStripMenuItem.Checked = True Then
                Indice = MarkerStyle.Circle
            End If
            optTest.MarkerStyle = Indice

            For i As Integer = 0 To Me.MedidasIluminancia.Count - 1
                AnguloTemp = Me.MedidasAngulos(i)
                If mvarNumTestVertical > 0 Then
                    ' When the vertical sweep's start angle plus its offset passes 360, readings
                    ' from the start angle up to 360 are shifted by -360 so the curve stays
                    ' continuous across 0. For example, start 300 and offset 120 give 420; a
                    ' reading at 350 becomes -10.
                    If (mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) + mvarVectorOffsetTestVertical(mvarNumTestVertical - 1) >= 360 And _
                        AnguloTemp >= mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) And AnguloTemp < 360) Then
                        AnguloTemp = -360 + AnguloTemp
                    End If

                    ' Minimum and maximum are tracked only for vertical tests, after the shift, to
                    ' set the X axis below.
                    If AnguloTemp < MinAngVert Then
                        MinAngVert = AnguloTemp
                    End If
                    If AnguloTemp > MaxAngVert Then
                        MaxAngVert = AnguloTemp
                    End If
                End If
                If mvarTipoTest = "Horz." Then
                    ' Horizontal tests drop readings at 360 or above; the closing point added
                    ' below stands in for them.
                    If AnguloTemp < 360 Then
                        Chart_Visualizar.Series(Me.NombreDeLaSerie).Points.AddXY(AnguloTemp, Me.MedidasIluminancia(i))
                    End If
                Else
                    Chart_Visualizar.Series(Me.NombreDeLaSerie).Points.AddXY(AnguloTemp, Me.MedidasIluminancia(i))
                End If
            Next i

            If mvarNumTestVertical > 0 Then
                ' "Serie 0" resets the X range to its own limits; any other series only widens the
                ' range already set by earlier series.
                If Me.NombreDeLaSerie = "Serie 0" Then
                    Chart_Visualizar.ChartAreas(0).AxisX.Minimum = MinAngVert
                    Chart_Visualizar.ChartAreas(0).AxisX.Maximum = MaxAngVert
                Else
                    Chart_Visualizar.ChartAreas(0).AxisX.Minimum = Math.Min(MinAngVert, Chart_Visualizar.ChartAreas(0).AxisX.Minimum)
                    Chart_Visualizar.ChartAreas(0).AxisX.Maximum = Math.Max(MaxAngVert, Chart_Visualizar.ChartAreas(0).AxisX.Maximum)
                End If
            End If

            'Si el test es horizontal, se debe añadir un punto con el valor del punto inicial de la vuelta
            'a 360 grados para que el Spline englobe todo el rango.
            'Hay que cerrar la gráfica
            If mvarTipoTest = "Horz." Then
                ' Polar repeats the first point to close the loop. Spline instead repeats the
                ' first intensity at X = 360, so the curve spans the full 0–360 range set just
                ' below.
                If optTest.ChartType = SeriesChartType.Polar Then
                    Chart_Visualizar.Series(Me.NombreDeLaSerie).Points.AddXY(Me.MedidasAngulos(0), Me.MedidasIluminancia(0))
                ElseIf optTest.ChartType = SeriesChartType.Spline Then
                    Chart_Visualizar.Series(Me.NombreDeLaSerie).Points.AddXY(360, Me.MedidasIluminancia(0))
                End If
            End If

            If mvarTipoTest = "Horz." And optTest.ChartType = SeriesChartType.Spline Then
                Chart_Visualizar.ChartAreas(0).AxisX.Minimum = 0
                Chart_Visualizar.ChartAreas(0).AxisX.Maximum = 360
            End If

            If Not optTest.ChartType = SeriesChartType.Polar Then
                'Agregar titulos cartesiana
                Chart_Visualizar.ChartAreas(0).AxisX.Title = "Grados  [º]"
                Chart_Visualizar.ChartAreas(0).AxisY.Title = "Candelas [cd]"
                ' The polar axis labels are separate form labels, shown only when drawing on
                ' chartTest.
                If Chart_Visualizar.Name = frmMain.chartTest.Name Then
                    frmMain.lblTituloEjeYpolar.Visible = False
                    frmMain.lblTituloEjeXpolar.Visible = False
                End If
            Else
                If Chart_Visualizar.Name = frmMain.chartTest.Name Then
                    Chart_Visualizar.ChartAreas(0).AxisX.Title = ""
                    Chart_Visualizar.ChartAreas(0).AxisY.Title = ""
                    frmMain.lblTituloEjeYpolar.Visible = True
                    frmMain.lblTituloEjeXpolar.Visible = True
                    frmMain.lblTituloEjeYpolar.BringToFront()
                    frmMain.lblTituloEjeXpolar.BringToFront()
                    ' Positions the polar labels from chartTest's current size, so they follow
                    ' resizing only when this routine runs again.
                    frmMain.lblTituloEjeYpolar.Left = frmMain.chartTest.Width / 2 + 8
                    frmMain.lblTituloEjeXpolar.Left = frmMain.chartTest.Width / 2 + 30
                    frmMain.lblTituloEjeXpolar.Top = frmMain.chartTest.Height - 45
                End If
            End If


        Catch ex As Exception

            If MedidasIluminancia.Count = 0 Then
                MsgBox("La serie " & Me.NombreDeLaSerie & " no se grafica ya que no contiene datos.", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Error al visualizar los datos del test: " & ex.Message, vbOKOnly + vbCritical)
            End If
        End Try

    End Sub

    Public Sub DesVisualizarDatosTest()
    End Sub

    Public Function GuardarResultadosEnFichero() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Array Count of the intensity array. A failure here, such as a Nothing array, returns 0
    ''' instead of throwing.
    ''' </summary>
    Public Function NumPuntosSerie() As Integer
        Try
            Return MedidasIluminancia.Count
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Formatting to "##0.00" rounds to two decimals; the returned text is converted back to
    ''' Double.
    ''' </summary>
    Private Function PromedioSerie() As Double
        Try
            Return Format((MedidasIluminancia.Average), "##0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo del Promedio: " & ex.Message)
            Return -1
        End Try
    End Function
    Private Function MedianaSerie() As Double
        Dim NumValores As Integer
        Dim ValoresTemp() As Double
        Dim Resultado As Double
        Try
            NumValores = MedidasIluminancia.Count

            ' Sorts a copy so the stored readings keep their acquisition order, which the angle
            ' lookups depend on.
            ReDim ValoresTemp(NumValores - 1)
            Array.Copy(MedidasIluminancia, ValoresTemp, NumValores)
            Array.Sort(ValoresTemp)

            ' An even count averages the two central values (n = 4 uses indices 1 and 2). An odd
            ' count takes index Ceiling(n/2) - 1 (n = 5 gives index 2).
            If ValoresTemp.Count Mod 2 = 0 Then
                'Número de valores par.
                Resultado = Format(((ValoresTemp(NumValores / 2 - 1) + ValoresTemp(NumValores / 2)) / 2), "##0.00")
            Else
                'Número de valores impar.
                Resultado = Format(ValoresTemp(Math.Ceiling(NumValores / 2) - 1), "##0.00")
            End If

            Return Resultado
        Catch ex As Exception
            MsgBox("Error en el cálculo de la mediana: " & ex.Message)
            Return -1
        End Try

    End Function
    Private Function MaximoSerie() As Double
        Try
            Return Format((MedidasIluminancia.Max), "##0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo del máximo: " & ex.Message)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Left half-maximum crossing for vertical tests. It scans from the start up to the maximum for
    ''' the first reading above half the maximum, then interpolates linearly against the reading
    ''' before it. Horizontal tests return (-1, -1).
    ''' </summary>
    Private Function Calculo_PtoDiv_1() As System.Drawing.PointF
        Dim ValorMitad As Double
        Dim IndMax As Integer
        Dim IndIni As Integer
        Dim MedidasLin As System.Drawing.PointF
        Dim Medidas0 As System.Drawing.PointF
        Dim ResulLin As System.Drawing.PointF

        If mvarNumTestVertical = 0 Then
            Return New System.Drawing.PointF(-1, -1)
        End If

        Try
            'Calculamos el valor de la mitad de la intesidad.
            ValorMitad = MedidasIluminancia.Max / 2

            'Calculamos el Indice del máximo.
            IndMax = Array.IndexOf(MedidasIluminancia, MedidasIluminancia.Max)

            'Buscamos el valor inferior más cercano a la mitad de intensidad.
            IndIni = 0

            MedidasLin = New System.Drawing.PointF
            Medidas0 = New System.Drawing.PointF
            ResulLin = New System.Drawing.PointF

            'Busqueda del punto más cercano inferior.
            MedidasLin.X = MedidasAngulos(0)
            MedidasLin.Y = MedidasIluminancia(0)
            Medidas0.X = MedidasAngulos(0)
            Medidas0.Y = MedidasIluminancia(0)

            ' When the maximum is positive, the reading at IndMax is itself above half, so the
            ' scan stops by IndMax at the latest.
            For i As Integer = 0 To IndMax
                If MedidasIluminancia(i) > ValorMitad Then
                    Medidas0.X = MedidasAngulos(i)
                    Medidas0.Y = MedidasIluminancia(i)
                    If mvarNumTestVertical > 0 Then
                        If (mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) + mvarVectorOffsetTestVertical(mvarNumTestVertical - 1) >= 360 And _
                            Medidas0.X >= mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) And Medidas0.X < 360) Then
                            Medidas0.X = -360 + Medidas0.X
                        End If
                    End If
                    IndIni = i
                    Exit For
                End If
            Next

            'Calculo el punto mediante interpolacion.
            If IndIni > 0 Then
                MedidasLin.X = MedidasAngulos(IndIni - 1)
                MedidasLin.Y = MedidasIluminancia(IndIni - 1)
                If mvarNumTestVertical > 0 Then
                    If (mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) + mvarVectorOffsetTestVertical(mvarNumTestVertical - 1) >= 360 And _
                        MedidasLin.X >= mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) And MedidasLin.X < 360) Then
                        MedidasLin.X = -360 + MedidasLin.X
                    End If
                End If
                ' Equal intensities would make the slope's denominator zero, so the midpoint angle
                ' is used instead.
                If Medidas0.Y = MedidasLin.Y Then
                    ResulLin.X = MedidasLin.X + (Medidas0.X - MedidasLin.X) / 2
                Else
                    ' Worked example: half maximum 50, previous point (10°, 40), current point
                    ' (12°, 60) gives X = 10 + (50 - 40) * 2 / 20 = 11°.
                    ResulLin.X = MedidasLin.X + (ValorMitad - MedidasLin.Y) * (Medidas0.X - MedidasLin.X) / (Medidas0.Y - MedidasLin.Y)
                End If
                ResulLin.Y = ValorMitad
            Else
                ResulLin.X = Medidas0.X
                ResulLin.Y = -1
            End If

            Return ResulLin
        Catch ex As Exception
            MsgBox("Error en el cálculo de la divergencia (1): " & ex.Message)
            Return New System.Drawing.PointF(-1, -1)
        End Try

    End Function

    ''' <summary>
    ''' Right half-maximum crossing: scans from the maximum toward the end for the first reading
    ''' below half, then interpolates against the reading before it with the same angle wrap and
    ''' formula as Calculo_PtoDiv_1.
    ''' </summary>
    Private Function Calculo_PtoDiv_2() As System.Drawing.PointF
        Dim ValorMitad As Double
        Dim IndMax As Integer
        Dim IndIni As Integer
        Dim MedidasLin As System.Drawing.PointF
        Dim Medidas0 As System.Drawing.PointF
        Dim ResulLin As System.Drawing.PointF

        If mvarNumTestVertical = 0 Then
            Return New System.Drawing.PointF(-1, -1)
        End If
        Try
            'Calculamos el valor de la mitad de la intesidad.
            ValorMitad = MedidasIluminancia.Max / 2

            'Calculamos el Indice del máximo.
            IndMax = Array.IndexOf(MedidasIluminancia, MedidasIluminancia.Max)

            'Buscamos el valor inferior más cercano a la mitad de intensidad.
            IndIni = MedidasIluminancia.Length

            MedidasLin = New System.Drawing.PointF
            Medidas0 = New System.Drawing.PointF
            ResulLin = New System.Drawing.PointF

            'Busqueda del punto más cercano inferior.
            MedidasLin.X = MedidasAngulos(IndMax)
            MedidasLin.Y = MedidasIluminancia(IndMax)
            Medidas0.X = MedidasAngulos(IndMax)
            Medidas0.Y = MedidasIluminancia(IndMax)
            For i As Integer = IndMax To MedidasIluminancia.Length - 1
                If MedidasIluminancia(i) < ValorMitad Then
                    Medidas0.X = MedidasAngulos(i)
                    Medidas0.Y = MedidasIluminancia(i)
                    If mvarNumTestVertical > 0 Then
                        If (mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) + mvarVectorOffsetTestVertical(mvarNumTestVertical - 1) >= 360 And _
                            Medidas0.X >= mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) And Medidas0.X < 360) Then
                            Medidas0.X = -360 + Medidas0.X
                        End If
                    End If
                    IndIni = i
                    Exit For
                End If
            Next

            'Calculo el punto mediante interpolacion.
            If IndIni < MedidasIluminancia.Length Then
                MedidasLin.X = MedidasAngulos(IndIni - 1)
                MedidasLin.Y = MedidasIluminancia(IndIni - 1)
                If mvarNumTestVertical > 0 Then
                    If (mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) + mvarVectorOffsetTestVertical(mvarNumTestVertical - 1) >= 360 And _
                        MedidasLin.X >= mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) And MedidasLin.X < 360) Then
                        MedidasLin.X = -360 + MedidasLin.X
                    End If
                End If

                If Medidas0.Y = MedidasLin.Y Then
                    ResulLin.X = MedidasLin.X + (Medidas0.X - MedidasLin.X) / 2
                Else
                    ResulLin.X = MedidasLin.X + (ValorMitad - MedidasLin.Y) * (Medidas0.X - MedidasLin.X) / (Medidas0.Y - MedidasLin.Y)
                End If
                ResulLin.Y = ValorMitad
            Else
                ' With no crossing, Medidas0 still holds the maximum point, so X is the angle of
                ' the maximum and Y = -1 marks the missing side.
                ResulLin.X = Medidas0.X
                ResulLin.Y = -1
            End If

            Return ResulLin

        Catch ex As Exception
            MsgBox("Error en el cálculo de la divergencia (2): " & ex.Message)
            Return New System.Drawing.PointF(-1, -1)
        End Try
    End Function


    ''' <summary>
    ''' Width between the two half-maximum points. It needs PtoDiv_1 and PtoDiv_2 already set and
    ''' may overwrite one of them.
    ''' </summary>
    Private Function Calculo_Divergencia() As Double
        'Calculo Divergencia.
        'Por definicion se debe obtener midiendo el ángulo entre los puntos donde la dis-
        'minución respecto a la intensidad máxima es del 50%.

        Try
            ' Exit Function returns the Double default 0 for horizontal tests.
            If mvarNumTestVertical = 0 Then Exit Function

            If PtoDiv_1.Y = -1 And PtoDiv_2.Y = -1 Then
                Return 0
            End If
            ' A missing side is mirrored from the found one. For example, PtoDiv_1 = (5, -1) and
            ' PtoDiv_2 = (20, 50) give PtoDiv_1.X = 5 - 15 = -10, so the result is 30.
            If PtoDiv_1.Y = -1 Then
                PtoDiv_1.Y = PtoDiv_2.Y
                PtoDiv_1.X = PtoDiv_1.X - (PtoDiv_2.X - PtoDiv_1.X)
            ElseIf PtoDiv_2.Y = -1 Then
                PtoDiv_2.Y = PtoDiv_1.Y
                PtoDiv_2.X = PtoDiv_2.X + (PtoDiv_2.X - PtoDiv_1.X)
            End If

            Return PtoDiv_2.X - PtoDiv_1.X

        Catch ex As Exception
            MsgBox("Error en el cálculo de la divergencia: " & ex.Message)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Returns the angle at the first index of the highest intensity; ties resolve to the earliest
    ''' reading.
    ''' </summary>
    Private Function Calculo_AnguloDelMaximo() As Double
        Try
            Return Format(MedidasAngulos(Array.IndexOf(MedidasIluminancia, MedidasIluminancia.Max)), "##0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo del ángulo del máximo: " & ex.Message)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Same lookup for the lowest intensity, again taking its first occurrence.
    ''' </summary>
    Private Function Calculo_AnguloDelMinimo() As Double
        Try
            Return Format(MedidasAngulos(Array.IndexOf(MedidasIluminancia, MedidasIluminancia.Min)), "##0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo del ángulo del mínimo: " & ex.Message)
            Return -1
        End Try
    End Function

    Private Function MinimoSerie() As Double
        Try
            Return Format((MedidasIluminancia.Min), "##0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo del mínimo: " & ex.Message)
            Return -1
        End Try
    End Function

    Private Function Percentil10Serie() As Double
        Dim Percentil As Integer
        Dim ValoresTemp() As Double
        Dim Percen As Integer

        Try
            Percentil = 10

            ReDim ValoresTemp(MedidasIluminancia.Count - 1)
            Array.Copy(MedidasIluminancia, ValoresTemp, MedidasIluminancia.Count)
            Array.Sort(ValoresTemp)

            ' Count * 10 / 100 is a Double, and assigning it to Integer rounds it. For example, 37
            ' readings give 3.7, which becomes 4, the fifth smallest value.
            Percen = MedidasIluminancia.Count * Percentil / 100
            Return Format((ValoresTemp(Percen)), "##0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo del percentil 10: " & ex.Message)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Population standard deviation from the mean of squares minus the squared mean. For example,
    ''' readings 2 and 4 give 10 - 9 = 1, so the result is 1.00.
    ''' </summary>
    Private Function DesviacionTipicaSerie() As Double
        Dim Mean As Double
        Dim SumSqrs As Double

        Try
            Mean = MedidasIluminancia.Average

            SumSqrs = 0
            For i As Integer = 0 To MedidasIluminancia.Count - 1
                SumSqrs = SumSqrs + MedidasIluminancia(i) * MedidasIluminancia(i)
            Next
            ' Both terms are rounded to two decimals before subtracting, so the difference carries
            ' that rounding into the square root.
            SumSqrs = Format(SumSqrs / MedidasIluminancia.Count, "##0.00") - Format((Mean * Mean), "##0.00")

            Return Format(Math.Sqrt(SumSqrs), "##0.00")
        Catch ex As Exception
            MsgBox("Error en el cálculo de la desviación típica: " & ex.Message)
            Return -1
        End Try
    End Function

End Class
