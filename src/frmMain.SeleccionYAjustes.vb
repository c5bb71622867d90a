' Links a results grid to the test charts: one horizontal chart and three vertical charts, one per
' angle. Clicking a grid row switches to that row's tab, then exports, deletes or remembers the
' name of the row's curve, and ticking the grid check box shows or hides the matching series. The
' two export buttons call Detectar_IndiceSerie_Seleccionada_TodosTest, which calls
' Detectar_IndiceSerie_Seleccionada once per visible test to turn "exactly one checked row" into a
' series index. Test-mode strings are built from mvarVectorAngulosTestVertical, so the angle
' labels must match those of Modo_TestActual(). The form's parameter controls are copied to and
' from My.Settings.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The tab switch runs first, and the column action runs after it, so Chart_Actual() and
    ''' Modo_TestActual() in the branches below are read after the switch.
    ''' </summary>
    Private Sub dgvResultados_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
        Handles dgvResultados.CellClick
        Try

            ' A RowIndex of -1 is the header row, so header clicks do nothing.
            If e.RowIndex >= 0 Then

                ' A "Horz." mode selects the horizontal tab; otherwise cTipoTest 1, 2 or 3 selects
                ' the vertical tab and the radio button for that angle, and any other value leaves
                ' the tab unchanged.
                If dgvResultados.Rows(e.RowIndex).Cells("cModo").Value = "Horz." Then 'Horz.
                    Me.SuperTabControl1.SelectedTab = Me.sTabHorizontal

                ElseIf dgvResultados.Rows(e.RowIndex).Cells("cTipoTest").Value = 1 Then 'Vert. 0º
                    Me.SuperTabControl1.SelectedTab = Me.sTabVertical
                    rbtnTestVert_1.Checked = True

                ElseIf dgvResultados.Rows(e.RowIndex).Cells("cTipoTest").Value = 2 Then 'Vert. 90º
                    Me.SuperTabControl1.SelectedTab = Me.sTabVertical
                    rbtnTestVert_2.Checked = True

                ElseIf dgvResultados.Rows(e.RowIndex).Cells("cTipoTest").Value = 3 Then 'Vert. 180º
                    Me.SuperTabControl1.SelectedTab = Me.sTabVertical
                    rbtnTestVert_3.Checked = True

                End If

                'Ha hecho click en el icono de disco
                If dgvResultados.Columns("cCSV").Index = e.ColumnIndex Then
                    SaveFileDialog1.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                    SaveFileDialog1.Title = "Guardar informe CSV."
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True
                    ' If txtIDTest holds "42" and Modo_TestActual() returns "Horz.", the suggested
                    ' name is "Test_42_Horz..csv".
                    SaveFileDialog1.FileName = "Test_" & txtIDTest.Text & "_" & Modo_TestActual() & ".csv"

                    If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim NombreFichero As String = SaveFileDialog1.FileName

                        If NombreFichero <> "" Then

                            ' The series is looked up by the name in the row's cNombre cell, so
                            ' the grid name and the chart series name must be identical.
                            Dim NombreCurva As String = dgvResultados("cNombre", e.RowIndex).Value
                            Dim StreamFichero As System.IO.StreamWriter
                            ' The header comes first, followed by one line per chart point.
                            Dim ContenidoCSV As String = "Nombre Test: " & txtIDTest.Text & " - Fecha: " & Now & " - Tipo Test" & Modo_TestActual() & vbCrLf

                            For Punto As Integer = 0 To Chart_Actual.Series(NombreCurva).Points.Count - 1
                                ' Each line is "X;Y". Y is formatted with "0.##", so 12.345
                                ' becomes "12.35" and 7 becomes "7", using the current culture's
                                ' decimal separator.
                                ContenidoCSV = ContenidoCSV & Chart_Actual.Series(NombreCurva).Points(Punto).XValue & ";" & Format(Chart_Actual.Series(NombreCurva).Points(Punto).YValues(0), "0.##") & vbCrLf
                            Next

                            'Abro el fichero, lo escribo y los cierro:
                            StreamFichero = New System.IO.StreamWriter(NombreFichero)
                            ' WriteLine adds one more line break after the final vbCrLf.
                            ' StreamWriter(path) overwrites an existing file.
                            StreamFichero.WriteLine(ContenidoCSV)
                            StreamFichero.Close()
                        End If
                    End If

                    'Ha hecho click en el X o aspa, para borrar los datos del grid y la serie en el chart:
                ElseIf dgvResultados.Columns("cBorrar").Index = e.ColumnIndex Then
                    ' The grid row index and the chart series index are separate values: the row
                    ' is removed by grid index, and the chart and VectorDeTests by series index.
                    Dim IndiceFilaGrid As Integer
                    Dim NombreCurva As String
                    Dim IndexCurvaChart As Integer

                    IndiceFilaGrid = e.RowIndex
                    NombreCurva = dgvResultados("cNombre", IndiceFilaGrid).Value
                    ' IndexOf returns -1 when the chart has no series with that name.
                    IndexCurvaChart = Chart_Actual.Series.IndexOf(NombreCurva)   'Si hay una serie con EL MISMO NOMBRE en el chart, se borra. Si existe.
                    Dim RespuestaUsuario As MsgBoxResult

                    If IndexCurvaChart >= 0 Then
                        ' Only Yes deletes; No and Cancel leave the chart, the grid and
                        ' VectorDeTests untouched.
                        RespuestaUsuario = MsgBox("¿Está seguro de que desea eliminar la curva """ & Chart_Actual.Series(IndexCurvaChart).Name & """ del Test " & Modo_TestActual() & "?", MsgBoxStyle.YesNoCancel, "Eliminar curva")

                        If RespuestaUsuario = MsgBoxResult.Yes Then
                            ' The chart series, the grid row and VectorDeTests are removed in
                            ' step, so VectorDeTests(i) keeps matching chart series i.
                            Chart_Actual.Series.RemoveAt(IndexCurvaChart)
                            dgvResultados.Rows.RemoveAt(IndiceFilaGrid)

                            'Elimino también de los vectores de tests:
                            If IndexCurvaChart < VectorDeTests.Count - 1 Then Array.Copy(VectorDeTests, IndexCurvaChart + 1, VectorDeTests, IndexCurvaChart, VectorDeTests.Count - 1 - (IndexCurvaChart + 1) + 1)
                            ' The preceding Array.Copy moved every element after the removed one
                            ' down by one slot, and this drops the now-duplicated last slot.
                            ' Example: with 5 tests and index 1, elements 2..4 move to 1..3, and
                            ' the array is then resized to 4 elements. When the removed index is
                            ' the last one, no copy is needed.
                            ReDim Preserve VectorDeTests(VectorDeTests.Count - 2)

                            ' This is called only after VectorDeTests has been shrunk, so it sees
                            ' the reduced array.
                            Actualizar_VectorDeTests_Actual()

                        End If
                    Else
                        ' This branch is reached when the row's name has no series in the current
                        ' chart, and nothing is removed.
                        RespuestaUsuario = MsgBox("Debe seleccionar primero la curva que desea eliminar", MsgBoxStyle.Exclamation, "Eliminar curva")
                    End If


                ElseIf dgvResultados.Columns("cNombre").Index = e.ColumnIndex Then

                    Dim IndiceFilaGrid As Integer
                    IndiceFilaGrid = e.RowIndex
                    ' The name is captured when the name cell is clicked, that is, before the user
                    ' can edit it.
                    mvarNombreSeriePrevioAlCambio = dgvResultados("cNombre", IndiceFilaGrid).Value

                End If
            End If

        Catch ex As Exception
            ' Any failure in the handler, such as a missing column or series, ends up in this
            ' message box.
            MsgBox(Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub


    Private Sub dgvResultados_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
        Handles dgvResultados.CellValueChanged

        Try

            ' Header-row changes are ignored.
            If e.RowIndex >= 0 Then

                'Compruebo si ha hecho click en el check de visibilidad del Grid:
                If e.ColumnIndex = dgvResultados.Columns("cVer").Index Then

                    'Si se ha puesto el check de ver la curva en el Grid, se cambia al tag visible=True en el Chart:
                    If dgvResultados.Rows(e.RowIndex).Cells("cVer").Value = True Then
                        Dim NombreSerie As String
                        NombreSerie = dgvResultados.Rows(e.RowIndex).Cells("cNombre").Value
                        ' A series is found by the row's cNombre value; Enabled=False hides it in
                        ' the chart without removing it, so its points stay available.
                        Chart_Actual.Series(NombreSerie).Enabled = True

                    Else
                        Dim NombreSerie As String
                        NombreSerie = dgvResultados.Rows(e.RowIndex).Cells("cNombre").Value
                        Chart_Actual.Series(NombreSerie).Enabled = False
                    End If

                    ' This runs after either branch, once the series visibility has been changed.
                    ActivarResultados()

                End If
            End If

        Catch ex As Exception
            ' Errors here are written only to the console; no dialog is shown.
            Console.WriteLine(Err.Description)
        End Try

    End Sub

    Private Sub btnHacerPDFSerieActiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHacerPDFSerieActiva.Click
        'Comprobamos los checks de visibilidad en el grid, y detectamos la fila seleccionada

        Try
            ' -1000 marks a slot that was never evaluated, because only the slots of visible tabs
            ' are overwritten. It is therefore kept apart from -1 (no curve) and -2 (several
            ' curves).
            Dim FilaSelTest() As Integer = {-1000, -1000, -1000, -1000}
            Dim TestsSinCurva As String = ""
            Dim TestsVariasCurvas As String = ""
            ' Passing True keeps empty vertical tests out of TestsSinCurva, so only an empty
            ' horizontal test blocks the PDF at this point.
            Detectar_IndiceSerie_Seleccionada_TodosTest(TestsSinCurva, TestsVariasCurvas, FilaSelTest, True)

            If TestsSinCurva <> "" Then
                MsgBox("No se puede realizar el PDF. No hay ninguna gráfica visible en los Tests: " & TestsSinCurva, MsgBoxStyle.Information)
                Exit Sub
            End If

            If (TestsVariasCurvas <> "") Then
                MsgBox("No se puede realizar el PDF. Hay varias gráficas visibles en los Tests: " & TestsVariasCurvas, MsgBoxStyle.Information)
                Exit Sub
            End If

            ' At least one visible test must have a series index of 0 or more. Example: horizontal
            ' tab hidden, vertical tab visible and slots {-1000, -1, 0, -1} pass this check, since
            ' slot 2 points to series 0 of ChartVertical2.
            If Not ((sTabHorizontal.Visible And (FilaSelTest(0) > -1)) Or (sTabVertical.Visible And ((FilaSelTest(1) > -1) Or (FilaSelTest(2) > -1) Or (FilaSelTest(3) > -1)))) Then
                MsgBox("No se puede generar el PDF porque no hay nada ninguna serie seleccionada en ningún Test.", MsgBoxStyle.Information)
                Exit Sub
            End If

            SaveFileDialog1.Filter = "pdf files (*.pdf)|*.pdf|All files (*.*)|*.*"
            SaveFileDialog1.Title = "Guardar informe PDF."
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            SaveFileDialog1.FileName = "Test_" & txtIDTest.Text

            If (SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Dim NombreFichero As String = SaveFileDialog1.FileName

                If NombreFichero <> "" Then
                    ' Only the file name is shown, without the folder.
                    txtFichero.Text = IO.Path.GetFileName(NombreFichero)
                    ' CrearPDF receives all four slots, including -1000 or -1 for tests that have
                    ' no selected series.
                    Call ModPDF.CrearPDF(NombreFichero, FilaSelTest)
                End If
            End If

        Catch ex As Exception
            ' The exception details are discarded; only this generic message is shown.
            MsgBox("Ha ocurrido un error al realizar el PDF.", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub btnHacerCSVSerieActiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHacerCSVSerieActiva.Click
        Try
            ' Uses the same sentinel and meanings as the PDF button.
            Dim FilaSelTest() As Integer = {-1000, -1000, -1000, -1000}
            Dim TestsSinCurva As String = ""
            Dim TestsVariasCurvas As String = ""
            ' Unlike the PDF button, there is no later check for at least one selection, so if
            ' every slot is negative the file holds only the header.
            Detectar_IndiceSerie_Seleccionada_TodosTest(TestsSinCurva, TestsVariasCurvas, FilaSelTest, True)

            If (TestsSinCurva <> "") Then
                MsgBox("No se puede exportar el CSV. No hay ninguna gráfica visible en los Tests: " & TestsSinCurva, MsgBoxStyle.Information)
                Exit Sub
            End If

            If (TestsVariasCurvas <> "") Then
                MsgBox("No se puede exportar el CSV. Hay varias gráficas visibles en los Tests: " & TestsVariasCurvas, MsgBoxStyle.Information)
                Exit Sub
            End If

            SaveFileDialog1.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
            SaveFileDialog1.Title = "Guardar informe CSV."
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.RestoreDirectory = True
            SaveFileDialog1.FileName = "Test_" & txtIDTest.Text

            If (SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK) Then

                Dim NombreFichero As String = SaveFileDialog1.FileName
                Dim StreamFichero As System.IO.StreamWriter
                ' The header is followed by a blank line, and each test section below starts with
                ' two line breaks.
                Dim ContenidoCSV As String = "Nombre Test: " & txtIDTest.Text & " - Fecha: " & Now & vbCrLf & vbCrLf

                If NombreFichero <> "" Then

                    ' Each section is written only when its slot holds a real series index; slot 0
                    ' indexes chartTest and slots 1 to 3 index ChartVertical1 to ChartVertical3.
                    If FilaSelTest(0) > -1 Then

                        ContenidoCSV = ContenidoCSV & "Tipo Test: Horz." & vbCrLf
                        For Punto As Integer = 0 To chartTest.Series(FilaSelTest(0)).Points.Count - 1
                            ContenidoCSV = ContenidoCSV & chartTest.Series(FilaSelTest(0)).Points(Punto).XValue & ";" & Format(chartTest.Series(FilaSelTest(0)).Points(Punto).YValues(0), "0.##") & vbCrLf
                        Next

                    End If

                    If FilaSelTest(1) > -1 Then

                        ' The label uses mvarVectorAngulosTestVertical(slot - 1), the same angle
                        ' that was used to select this slot's rows.
                        ContenidoCSV = ContenidoCSV & vbCrLf & vbCrLf & "Tipo Test: Vert. " & _
                        ModPrincipal.mvarVectorAngulosTestVertical(0) & vbCrLf

                        For Punto As Integer = 0 To ChartVertical1.Series(FilaSelTest(1)).Points.Count - 1
                            ContenidoCSV = ContenidoCSV & ChartVertical1.Series(FilaSelTest(1)).Points(Punto).XValue & ";" & Format(ChartVertical1.Series(FilaSelTest(1)).Points(Punto).YValues(0), "0.##") & vbCrLf
                        Next

                    End If

                    If FilaSelTest(2) > -1 Then

                        ContenidoCSV = ContenidoCSV & vbCrLf & vbCrLf & "Tipo Test: Vert. " & _
                        ModPrincipal.mvarVectorAngulosTestVertical(1) & vbCrLf

                        For Punto As Integer = 0 To ChartVertical2.Series(FilaSelTest(2)).Points.Count - 1
                            ContenidoCSV = ContenidoCSV & ChartVertical2.Series(FilaSelTest(2)).Points(Punto).XValue & ";" & Format(ChartVertical2.Series(FilaSelTest(2)).Points(Punto).YValues(0), "0.##") & vbCrLf
                        Next

                    End If

                    If FilaSelTest(3) > -1 Then

                        ContenidoCSV = ContenidoCSV & vbCrLf & vbCrLf & "Tipo Test: Vert. " & _
                        ModPrincipal.mvarVectorAngulosTestVertical(2) & vbCrLf

                        For Punto As Integer = 0 To ChartVertical3.Series(FilaSelTest(3)).Points.Count - 1
                            ContenidoCSV = ContenidoCSV & ChartVertical3.Series(FilaSelTest(3)).Points(Punto).XValue & ";" & Format(ChartVertical3.Series(FilaSelTest(3)).Points(Punto).YValues(0), "0.##") & vbCrLf
                        Next

                    End If
                    'Abro el fichero, lo escribo y los cierro:
                    StreamFichero = New System.IO.StreamWriter(NombreFichero)
                    ' The whole report is built in memory and written in one call, and an existing
                    ' file is overwritten.
                    StreamFichero.WriteLine(ContenidoCSV)
                    StreamFichero.Close()

                End If

            End If
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al realizar el CSV.", MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Returns an index into the Series of ChartIn, not a grid row. It returns -1 when no checked
    ''' row matches the test type and -2 when several do. With exactly one match it returns IndexOf
    ''' of that name, which is itself -1 if the chart has no such series. After an exception it
    ''' returns 0, the Integer default.
    ''' </summary>
    Private Function Detectar_IndiceSerie_Seleccionada(Optional ByVal ModoTest As String = "", Optional ByVal ChartIn As Chart = Nothing) As Integer
        'Devuelve -1, si no hay ninguna fila seleccionada (todos los checks desactivados.
        'Devuelve -2, si hay mas de UNA fila seleccionada (mas de un check activado).

        Try
            ' TipoTest is compared with the grid's cTipoTest column: 0 is horizontal and 1 to 3
            ' are the vertical angles.
            Dim TipoTest As Integer = -1
            Dim Contador As Integer = 0
            Dim Resultado As Integer = -1 'Estado entrada es que no hay nada seleccionado.

            ' An empty ModoTest means the mode of the currently shown test is used.
            If ModoTest = "" Then
                'Detecto el modo de test actual, en la pestaña de varias gráficas, guardando el mensaje en la variable ModoTest
                ModoTest = Modo_TestActual()
            End If

            'Obtengo el número de TIPO de test, que indicará en qué tipo y ángulo de test está (0 Horz., 1, 2, 3 Vert.)
            If ModoTest = "Horz." Then
                TipoTest = 0
            ElseIf ModoTest = "Vert. " & mvarVectorAngulosTestVertical(0) Then
                TipoTest = 1
            ElseIf ModoTest = "Vert. " & mvarVectorAngulosTestVertical(1) Then
                TipoTest = 2
            ElseIf ModoTest = "Vert. " & mvarVectorAngulosTestVertical(2) Then
                TipoTest = 3
            Else
                ' A mode string that matches none of the four labels falls back to
                ' mvarNumTestVertical.
                TipoTest = ModPrincipal.mvarNumTestVertical
            End If

            ' Without an explicit chart, series indexes are taken from the current chart.
            If IsNothing(ChartIn) Then
                ChartIn = Chart_Actual()
            End If

            'Pruebo a imprimir sólo la serie activada en este momento y sólo el tipo de test seleccionado - 10.january.2016
            If dgvResultados.Rows.Count > 0 Then
                For i As Integer = 0 To dgvResultados.Rows.Count - 1

                    ' A row counts only when its cVer check is ticked and its cTipoTest equals
                    ' TipoTest; VB's And evaluates both conditions.
                    If dgvResultados("cVer", i).Value = True And (dgvResultados("cTipoTest", i).Value = TipoTest) Then
                        ' Rows with an empty name are skipped and not counted, so one named and
                        ' one unnamed checked row still give a single match.
                        If (dgvResultados("cNombre", i).Value <> "") Then 'Por si acaso la curva está vacía, no se quiere meter en la foto.

                            'Comprobamos que hubiera al menos una curva seleccionada (Check chequeado en el grid):
                            Resultado = ChartIn.Series.IndexOf(dgvResultados("cNombre", i).Value)
                            Contador = Contador + 1

                        End If
                    End If
                Next i
            End If

            ' Example: two checked rows of type 1 give Contador=2, and the result is -2.
            If Contador > 1 Then
                Detectar_IndiceSerie_Seleccionada = -2

            ElseIf Contador = 0 Then
                Detectar_IndiceSerie_Seleccionada = -1

            Else
                Detectar_IndiceSerie_Seleccionada = Resultado
            End If

        Catch ex As Exception
            ' After this message the function returns the Integer default, as its summary
            ' describes.
            MsgBox("Error al detectar la fila seleccionada en la tabla. " & _
                 "Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Fills FilaSelTest only for visible tabs, and the other slots keep the caller's value.
    ''' TestsSinCurva collects tests with no checked curve, and TestsVariasCurvas collects tests
    ''' with several.
    ''' Example: horizontal plus one vertical with several checks gives "Horz., Vert.
    ''' &lt;angle&gt;".
    ''' </summary>
    Private Sub Detectar_IndiceSerie_Seleccionada_TodosTest(ByRef TestsSinCurva As String, _
                        ByRef TestsVariasCurvas As String, ByRef FilaSelTest() As Integer, Optional ByVal SePermiten_TestsVacios_Verticales As Boolean = True)
        Try

            ' Hidden tabs leave their slots untouched, so their sentinel passes through the loop
            ' below without matching -1 or -2.
            If sTabHorizontal.Visible Then
                FilaSelTest(0) = Detectar_IndiceSerie_Seleccionada("Horz.", chartTest)
            End If

            If sTabVertical.Visible Then
                FilaSelTest(1) = Detectar_IndiceSerie_Seleccionada("Vert. " & _
                        mvarVectorAngulosTestVertical(0), ChartVertical1)
                FilaSelTest(2) = Detectar_IndiceSerie_Seleccionada("Vert. " & _
                        mvarVectorAngulosTestVertical(1), ChartVertical2)
                FilaSelTest(3) = Detectar_IndiceSerie_Seleccionada("Vert. " & _
                        mvarVectorAngulosTestVertical(2), ChartVertical3)
            End If

            ' Slot 0 is the horizontal test, and slots 1 to 3 map to
            ' mvarVectorAngulosTestVertical(0..2).
            For i As Integer = 0 To 3
                If FilaSelTest(i) = -1 Then
                    ' A horizontal test with no checked curve is always reported, whatever the
                    ' optional flag says.
                    If i = 0 Then
                        TestsSinCurva = TestsSinCurva & "Horz."
                    Else
                        If Not SePermiten_TestsVacios_Verticales Then
                            ' Every vertical entry starts with ", ", while the horizontal entry
                            ' has no prefix, so a list that starts with a vertical test begins
                            ' with a comma.
                            TestsSinCurva = TestsSinCurva & ", Vert. " & mvarVectorAngulosTestVertical(i - 1)
                        End If
                    End If
                End If

                If FilaSelTest(i) = -2 Then
                    If i = 0 Then
                        TestsVariasCurvas = TestsVariasCurvas & "Horz."
                    Else
                        TestsVariasCurvas = TestsVariasCurvas & ", Vert. " & mvarVectorAngulosTestVertical(i - 1)
                    End If
                End If
            Next i

            If Mid(TestsSinCurva, 1, 1) = "," Then
                ' Only the comma is removed: ", Vert. a1, Vert. a2" becomes " Vert. a1, Vert. a2",
                ' keeping the space.
                TestsSinCurva = Mid(TestsSinCurva, 2, TestsSinCurva.Length)
            End If

            If Mid(TestsVariasCurvas, 1, 1) = "," Then
                TestsVariasCurvas = Mid(TestsVariasCurvas, 2, TestsVariasCurvas.Length)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form's parameter controls into My.Settings; nothing is written to disk until
    ''' Save() at the end.
    ''' </summary>
    Private Sub SaveSettings_Parametros()
        Try

            My.Settings.Modelo = txtModelo.Text
            My.Settings.NumSerie = txtNumSerie.Text
            My.Settings.Color = txtColor.Text
            My.Settings.Potencia = txtPotencia.Text
            My.Settings.Usuario = txtUsuario.Text
            My.Settings.Distancia = nudDistancia.Value
            My.Settings.Tension = txtTension.Text
            My.Settings.Corriente = txtCorriente.Text
            My.Settings.Temperatura = txtTemperatura.Text
            My.Settings.A = txtA.Text
            My.Settings.B = txtB.Text

            ' CInt rounds the NumericUpDown's Decimal value to the nearest integer.
            My.Settings.NumVueltas = CInt(nudNumVueltasXtest.Value)

            ' CStr of Nothing gives an empty string, so a combo with no selection stores "".
            My.Settings.comFotometro = CStr(cmbPuertosFotometro.SelectedItem)
            My.Settings.comMesa = CStr(cmbPuertosMesa.SelectedItem)
            My.Settings.VelocidadMesa = sldVelocidad.Value
            My.Settings.AceleracionMesa = sldSegundosRampas.Value

            My.Settings.Angulo1 = nudAng_1.Value
            My.Settings.Angulo2 = nudAng_2.Value
            My.Settings.Angulo3 = nudAng_3.Value

            My.Settings.Offset1 = nudTestVert1_Offset.Value
            My.Settings.Offset2 = nudTestVert2_Offset.Value
            My.Settings.Offset3 = nudTestVert3_Offset.Value

            ' TestsActivos is 1 for horizontal only, 2 for vertical only and 3 for both. If
            ' neither tab is visible, the stored value is left as it was.
            If sTabHorizontal.Visible And sTabVertical.Visible Then
                My.Settings.TestsActivos = 3
            ElseIf sTabHorizontal.Visible And sTabVertical.Visible = False Then
                My.Settings.TestsActivos = 1
            ElseIf sTabHorizontal.Visible = False And sTabVertical.Visible Then
                My.Settings.TestsActivos = 2
            End If


            ' Relative movement is saved as True and any other state as False; loading maps False
            ' back to the absolute radio button.
            If rbnMovimientoRelativo.Checked Then
                My.Settings.MovimientoRelativo = True
            Else
                My.Settings.MovimientoRelativo = False
            End If

            My.Settings.VerificarPosicionesDestino = chkVerificarPosicionDestino.Checked

            ' Save() persists the user-scoped values set above.
            My.Settings.Save()

        Catch ex As Exception
            MsgBox("Error al guardar los últimos parámetros. " & _
                 "Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the controls from My.Settings in a fixed order. TestsActivos is not read here.
    ''' </summary>
    Private Sub LoadSettings_Parametros()
        Try
            txtModelo.Text = My.Settings.Modelo
            txtNumSerie.Text = My.Settings.NumSerie
            txtColor.Text = My.Settings.Color
            txtPotencia.Text = My.Settings.Potencia
            txtUsuario.Text = My.Settings.Usuario
            ' Assigning a NumericUpDown or TrackBar value outside its Minimum/Maximum throws, and
            ' the Catch then skips every assignment after the failing one.
            nudDistancia.Value = My.Settings.Distancia
            txtTension.Text = My.Settings.Tension
            txtCorriente.Text = My.Settings.Corriente
            txtTemperatura.Text = My.Settings.Temperatura
            ' Only A and B pass through CorreccionDecimal before being shown.
            txtA.Text = CorreccionDecimal(My.Settings.A)
            txtB.Text = CorreccionDecimal(My.Settings.B)

            cmbPuertosFotometro.SelectedItem = My.Settings.comFotometro
            cmbPuertosMesa.SelectedItem = My.Settings.comMesa
            sldVelocidad.Value = My.Settings.VelocidadMesa
            sldSegundosRampas.Value = My.Settings.AceleracionMesa

            nudAng_1.Value = My.Settings.Angulo1
            nudAng_2.Value = My.Settings.Angulo2
            nudAng_3.Value = My.Settings.Angulo3

            nudTestVert1_Offset.Value = My.Settings.Offset1
            nudTestVert2_Offset.Value = My.Settings.Offset2
            nudTestVert3_Offset.Value = My.Settings.Offset3
            ' The number of turns is restored after the angles and offsets, so a failure earlier
            ' in the block leaves it unset.
            nudNumVueltasXtest.Value = My.Settings.NumVueltas

            If My.Settings.MovimientoRelativo Then
                rbnMovimientoRelativo.Checked = True
            Else
                rbnMovimientoAbsoluto.Checked = True
            End If

            chkVerificarPosicionDestino.Checked = My.Settings.VerificarPosicionesDestino

        Catch ex As Exception
            MsgBox("Error al cargar los últimos parámetros guardados. " & _
                 "Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
