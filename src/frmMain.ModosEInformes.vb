Option Explicit On
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents btnPararTest As DevComponents.DotNetBar.ButtonX

    Private HiloFotometro As System.Threading.Thread

    Private Sub ModoContinuoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModoContinuoToolStripMenuItem.Click, mnuTestHorizontal.Click, mnuTestVertical.Click, mnuTestHor_Vert.Click
        'Modo Fotómetro
        Try
            ' Four menu items share this handler, and the sender is told apart by its name through
            ' a late-bound call.
            If sender.name = "ModoContinuoToolStripMenuItem" Then
                If ModoContinuoToolStripMenuItem.CheckState = CheckState.Checked Then
                    ModoTestToolStripMenuItem.Enabled = False
                    ' Must be set before IniciarHiloMediciones, because the loop in
                    ' TomarMedidasModoContinuo tests this flag first and would exit at once.
                    mvarModoInterrogacionContinua = True

                    btnPararTest.Enabled = False
                    btnEjecutarTest.Enabled = False
                    mnuEjecutarTest.Enabled = False
                    IniciarHiloMediciones()
                Else
                    PararHiloMediciones()

                    ' This re-enables the test controls that were disabled when continuous mode
                    ' was switched on.
                    Call HabilitarControlesTest(True)
                    ModoTestToolStripMenuItem.Enabled = True
                End If

            ElseIf sender.name = mnuTestVertical.Name Or sender.name = mnuTestHorizontal.Name Or sender.name = mnuTestHor_Vert.Name Then 'Modo Test
                If mnuTestHor_Vert.Checked Or mnuTestHorizontal.Checked Or mnuTestVertical.Checked Then
                    ' Setting Checked from code raises CheckedChanged, not Click. The continuous
                    ' branch of this handler therefore does not run here, and no thread is started
                    ' or stopped.
                    ModoContinuoToolStripMenuItem.Checked = False
                Else
                    ModoContinuoToolStripMenuItem.Checked = True
                End If
            End If
        Catch ex As Exception
            Console.WriteLine("Error en mnuModo. Error: " & ex.Message)
        End Try
    End Sub

    Public Sub IniciarHiloMediciones()
        Try

            ' Returns only when the thread is alive and the continuous flag is on. If the flag was
            ' already cleared but the old loop has not yet left its sleep, a second thread is
            ' created.
            If (HiloFotometro IsNot Nothing AndAlso HiloFotometro.IsAlive) And mvarModoInterrogacionContinua = True Then
                Return
            End If

            HiloFotometro = New System.Threading.Thread(AddressOf TomarMedidasModoContinuo)

            HiloFotometro.Name = "Hilo fotómetro"
            ' IsBackground stays False, so while the loop runs the process does not exit until the
            ' flag is cleared.
            HiloFotometro.Priority = ThreadPriority.BelowNormal

            HiloFotometro.Start()
        Catch ex As Exception
            MsgBox("Error al iniciar el hilo de estado: " & Err.Description, vbCritical, "Error")
        End Try
    End Sub

    Public Sub PararHiloMediciones()
        Try
            If HiloFotometro IsNot Nothing AndAlso HiloFotometro.IsAlive Then
                ' Stopping only clears the flag, with no Join. The thread can still finish one
                ' more reading and the 500 ms sleep before it ends.
                mvarModoInterrogacionContinua = False
            End If
        Catch ex As Exception
            MsgBox("Error al cerrar el hilo: " & ex.Message, vbCritical, "Error")
        End Try
    End Sub

    Public Sub TomarMedidasModoContinuo()
        Try
            Do While mvarModoInterrogacionContinua = True
                TomarMedidaFotometro()
                ' Readings are spaced by this 500 ms plus the time TomarMedidaFotometro takes.
                System.Threading.Thread.Sleep(500)
            Loop
        Catch ex As Exception
            ' Any exception ends the loop and the thread, and it is only written to the console.
            Console.WriteLine("Error en hilo mediciones: " & Err.Description)
        End Try
    End Sub

    Private Sub mnuSobre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSobre.Click
        frmIntro.ShowDialog()
    End Sub

    Private Sub GuardarResultadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarResultadosToolStripMenuItem.Click
        'Modo Test. Solo guardamos el percentil que se muestra. No se guardan los datos de interrogación continua.
        'Se puede cambiar la gráfica que se muestra y para salvar esa gráfica se cambiará la seleccionar. Para que se salven
        'todas las gráficas (o el proceso automático de tomas de muestra) se pulsará sobre la opción 'Guardar resultados de todos los tests'.
        'Esto lo hice para gestionar mejor la cantidad de datos que genera el test. Si guardando cada prueba.
        Dim mifichero As String

        Dim MiFilaSeleccionada As Integer

        Try
            'Nos aseguramos que existe una serie que guardar
            If IsNothing(VectorDeTests) Then
                MsgBox("No existen datos que guardar.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                ' After a new test, ReDim VectorDeTests(0) leaves Length 1 with a Nothing element,
                ' so this check passes.
                If VectorDeTests.Length <= 0 Then
                    MsgBox("No existen datos que guardar.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If

            MiFilaSeleccionada = Detectar_IndiceSerie_Seleccionada("", Nothing)

            ' Only exactly one visible series can be exported. -1 means none is visible and -2
            ' means several are.
            If MiFilaSeleccionada = -1 Then
                MsgBox("No hay ninguna gráfica visible. No se puede realizar la exportación.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            ElseIf MiFilaSeleccionada = -2 Then
                MsgBox("Hay varias gráficas visibles. No se puede realizar la exportación.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            With SaveFileDialog1
                .Filter = "All files (*.*)|*.*"
                .Title = "Guardar resultados (CSV, TST, PDF)."
                .FilterIndex = 1
                .RestoreDirectory = True
                .FileName = "Test_" & txtIDTest.Text & "_" & Modo_TestActual()
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    mifichero = .FileName

                    If mifichero <> "" Then
                        Dim myString As String
                        'Primero sacamos la información sobre el test en el fichero CSV
                        myString = "Nombre Test: " & txtIDTest.Text & " - Fecha: " & CStr(Now()) & " - Tipo Test: " & Modo_TestActual() & vbCrLf

                        ' Double values are concatenated with the current culture, so the decimal
                        ' separator may be a comma. The ";" keeps X and Y apart. Example:
                        ' "90;1523,4".
                        For iSerie As Integer = 0 To Chart_Actual().Series(MiFilaSeleccionada).Points.Count - 1
                            myString = myString & Chart_Actual().Series(MiFilaSeleccionada).Points(iSerie).XValue & ";" & Chart_Actual().Series(MiFilaSeleccionada).Points(iSerie).YValues(0) & vbCrLf
                        Next

                        ' The extension is appended to whatever name was chosen, so picking
                        ' "a.csv" writes "a.csv.csv".
                        Dim MiFichero_CSV_Test As New System.IO.StreamWriter(mifichero & ".csv")
                        ' myString already ends in vbCrLf, so WriteLine leaves one blank line at
                        ' the end.
                        MiFichero_CSV_Test.WriteLine(myString)
                        MiFichero_CSV_Test.Close()

                        'Sacamos la información de las series en formato binario
                        GuardarDatos_TEST(mifichero & ".tst", MiFilaSeleccionada)

                        Dim MiVectorTestVert As Integer()
                        ' There is one slot per test: 0 horizontal, 1 to 3 vertical. -1000 marks a
                        ' test that is not exported. mvarNumTestVertical must be 0 to 3, otherwise
                        ' the assignment throws and the catch below reports it.
                        MiVectorTestVert = {-1000, -1000, -1000, -1000}
                        MiVectorTestVert(mvarNumTestVertical) = MiFilaSeleccionada

                        'Sacamos la información en PDF
                        txtFichero.Text = IO.Path.GetFileName(mifichero & ".pdf")
                        Call CrearPDF(mifichero & ".pdf", MiVectorTestVert)

                        MsgBox("Datos guardados con éxito.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                    End If
                End If
            End With

        Catch ex As Exception
            MsgBox("Error al guardar resultados: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Try

    End Sub

    Private Sub GuardarResultadosTodosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarResultadosTodosToolStripMenuItem.Click
        'Modo Test, se guardan todas las gráficas de los test y según el tipo de interrogación manual o automática.

        Dim mifichero As String

        ' Slot 0 is chartTest, slots 1 to 3 are ChartVertical1 to ChartVertical3.
        ' Detectar_IndiceSerie_Seleccionada_TodosTest fills them and the two name lists.
        Dim mvarVectorIndexGraficas() As Integer = {-1000, -1000, -1000, -1000}
        Dim strVertSinTitulo As String = ""
        Dim strVertVariasSeries As String = ""

        Try
            Detectar_IndiceSerie_Seleccionada_TodosTest(strVertSinTitulo, strVertVariasSeries, mvarVectorIndexGraficas, True)

            If strVertSinTitulo <> "" Then
                MsgBox("No se puede guardar los resultados. No hay ninguna gráfica visible en los Tests: " & strVertSinTitulo, MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            ElseIf strVertVariasSeries <> "" Then
                MsgBox("No se puede guardar los resultados. Hay varias gráficas visibles en los Tests: " & strVertVariasSeries, MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            ' And binds tighter than Or, so this reads as (horizontal tab visible and chartTest
            ' has a series) or (vertical tab visible and any of the three vertical charts has
            ' one). The empty Then branch lets the save go on.
            If sTabHorizontal.Visible And mvarVectorIndexGraficas(0) > -1 Or sTabVertical.Visible And (mvarVectorIndexGraficas(1) > -1 Or mvarVectorIndexGraficas(2) > -1 Or mvarVectorIndexGraficas(3) > -1) Then
            Else
                MsgBox("No se puede guardar los resultados porque no hay nada ninguna serie seleccionada en ningún Test.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            With SaveFileDialog1
                .Filter = "All files (*.*)|*.*"
                .Title = "Guardar resultados (CSV, TST, PDF)."
                .FilterIndex = 1
                .RestoreDirectory = True
                .FileName = "Test_" & txtIDTest.Text & "_" & Modo_TestActual()

                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    mifichero = .FileName
                    If mifichero <> "" Then
                        Dim myString As String
                        'Primero sacamos la información sobre el test en el fichero CSV
                        myString = "Nombre Test: " & txtIDTest.Text & " - Fecha: " & CStr(Now()) & vbCrLf & vbCrLf

                        If mvarVectorIndexGraficas(0) > -1 Then
                            myString = myString & "Tipo Test: Horz." & vbCrLf
                            For iSerie As Integer = 0 To chartTest.Series(mvarVectorIndexGraficas(0)).Points.Count - 1
                                ' "0.##" rounds to at most two decimals: 1523.456 gives "1523.46"
                                ' and 12 gives "12". The single-chart save writes values
                                ' unrounded.
                                myString = myString & chartTest.Series(mvarVectorIndexGraficas(0)).Points(iSerie).XValue & ";" & Format(chartTest.Series(mvarVectorIndexGraficas(0)).Points(iSerie).YValues(0), "0.##") & vbCrLf
                            Next
                        End If

                        If mvarVectorIndexGraficas(1) > -1 Then
                            ' Slot 1 of mvarVectorIndexGraficas belongs to ChartVertical1, but its
                            ' angle is mvarVectorAngulosTestVertical(0). The angle index is one
                            ' lower.
                            myString = myString & vbCrLf & vbCrLf & "Tipo Test: Vert. " & mvarVectorAngulosTestVertical(0) & vbCrLf
                            For iSerie As Integer = 0 To ChartVertical1.Series(mvarVectorIndexGraficas(1)).Points.Count - 1
                                myString = myString & ChartVertical1.Series(mvarVectorIndexGraficas(1)).Points(iSerie).XValue & ";" & Format(ChartVertical1.Series(mvarVectorIndexGraficas(1)).Points(iSerie).YValues(0), "0.##") & vbCrLf
                            Next
                        End If
                        If mvarVectorIndexGraficas(2) > -1 Then
                            myString = myString & vbCrLf & vbCrLf & "Tipo Test: Vert. " & mvarVectorAngulosTestVertical(1) & vbCrLf
                            For iSerie As Integer = 0 To ChartVertical2.Series(mvarVectorIndexGraficas(2)).Points.Count - 1
                                myString = myString & ChartVertical2.Series(mvarVectorIndexGraficas(2)).Points(iSerie).XValue & ";" & Format(ChartVertical2.Series(mvarVectorIndexGraficas(2)).Points(iSerie).YValues(0), "0.##") & vbCrLf
                            Next
                        End If

                        If mvarVectorIndexGraficas(3) > -1 Then
                            myString = myString & vbCrLf & vbCrLf & "Tipo Test: Vert. " & mvarVectorAngulosTestVertical(2) & vbCrLf
                            For iSerie As Integer = 0 To ChartVertical3.Series(mvarVectorIndexGraficas(3)).Points.Count - 1
                                myString = myString & ChartVertical3.Series(mvarVectorIndexGraficas(3)).Points(iSerie).XValue & ";" & Format(ChartVertical3.Series(mvarVectorIndexGraficas(3)).Points(iSerie).YValues(0), "0.##") & vbCrLf
                            Next
                        End If

                        Dim MiFichero_CSV_Test As New System.IO.StreamWriter(mifichero & ".csv")
                        MiFichero_CSV_Test.WriteLine(myString)
                        MiFichero_CSV_Test.Close()

                        'Sacamos la información de las series en formato binario
                        GuardarDatos_TEST(mifichero & ".tst", -1)

                        'Sacamos la información en PDF
                        Call CrearPDF(mifichero & ".pdf", mvarVectorIndexGraficas)

                        MsgBox("Datos guardados con éxito.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                    End If
                End If
            End With

        Catch ex As Exception
            MsgBox("Error al guardar resultados: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End Try

    End Sub

    Private Sub NuevoTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoTestToolStripMenuItem.Click
        'Se dejan inicializadas las variables para que se mueva en el matriz siguiente.

        Dim valTestVert As Integer

        If MsgBox("Se van a eliminar los datos actuales. ¿Desea continuar?", vbYesNo) = vbNo Then
            Exit Sub
        Else
            valTestVert = mvarNumTestVertical

            ' Each array keeps one element set to Nothing. btn1muestra and btnNmuestras test
            ' element 0 for Nothing.
            ReDim VectorDeTests(0)
            ReDim VectorDeTests_H0(0)
            ReDim VectorDeTests_V1(0)
            ReDim VectorDeTests_V2(0)
            ReDim VectorDeTests_V3(0)

            'Borran los charts
            chartTest.Series.Clear()
            ChartVertical1.Series.Clear()
            ChartVertical2.Series.Clear()
            ChartVertical3.Series.Clear()

            dgvResultados.Rows.Clear()

            ' BorrarInfo_RelativaPromedio is called once with mvarNumTestVertical at each of 0 to
            ' 3. The value saved in valTestVert is restored afterwards.
            mvarNumTestVertical = 0 'TestHorizontal
            BorrarInfo_RelativaPromedio()
            mvarNumTestVertical = 1 'Test 1
            BorrarInfo_RelativaPromedio()
            mvarNumTestVertical = 2 'Test 2
            BorrarInfo_RelativaPromedio()
            mvarNumTestVertical = 3 'Test 3
            BorrarInfo_RelativaPromedio()
            mvarNumTestVertical = valTestVert

            lblResultados.Text = ""
            pnlResultados.Visible = False
            ' chartTest must already have at least one title.
            chartTest.Titles(0).Text = "Resultados"

        End If
    End Sub

    Private Sub Graficar_Resultado_Resumen(ByVal NumSerie As Integer)
        'Tanto si pulsas sobre tituloPorVolumen, que debería cambiar el tipo de gráfica de cada serie, como mediante un rbn podemos mostrar valores resumen (máximo, minimo, ...)
        Try
            Dim Grafica_Actual As Chart
            Grafica_Actual = Chart_Actual()

            'Antes de graficar el nuevo promedio, borramos los anteriores
            If Grafica_Actual.Series.IndexOf("Máximo") > 0 Then Grafica_Actual.Series.Remove(Grafica_Actual.Series("Máximo"))
            If Grafica_Actual.Series.IndexOf("Mínimo") > 0 Then Grafica_Actual.Series.Remove(Grafica_Actual.Series("Mínimo"))
            If Grafica_Actual.Series.IndexOf("Media") > 0 Then Grafica_Actual.Series.Remove(Grafica_Actual.Series("Media"))
            If Grafica_Actual.Series.IndexOf("Percentil") > 0 Then Grafica_Actual.Series.Remove(Grafica_Actual.Series("Percentil"))
            ' The divergence bracket goes too, so that no line of its own sits between the curves.
            If Grafica_Actual.Series.IndexOf("Div") > 0 Then Grafica_Actual.Series.Remove(Grafica_Actual.Series("Div"))

            ' A negative row only clears the old summary lines.
            If NumSerie < 0 Then Exit Sub

            Dim MiSerie As Series = Nothing

                Dim mvarValorResumen As Double

                If rbnMaxima.Checked Then
                    MiSerie = Grafica_Actual.Series.Add("Máximo")
                    ' The summary is one constant Y value, taken from the selected series, drawn
                    ' across every angle of the test.
                    mvarValorResumen = VectorDeTests(NumSerie).Maximo
                ElseIf rbnMinima.Checked Then
                    MiSerie = Grafica_Actual.Series.Add("Mínimo")
                    mvarValorResumen = VectorDeTests(NumSerie).Minimo
                ElseIf rbnMedia.Checked Then
                    MiSerie = Grafica_Actual.Series.Add("Media")
                    mvarValorResumen = VectorDeTests(NumSerie).Media
                Else
                    MiSerie = Grafica_Actual.Series.Add("Percentil")
                    ' This branch covers rbnPercentil, and also the case where no radio button is
                    ' checked.
                    mvarValorResumen = VectorDeTests(NumSerie).Percentil10
                End If

                If Grafica_Actual.Name = chartTest.Name Then
                    ' On chartTest the line takes the chart type of series 0, so it shares the
                    ' polar or cartesian axes of the data. Other charts always use Line.
                    MiSerie.ChartType = Grafica_Actual.Series(0).ChartType
                Else
                    MiSerie.ChartType = SeriesChartType.Line
                End If

                MiSerie.MarkerStyle = MarkerStyle.None
                MiSerie.Color = Color.Brown
                MiSerie.BorderWidth = 2

                Dim iSerie As Integer
                ' X values always come from VectorDeTests(0), whatever NumSerie is. MedidasAngulos
                ' must be at least as long as MedidasIluminancia.
                Dim mvarTamaño As Integer = VectorDeTests(0).MedidasIluminancia.Length

                If MiSerie.ChartType = SeriesChartType.Polar Then 'Para cuando se hace la prueba, el ángulo calculado llega a 356 entonces lo pasamos a angulos entre 4 y -4
                    ' A polar chart closes the ring itself. The last angle is dropped and the
                    ' point at X = 0 added below closes it. For example, 90 readings give 89
                    ' angles plus (0, value), so 90 points.
                    mvarTamaño = mvarTamaño - 1 'Pues el polar la coma la cierra
                End If

                Dim valX As Double = 0

                For iSerie = 0 To mvarTamaño - 1
                    valX = VectorDeTests(0).MedidasAngulos(iSerie)
                    If mvarNumTestVertical > 0 AndAlso mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) + mvarVectorOffsetTestVertical(mvarNumTestVertical - 1) >= 360 AndAlso (valX >= CDbl(mvarVectorAngulosTestVertical(mvarNumTestVertical - 1)) And valX < 360) Then
                        'hay que convertir, ej. ptoIni 270º ptoFin 280. Tenemos un punto en 290º y lo pasamos a -290
                        valX = -360 + valX
                    End If
                    MiSerie.Points.AddXY(valX, mvarValorResumen)

                Next

                If MiSerie.ChartType = SeriesChartType.Polar Then 'Para cuando se hace la prueba, el ángulo calculado llega a 356 entonces lo pasamos a angulos entre 4 y -4
                    MiSerie.Points.AddXY(0, mvarValorResumen)
                End If


            If mvarNumTestVertical > 0 Then
                'Alfotométro

                If VectorDeTests(NumSerie).PtoDiv_1.Y > -1 And VectorDeTests(NumSerie).PtoDiv_2.Y > -1 Then
                    ' The four points draw a bracket: (x1,0), (x1,y1), (x2,y2), (x2,0). The line
                    ' is skipped when either point has Y of -1 or less.
                    MiSerie = Grafica_Actual.Series.Add("Div")
                    Grafica_Actual.Series("Div").IsVisibleInLegend = False

                    'Trazo linea con Pto inicial y final
                    MiSerie.ChartType = (SeriesChartType.Line)

                    'Primero un punto en 0 en el eje y (para el punto intermedio en x, y=0)
                    MiSerie.Points.AddXY(VectorDeTests(NumSerie).PtoDiv_1.X, 0)

                    'Luego en el centro en X, antes de la línea
                    MiSerie.Points.AddXY(VectorDeTests(NumSerie).PtoDiv_1.X, VectorDeTests(NumSerie).PtoDiv_1.Y)

                    MiSerie.Points.AddXY(VectorDeTests(NumSerie).PtoDiv_2.X, VectorDeTests(NumSerie).PtoDiv_2.Y)

                    'Luego en el centro en X, despues de la línea
                    MiSerie.Points.AddXY(VectorDeTests(NumSerie).PtoDiv_2.X, 0)

                End If
            End If
        Catch ex As Exception
            Console.WriteLine("Error al graficar el percentil. Error: " & ex.Message)
        End Try

    End Sub

    Private Sub txtObservaciones_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObservaciones.TextChanged
        'Evita saltos de líneas
        Dim miPos As Integer
        Try
            If InStr(txtObservaciones.Text, vbCrLf) Then
                miPos = txtObservaciones.SelectionStart
                ' Each CRLF, two characters, becomes one space, so the caret moves back one.
                ' Example: Enter at position 10 leaves the caret at 9. Setting Text raises this
                ' event again, which then finds no CRLF.
                txtObservaciones.Text = txtObservaciones.Text.Replace(vbCrLf, " ")
                txtObservaciones.Select(miPos - 1, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Reproductor As System.Media.SoundPlayer

    Private Sub Alarma_Musical(Interruptor As Boolean)
        Try
            If Interruptor Then
                Reproductor = New System.Media.SoundPlayer(MELODIA)
                Reproductor.Load()
                Reproductor.Play()
            ElseIf Reproductor IsNot Nothing Then
                Reproductor.Stop()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rbnMaxima_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnMedia.CheckedChanged, rbnMinima.CheckedChanged, rbnPercentil.CheckedChanged, rbnMaxima.CheckedChanged

        Dim miFila As Integer

        Try
            ' The handler fires for the button being unchecked as well. Only the newly checked one
            ' acts.
            If sender.checked = True Then 'no voy por el valor
                'Llamar a una funcion que grafique el resultado
                miFila = Detectar_IndiceSerie_Seleccionada("", Nothing)
                If miFila <> -1 And miFila <> -2 Then
                    Graficar_Resultado_Resumen(miFila)
                End If

                'Si esta checkado guardamos cual es porque ya no hacemos más comprobaciones
                Select Case mvarNumTestVertical
                    Case 0 'Horizontales
                        ' Element 0 of the per-test array must exist. If it is Nothing, the
                        ' exception is swallowed and the choice is not stored.
                        VectorDeTests_H0(0).GraficaResumen = sender.name

                    Case 1 'Vert 1
                        VectorDeTests_V1(0).GraficaResumen = sender.name
                    Case 2 'Vert 2
                        VectorDeTests_V2(0).GraficaResumen = sender.name
                    Case 3 'Vert 3
                        VectorDeTests_V3(0).GraficaResumen = sender.name
                End Select
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn1muestra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1muestra.Click
        Try
            If IsNothing(VectorDeTests(0)) Then
                MsgBox("Primero pulsar 'Emular paso por cero' para incializar las varibles.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            'Ejecutamos una mediciones con mis datos con medidas aleatorias distintas pero con todos los datos correctos
            Call LeerFichero_TramaFicticia()

            ' The array stays Nothing when the file is missing, and then no reading is taken and
            ' no message is shown.
            If Not IsNothing(mvarMiTramaFicticia) Then
                TomarMedidaFotometro()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try


    End Sub

    Private Sub btnNmuestras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNmuestras.Click
        Try
            If IsNothing(VectorDeTests(0)) Then
                MsgBox("Primero pulsar 'Emular paso por cero' para incializar las varibles.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            'Ejecutamos una mediciones con mis datos con medidas aleatorias distintas pero con todos los datos correctos
            Call LeerFichero_TramaFicticia()

            If Not IsNothing(mvarMiTramaFicticia) Then
                If btnNmuestras.Text = "N muest." Then
                    btnNmuestras.Text = "Fin"
                    ' The button caption doubles as the loop state. DoEvents lets a second click
                    ' run this handler again and set the text back to "N muest.", which ends the
                    ' loop on the UI thread.
                    Do While btnNmuestras.Text = "Fin"
                        TomarMedidaFotometro()
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                ElseIf btnNmuestras.Text = "Fin" Then
                    btnNmuestras.Text = "N muest."
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try

    End Sub

    Private Sub LeerFichero_TramaFicticia()
        Try
            ' The file is read only once. Later calls reuse the cached lines even if the file
            ' changes.
            If Not IsNothing(mvarMiTramaFicticia) Then Exit Sub

            'Para poder cargar las muestras().
            Dim strRutaArchivosDatos As String = My.Application.Info.DirectoryPath.Replace("\Galvinia\bin\Debug", "").Replace("\Galvinia\bin\x86\Debug", "") & "\Medidas Aleatorias Distintas.txt"

            ' Stripping the Debug and Release bin folders, and their x86 variants, makes a run
            ' from the build output look for the file above the project folder. Anywhere else the
            ' exe folder is used.
            strRutaArchivosDatos = strRutaArchivosDatos.Replace("\Galvinia\bin\Release", "").Replace("\Galvinia\bin\x86\Release", "")

            If System.IO.File.Exists(strRutaArchivosDatos) = True Then
                mvarMiTramaFicticia = System.IO.File.ReadAllLines(strRutaArchivosDatos, System.Text.Encoding.UTF8)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try
    End Sub

End Class
