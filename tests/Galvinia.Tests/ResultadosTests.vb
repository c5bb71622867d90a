Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Results and files. Resultados.tst was written by the program's own
''' Guardar tests after a horizontal test of 2 turns of 5 readings against the device stand-ins;
''' each test starts the program, continues in test mode and recovers it with Recuperar tests.
''' </summary>
Public Class ResultadosTests
    ''' <summary>
    ''' The results file lies three folder levels above the test assembly's folder. GetFullPath
    ''' resolves the ".." parts into one absolute path.
    ''' </summary>
    Private Shared ReadOnly Tst As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(ResultadosTests).Assembly.Location), "..", "..", "..", "Resultados.tst"))
    ''' <summary>
    ''' The scratch folder is created once, when the class is first used, and every test in the
    ''' class shares it, so fixed file names are overwritten from test to test. The process id keeps
    ''' runs in different processes apart.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "galvinia-resultados-" & Process.GetCurrentProcess().Id)).FullName

    Private Shared ReadOnly Property F As Galvinia.frmMain
        Get
            Return Ui.Principal
        End Get
    End Property

    ''' <summary>
    ''' Starts the program, continues in test mode and loads Fichero, or Resultados.tst when Fichero
    ''' is Nothing. The queued answers are consumed in order: the Yes is queued only when a test is
    ''' already loaded, and it must come before the file name. Both queues are cleared afterwards,
    ''' so leftover answers or messages don't reach the calling test.
    ''' </summary>
    Friend Shared Sub Recuperar(Optional ByVal Fichero As String = Nothing)
        Ui.Arrancar()
        Ui.Ejecutar(Sub()
                        F.chkModoTest.Checked = True
                        F.btnContinuar.PerformClick()
                    End Sub)
        Ui.Mensajes.Clear()
        ' The "?." lets a VectorDeTests that is still Nothing count as "nothing loaded", so no Yes
        ' is queued.
        If Galvinia.frmMain.VectorDeTests?.FirstOrDefault() IsNot Nothing Then Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Respuestas.Enqueue(If(Fichero, Tst))
        Ui.Ejecutar(Sub() F.RecuperarTestsToolStripMenuItem.PerformClick())
        Ui.Respuestas.Clear()
        Ui.Mensajes.Clear()
    End Sub

    ''' <summary>
    ''' Resultados.tst with a vertical test 1 added: two curves that share the name "Serie 0", read at
    ''' 0, 10, 20 and 30 degrees, whose half-intensity widths are 10 and 20.
    ''' </summary>
    Friend Shared Function ConVertical() As String
        ' Builds a copy of Resultados.tst whose section 1 (after the first "@@*@@") holds two
        ' vertical curves. The file must contain at least one separator, or Secciones(1) is out of
        ' range. The copy is always written to the same vertical.tst.
        Dim Texto = File.ReadAllText(Tst)
        Dim L = Split(Texto, vbCrLf)
        ' Each curve block reuses the file's first two lines, then a tab-separated line of
        ' readings and the angles 0, 10, 20 and 30, each line ending in CRLF.
        Dim Curva = Function(Valores As String) L(0) & vbCrLf & L(1) & vbCrLf & Valores.Replace(" ", vbTab) & vbCrLf & "0 10 20 30".Replace(" ", vbTab) & vbCrLf
        Dim Secciones = Split(Texto, "@@*@@")
        ' Worked case for the curves: "0 0 100 0" peaks at 100 at 20°, and half of it (50) is
        ' crossed at 15 and 25, a width of 10. "0 100 100 0" crosses 50 at 5 and 25, a width of
        ' 20. The "#" joins the two curves.
        Secciones(1) = Curva("0 0 100 0") & "#" & Curva("0 100 100 0")
        Dim Nombre = Path.Combine(Dir, "vertical.tst")
        File.WriteAllText(Nombre, String.Join("@@*@@", Secciones))
        Return Nombre
    End Function

    ''' <summary>Clicks the cVer box of a row, as the mouse does, and the program commits it.</summary>
    Private Shared Sub Ocultar(ByVal Fila As Integer)
        ' Clicks the centre of the row's cVer cell through DataGridView's protected mouse methods,
        ' in down, up, click order, as a real click raises them. The cell must be on screen: for a
        ' hidden cell GetCellDisplayRectangle gives an empty rectangle, and the click lands at (0,
        ' 0).
        With F.dgvResultados
            Dim Caja = .GetCellDisplayRectangle(.Columns("cVer").Index, Fila, False)
            Dim Centro = New MouseEventArgs(MouseButtons.Left, 1, Caja.X + Caja.Width \ 2, Caja.Y + Caja.Height \ 2, 0)
            For Each Paso In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
                GetType(DataGridView).GetMethod(Paso, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.dgvResultados, {Centro})
            Next
        End With
    End Sub

    Private Shared Sub Renombrar(ByVal Fila As Integer, ByVal Nombre As String)
        With F.dgvResultados
            ' The program's private double-click handler runs first, because BeginEdit is expected
            ' to succeed only after it. EndEdit then commits the typed name, so the program's own
            ' checks (cut, uniqueness, non-empty) apply.
            .CurrentCell = .Item("cNombre", Fila)
            Mesa.Llamar("dgvResultados_CellDoubleClick", F.dgvResultados, New DataGridViewCellEventArgs(.Columns("cNombre").Index, Fila))
            Assert.True(.BeginEdit(True))
            .EditingControl.Text = Nombre
            .EndEdit()
        End With
    End Sub

    Private Shared Sub ClicCelda(ByVal Columna As String, ByVal Fila As Integer)
        ' Calls the grid's private CellClick handler directly. The column is found by name, so the
        ' cell needs no layout on screen.
        Mesa.Llamar("dgvResultados_CellClick", F.dgvResultados, New DataGridViewCellEventArgs(F.dgvResultados.Columns(Columna).Index, Fila))
    End Sub

    ''' <summary>The points of a chart series as the CSV jobs write them: "X;Y".</summary>
    Private Shared Function Puntos(ByVal S As Series, Optional ByVal Formato As String = "0.##") As String()
        ' Example: a point at X 90 with Y 20 gives "90;20". With the default "0.##" a Y of 33.333
        ' gives "33.33". An empty Formato writes Y in full through CStr, as the exports that keep
        ' every digit do.
        Return S.Points.Select(Function(p) p.XValue & ";" & If(Formato = "", CStr(p.YValues(0)), Format(p.YValues(0), Formato))).ToArray()
    End Function

    Private Shared Function Lineas(ByVal Fichero As String) As String()
        ' Blank lines are dropped, so line indexes in the tests count only lines with text.
        Return File.ReadAllLines(Fichero).Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>Same lines; an angle line may carry the spare trailing angle that a recovered series keeps.</summary>
    Private Shared Sub MismoTest(ByVal Esperado As String, ByVal Escrito As String)
        ' Both texts are split on CRLF and must have the same number of lines. Each written line
        ' need only start with the expected one, which lets a line carry extra trailing text, such
        ' as the spare angle.
        Dim A = Split(Esperado, vbCrLf), B = Split(Escrito, vbCrLf)
        Assert.Equal(A.Length, B.Length)
        For i = 0 To A.Length - 1
            Assert.StartsWith(A(i), B(i))
        Next
    End Sub

    <Fact>
    Public Sub RecuperarTestsDevuelveDatosSeriesYAjustesVerticales()
        ' Loads Resultados.tst and checks that the header fields, both horizontal curves and the
        ' vertical-test settings come back.
        Recuperar()
        Ui.Ejecutar(Sub()
                        With F
                            Assert.Equal({"Baliza L-1", "NS-77", "12 V", "0,4 A", "Serie de prueba", "261215_0049"}, {.txtModelo.Text, .txtNumSerie.Text, .txtTension.Text, .txtCorriente.Text, .txtObservaciones.Text, .txtIDTest.Text})
                            Assert.Equal(2, .dgvResultados.Rows.Count)
                            Assert.Equal({"Serie 0", "Serie 1"}, Galvinia.frmMain.VectorDeTests_H0.Select(Function(s) s.NombreDeLaSerie))
                            For Each S In Galvinia.frmMain.VectorDeTests_H0
                                ' Each curve keeps five readings, the fifth repeating 0° to close
                                ' the turn. The angle list may hold more entries, hence Take(5).
                                ' The chart series has six points, its last one repeating 0;1000.
                                Assert.Equal({1000.0, 20, 20, 20, 1000}, S.MedidasIluminancia)
                                Assert.Equal({0.0, 90, 180, 270, 0}, S.MedidasAngulos.Take(5))
                                Assert.Equal({"0;1000", "90;20", "180;20", "270;20", "0;1000", "0;1000"}, Puntos(.chartTest.Series(S.NombreDeLaSerie)))
                            Next
                            ' The vertical settings and colour fields are restored from the file
                            ' too, although it holds no vertical curve.
                            Assert.Equal({10D, 20, 120, 240}, {.nudAng_1.Value, .nudTestVert1_Offset.Value, .nudAng_2.Value, .nudAng_3.Value})
                            Assert.Equal({"0.31", "0.33", "W", "Test vertical c0"}, {.txtColorPosX.Text, .txtColorPosY.Text, .txtColorIALA.Text, .txtTestVertTextoLibre_1.Text})
                            Assert.True(.sTabHorizontal.Visible)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub RecuperarFicheroQueNoEsTestAvisaYDejaElFormularioVacio()
        ' Recuperar has already loaded a test, so a Yes must come before the new file name for the
        ' program to go on to read it.
        Recuperar()
        Dim Otro = Path.Combine(Dir, "otro.tst")
        File.WriteAllText(Otro, "esto no es un test")
        Ui.Mensajes.Clear()
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Respuestas.Enqueue(Otro)
        Ui.Ejecutar(Sub() F.RecuperarTestsToolStripMenuItem.PerformClick())
        Ui.Ejecutar(Sub()
                        ' A file that isn't a test ends in a message starting "Error: ", with the
                        ' header fields, grid rows and chart series all left empty.
                        Assert.StartsWith("Error: ", Ui.Mensajes.Last())
                        Assert.Equal({"", "", 0, 0}, {F.txtModelo.Text, F.txtIDTest.Text, F.dgvResultados.Rows.Count, F.chartTest.Series.Count})
                    End Sub)
    End Sub

    <Fact>
    Public Sub GuardarTestsEscribeLoRecuperado()
        Recuperar()
        Dim Nuevo = Path.Combine(Dir, "guardado.tst")
        Ui.Respuestas.Enqueue(Nuevo)
        ' Saving right after loading must reproduce the loaded file line by line, apart from the
        ' spare trailing angle MismoTest allows.
        Ui.Ejecutar(Sub() F.GuardarTestsToolStripMenuItem.PerformClick())
        Assert.Equal({"Test almacenado correctamente"}, Ui.Mensajes)
        MismoTest(File.ReadAllText(Tst), File.ReadAllText(Nuevo))
    End Sub

    <Fact>
    Public Sub GridMuestraOcultaRenombraYPanelDeResultados()
        Recuperar()
        Ui.Ejecutar(Sub()
                        With F
                            ' The results panel appears only once a curve is unchecked. Its
                            ' maximum 1000 and minimum 20 are those of the curve still shown, each
                            ' read with the current culture's number format.
                            Assert.False(.pnlResultados.Visible)
                            Ocultar(0)
                            Assert.False(.chartTest.Series("Serie 0").Enabled)
                            Assert.True(.pnlResultados.Visible)
                            Assert.Equal(FormatNumber(1000, 2) & " Cd", .txtRes_Max.Text)
                            Assert.Equal(FormatNumber(20, 2) & " Cd", .txtRes_Min.Text)
                            ' Names are cut to 20 characters: "Baliza norte con nombre largo"
                            ' becomes "Baliza norte con nom" in the grid, the chart series and the
                            ' stored test.
                            Renombrar(0, "Baliza norte con nombre largo")
                            Assert.Equal("Baliza norte con nom", .dgvResultados("cNombre", 0).Value)
                            Assert.Equal("Baliza norte con nom", .chartTest.Series(0).Name)
                            Assert.Equal("Baliza norte con nom", Galvinia.frmMain.VectorDeTests_H0(0).NombreDeLaSerie)
                            ' Unique after the cut to 20 characters; empty is refused.
                            Renombrar(1, "Baliza norte con nombre corto")
                            Renombrar(1, "")
                            Assert.Equal("Serie 1", .dgvResultados("cNombre", 1).Value)
                            Assert.Equal("Serie 1", .chartTest.Series(1).Name)
                            Assert.Contains("Este nombre ya está en uso en la misma gráfica.", Ui.Mensajes)
                            Assert.Contains("El nombre no puede ser vacío.", Ui.Mensajes)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub GridExportaCurvaYBorraFilas()
        Recuperar()
        Dim Csv = Path.Combine(Dir, "curva.csv")
        Ui.Respuestas.Enqueue(Csv)
        ' The cCSV cell of row 1 exports that curve. The file is a header line with the test name,
        ' then one "X;Y" line per chart point.
        Ui.Ejecutar(Sub() ClicCelda("cCSV", 1))
        Dim L = Lineas(Csv)
        Assert.StartsWith("Nombre Test: 261215_0049 - Fecha: ", L(0))
        Assert.Equal(Ui.Leer(Function() Puntos(F.chartTest.Series("Serie 1"))), L.Skip(1))
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        ' The cBorrar cell removes row 0 after the Yes, together with its chart series and its
        ' stored test.
        Ui.Ejecutar(Sub() ClicCelda("cBorrar", 0))
        Ui.Ejecutar(Sub()
                        Assert.Equal("Serie 1", Assert.Single(F.dgvResultados.Rows.Cast(Of DataGridViewRow)).Cells("cNombre").Value)
                        Assert.Equal(-1, F.chartTest.Series.IndexOf("Serie 0"))
                        Assert.Equal("Serie 1", Assert.Single(Galvinia.frmMain.VectorDeTests_H0).NombreDeLaSerie)
                    End Sub)
        Ui.Mensajes.Clear()
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        ' btnBorrar, answered Yes, clears everything. It shows one message, and VectorDeTests_H0
        ' becomes Nothing rather than an empty array.
        Ui.Ejecutar(Sub() F.btnBorrar.PerformClick())
        Ui.Ejecutar(Sub()
                        Assert.Single(Ui.Mensajes)
                        Assert.Null(Galvinia.frmMain.VectorDeTests_H0)
                        Assert.Equal(0, F.dgvResultados.Rows.Count)
                        Assert.Equal(-1, F.chartTest.Series.IndexOf("Serie 1"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub LineaResumenSigueAlBotonElegido()
        Recuperar()
        Ui.Ejecutar(Sub()
                        With F
                            ' Hiding row 0 leaves curve 1 as the only curve shown, so each summary
                            ' line must carry that curve's statistic.
                            Ocultar(0)
                            Dim Botones = {.rbnMaxima, .rbnMinima, .rbnMedia, .rbnPercentil}
                            Dim Nombres = {"Máximo", "Mínimo", "Media", "Percentil"}
                            Dim Serie = Galvinia.frmMain.VectorDeTests(1)
                            Dim Valores = {Serie.Maximo, Serie.Minimo, Serie.Media, Serie.Percentil10}
                            For i = 0 To 3
                                Botones(i).Checked = True
                                For j = 0 To 3
                                    ' IndexOf > 0 means the summary series exists and isn't series
                                    ' 0, which is a curve. Example: with Mínimo checked, only
                                    ' "Mínimo" is found, for j = 1.
                                    Assert.Equal(i = j, .chartTest.Series.IndexOf(Nombres(j)) > 0)
                                Next
                                Assert.All(.chartTest.Series(Nombres(i)).Points, Sub(p) Assert.Equal(Valores(i), p.YValues(0)))
                            Next
                        End With
                    End Sub)
    End Sub

    ''' <summary>
    ''' A vertical test recovered after a horizontal one: the curve whose name is taken is drawn under
    ''' a new name, the summary line is drawn on the vertical chart, and Borrar removes the entry of
    ''' the curve deleted although the grid's horizontal rows come first.
    ''' </summary>
    <Fact>
    Public Sub CurvasVerticalesTrasLasHorizontalesResumenYBorrado()
        Recuperar(ConVertical())
        Ui.Ejecutar(Sub()
                        With F
                            ' The second vertical curve's name is already taken by the horizontal
                            ' "Serie 0", so it is drawn under a generated name starting "Temp ".
                            ' Grid row 3 shows it, after the two horizontal rows.
                            Dim Nombres = .ChartVertical1.Series.Select(Function(s) s.Name).ToArray()
                            Assert.Equal("Serie 0", Nombres(0))
                            Assert.StartsWith("Temp ", Nombres(1))
                            Assert.Equal(Nombres(1), .dgvResultados("cNombre", 3).Value)
                            Ocultar(2)
                            ' Checking Mínimo first makes the Máximo change real. Setting Checked
                            ' to True on a button already checked raises no event, and nothing
                            ' would be redrawn.
                            .rbnMinima.Checked = True
                            .rbnMaxima.Checked = True
                            ' Row 2 is hidden, so Máximo is the shown curve's peak of 100, drawn
                            ' at each of its four angles.
                            Assert.Equal({100.0R, 100, 100, 100}, .ChartVertical1.Series("Máximo").Points.Select(Function(p) p.YValues(0)))
                            ' The divergence bracket is the shown curve's: half intensity at 5 and 25.
                            Assert.Equal({5.0R, 5, 25, 25}, .ChartVertical1.Series("Div").Points.Select(Function(p) p.XValue))
                            ' The current cell picks the row that btnBorrar deletes: row 2, the
                            ' vertical "Serie 0", which leaves only the "Temp " curve in
                            ' VectorDeTests_V1.
                            .dgvResultados.CurrentCell = .dgvResultados("cNombre", 2)
                        End With
                    End Sub)
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Ejecutar(Sub() F.btnBorrar.PerformClick())
        Ui.Ejecutar(Sub()
                        Assert.StartsWith("Temp ", Assert.Single(Galvinia.frmMain.VectorDeTests_V1).NombreDeLaSerie)
                        Assert.Equal(3, F.dgvResultados.Rows.Count)
                    End Sub)
    End Sub

    <Fact>
    Public Sub PromedioSeMuestraExportaYQuedaComoUnicaSerie()
        Recuperar()
        Ui.Ejecutar(Sub()
                        ' Averaging needs the Promedio tab selected and ends with the single
                        ' message "Promedio finalizado.".
                        F.dtabOpciones.SelectedTab = F.dtabPromedio
                        F.btnPromediarMedidas.PerformClick()
                    End Sub)
        Assert.Equal({"Promedio finalizado."}, Ui.Mensajes)
        Dim Csv = Path.Combine(Dir, "promedio.csv")
        Ui.Ejecutar(Sub()
                        With F
                            Dim V = Galvinia.frmMain.VectorDeTests
                            Dim Prom = .chartTest.Series("Serie Promedio")
                            Assert.True(Prom.Enabled)
                            For k = 0 To 4
                                ' Example: readings of 1000 in both curves give a point of (1000 +
                                ' 1000) / 2 = 1000. Only the first five points are compared.
                                Assert.Equal((V(0).MedidasIluminancia(k) + V(1).MedidasIluminancia(k)) / 2, Prom.Points(k).YValues(0))
                            Next
                            .chkVisualizarPromedio.Checked = False
                            Assert.False(Prom.Enabled)
                            .chkVisualizarPromedio.Checked = True
                            Assert.True(Prom.Enabled)
                        End With
                    End Sub)
        Ui.Respuestas.Enqueue(Csv)
        Ui.Ejecutar(Sub() F.btnExportarPromedio.PerformClick())
        ' The average exports with full Y values (empty format), after one header line.
        Assert.Equal(Ui.Leer(Function() Puntos(F.chartTest.Series("Serie Promedio"), "")), Lineas(Csv).Skip(1))
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        ' Activating the average, answered Yes, replaces both curves with one curve named "Serie
        ' 0", and "Serie 1" is gone from the chart.
        Ui.Ejecutar(Sub() F.btnActivarPromedio.PerformClick())
        Ui.Ejecutar(Sub()
                        Assert.Equal("Serie 0", Assert.Single(F.dgvResultados.Rows.Cast(Of DataGridViewRow)).Cells("cNombre").Value)
                        Assert.Equal("Serie 0", Assert.Single(Galvinia.frmMain.VectorDeTests_H0).NombreDeLaSerie)
                        Assert.Equal(-1, F.chartTest.Series.IndexOf("Serie 1"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub PromedioDejaFueraLaPrimeraCurvaSinMarcar()
        Recuperar()
        Ui.Ejecutar(Sub()
                        ' Row 0 is unchecked, so only curve 1 is averaged, and the average's first
                        ' five points equal that curve's readings.
                        Ocultar(0)
                        F.dtabOpciones.SelectedTab = F.dtabPromedio
                        F.btnPromediarMedidas.PerformClick()
                        Assert.Equal({"Promedio finalizado."}, Ui.Mensajes)
                        Dim V = Galvinia.frmMain.VectorDeTests
                        Assert.Equal(V(1).MedidasIluminancia.Take(5), F.chartTest.Series("Serie Promedio").Points.Take(5).Select(Function(p) p.YValues(0)))
                    End Sub)
    End Sub

    <Fact>
    Public Sub VistaPolarPuntosOcultarGrosorEscalaMaximizarCieYObservaciones()
        Recuperar()
        Ui.Ejecutar(Sub()
                        With F
                            ' Cartesian view draws curves as Spline, polar view as Polar. The menu
                            ' items change markers and line width.
                            .rbtnVisual_Cartesiana.Checked = True
                            Assert.Equal(SeriesChartType.Spline, .chartTest.Series("Serie 0").ChartType)
                            .rbtnVisual_Polar.Checked = True
                            Assert.Equal(SeriesChartType.Polar, .chartTest.Series("Serie 0").ChartType)
                            .MostrarPuntosToolStripMenuItem.PerformClick()
                            Assert.Equal(MarkerStyle.Circle, .chartTest.Series("Serie 1").MarkerStyle)
                            .Linea3ToolStripMenuItem.PerformClick()
                            Assert.Equal(3, .chartTest.Series("Serie 1").BorderWidth)
                            ' Hiding all series also clears every grid row's cVer box.
                            .OcultarTodasLasSeriesToolStripMenuItem.PerformClick()
                            Assert.All(.chartTest.Series.Cast(Of Series), Sub(s) Assert.False(s.Enabled))
                            Assert.All(.dgvResultados.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.False(r.Cells("cVer").Value))
                            .mnuEscala_2.PerformClick()
                            ' The scale menu items act as one choice, so clicking mnuEscala_2
                            ' unchecks the other five.
                            Assert.Equal({False, False, True, False, False, False}, {.mnuEscala_0.Checked, .mnuEscala_1.Checked, .mnuEscala_2.Checked, .mnuEscala_3.Checked, .mnuEscala_4.Checked, .mnuEscala_5.Checked})
                            .mnuTestHor_Vert.PerformClick()
                            .SuperTabControl1.SelectedTab = .sTabVertical
                            Dim Normal = .pnlChartV1.Bounds
                            ' The first double-click makes pnlChartV1 fill the vertical tab panel,
                            ' and the second one restores its earlier bounds.
                            Mesa.Llamar("ChartVertical_DoubleClick", .ChartVertical1, EventArgs.Empty)
                            Assert.Equal(New Rectangle(Point.Empty, .Supertabpanel_Vertical.Size), .pnlChartV1.Bounds)
                            Mesa.Llamar("ChartVertical_DoubleClick", .ChartVertical1, EventArgs.Empty)
                            Assert.Equal(Normal, .pnlChartV1.Bounds)
                            .txtColorPosX.Text = "0.3"
                            .txtColorPosY.Text = "0.4"
                            ' The pointer label's centre must lie in the top-left quarter of
                            ' pboxColor. Its expected place is the image pixel (34 + 168, 19 +
                            ' 280) scaled from image size to box size, within 2 pixels.
                            Dim Centro = New Point(.lblPuntero.Left + .lblPuntero.Width \ 2, .lblPuntero.Top + .lblPuntero.Height \ 2)
                            Dim Img = .pboxColor.Image.Size
                            Assert.True(Centro.X > 0 And Centro.X < .pboxColor.Width / 2 And Centro.Y > 0 And Centro.Y < .pboxColor.Height / 2)
                            Assert.InRange(Centro.X, (34 + 168) * .pboxColor.Width / Img.Width - 2, (34 + 168) * .pboxColor.Width / Img.Width + 2)
                            Assert.InRange(Centro.Y, (19 + 280) * .pboxColor.Height / Img.Height - 2, (19 + 280) * .pboxColor.Height / Img.Height + 2)
                            ' A line break in Observaciones is replaced by a space.
                            .txtObservaciones.Text = "linea uno" & vbCrLf & "linea dos"
                            Assert.Equal("linea uno linea dos", .txtObservaciones.Text)
                        End With
                    End Sub)
    End Sub

    <Fact>
    Public Sub ExportarTablaResumenEscribeLasFilasDelGrid()
        Recuperar()
        Dim Tabla = Path.Combine(Dir, "tabla.csv")
        Ui.Respuestas.Enqueue(Tabla)
        Ui.Ejecutar(Sub() F.ExportarTablaResumenToolStripMenuItem.PerformClick())
        ' The table holds four lines with text: a first line, an 11-column tab-separated header
        ' starting Modo, Serie, Nº puntos, and one line per grid row.
        Dim L = Lineas(Tabla)
        Assert.Equal(4, L.Length)
        Assert.Equal({"Modo", "Serie", "Nº puntos"}, L(1).Split(vbTab(0)).Take(3))
        Assert.Equal(11, L(1).Split(vbTab(0)).Length)
        Ui.Ejecutar(Sub()
                        For Each Fila As DataGridViewRow In F.dgvResultados.Rows
                            Dim Campos = {"cModo", "cNombre", "cNumPtos", "cMax", "cMin", "cMedia", "cMediana", "cPercentil", "cDesTip", "cRPM", "cTVuelta"}.Select(Function(c) CStr(Fila.Cells(c).Value))
                            Assert.Equal(String.Join(vbTab, Campos), L(2 + Fila.Index))
                        Next
                        Assert.StartsWith("Horz." & vbTab & "Serie 0" & vbTab & "5" & vbTab, L(2))
                    End Sub)
    End Sub

    <Fact>
    Public Sub CsvDeLasCurvasSeleccionadas()
        Recuperar()
        ' With both curves checked, the CSV is refused and no save dialog answer is used.
        Ui.Ejecutar(Sub() F.btnHacerCSVSerieActiva.PerformClick())
        Assert.Equal({"No se puede exportar el CSV. Hay varias gráficas visibles en los Tests: Horz."}, Ui.Mensajes)
        Dim Csv = Path.Combine(Dir, "seleccion.csv")
        Ui.Respuestas.Enqueue(Csv)
        Ui.Ejecutar(Sub()
                        Ocultar(0)
                        F.btnHacerCSVSerieActiva.PerformClick()
                    End Sub)
        Dim L = Lineas(Csv)
        Assert.Equal("Tipo Test: Horz.", L(1))
        Assert.Equal(Ui.Leer(Function() Puntos(F.chartTest.Series("Serie 1"))), L.Skip(2))
    End Sub

    <Fact>
    Public Sub GuardarResultadosDeTodosYDeLaCurvaMarcada()
        Recuperar()
        Dim Original = File.ReadAllText(Tst)
        Dim Todos = Path.Combine(Dir, "todos")
        ' The name is given without an extension: the program writes both a .csv and a .tst beside
        ' it.
        Ui.Respuestas.Enqueue(Todos)
        Ui.Ejecutar(Sub()
                        Ocultar(0)
                        F.GuardarResultadosTodosToolStripMenuItem.PerformClick()
                    End Sub)
        Dim L = Lineas(Todos & ".csv")
        Assert.Equal("Tipo Test: Horz.", L(1))
        Assert.Equal(Ui.Leer(Function() Puntos(F.chartTest.Series("Serie 1"))), L.Skip(2))
        ' The all-tests save writes the whole file, while the CSV holds only the checked curve.
        MismoTest(Original, File.ReadAllText(Todos & ".tst"))
        Dim Uno = Path.Combine(Dir, "uno")
        Ui.Respuestas.Enqueue(Uno)
        Ui.Ejecutar(Sub() F.GuardarResultadosToolStripMenuItem.PerformClick())
        Assert.Equal(Ui.Leer(Function() Puntos(F.chartTest.Series("Serie 1"), "")), Lineas(Uno & ".csv").Skip(1))
        ' Original.Split("@")(0).Split("#")(1) is the second curve's piece of the horizontal
        ' section, so the single-curve save must write just Serie 1, followed by "#".
        MismoTest(Original.Split("@"c)(0).Split("#"c)(1) & "#", File.ReadAllText(Uno & ".tst").Split("@"c)(0))
        Assert.Equal(2, Ui.Mensajes.Where(Function(m) m = "Datos guardados con éxito.").Count)
    End Sub

    <Fact>
    Public Sub NuevoTestBorraSeriesYGrid()
        Recuperar()
        Ui.Respuestas.Enqueue(DialogResult.Yes)
        Ui.Ejecutar(Sub()
                        ' Nuevo test, answered Yes, empties the grid and chart and resets the
                        ' title. VectorDeTests_H0 itself stays, with its first entry set to
                        ' Nothing.
                        F.NuevoTestToolStripMenuItem.PerformClick()
                        Assert.Equal({0, 0}, {F.dgvResultados.Rows.Count, F.chartTest.Series.Count})
                        Assert.Equal("Resultados", F.chartTest.Titles(0).Text)
                        Assert.Null(Galvinia.frmMain.VectorDeTests_H0(0))
                    End Sub)
    End Sub

    <Fact>
    Public Sub AcercaDeMuestraFrmIntroYSeCierraConUnClic()
        Recuperar()
        ' The about box is modal, so the click blocks until the dialog closes. It is therefore
        ' started on a separate thread while this thread waits for the dialog and closes it.
        Dim Hilo As New Thread(Sub() Ui.Ejecutar(Sub() F.mnuSobre.PerformClick()))
        Hilo.Start()
        Ui.Esperar(Function() Application.OpenForms.OfType(Of Galvinia.frmIntro).Any(Function(v) v.Modal AndAlso v.Visible), 20)
        Ui.Ejecutar(Sub()
                        Dim Intro = Application.OpenForms.OfType(Of Galvinia.frmIntro).First(Function(v) v.Modal)
                        Dim Version = Intro.Controls.OfType(Of Label).Single()
                        Assert.NotEmpty(Version.Text)
                        ' Invokes the private Cerrar handler with the version label as sender, as
                        ' a click on the label does. The Join then confirms that the blocked click
                        ' returned within 10000 ms.
                        GetType(Galvinia.frmIntro).GetMethod("Cerrar", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Intro, {Version, EventArgs.Empty})
                    End Sub)
        Assert.True(Hilo.Join(10000))
    End Sub

    <Fact>
    Public Sub SalirConNoDejaElProgramaAbiertoYLosPuertos()
        Ui.Arrancar()
        Mesa.ConectarBanco()
        Ui.Mensajes.Clear()
        ' Answering No to the exit question keeps the form visible with both serial ports still
        ' open.
        Ui.Respuestas.Enqueue(DialogResult.No)
        Ui.Ejecutar(Sub() F.SalirToolStripMenuItem.PerformClick())
        Ui.Ejecutar(Sub()
                        Assert.Equal({"¿Desea Cerrar el formulario?"}, Ui.Mensajes)
                        Assert.True(F.Visible)
                        Assert.True(F.ComFotometro.IsOpen AndAlso F.ComMotor.IsOpen)
                    End Sub)
    End Sub

    ''' <summary>
    ''' Salir with Yes ends the process (End), so it runs in a child process of the program, driven
    ''' with xdotool with its own HOME for the user settings: type Modelo, continue in test mode,
    ''' Archivo, Salir, Enter on the confirmation.
    ''' </summary>
    Private Shared Sub SalirDelPrograma(ByVal Casa As String, ByVal Modelo As String)
        ' The program runs under mono with HOME pointed at Casa, so its user settings are read
        ' from and written under that folder.
        Dim Inicio As New ProcessStartInfo("mono", GetType(Galvinia.frmMain).Assembly.Location) With {.UseShellExecute = False}
        Inicio.EnvironmentVariables("HOME") = Casa
        Using Programa = Process.Start(Inicio)
            ' "search --sync" waits until a visible window of this process has a title matching
            ' the pattern, and the first output line is its id.
            Dim W = Xdotool("search --sync --onlyvisible --pid " & Programa.Id & " --name ^Sybevio")
            Thread.Sleep(5000)
            ' All mouse positions are relative to that window, and the clicks must follow the
            ' order the docstring gives. Each is followed by a 500 ms pause for the form to react.
            If Modelo <> "" Then Xdotool("mousemove --window " & W & " 155 181 click 1 type " & Modelo)
            For Each Punto In {"464 463", "844 465", "45 13", "64 139"}
                Xdotool("mousemove --window " & W & " " & Punto & " click 1")
                Thread.Sleep(500)
            Next
            Xdotool("key Return")
            Assert.True(Programa.WaitForExit(20000))
        End Using
    End Sub

    Private Shared Function Xdotool(ByVal Argumentos As String) As String
        ' Standard output is read to its end before WaitForExit, so a full pipe can't stall the
        ' child. Only the output's first line, trimmed, is returned.
        Using P = Process.Start(New ProcessStartInfo("xdotool", Argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim Salida = P.StandardOutput.ReadToEnd()
            Assert.True(P.WaitForExit(30000))
            Return Salida.Split(ChrW(10))(0).Trim()
        End Using
    End Function

    <Fact>
    Public Sub SalirGuardaLosAjustesQueVuelvenAlArrancar()
        Dim Casa = Path.Combine(Dir, "casa")
        ' Casa is emptied first, so Single finds only the user.config written by these runs.
        If Directory.Exists(Casa) Then Directory.Delete(Casa, True)
        Directory.CreateDirectory(Casa)
        SalirDelPrograma(Casa, "Baliza-S")
        Dim Ajustes = Directory.GetFiles(Casa, "user.config", SearchOption.AllDirectories).Single()
        Assert.Contains("<value>Baliza-S</value>", File.ReadAllText(Ajustes))
        ' Setting the file time back to 2000 shows whether the second exit writes the settings
        ' again. The second run types nothing, yet the saved Modelo must still be there.
        File.SetLastWriteTime(Ajustes, New Date(2000, 1, 1))
        SalirDelPrograma(Casa, "")
        Assert.True(File.GetLastWriteTime(Ajustes).Year > 2000)
        Assert.Contains("<value>Baliza-S</value>", File.ReadAllText(Ajustes))
    End Sub
End Class
