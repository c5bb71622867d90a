' Averages the visible test curves of the current mode into one series, shows its statistics, and
' lets the user make it the only series, export it as CSV, or save every round of the test to a
' tab-separated file. The shared arrays hold the series: VectorDeTests is the working set that
' averaging and activation read and rewrite, while saving reads the four per-plane arrays indexed
' 0 to 3. SeriePromedio holds the last average, and a copy is kept in the per-plane field chosen
' by mvarNumTestVertical. Which series take part is read from the grid dgvResultados by mode and
' name, so the average follows the grid's visibility column. BorrarInfo_RelativaPromedio runs
' before each new average and after activation, clearing the object, its chart series and its text
' boxes.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Shared VectorDeTests() As clsSerieTest
    Public Shared VectorDeTests_H0() As clsSerieTest
    Public Shared VectorDeTests_V1() As clsSerieTest
    Public Shared VectorDeTests_V2() As clsSerieTest
    Public Shared VectorDeTests_V3() As clsSerieTest
    Private SeriePromedio As clsSerieTest
    Private SeriePromedio_H0 As clsSerieTest
    Private SeriePromedio_V1 As clsSerieTest
    Private SeriePromedio_V2 As clsSerieTest
    Private SeriePromedio_V3 As clsSerieTest


#Region "PROMEDIOS"

    ''' <summary>
    ''' Uses the visible series with the fewest points as the base and copies it. For each base
    ''' point k, it finds in every other visible series the index whose angle is closest to base
    ''' angle k. It adds that series' illuminance at that index, then divides by the number of
    ''' visible series. Example: three visible series with 100, 98 and 101 points; the 98-point one
    ''' is the base, and each of its 98 points becomes the sum of three values divided by 3.
    ''' </summary>
    Private Sub btnPromediarMedidas_Click(sender As Object, e As EventArgs) Handles btnPromediarMedidas.Click

        Try

            Dim NumPuntosMinimo As Integer 'determinará sobre que vector se aplica el promedio (habra varias series con el mismo numerodepuntos, pero seleccionamos la primera)
            Dim FaltaMinimo As Boolean = True

            ' A return of -1 stops here, before any previous average is cleared.
            If Detectar_IndiceSerie_Seleccionada("", Nothing) = -1 Then
                MsgBox("No hay ninguna serie seleccionada. No se puede hacer el promedio.", MsgBoxStyle.Information)
                Exit Sub
            End If

            'Borramos la info relativa al promedio (si la hubiera)
            BorrarInfo_RelativaPromedio()


            'Obtenemos número mínimo de puntos y posición en el vector de series del primer vector con ese número de puntos
            Dim PosSerieBase As Integer = -1
            Dim ModoActual As String = Modo_TestActual()
            Dim ContadorSeriesActivas As Integer = 0
            For PosSerie As Integer = 0 To VectorDeTests.Count - 1
                ' Counts the visible curves of the current mode, picked by name as in the sum
                ' below, and that count is the divisor of the average below. If none qualifies,
                ' PosSerieBase stays -1 and VectorDeTests(-1) throws, which ends in the error box of
                ' the Catch.
                If Es_Visible_SerieEnGrid(ModoActual, VectorDeTests(PosSerie).NombreDeLaSerie) Then
                    ContadorSeriesActivas += 1
                    ' The first visible series seeds the minimum, and later ones replace it only
                    ' when they have strictly fewer points, so on a tie the earliest series stays
                    ' the base.
                    If FaltaMinimo Then
                        NumPuntosMinimo = VectorDeTests(PosSerie).NumPuntosSerie
                        PosSerieBase = PosSerie
                        FaltaMinimo = False
                    ElseIf NumPuntosMinimo > VectorDeTests(PosSerie).NumPuntosSerie Then
                        NumPuntosMinimo = VectorDeTests(PosSerie).NumPuntosSerie
                        PosSerieBase = PosSerie
                    End If
                End If
            Next

            'Creamos la serie promedio copiando como base la que tiene el minimo numero de puntpos
            SeriePromedio = New clsSerieTest
            ' The base's own illuminance values become the starting sum, which is why the base is
            ' skipped in the loop below but still counted in ContadorSeriesActivas.
            VectorDeTests(PosSerieBase).Copiar(SeriePromedio)
            SeriePromedio.NombreDeLaSerie = "Serie Promedio"

            For k As Integer = 0 To NumPuntosMinimo - 1
                For PosSerie As Integer = 0 To VectorDeTests.Count - 1
                    If Not PosSerie = PosSerieBase Then
                        If Es_Visible_SerieEnGrid(ModoActual, VectorDeTests(PosSerie).NombreDeLaSerie) Then
                            ' A linear nearest-angle search where the strict comparison keeps the
                            ' lower index on ties. Example: base angle 10.0 against angles 9.6,
                            ' 10.3 and 10.5 gives differences 0.4, 0.3 and 0.5, so index 1 is
                            ' used.
                            Dim MenorDif As Double = Math.Abs(SeriePromedio.MedidasAngulos(k) - VectorDeTests(PosSerie).MedidasAngulos(0))
                            Dim PosMenorDif As Integer = 0
                            For k2 As Integer = 1 To VectorDeTests(PosSerie).MedidasAngulos.Count - 1
                                If MenorDif > Math.Abs(SeriePromedio.MedidasAngulos(k) - VectorDeTests(PosSerie).MedidasAngulos(k2)) Then
                                    MenorDif = Math.Abs(SeriePromedio.MedidasAngulos(k) - VectorDeTests(PosSerie).MedidasAngulos(k2))
                                    PosMenorDif = k2
                                End If
                            Next

                            'Hacemos la suma de iluminancia existente en la serie promedio con la que estamos evaluando para lograr la media aritmetica
                            SeriePromedio.MedidasIluminancia(k) = SeriePromedio.MedidasIluminancia(k) + VectorDeTests(PosSerie).MedidasIluminancia(PosMenorDif)
                        End If
                    End If
                Next
                'Calculamos la media aritmetica
                SeriePromedio.MedidasIluminancia(k) = SeriePromedio.MedidasIluminancia(k) / ContadorSeriesActivas
            Next

            'Inicializamos elementos a calcular para la serie promedio
            SeriePromedio.Inicializar_ResultadosTest()
            ' Fills Maximo, Minimo, Media, Mediana and the other results that the text boxes below
            ' read, after the call above has reset them.
            SeriePromedio.Calculo_ResultadosTest()


            ' Stores a copy under the current plane so the export check can find it. A plane index
            ' outside 0 to 3 stores no copy.
            If Not IsNothing(SeriePromedio) Then
                Select Case mvarNumTestVertical
                    Case 0
                        SeriePromedio_H0 = New clsSerieTest
                        SeriePromedio.Copiar(SeriePromedio_H0)
                    Case 1
                        SeriePromedio_V1 = New clsSerieTest
                        SeriePromedio.Copiar(SeriePromedio_V1)
                    Case 2
                        SeriePromedio_V2 = New clsSerieTest
                        SeriePromedio.Copiar(SeriePromedio_V2)
                    Case 3
                        SeriePromedio_V3 = New clsSerieTest
                        SeriePromedio.Copiar(SeriePromedio_V3)
                End Select
            End If

            'Visualizamos los datos correspondientes al promedio
            txtProm_Max.Text = SeriePromedio.Maximo & " + " & SeriePromedio.AnguloDelMaximo
            txtProm_Min.Text = SeriePromedio.Minimo & " + " & SeriePromedio.AnguloDelMinimo
            txtProm_Media.Text = SeriePromedio.Media
            txtProm_Mediana.Text = SeriePromedio.Mediana
            txtProm_Percentil.Text = SeriePromedio.Percentil10
            txtProm_DTipica.Text = SeriePromedio.DesviacionTipica
            txtProm_NumPtos.Text = SeriePromedio.NumPuntosSerie
            ' Shows the slider value divided by 200; for example, a slider at 1000 displays 5.
            txtProm_RPM.Text = sldVelocidad.Value / 200
            txtProm_Tvuelta.Text = SeriePromedio.TiempoDeVuelta

            SeriePromedio.VisualizarDatosTest()
            ' Relies on a chart series named "Serie Promedio" existing after VisualizarDatosTest.
            ' If it does not exist, the lookup fails and the Catch reports the error.
            Chart_Actual.Series("Serie Promedio").BorderWidth = 3
            Chart_Actual.Series("Serie Promedio").MarkerSize = 5

            ' Checking the box raises CheckedChanged, which enables the average series in the
            ' chart.
            chkVisualizarPromedio.Checked = True

            MsgBox("Promedio finalizado.")

        Catch ex As Exception
            MsgBox("Error realizando el promedio de las series activas. Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the cVer cell of the first row whose cModo and cNombre match, converted to Boolean.
    ''' With duplicate rows the first one wins, and no match or any error gives False.
    ''' </summary>
    Private Function Es_Visible_SerieEnGrid(ModoTest As String, NombreSerie As String) As Boolean
        Try
            For k As Integer = 0 To dgvResultados.Rows.Count - 1
                If dgvResultados("cModo", k).Value = ModoTest And dgvResultados("cNombre", k).Value = NombreSerie Then
                    Return dgvResultados("cVer", k).Value
                End If
            Next
            Return False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    Private Sub chkVisualizarPromedio_CheckedChanged(sender As Object, e As EventArgs) Handles chkVisualizarPromedio.CheckedChanged
        ' Acts only when the series index is greater than 0, so an absent series (-1) or one in
        ' the first position is left as it is.
        If Chart_Actual.Series.IndexOf("Serie Promedio") > 0 Then
            If sender.CheckState = CheckState.Checked Then
                Chart_Actual.Series("Serie Promedio").Enabled = True
            ElseIf sender.checkstate = CheckState.Unchecked Then
                Chart_Actual.Series("Serie Promedio").Enabled = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Clears only the per-plane copy selected by mvarNumTestVertical, so the other planes keep
    ''' their stored averages. Errors are written to the console instead of being shown to the user.
    ''' </summary>
    Private Sub BorrarInfo_RelativaPromedio()
        Try

            'Borramos el Objeto relativo a la serie promedio
            SeriePromedio = Nothing
            Select Case mvarNumTestVertical
                Case 0
                    SeriePromedio_H0 = Nothing
                Case 1
                    SeriePromedio_V1 = Nothing
                Case 2
                    SeriePromedio_V2 = Nothing
                Case 3
                    SeriePromedio_V3 = Nothing
            End Select


            'Eliminamos del chart 
            Dim miChart As Windows.Forms.DataVisualization.Charting.Chart
            miChart = Chart_Actual()
            Dim index As Integer = miChart.Series.IndexOf("Serie Promedio")
            ' Uses the same greater-than-0 index test as the checkbox handler, so the series is
            ' removed only from a position after the first.
            If index > 0 Then
                miChart.Series.RemoveAt(index)
            End If

            Inicializar_Textos_Promedio()

        Catch ex As Exception
            Console.WriteLine("Error al borrar la info relativa al promedio. Error: " & ex.Message)
        End Try
    End Sub
    Private Sub Inicializar_Textos_Promedio()
        Try
            txtProm_DTipica.Text = ""
            txtProm_Max.Text = ""
            txtProm_Media.Text = ""
            txtProm_Mediana.Text = ""
            txtProm_Min.Text = ""
            txtProm_NumPtos.Text = ""
            txtProm_Percentil.Text = ""
            txtProm_RPM.Text = ""
            txtProm_Tvuelta.Text = ""
            chkVisualizarPromedio.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces every series with the average. It clears the chart and the grid rows of the current
    ''' plane, then shrinks VectorDeTests to one element holding a copy of the average. That copy is
    ''' synchronised and added to the grid, and finally the average's own state is cleared.
    ''' </summary>
    Private Sub btnActivarPromedio_Click(sender As Object, e As EventArgs) Handles btnActivarPromedio.Click

        Try
            If IsNothing(SeriePromedio) Then
                MsgBox("No se ha calculado ninguna serie promedio. No se puede continuar.", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The MsgBoxStyle flags are combined by adding them; only a Yes answer goes ahead.
            If MsgBox("La activación de la serie promedio implicará el borrado del resto de series. ¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then

                'Efectuamos el borrado del grafico y del datagridview
                Chart_Actual.Series.Clear()
                If dgvResultados.Rows.Count > 0 Then
                    BorrarFilasGrid_SegunAngulo(mvarNumTestVertical)
                End If

                'Creamos el nuevo vector de test con la única serie seleccionada (La promedio)
                ReDim VectorDeTests(0)
                VectorDeTests(0) = New clsSerieTest
                SeriePromedio.Copiar(VectorDeTests(0))
                ' Renaming it matters because BorrarInfo_RelativaPromedio, called below, removes
                ' the chart series named "Serie Promedio". Under the new name the activated series
                ' survives that call.
                VectorDeTests(0).NombreDeLaSerie = "Serie 0"

                'Actualizamos el vector de test antes de insertar el punto en el grafico
                Actualizar_VectorDeTests_Actual()

                'Añadimos la serie al grid
                AnyadirSerieAlGrid(VectorDeTests(0), True)

                ' Runs last so the SeriePromedio copy is no longer needed. The activated series
                ' now lives only in VectorDeTests(0).
                BorrarInfo_RelativaPromedio()

            End If
        Catch ex As Exception
            MsgBox("Error al activar la serie promedio. Error:" & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub btnExportarPromedio_Click(sender As Object, e As EventArgs) Handles btnExportarPromedio.Click

        Try

            ' And binds tighter than Or, so each line tests one chart together with its stored
            ' copy. If Chart_Actual matches none of the four charts, the check passes.
            If Chart_Actual.Name = chartTest.Name And IsNothing(SeriePromedio_H0) Or
                  Chart_Actual.Name = ChartVertical1.Name And IsNothing(SeriePromedio_V1) Or
                  Chart_Actual.Name = ChartVertical2.Name And IsNothing(SeriePromedio_V2) Or
                  Chart_Actual.Name = ChartVertical3.Name And IsNothing(SeriePromedio_V3) Then
                MsgBox("No se ha calculado ninguna serie promedio. No se puede continuar.", MsgBoxStyle.Information)
                Exit Sub
            End If

            SaveFileDialog1.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
            SaveFileDialog1.Title = "Guardar informe CSV."
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            ' The default file name is built from the test identifier.
            SaveFileDialog1.FileName = "Test_Promedio_" & txtIDTest.Text

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim NombreFichero As String = SaveFileDialog1.FileName
                If Not NombreFichero = "" Then
                    Dim CadenaSalida As String = ""

                    'Recogemos el nombre del test a exportar
                    CadenaSalida &= "Nombre Test: " & txtIDTest.Text & " - Fecha: " & Now & vbCrLf

                    ' Writes the X value and the first Y value of each chart point, separated by a
                    ' semicolon, using the current culture's number format. If the series is not
                    ' found at an index above 0, only the header line is written.
                    If Chart_Actual.Series.IndexOf("Serie Promedio") > 0 Then
                        'Recogemos los datos de la serie promedio
                        For k As Integer = 0 To Chart_Actual.Series("Serie Promedio").Points.Count - 1
                            CadenaSalida &= Chart_Actual.Series("Serie Promedio").Points(k).XValue & ";" & Chart_Actual.Series("Serie Promedio").Points(k).YValues(0) & vbCrLf
                        Next
                    End If

                    'Guardamos el archivo
                    Dim objWriter As New System.IO.StreamWriter(NombreFichero)
                    ' WriteLine adds one more line break after text that already ends in vbCrLf.
                    objWriter.WriteLine(CadenaSalida)
                    objWriter.Close()

                End If
            End If

        Catch ex As Exception
            MsgBox("Error al exportar csv del promedio. Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
#End Region

#Region "Guardar datos asociados a todas las vueltas de un test"
    ''' <summary>
    ''' Needs a non-empty VectorDeTests to proceed, but the file content itself comes from the four
    ''' per-plane arrays through GuardarDatos_TEST.
    ''' </summary>
    Private Sub GuardarTestsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GuardarTestsToolStripMenuItem.Click
        Try

            If IsNothing(VectorDeTests) Then
                MsgBox("No existen datos que guardar.", MsgBoxStyle.Information)
                Exit Sub
            End If

            If VectorDeTests.Length <= 0 Then
                MsgBox("No existen datos que guardar.", MsgBoxStyle.Information)
                Exit Sub
            End If

            SaveFileDialog1.Filter = "test files (*.tst)|*.tst|All files (*.*)|*.*"
            SaveFileDialog1.Title = "Guardar series de test"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            SaveFileDialog1.FileName = "Resultados_" & txtIDTest.Text

            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim NombreFichero As String = SaveFileDialog1.FileName
                If NombreFichero = "" Then Exit Sub

                If GuardarDatos_TEST(NombreFichero) Then
                    MsgBox("Test almacenado correctamente", MsgBoxStyle.Information)
                End If

            End If


        Catch ex As Exception
            ' Err.Description carries the message of the caught exception.
            MsgBox("Error: " & Err.Description, MsgBoxStyle.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Writes a text format. For each plane 0 to 3 and each series it writes a line of
    ''' tab-separated form fields ending with the chart title. Next comes a line with the name and
    ''' the start and end times, then a line of illuminance values and a line of angles, and the
    ''' series ends with "#". NumVuelta -1 writes every plane and round; otherwise only the current
    ''' plane and the round at index NumVuelta are written. Example: NumVuelta 2 on plane 1 writes
    ''' round 2 of plane 1, and planes 0, 2 and 3 add only their separators. Returns True on success
    ''' and False after showing the error.
    ''' </summary>
    Private Function GuardarDatos_TEST(NombreFichero As String, Optional NumVuelta As Integer = -1) As Boolean

        Try
            Dim CadenaSalida As String = ""
            Dim Vector_SeriesTest(0) As clsSerieTest
            Dim TituloTest As String = ""

            For numtest As Integer = 0 To 3
                ' When a plane is skipped, Vector_SeriesTest keeps what the previous plane left in
                ' it, but nothing is written because the writing code sits inside this If.
                If NumVuelta = -1 Or (NumVuelta > -1 And numtest = mvarNumTestVertical) Then
                    Select Case numtest
                        Case 0
                            Me.Realizar_Copia_Test(VectorDeTests_H0, Vector_SeriesTest)
                            If Not IsNothing(Vector_SeriesTest) Then TituloTest = chartTest.Titles(0).Text
                        Case 1
                            Me.Realizar_Copia_Test(VectorDeTests_V1, Vector_SeriesTest)
                            If Not IsNothing(Vector_SeriesTest) Then TituloTest = ChartVertical1.Titles(0).Text
                        Case 2
                            Me.Realizar_Copia_Test(VectorDeTests_V2, Vector_SeriesTest)
                            If Not IsNothing(Vector_SeriesTest) Then TituloTest = ChartVertical2.Titles(0).Text
                        Case 3
                            Me.Realizar_Copia_Test(VectorDeTests_V3, Vector_SeriesTest)
                            If Not IsNothing(Vector_SeriesTest) Then TituloTest = ChartVertical3.Titles(0).Text
                    End Select

                    ' When the copy leaves Vector_SeriesTest as Nothing, the plane contributes
                    ' only its "@@*@@" separator. TituloTest is also only updated when data
                    ' exists.
                    If Not IsNothing(Vector_SeriesTest) Then
                        For k As Integer = 0 To Vector_SeriesTest.Length - 1
                            If NumVuelta = -1 Or (NumVuelta > -1 And k = NumVuelta) Then

                                'Recogemos los controles existentes
                                CadenaSalida &= txtModelo.Text & vbTab & txtNumSerie.Text & vbTab & txtColor.Text & vbTab &
                                                txtPotencia.Text & vbTab & txtTension.Text & vbTab & txtCorriente.Text & vbTab &
                                                txtFechaIni.Text & vbTab & txtUsuario.Text & vbTab & txtFichero.Text & vbTab &
                                                txtTemperatura.Text & vbTab & nudDistancia.Value.ToString & vbTab &
                                                txtObservaciones.Text & vbTab & txtIDTest.Text & vbTab & txtA.Text & vbTab &
                                                txtB.Text & vbTab & TituloTest & vbCrLf
                                'Recogemos el nombre de la serie, la hora de inico de vuelta y la hora fin de vuelta
                                CadenaSalida &= Vector_SeriesTest(k).NombreDeLaSerie & vbTab &
                                                Format(Vector_SeriesTest(k).HoraInicioVuelta, "yy:MM:dd:HH:mm:ss:fffffff") & vbTab &
                                                Format(Vector_SeriesTest(k).HoraFinVuelta, "yy:MM:dd:HH:mm:ss:fffffff") & vbCrLf
                                ' Each value is followed by a tab, so the line ends with a
                                ' trailing tab before its line break; the angle line below has the
                                ' same layout.
                                For k1 As Integer = 0 To Vector_SeriesTest(k).MedidasIluminancia.Length - 1
                                    CadenaSalida &= Vector_SeriesTest(k).MedidasIluminancia(k1) & vbTab
                                Next
                                CadenaSalida &= vbCrLf
                                For k1 As Integer = 0 To Vector_SeriesTest(k).MedidasAngulos.Length - 1
                                    CadenaSalida &= Vector_SeriesTest(k).MedidasAngulos(k1) & vbTab
                                Next
                                CadenaSalida &= vbCrLf
                                CadenaSalida &= "#"
                            End If
                        Next
                    End If
                End If
                ' Appended for every plane index, including skipped ones, so the file always holds
                ' four separators and a reader can locate each plane's block by position.
                CadenaSalida &= "@@*@@" 'Con esta cadena de texto separaremos las series sobre las que se realizaron los test desde distintos planos
            Next


            'Recogemos la cadena de controles correspondiente a la divergencia vertical (V1, V2 o V3)
            CadenaSalida &= "%%*%%" & Extraer_Cadenas_Controles_DivergenciaVertical_ParaTest()


            ' The StreamWriter created from a path overwrites any existing file with that name.
            Dim objWriter As New System.IO.StreamWriter(NombreFichero)
            objWriter.WriteLine(CadenaSalida)
            objWriter.Close()

            GuardarDatos_TEST = True
        Catch ex As Exception
            MsgBox("Error al guardar Test: " & Err.Description, MsgBoxStyle.Information)
            GuardarDatos_TEST = False
        End Try


    End Function
    ''' <summary>
    ''' Reads the controls named by Lista_Controles in order, searching nested containers. It takes
    ''' the text, numeric value or checked state depending on the control type, and ends each value
    ''' with "#;#". A name that finds no control makes the indexing throw, and the whole result
    ''' becomes an empty string.
    ''' </summary>
    Private Function Extraer_Cadenas_Controles_DivergenciaVertical_ParaTest() As String
        Try

            Dim CadenaControles As String = ""
            Dim ValorControl As String = ""
            Dim Controles() As String = Lista_Controles()
            Dim Control1 As Control = Nothing

            For k As Integer = 0 To Controles.Length - 1
                Control1 = Me.Controls.Find(Controles(k), True)(0)
                If TypeOf (Control1) Is ComboBox Or TypeOf (Control1) Is TextBox Or TypeOf (Control1) Is Label Or TypeOf (Control1) Is MaskedTextBox Then
                    ValorControl = Control1.Text
                ElseIf TypeOf (Control1) Is NumericUpDown Then
                    ValorControl = DirectCast(Control1, NumericUpDown).Value
                ElseIf TypeOf (Control1) Is DevComponents.DotNetBar.Controls.Slider Then
                    ValorControl = DirectCast(Control1, DevComponents.DotNetBar.Controls.Slider).Value
                ElseIf TypeOf (Control1) Is CheckBox Then
                    ' Boolean states are turned into their text form when assigned to the String
                    ' variable.
                    ValorControl = DirectCast(Control1, CheckBox).Checked
                ElseIf TypeOf (Control1) Is RadioButton Then
                    ValorControl = DirectCast(Control1, RadioButton).Checked
                End If
                CadenaControles &= ValorControl & "#;#"
            Next
            Extraer_Cadenas_Controles_DivergenciaVertical_ParaTest = CadenaControles
        Catch ex As Exception
            Extraer_Cadenas_Controles_DivergenciaVertical_ParaTest = ""
        End Try
    End Function
#End Region

End Class
