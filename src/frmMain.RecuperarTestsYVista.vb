' Loads a saved test file back into the main form and offers chart display options and export of
' the results table. The load handler first resets the test arrays, charts, grid and input
' controls. It then splits the file into a configuration section and a test section. The
' configuration section refills controls by position. The test section is cut into four slots, one
' horizontal and three vertical, and each slot is parsed series by series into clsSerieTest
' objects. Each slot is then added to the grid and copied into its own array. The menu handlers
' apply marker style, visibility and line width to the series of all four charts, and export
' writes the grid rows to a text file.
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a .tst file that holds two sections split by "%%*%%". The test section is split by
    ''' "@@*@@" into exactly four test slots, and each slot is split by "#" into series. Any parse
    ''' error, such as a missing section or slot, reaches the outer Catch and is shown as a message,
    ''' with the form already cleared.
    ''' </summary>
    Private Sub RecuperarTestsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecuperarTestsToolStripMenuItem.Click
        Try
            ' The overwrite warning is shown only when a first series is already loaded; an empty
            ' or Nothing array skips straight to the file dialog.
            If Not IsNothing(VectorDeTests) Then
                If VectorDeTests.Length > 0 AndAlso Not IsNothing(VectorDeTests(0)) Then
                    ' Confirmación!
                    If MsgBox("Se van a eliminar los datos actuales. ¿Desea continuar?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' Elegimos el fichero y lo leemos
            ofdAbrirArchivo.Filter = "test files (*.tst)|*.tst|All files (*.*)|*.*"
            ofdAbrirArchivo.Title = "Recuperar series de test"
            ' FileName is emptied before showing the dialog, so an empty name afterwards means the
            ' user cancelled and the current data stays untouched.
            ofdAbrirArchivo.FileName = ""
            ofdAbrirArchivo.FilterIndex = 1
            ofdAbrirArchivo.RestoreDirectory = True
            ofdAbrirArchivo.ShowDialog()
            If ofdAbrirArchivo.FileName = "" Then
                Exit Sub
            End If

            ' Limpiamos el formulario
            ReDim VectorDeTests(0)
            ReDim VectorDeTests_H0(0)
            ReDim VectorDeTests_V1(0)
            ReDim VectorDeTests_V2(0)
            ReDim VectorDeTests_V3(0)

            ' All four charts are emptied so that series from the previous file do not stay mixed
            ' with the new ones.
            chartTest.Series.Clear()
            ChartVertical1.Series.Clear()
            ChartVertical2.Series.Clear()
            ChartVertical3.Series.Clear()

            dgvResultados.Rows.Clear()

            ' mvarNumTestVertical is set to each of 0 to 3 before a call, so
            ' BorrarInfo_RelativaPromedio runs once under each test index.
            mvarNumTestVertical = 0
            BorrarInfo_RelativaPromedio()
            mvarNumTestVertical = 1
            BorrarInfo_RelativaPromedio()
            mvarNumTestVertical = 2
            BorrarInfo_RelativaPromedio()
            mvarNumTestVertical = 3
            BorrarInfo_RelativaPromedio()

            ' Both tabs are hidden here and made visible again only for the slots that the file
            ' actually contains.
            sTabHorizontal.Visible = False
            sTabVertical.Visible = False

            lblResultados.Text = ""
            pnlResultados.Visible = False

            ' The previous A and B values are captured before the text boxes are cleared. Later
            ' they are used to warn when the file brings different values, and as a fallback for
            ' files that have no A/B fields.
            Dim tmpA As String = CorreccionDecimal(txtA.Text)
            Dim tmpB As String = CorreccionDecimal(txtB.Text)

            ' Limpiamos los controles
            txtModelo.Text = ""
            txtNumSerie.Text = ""
            txtColor.Text = ""
            txtPotencia.Text = ""
            txtTension.Text = ""
            txtCorriente.Text = ""
            txtFechaIni.Text = ""
            txtUsuario.Text = ""
            txtFichero.Text = ""
            txtTemperatura.Text = ""
            nudDistancia.Value = 1
            txtObservaciones.Text = ""
            txtIDTest.Text = ""
            chartTest.Titles(0).Text = "Resultados"

            txtA.Text = ""
            txtB.Text = ""
            nudAng_1.Value = 0
            nudAng_2.Value = 0
            nudAng_3.Value = 0
            nudTestVert1_Offset.Value = 1
            nudTestVert2_Offset.Value = 1
            nudTestVert3_Offset.Value = 1
            rbnPaso1grado.Checked = True
            nudIntervaloPaso.Value = 0.01
            nudNumPasosTest.Value = 1
            sldSegundosRampas.Value = 0
            sldVelocidad.Value = 0
            lblSegRampa.Text = "1 ms."
            lblVelocidad.Text = "0"

            ' Leemos los datos del fichero de entrada
            Dim Secciones = Split(System.IO.File.ReadAllText(ofdAbrirArchivo.FileName), "%%*%%")
            ' The second section carries the control settings; it is applied before the tests are
            ' parsed, so the header values read below overwrite any shared controls.
            Rellenar_Controles_DivergenciaVertical_DesdeTest(Secciones(1))

            ' PrimerTestLeido limits the A/B change warning to the first series that has A/B
            ' fields. UltimoTestLeido remembers the highest slot that was present so it can be
            ' shown at the end.
            Dim PrimerTestLeido As Boolean = True
            Dim UltimoTestLeido As Integer = -1

            ' Dividimos cada Test
            Dim Tests_separado As String() = Split(Secciones(0), "@@*@@")
            ' Slot 0 is the horizontal test and slots 1 to 3 are the vertical tests; an empty slot
            ' is skipped entirely.
            For numtest = 0 To 3
                If Tests_separado(numtest) <> "" Then
                    ' The mode and the vertical index are set per slot before its series are
                    ' parsed, because the grid, the copies and the chart title below depend on
                    ' them.
                    Dim series = Split(Tests_separado(numtest), "#")
                    Select Case numtest
                        Case 0
                            mvarTipoTest = "Horz."
                            mvarNumTestVertical = 0
                        Case 1
                            mvarTipoTest = "Vert."
                            mvarNumTestVertical = 1
                            If series.Length > 0 Then
                                sTabVertical.Visible = True
                            End If
                        Case 2
                            mvarTipoTest = "Vert."
                            mvarNumTestVertical = 2
                            If series.Length > 0 Then
                                sTabVertical.Visible = True
                            End If
                        Case 3
                            mvarTipoTest = "Vert."
                            mvarNumTestVertical = 3
                            If series.Length > 0 Then
                                sTabVertical.Visible = True
                            End If
                    End Select

                    ' Leemos las series
                    For serie = 0 To series.Length - 1
                        ' Pieces of 10 characters or fewer are ignored, which drops the empty text
                        ' after a trailing "#" separator.
                        If series(serie).Length > 10 Then
                            ' VectorDeTests is shared by every slot and is resized to serie + 1
                            ' here. It therefore ends up sized by the last series kept in the
                            ' current slot.
                            ReDim Preserve VectorDeTests(serie)
                            VectorDeTests(serie) = New clsSerieTest
                            Dim datos() As String = Split(series(serie), vbCrLf)

                            ' Dividimos los datos del Test
                            Dim cabecera() As String = Split(datos(0), vbTab)
                            ' Header fields 0 to 11 are required; each value is stored both in the
                            ' series and in the matching form control, so the controls end up
                            ' showing the last series read.
                            VectorDeTests(serie).ModeloLinterna = cabecera(0)
                            txtModelo.Text = cabecera(0)
                            VectorDeTests(serie).NumeroDeSerie = cabecera(1)
                            txtNumSerie.Text = cabecera(1)
                            VectorDeTests(serie).Color = cabecera(2)
                            txtColor.Text = cabecera(2)
                            VectorDeTests(serie).Potencia = cabecera(3)
                            txtPotencia.Text = cabecera(3)
                            VectorDeTests(serie).Tension = cabecera(4)
                            txtTension.Text = cabecera(4)
                            VectorDeTests(serie).Corriente = cabecera(5)
                            txtCorriente.Text = cabecera(5)
                            VectorDeTests(serie).FechaInicio = cabecera(6)
                            txtFechaIni.Text = cabecera(6)
                            VectorDeTests(serie).Usuario = cabecera(7)
                            txtUsuario.Text = cabecera(7)
                            VectorDeTests(serie).NombreFichero = cabecera(8)
                            txtFichero.Text = cabecera(8)
                            VectorDeTests(serie).Temperatura = cabecera(9)
                            txtTemperatura.Text = cabecera(9)
                            VectorDeTests(serie).Distancia = CInt(cabecera(10))
                            ' The distance is parsed twice: as an Integer for the series and,
                            ' after decimal correction, as a Double for the up-down control.
                            nudDistancia.Value = CDbl(CorreccionDecimal(cabecera(10)))
                            VectorDeTests(serie).Observaciones = cabecera(11)
                            txtObservaciones.Text = cabecera(11)
                            ' Si es el nombre del Test nuevo, no está presente.
                            Try
                                VectorDeTests(serie).NombreTest = cabecera(12)
                                txtIDTest.Text = cabecera(12)
                                ' Only the horizontal slot puts the test name in the chart title;
                                ' vertical slots get their own title after parsing.
                                If numtest = 0 Then
                                    Chart_Actual.Titles(0).Text = "Test " & cabecera(12)
                                End If
                            Catch ex As Exception
                                VectorDeTests(serie).NombreTest = "Resultados"
                                Chart_Actual.Titles(0).Text = "Resultados"
                            End Try

                            ' Fields 13 and 14, the A and B values, are optional. When they are
                            ' missing, the values captured before clearing are restored.
                            Try
                                VectorDeTests(serie).A = CorreccionDecimal(cabecera(13))
                                txtA.Text = CorreccionDecimal(cabecera(13))
                                VectorDeTests(serie).B = CorreccionDecimal(cabecera(14))
                                txtB.Text = CorreccionDecimal(cabecera(14))

                                If PrimerTestLeido Then
                                    PrimerTestLeido = False
                                    ' For example, if the form had A = 1.5 and the file has 1.6,
                                    ' the notice is shown once, and the file's values still
                                    ' replace the form's.
                                    If Not tmpA.Equals(CorreccionDecimal(cabecera(13))) Or Not tmpB.Equals(CorreccionDecimal(cabecera(14))) Then
                                        MsgBox("Los valores A, B previos, han cambiado.", MsgBoxStyle.Information, "Aviso!")
                                    End If
                                End If
                            Catch ex As Exception
                                VectorDeTests(serie).A = tmpA
                                txtA.Text = tmpA
                                VectorDeTests(serie).B = tmpB
                                txtB.Text = tmpB
                            End Try

                            ' Nombre serie y Fecha
                            Dim PartesInicio() As String
                            Dim InicioVuelta As DateTime
                            Dim PartesFin() As String
                            Dim FinVuelta As DateTime
                            ' The second line reuses cabecera. Its fields are the series name, the
                            ' start time and the end time.
                            cabecera = Split(datos(1), vbTab)
                            VectorDeTests(serie).NombreDeLaSerie = cabecera(0)
                            PartesInicio = Split(cabecera(1), ":")
                            ' Times are colon-separated: year, month, day, hour, minute, second,
                            ' then a seven-digit fraction. Its first 3 digits are milliseconds and
                            ' the last 4 are added as 100-ns ticks; for example, "1234567" gives
                            ' 123 ms plus 4567 ticks.
                            InicioVuelta = New DateTime(CInt(PartesInicio(0)), CInt(PartesInicio(1)), CInt(PartesInicio(2)), CInt(PartesInicio(3)), CInt(PartesInicio(4)), CInt(PartesInicio(5)), CInt(Mid(PartesInicio(6), 1, 3)))
                            InicioVuelta = InicioVuelta.AddTicks(CInt(Mid(PartesInicio(6), 4, 4)))
                            VectorDeTests(serie).HoraInicioVuelta = InicioVuelta
                            PartesFin = Split(cabecera(2), ":")
                            FinVuelta = New DateTime(CInt(PartesFin(0)), CInt(PartesFin(1)), CInt(PartesFin(2)), CInt(PartesFin(3)), CInt(PartesFin(4)), CInt(PartesFin(5)), CInt(Mid(PartesFin(6), 1, 3)))
                            FinVuelta = FinVuelta.AddTicks(CInt(Mid(PartesFin(6), 4, 4)))
                            VectorDeTests(serie).HoraFinVuelta = FinVuelta

                            ' Datos del test
                            Dim datos_puntos() As String
                            Dim datos_angulos() As String
                            ' Values are tab-separated. Empty pieces, such as the one after a
                            ' trailing tab, are skipped, and each value is decimal-corrected
                            ' before conversion to Double.
                            datos_puntos = Split(datos(2), vbTab)
                            For dato = 0 To datos_puntos.Length - 1
                                If datos_puntos(dato).Length > 0 Then
                                    If datos_puntos(dato) <> "" Then
                                        VectorDeTests(serie).AddValorYIluminancia(CDbl(CorreccionDecimal(datos_puntos(dato))))
                                    End If
                                End If
                            Next

                            ' Angles use the same tab-separated layout as the values on the
                            ' previous line, with empty pieces skipped and the same decimal
                            ' correction.
                            datos_angulos = Split(datos(3), vbTab)
                            For dato = 0 To datos_angulos.Length - 1
                                If datos_angulos(dato).Length > 0 Then
                                    If datos_angulos(dato) <> "" Then
                                        VectorDeTests(serie).AddValorAngulo(CDbl(CorreccionDecimal(datos_angulos(dato))))
                                    End If
                                End If
                            Next


                            ' Introducimos los datos en la Grid
                            AnyadirSerieAlGrid(VectorDeTests(serie), False)
                        End If
                    Next

                    ' Incorporamos el objeto Serie al chart.
                    Select Case numtest
                        ' After its series are read, each slot is copied into its own array: H0
                        ' for the horizontal slot, and V1 to V3 for the vertical slots. This copy
                        ' must happen before the next slot regrows the shared VectorDeTests.
                        Case 0
                            ' Incorporamos el test al Chart correspondiente
                            Realizar_Copia_Test(VectorDeTests, VectorDeTests_H0)
                            ' Visualizamos el tabpage de Horizontal
                            sTabHorizontal.Visible = True
                            SuperTabControl1.SelectedTab = sTabHorizontal
                        Case 1
                            ' Incorporamos el test al Chart correspondiente
                            Realizar_Copia_Test(VectorDeTests, VectorDeTests_V1)
                            ' Visualizamos el tabpage de Vertical-1
                            sTabVertical.Visible = True
                            SuperTabControl1.SelectedTab = sTabVertical
                            ' Checking the vertical radio button selects which of the three
                            ' vertical charts is current.
                            rbtnTestVert_1.Checked = True
                        Case 2
                            ' Incorporamos el test al Chart correspondiente
                            Realizar_Copia_Test(VectorDeTests, VectorDeTests_V2)
                            ' Visualizamos el tabpage de Vertical-2
                            sTabVertical.Visible = True
                            SuperTabControl1.SelectedTab = sTabVertical
                            rbtnTestVert_2.Checked = True
                        Case 3
                            ' Incorporamos el test al Chart correspondiente
                            Realizar_Copia_Test(VectorDeTests, VectorDeTests_V3)
                            ' Visualizamos el tabpage de Vertical-3
                            sTabVertical.Visible = True
                            SuperTabControl1.SelectedTab = sTabVertical
                            rbtnTestVert_3.Checked = True
                    End Select

                    ' Ponemos como título del TEST, el inicio y la media
                    If numtest > 0 Then
                        ' For vertical slots, the title shows the start angle for this slot and
                        ' the divergence of the first series, formatted to two decimals; Chr(176)
                        ' is the degree sign.
                        Chart_Actual.Titles(0).Text = "Inicio = " & mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) & Chr(176) & "     Divergencia = " & Format(VectorDeTests(0).Divergencia, "0.00") & Chr(176)
                    End If
                    ' UltimoTestLeido is updated only for slots that had content.
                    UltimoTestLeido = numtest
                End If
            Next

            ' Fijamos el estado de los cmd Radio del menú contextual
            If sTabHorizontal.Visible And sTabVertical.Visible Then
                ' The context menu mirrors which tabs ended up visible: both, horizontal only, or
                ' vertical only. When neither tab is visible, the menu items are left as they
                ' were.
                mnuTestHorizontal.Checked = False
                mnuTestVertical.Checked = False
                mnuTestHor_Vert.Checked = True
            ElseIf sTabHorizontal.Visible Then
                mnuTestHorizontal.Checked = True
                mnuTestVertical.Checked = False
                mnuTestHor_Vert.Checked = False
            ElseIf sTabVertical.Visible Then
                mnuTestHorizontal.Checked = False
                mnuTestVertical.Checked = True
                mnuTestHor_Vert.Checked = False
            End If

            ' Ponemos visible el último test leído (si al menos hay un test presente)
            Select Case UltimoTestLeido
                ' The last slot that was present is selected. When no slot had content the value
                ' stays -1 and nothing is selected.
                Case 0
                    sTabHorizontal.Visible = True
                    SuperTabControl1.SelectedTab = sTabHorizontal
                Case 1
                    rbtnTestVert_1.Checked = True
                Case 2
                    rbtnTestVert_2.Checked = True
                Case 3
                    rbtnTestVert_3.Checked = True
            End Select

            ' Runs after all slots are loaded, so the configuration grid reflects the final test
            ' state.
            Actualizar_GridConfiguracion_SegunTest()


            ' Test Vertical lo cambiamos por el nombre 'Test Sectorial'
            If chkTestSectorial.Checked Then
                ' In sectorial mode, the first vertical test is forced and the tab is renamed.
                ' Because the configuration section was applied first, the checkbox value may come
                ' from the file.
                rbtnTestVert_1.Checked = True
                sTabVertical.Text = "Test Sectorial"
            Else
                sTabVertical.Text = "Test Vertical"
            End If

        Catch ex As Exception
            ' Any failure during loading leaves the form partly cleared or partly filled and only
            ' reports Err.Description.
            MsgBox("Error: " & Err.Description, MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Applies "#;#"-separated values by position to the controls named by Lista_Controles. Each
    ''' value is converted according to the control's type.
    ''' </summary>
    Private Sub Rellenar_Controles_DivergenciaVertical_DesdeTest(CadenaIn As String)
        Try
            ' Input that is empty or shorter than 4 characters is ignored, leaving the controls
            ' unchanged.
            If CadenaIn = "" Or CadenaIn.Length < 4 Then
                Exit Sub
            End If

            ' Quitamos el último separador
            Dim Pos = InStrRev(CadenaIn, "#;#") - 1
            ' The text after the last separator is dropped. For example, "1#;#2#;#" has its last
            ' separator at position 6, so Pos is 5 and the kept text "1#;#2" splits into "1" and
            ' "2". A string with no separator gives a negative length, which goes to the Catch.
            CadenaIn = Mid(CadenaIn, 1, Pos)
            ' Dividimos la cadena en los carácteres separadores
            Dim Trozos As String() = Split(CadenaIn, "#;#")

            Dim otroControl As Control = Nothing
            Dim Lista As String() = Lista_Controles()
            ' Bucle para recuperar los parámetros de los controles en las distintas versiones.
            For i = 0 To Math.Min(Lista.Length - 1, Trozos.Length - 1)
                ' Find searches nested containers. If a name is not found, indexing the empty
                ' result throws, and the remaining controls are not set.
                otroControl = Controls.Find(Lista(i), True)(0)

                If TypeOf otroControl Is ComboBox Or TypeOf otroControl Is TextBox Or TypeOf otroControl Is Label Or TypeOf otroControl Is MaskedTextBox Then
                    ' Text-like controls get the decimal-corrected string unchanged.
                    otroControl.Text = CorreccionDecimal(Trozos(i))

                ElseIf TypeOf otroControl Is NumericUpDown Then
                    Dim otroControl_NumericUpDown As NumericUpDown = otroControl
                    ' Non-numeric text sets the up-down control to 0; numeric text is
                    ' decimal-corrected and converted implicitly to Decimal.
                    If Not IsNumeric(Trozos(i)) Then
                        otroControl_NumericUpDown.Value = 0
                    Else
                        otroControl_NumericUpDown.Value = CorreccionDecimal(Trozos(i))
                    End If

                ElseIf TypeOf otroControl Is CheckBox Then
                    Dim otroControl_CheckBox As CheckBox = otroControl
                    ' The stored text, such as "True" or "False", is converted implicitly to
                    ' Boolean.
                    otroControl_CheckBox.Checked = Trozos(i)

                ElseIf TypeOf otroControl Is RadioButton Then
                    Dim otroControl_RadioButton As RadioButton = otroControl
                    otroControl_RadioButton.Checked = Trozos(i)

                ElseIf TypeOf otroControl Is DevComponents.DotNetBar.Controls.Slider Then
                    Dim otroControl_Slider As DevComponents.DotNetBar.Controls.Slider = otroControl
                    ' The slider gets the decimal-corrected text converted implicitly to its
                    ' integer value.
                    otroControl_Slider.Value = CorreccionDecimal(Trozos(i))
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the checked state of the menu item to every series of all four charts: circles when
    ''' checked, no marker otherwise.
    ''' </summary>
    Private Sub MostrarPuntosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MostrarPuntosToolStripMenuItem.Click
        Try
            Dim EstiloMarcador As MarkerStyle = MarkerStyle.None
            If MostrarPuntosToolStripMenuItem.Checked Then
                EstiloMarcador = MarkerStyle.Circle
            ElseIf MostrarPuntosToolStripMenuItem.Checked = False Then
                EstiloMarcador = DataVisualization.Charting.MarkerStyle.None
            End If
            ' Series added later are not affected, because only the existing series are updated.
            For i = 0 To chartTest.Series.Count - 1
                chartTest.Series(i).MarkerStyle = EstiloMarcador
            Next
            For i = 0 To ChartVertical1.Series.Count - 1
                ChartVertical1.Series(i).MarkerStyle = EstiloMarcador
            Next
            For i = 0 To ChartVertical2.Series.Count - 1
                ChartVertical2.Series(i).MarkerStyle = EstiloMarcador
            Next
            For i = 0 To ChartVertical3.Series.Count - 1
                ChartVertical3.Series(i).MarkerStyle = EstiloMarcador
            Next
        Catch ex As Exception
            System.Console.WriteLine("Error en MostrarPuntosToolStripMenuItem_Click. Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When the menu item is checked, every grid row's "cVer" cell is unchecked and every chart
    ''' series is disabled. When it is unchecked, all rows and series are shown again.
    ''' </summary>
    Private Sub OcultarTodasLasSeriesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OcultarTodasLasSeriesToolStripMenuItem.Click
        Try
            Dim bCheck As Boolean = False
            If OcultarTodasLasSeriesToolStripMenuItem.Checked Then
                bCheck = False
            Else
                bCheck = True
            End If
            ' Desmarcamos todas las series del grid
            For i = 0 To dgvResultados.Rows.Count - 1
                ' The grid's "cVer" column is kept in step with the chart series' Enabled state.
                dgvResultados.Item("cVer", i).Value = bCheck
            Next
            For i = 0 To chartTest.Series.Count - 1
                chartTest.Series(i).Enabled = bCheck
            Next
            For i = 0 To ChartVertical1.Series.Count - 1
                ChartVertical1.Series(i).Enabled = bCheck
            Next
            For i = 0 To ChartVertical2.Series.Count - 1
                ChartVertical2.Series(i).Enabled = bCheck
            Next
            For i = 0 To ChartVertical3.Series.Count - 1
                ChartVertical3.Series(i).Enabled = bCheck
            Next
        Catch ex As Exception
            System.Console.WriteLine("Error en OcultarTodasLasSeriesToolStripMenuItem_Click. Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four line-width items. It checks only the clicked item and reads the
    ''' width from its name; for example, "Linea3ToolStripMenuItem" becomes "3", giving a border
    ''' width of 3 on every series.
    ''' </summary>
    Private Sub Linea1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Linea1ToolStripMenuItem.Click, Linea2ToolStripMenuItem.Click, Linea3ToolStripMenuItem.Click, Linea4ToolStripMenuItem.Click
        Try
            Linea1ToolStripMenuItem.Checked = False
            Linea2ToolStripMenuItem.Checked = False
            Linea3ToolStripMenuItem.Checked = False
            Linea4ToolStripMenuItem.Checked = False
            ' sender is used late-bound, so this relies on it being one of the four menu items.
            sender.Checked = True
            Dim AnchoLinea = sender.name.ToString.Replace("Linea", "").Replace("ToolStripMenuItem", "")
            ' A name that does not reduce to a number changes the check marks but leaves the line
            ' widths alone.
            If IsNumeric(AnchoLinea) Then
                For i = 0 To chartTest.Series.Count - 1
                    chartTest.Series(i).BorderWidth = CInt(AnchoLinea)
                Next
                For i = 0 To ChartVertical1.Series.Count - 1
                    ChartVertical1.Series(i).BorderWidth = CInt(AnchoLinea)
                Next
                For i = 0 To ChartVertical2.Series.Count - 1
                    ChartVertical2.Series(i).BorderWidth = CInt(AnchoLinea)
                Next
                For i = 0 To ChartVertical3.Series.Count - 1
                    ChartVertical3.Series(i).BorderWidth = CInt(AnchoLinea)
                Next
            End If
        Catch ex As Exception
            System.Console.WriteLine("Error en Linea1ToolStripMenuItem_Click. Error: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Writes the results grid as tab-separated text: a title line with the test ID and the current
    ''' time, a header line, and then one line per grid row.
    ''' </summary>
    Private Sub ExportarTablaResumenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarTablaResumenToolStripMenuItem.Click
        Try
            SaveFileDialog1.Filter = "csv files (*.csv)|*.csv|txt files (*.txt)|*.txt|All files (*.*)|*.*"
            SaveFileDialog1.Title = "Guardar tabla de resultados"
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            ' The suggested file name includes the current test ID.
            SaveFileDialog1.FileName = "TablaResumen_" & txtIDTest.Text
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim nuevoFichero As String
                nuevoFichero = SaveFileDialog1.FileName
                If nuevoFichero <> "" Then
                    Dim CadenaSalida As String = "Nombre Test: " & txtIDTest.Text & " - " & "Fecha: " & Now & vbCrLf
                    CadenaSalida = CadenaSalida & "Modo" & vbTab & "Serie" & vbTab & "Nº puntos" & vbTab & "Máx" & vbTab & "Min" & vbTab & "Media" & vbTab & "Mediana" & vbTab & "Percentil" & vbTab & "Desviación" & vbTab & "RPM" & vbTab & "T. vuelta" & vbCrLf
                    For fila = 0 To dgvResultados.Rows.Count - 1
                        ' Cells are taken by column name in the same order as the header; an empty
                        ' cell value is written as an empty field.
                        CadenaSalida = CadenaSalida & dgvResultados.Rows(fila).Cells("cModo").Value & vbTab & dgvResultados.Rows(fila).Cells("cNombre").Value & vbTab & dgvResultados.Rows(fila).Cells("cNumPtos").Value & vbTab & dgvResultados.Rows(fila).Cells("cMax").Value & vbTab & dgvResultados.Rows(fila).Cells("cMin").Value & vbTab & dgvResultados.Rows(fila).Cells("cMedia").Value & vbTab & dgvResultados.Rows(fila).Cells("cMediana").Value & vbTab & dgvResultados.Rows(fila).Cells("cPercentil").Value & vbTab & dgvResultados.Rows(fila).Cells("cDesTip").Value & vbTab & dgvResultados.Rows(fila).Cells("cRPM").Value & vbTab & dgvResultados.Rows(fila).Cells("cTVuelta").Value & vbCrLf
                    Next
                    ' The whole text is built in memory first and written in one call. WriteLine
                    ' adds a final line break after the one each row already ends with.
                    Dim writer = New StreamWriter(nuevoFichero)
                    writer.WriteLine(CadenaSalida)
                    writer.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("Error: " & Err.Description, MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        End Try
    End Sub


End Class
