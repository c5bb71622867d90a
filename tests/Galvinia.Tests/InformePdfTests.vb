Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Content
Imports PdfSharp.Pdf.Content.Objects

Public Class InformePdfTests
    ''' <summary>
    ''' A short test of the current tab (Ensayo.Preparar has set it up). A vertical test reads every
    ''' 360 / 36 = 10° over its offset: 340 to 380 gives 5 readings around the lamp's peak at 0.
    ''' </summary>
    Private Sub Ensayar(ByVal Puntos As Integer, Optional ByVal Vueltas As Integer = 1, Optional ByVal Vertical As Boolean = False)
        Dim Filas = Ui.Leer(Function() Ui.Principal.dgvResultados.Rows.Count)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .nudNumVueltasXtest.Value = Vueltas
                            .nudNumPasosTest.Value = Puntos
                            .SuperTabControl1.SelectedTab = If(Vertical, .sTabVertical, .sTabHorizontal)
                            If Vertical Then
                                .rbtnTestVert_1.Checked = True
                                .nudAng_1.Value = 340
                                .nudTestVert1_Offset.Value = 40
                            End If
                        End With
                    End Sub)
        Ensayo.Ejecutar()
        Ui.Esperar(Function() Ui.Principal.dgvResultados.Rows.Count > Filas AndAlso Ui.Principal.btnEjecutarTest.Enabled, 180)
    End Sub

    ''' <summary>
    ''' The PDF button (or a save menu item) with a file name for its save dialog; gives back the
    ''' messages shown.
    ''' </summary>
    Private Function HacerPdf(ByVal Nombre As String, Optional ByVal Menu As Func(Of ToolStripItem) = Nothing) As String
        Ui.Mensajes.Clear()
        Ui.Respuestas.Clear()
        Ui.Respuestas.Enqueue(Nombre)
        Ui.Ejecutar(Sub()
                        If Menu Is Nothing Then Ui.Principal.btnHacerPDFSerieActiva.PerformClick() Else Menu().PerformClick()
                    End Sub)
        Ui.Respuestas.Clear()
        Return String.Join("|", Ui.Mensajes)
    End Function

    ''' <summary>The text of each page, after checking that every page is A4 landscape.</summary>
    Private Shared Function Paginas(ByVal Nombre As String) As String()
        Using Doc = PdfSharp.Pdf.IO.PdfReader.Open(Nombre, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            For Each Pagina As PdfPage In Doc.Pages
                Assert.Equal({842, 595}, {CInt(Pagina.Width.Point), CInt(Pagina.Height.Point)})
            Next
            Return Doc.Pages.Cast(Of PdfPage).Select(AddressOf Texto).ToArray()
        End Using
    End Function

    Private Shared Function Texto(ByVal Pagina As PdfPage) As String
        Dim sb As New Text.StringBuilder
        Dim Recorrer As Action(Of CObject) = Nothing
        Recorrer = Sub(o)
                       If TypeOf o Is CString Then sb.Append(CType(o, CString).Value).Append(" "c)
                       If TypeOf o Is CSequence Then CType(o, CSequence).ToList().ForEach(Recorrer)
                       If TypeOf o Is COperator Then CType(o, COperator).Operands.ToList().ForEach(Recorrer)
                   End Sub
        Recorrer(ContentReader.ReadContent(Pagina))
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub PdfDeSerieHorizontalYVertical()
        Ensayo.Preparar()
        Ui.Ejecutar(Sub() Ui.Principal.mnuTestHor_Vert.PerformClick())
        ' The vertical test first: the horizontal curve's grid row is the second one.
        Ensayar(36, 1, True)
        Ensayar(4)
        Dim Carpeta = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim Horizontal As String() = Nothing
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .txtTituloPDF.Text = "Informe de la linterna"
                            .txtObservaciones.Text = "Sin incidencias"
                            .txtModelo.Text = "LX-7"
                            Assert.Equal("Horz.", .dgvResultados.Item("cModo", 1).Value)
                            Horizontal = {"cMax", "cMin", "cMedia"}.Select(Function(c) " " & CStr(.dgvResultados.Item(c, 1).Value)).ToArray()
                        End With
                    End Sub)
        Assert.Equal("", HacerPdf(Path.Combine(Carpeta, "boton.pdf")))
        Dim Boton = Paginas(Path.Combine(Carpeta, "boton.pdf"))
        Assert.Equal(2, Boton.Length)
        For Each t In {"Informe de la linterna", "Informe de resultados", "LX-7", "Sin incidencias", "Pag. 1/2"}.Concat(Horizontal)
            Assert.Contains(t, Boton(0))
        Next
        For Each t In {"Informe de la linterna", "Test Vertical", "Resultados Inicio", "Divergencia:", "Resultados Colorimetría:", "Pag. 2/2"}
            Assert.Contains(t, Boton(1))
        Next
        ' Both saves write the same report: of all tests, or of the checked curve of the tab shown.
        Assert.Equal("Datos guardados con éxito.", HacerPdf(Path.Combine(Carpeta, "todos"), Function() Ui.Principal.GuardarResultadosTodosToolStripMenuItem))
        Assert.Equal(2, Paginas(Path.Combine(Carpeta, "todos.pdf")).Length)
        Assert.Equal("Datos guardados con éxito.", HacerPdf(Path.Combine(Carpeta, "uno"), Function() Ui.Principal.GuardarResultadosToolStripMenuItem))
        Dim Uno = Assert.Single(Paginas(Path.Combine(Carpeta, "uno.pdf")))
        Assert.All(Horizontal.Concat({"LX-7"}), Sub(t) Assert.Contains(t, Uno))
        Directory.Delete(Carpeta, True)
    End Sub

    ''' <summary>The vertical page's average divergence is that of the curve checked, the second one.</summary>
    <Fact>
    Public Sub PdfDivergenciaDeLaCurvaVerticalMarcada()
        ResultadosTests.Recuperar(ResultadosTests.ConVertical())
        Ui.Ejecutar(Sub()
                        For Each Fila In {0, 2}
                            Ui.Principal.dgvResultados.Rows(Fila).Cells("cVer").Value = False
                        Next
                    End Sub)
        Dim Nombre = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        Assert.Equal("", HacerPdf(Nombre))
        Assert.Contains("Divergencia:  " & Format(20, "0.00") & " ", Paginas(Nombre)(1))
        File.Delete(Nombre)
    End Sub

    ''' <summary>
    ''' The PDF needs exactly one checked curve per test shown; an empty vertical test is allowed,
    ''' but not an empty report. No file dialog opens in these cases.
    ''' </summary>
    <Fact>
    Public Sub PdfRechazaVariasCurvasONinguna()
        Ensayo.Preparar()
        Ui.Ejecutar(Sub() Ui.Principal.mnuTestVertical.PerformClick())
        Ensayar(36, 2, True)
        Dim Nombre = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        Assert.StartsWith("No se puede realizar el PDF. Hay varias gráficas visibles en los Tests:  Vert. 340", HacerPdf(Nombre))
        Ui.Ejecutar(Sub()
                        For Each Fila As DataGridViewRow In Ui.Principal.dgvResultados.Rows
                            Fila.Cells("cVer").Value = False
                        Next
                    End Sub)
        Assert.StartsWith("No se puede generar el PDF porque no hay nada ninguna serie seleccionada", HacerPdf(Nombre))
        Ui.Ejecutar(Sub() Ui.Principal.mnuTestHor_Vert.PerformClick())
        Assert.Equal("No se puede realizar el PDF. No hay ninguna gráfica visible en los Tests: Horz.", HacerPdf(Nombre))
        Assert.False(File.Exists(Nombre))
    End Sub
End Class
