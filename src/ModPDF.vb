Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

''' <summary>
''' Builds the test report PDF from the state of frmMain. All positions are in PDF points on a
''' landscape A4 page, 842 wide and 595 high.
''' </summary>
Module ModPDF

    Public Const Transp As Byte = 0
    ''' <summary>
    ''' Colour codes for Box and ObtenerColor. Any code outside 0 to 14 falls back to transparent.
    ''' </summary>
    Public Const AzulClaro As Byte = 1
    Public Const Azul As Byte = 2
    Public Const Morado As Byte = 3
    Public Const Amarillo As Byte = 4
    Public Const cMagenta As Byte = 5
    Public Const cCyan As Byte = 6
    Public Const Violeta As Byte = 7
    Public Const Verde As Byte = 8
    Public Const Rojo As Byte = 9
    Public Const Negro As Byte = 10
    Public Const Blanco As Byte = 11
    Public Const Rodamina As Byte = 12
    Public Const GrisClaro As Byte = 13
    Public Const GrisOscuro As Byte = 14

    Const PI As Double = 3.14159265358979
    Const NOMBRE_FUENTE As String = "Arial"
    ''' <summary>
    ''' Module-level so the Catch handler in CrearPDF can tell whether the polar axis labels must be
    ''' shown again. Only the horizontal block sets it.
    ''' </summary>
    Dim mvarEranVisiblesLosTitulosEjes As Boolean = False

    ''' <summary>
    ''' PDFsharp 6 takes images from a stream: the bitmap goes through a PNG in memory.
    ''' </summary>
    Private Function ImagenPDF(ByVal Imagen As Image) As XImage
        Dim ms As New System.IO.MemoryStream
        Imagen.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        ms.Position = 0
        Return XImage.FromStream(ms)
    End Function

    ''' <summary>
    ''' Writes the report to Nombre and opens it. IndFilaIn needs four entries. Entry 0 is the row
    ''' in dgvResultados and the series index in chartTest for page 1; entries 1 to 3 index
    ''' VectorDeTests_V1 to V3 for page 2. Page 1 also needs sTabHorizontal visible, and page 2
    ''' needs sTabVertical visible. Chart and panel properties changed for capture are set back
    ''' afterwards, some to saved values and some to fixed defaults such as border width 2.
    ''' </summary>
    Public Sub CrearPDF(Nombre As String, IndFilaIn() As Integer)
        ' Si IndFilaIn(0) = -1 --> No imprimimos el grafico principal.
        ' Si IndFilaIn(1) = -1 --> No imprimimos la grafica Vertical 1.
        ' Si IndFilaIn(2) = -1 --> No imprimimos la grafica Vertical 2.
        ' Si IndFilaIn(3) = -1 --> No imprimimos la grafica Vertical 3.
        Dim TextoExtra As String
        ' Saved before the Try so the handler can restore the size if a capture fails.
        Dim AltoOriginalGrafico As Integer = frmMain.chartTest.Height
        Dim AnchoOriginalGrafico As Integer = frmMain.chartTest.Width

        Try
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New ResolverFuentesPDF
            'Si el punto cero debe estar en 360, la grafica estará desplazada.
            'En este caso, reducimos nuestro campo de visión al rango: 0...270
            Dim PuntoCero As Boolean = False
            ' In sectorial mode only the first vertical chart is drawn on page 2, at a larger
            ' size, and the colour box and divergence move.
            If (frmMain.chkTestSectorial.Checked) Then
                PuntoCero = True
            End If

            'CONTENIDOS:
            If frmMain.mvarVersionActual = enumDistribuidor.TELSAREX Then
                ' Any other version leaves TextoExtra as Nothing. Box treats that as empty and
                ' draws the footer frame only.
                TextoExtra = " Distribuidor Ejemplo S.L.   Calle Ficticia, 1, 00000 Ciudad Ejemplo"
            ElseIf frmMain.mvarVersionActual = enumDistribuidor.DORVERIA Then
                TextoExtra = " Organismo Naval Ejemplo "
            ElseIf frmMain.mvarVersionActual = enumDistribuidor.DALLETRA Then
                TextoExtra = " ORGANISMO NÁUTICO DE PRUEBA."
            End If
            Dim IdTest As String = "Test: " & frmMain.txtIDTest.Text

            'INICIO
            Dim IndFila As Integer = IndFilaIn(0)
            ' Pages are added only by the two blocks below. With neither, the document stays empty
            ' and nothing is saved.
            Dim PdfDoc As New PdfDocument
            Dim fontBasicoBN As XFont = New XFont(NOMBRE_FUENTE, 12, XFontStyleEx.Bold Or XFontStyleEx.Underline)
            Dim fontStdBN As XFont = New XFont(NOMBRE_FUENTE, 11, XFontStyleEx.Regular)
            Dim fontTitulo As XFont = New XFont("Calibri", 28, XFontStyleEx.Bold)
            Dim BaseLogo As Double = 28.285721285714

            If (frmMain.sTabHorizontal.Visible And (IndFila > -1)) Then
                'Representamos La Intensidad Luminosa y resumen.
                ' IndFila is the curve's index in chartTest; its statistics are read, as text with
                ' a leading space, from the grid row of the horizontal test with that curve's name.
                Dim FilaGrid As Integer = IndFila
                For f As Integer = 0 To frmMain.dgvResultados.Rows.Count - 1
                    If frmMain.dgvResultados("cTipoTest", f).Value = 0 And frmMain.dgvResultados("cNombre", f).Value = frmMain.chartTest.Series(IndFila).Name Then FilaGrid = f
                Next
                Dim xInteMaxima As String = " " & frmMain.dgvResultados.Item("cMax", FilaGrid).Value
                Dim xInteMinima As String = " " & frmMain.dgvResultados.Item("cMin", FilaGrid).Value
                Dim xInteMedia As String = " " & frmMain.dgvResultados.Item("cMedia", FilaGrid).Value
                Dim xInteMediana As String = " " & frmMain.dgvResultados.Item("cMediana", FilaGrid).Value
                Dim xPercentil As String = " " & frmMain.dgvResultados.Item("cPercentil", FilaGrid).Value
                Dim xDevTipica As String = " " & frmMain.dgvResultados.Item("cDesTip", FilaGrid).Value
                Dim Observacion As String = frmMain.txtObservaciones.Text
                'Page-1
                Dim PDFPage1 As PdfPage = PdfDoc.AddPage
                PDFPage1.Size = PageSize.A4
                PDFPage1.Orientation = PageOrientation.Landscape
                Dim AnchoPagina1 As Double = PDFPage1.Width
                Dim AltoPagina1 As Double = PDFPage1.Height

                Dim AnchoGrafico As Integer = 610
                Dim gfxHor As XGraphics = XGraphics.FromPdfPage(PDFPage1)

                'Cambio las dimensiones del gráfico temporalmente.
                frmMain.chartTest.Height = 600
                ' 600 x 834 (600 * 1.39), so the capture has the same size whatever the window
                ' size. Both are set back after the capture.
                frmMain.chartTest.Width = frmMain.chartTest.Height * 1.39

                ' Una vez situado y redimensionado, exportamos a PDF.
                frmMain.chartTest.Titles(0).Visible = False

                ' The border and raised skin would show in the capture. Both are set back to width
                ' 2 and Raised afterwards.
                frmMain.chartTest.BorderlineWidth = 0
                frmMain.chartTest.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
                ' Ratio of the captured bitmap: (834 - 20) / (600 - 20) = 814 / 580 = 1.403.
                Dim RelacionAlcAnch As Double = (frmMain.chartTest.Width - 20) / (frmMain.chartTest.Height - 20)

                ' Legend border off and shadow white, so neither shows on the white page. The
                ' saved shadow colour is set back after the capture.
                frmMain.chartTest.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                Dim ColorSombraLeyenda As Color = frmMain.chartTest.Legends(0).ShadowColor
                frmMain.chartTest.Legends(0).ShadowColor = Color.White

                ' Saved before hiding, so the labels are shown again only if they were visible. It
                ' is kept at module level so the Catch handler can read it too.
                mvarEranVisiblesLosTitulosEjes = frmMain.lblTituloEjeXpolar.Visible
                ' Hidden for the capture. In polar view the PDF draws its own axis titles below.
                frmMain.lblTituloEjeXpolar.Visible = False
                frmMain.lblTituloEjeYpolar.Visible = False


                ' The bitmap is 20 px narrower and 10 px shorter than the chart, so the right and
                ' bottom edges of the render fall outside it.
                Dim bmpChart As New Bitmap(frmMain.chartTest.Width - 20, frmMain.chartTest.Height - 10)
                frmMain.chartTest.DrawToBitmap(bmpChart, frmMain.chartTest.DisplayRectangle)
                Dim ChartImage As XImage = ImagenPDF(bmpChart)
                bmpChart.Dispose()
                frmMain.chartTest.ChartAreas(0).Visible = True
                frmMain.chartTest.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                frmMain.chartTest.Legends(0).ShadowColor = ColorSombraLeyenda

                If (mvarEranVisiblesLosTitulosEjes = True) Then
                    frmMain.lblTituloEjeXpolar.Visible = True
                    frmMain.lblTituloEjeYpolar.Visible = True
                End If
                ' Polar view: 595 * 1.403 - 60 = 775 wide by 535 high at (-100, 35). Other views:
                ' 835 by 465 at (-110, 85). A negative x pushes the left margin of the image off
                ' the page.
                If (frmMain.chartTest.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Polar) Then
                    gfxHor.DrawImage(ChartImage, -100, 35, (AltoPagina1 * RelacionAlcAnch) - 60, AltoPagina1 - 60)
                Else
                    gfxHor.DrawImage(ChartImage, -110, 85, AltoPagina1 * RelacionAlcAnch, CInt(AltoPagina1 - 130))
                End If
                'FIN Exportamos el gráfico

                'Retorno al valor original el tamaño del chart.
                frmMain.chartTest.Height = AltoOriginalGrafico
                frmMain.chartTest.Width = AnchoOriginalGrafico
                ' chartTest must hold at least IndFila + 1 series. An index out of range goes to
                ' the Catch handler.
                frmMain.chartTest.Series(IndFila).IsVisibleInLegend = True

                frmMain.chartTest.Titles(0).Visible = True

                'Restauración de los estilos (a medida se vaya presentando tipos nuevos de gráficos, tendremos que ir incluyendo las propiedades estándar cara a reasignarlas).
                frmMain.chartTest.BorderlineWidth = 2
                frmMain.chartTest.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Raised
                frmMain.chartTest.Legends(0).Enabled = True
                frmMain.chartTest.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                frmMain.chartTest.Legends(0).ShadowColor = ColorSombraLeyenda
                ' Divider at x 600 between the chart and the tables, which start at 610. It runs
                ' from y 77 to 585.
                gfxHor.DrawLine(New XPen(XColor.FromArgb(0, 0, 0)), 600, 77, 600, 585)
                'Información del documento
                Dim fontGranTitulo As XFont = New XFont(NOMBRE_FUENTE, 21, XFontStyleEx.Bold)
                gfxHor.DrawString(IdTest, fontGranTitulo, XBrushes.Black, 25, 70, XStringFormat.TopLeft)

                Dim fontFecha As XFont = New XFont(NOMBRE_FUENTE, 12, XFontStyleEx.Regular)
                ' VB's string conversion of a midnight Date gives only the date, in the current
                ' culture's short format. The time comes from Now separately.
                Dim TextoFecha As String = "Archivo generado el " & DateTime.Today.Date & " a las " & Format(Now, "HH:mm")
                gfxHor.DrawString(TextoFecha, fontFecha, XBrushes.Black, 13, AltoPagina1 - 50, XStringFormat.TopLeft)

                'dibujamos el texto que idenfitica el grafico representado. en la esquina inferior derecha.
                Dim TextoConfiguracion As String = ""
                ' The label follows the summary function stored on the first horizontal test. A
                ' value matching none of the three radio button names is reported as the 10%
                ' percentile.
                Dim FuncionRepresentada As String = frmMain.VectorDeTests_H0(0).GraficaResumen
                Select Case FuncionRepresentada
                    Case frmMain.rbnMaxima.Name
                        TextoConfiguracion = "Representación del máximo."
                    Case frmMain.rbnMinima.Name
                        TextoConfiguracion = "Representación del mínimo."
                    Case frmMain.rbnMedia.Name
                        TextoConfiguracion = "Representación de la media."
                    Case Else
                        TextoConfiguracion = "Representación del percentil 10%."
                End Select
                ' Right-aligned so the text ends at x 590, left of the divider at 600, on the
                ' date's line at y 545.
                gfxHor.DrawString(TextoConfiguracion, fontFecha, XBrushes.Black, 590 - gfxHor.MeasureString(TextoConfiguracion, fontFecha).Width, AltoPagina1 - 50, XStringFormat.TopLeft)

                'Logotipo de la empresa.
                fontStdBN = New XFont(NOMBRE_FUENTE, 11, XFontStyleEx.Regular)
                ' Footer frame at y 565 (595 - 30), 568 wide.
                Box(10, AltoPagina1 - 30, 568, 20, fontStdBN, TextoExtra, gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                Dim ColBasica As Integer = 94
                Dim ColBasicaGrande As Integer = 128
                Dim CeldaBasicax2 As Integer = 20
                Dim ComienzoX As Integer = 610
                Dim ComienzoY As Integer = 15

                Dim ImageLogo As XImage = ImagenPDF(frmMain.pboxLogo.Image)
                Dim AltoLogo As Double = 1.7 * BaseLogo
                ' Keeps the logo's aspect ratio: 1.7 * 28.2857 = 48.09 high, so a 200 x 100 logo is
                ' drawn 96.17 wide.
                Dim AnchoLogo As Double = ImageLogo.Width * AltoLogo / ImageLogo.Height
                gfxHor.DrawImage(ImageLogo, 25, ComienzoY, AnchoLogo, AltoLogo)
                gfxHor.DrawString(frmMain.txtTituloPDF.Text, fontTitulo, XBrushes.Black, 25 + AnchoLogo + 200, 20, XStringFormat.TopCenter)
                ' 15 + 48.09 + 10 gives 73 after conversion to Integer.
                ComienzoY = ComienzoY + AltoLogo + 10

                ' Dibujamos el encabezado de resultados 
                Dim fontINF_RES_SUBTITULO As XFont = New XFont(NOMBRE_FUENTE, 19, XFontStyleEx.Bold Or XFontStyleEx.Underline)
                ' Centred over the right-hand column: 842 - (842 - 610 + 10) / 2 = 721.
                gfxHor.DrawString("Informe de resultados", fontINF_RES_SUBTITULO, XBrushes.Black, AnchoPagina1 - ((AnchoPagina1 - ComienzoX + 10) / 2), ComienzoY, XStringFormat.TopCenter)

                ' Y is passed ByRef. The details table leaves ComienzoY at the top of its last
                ' row: 73 + 37 + 25 + 9 * 20 = 315... with ten 20-point steps after the first row
                ' it ends at 335, and the subtitle then sits 30 lower, at 365.
                Mostrar_Informe_Resultados(gfxHor, ComienzoX, ComienzoY, ColBasica, CeldaBasicax2, ColBasica, ColBasicaGrande, AnchoPagina1, AltoPagina1, fontStdBN, fontBasicoBN)
                ComienzoY = ComienzoY + 30

                ' Resultados de los tests del grafico.
                gfxHor.DrawString(" Resultados del test:", fontBasicoBN, XBrushes.Black, ComienzoX, ComienzoY, XStringFormat.TopLeft)



                ' Each ticked statistic adds one row. The first sits 25 below the subtitle and the
                ' rest are 20 apart. With all five ticked, rows run from 390 to 470 and end at
                ' 490.
                If (frmMain.chkMaxima.Checked) Then
                    ComienzoY = ComienzoY + 25
                    Box(ComienzoX, ComienzoY, ColBasica, CeldaBasicax2, fontStdBN, "Int. Máxima:", gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                    Box(ComienzoX + ColBasica, ComienzoY, ColBasicaGrande, CeldaBasicax2, fontStdBN, xInteMaxima, gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                End If
                If (frmMain.chkMinima.Checked) Then
                    ComienzoY = ComienzoY + CeldaBasicax2
                    Box(ComienzoX, ComienzoY, ColBasica, CeldaBasicax2, fontStdBN, "Int. Mínima:", gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                    Box(ComienzoX + ColBasica, ComienzoY, ColBasicaGrande, CeldaBasicax2, fontStdBN, xInteMinima, gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                End If
                If (frmMain.chkMedia.Checked) Then
                    ComienzoY = ComienzoY + CeldaBasicax2
                    Box(ComienzoX, ComienzoY, ColBasica, CeldaBasicax2, fontStdBN, "Int. Media:", gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                    Box(ComienzoX + ColBasica, ComienzoY, ColBasicaGrande, CeldaBasicax2, fontStdBN, xInteMedia, gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                End If
                If (frmMain.chkPercentil.Checked) Then
                    ComienzoY = ComienzoY + CeldaBasicax2
                    Box(ComienzoX, ComienzoY, ColBasica, CeldaBasicax2, fontStdBN, "Percentil 10:", gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                    Box(ComienzoX + ColBasica, ComienzoY, ColBasicaGrande, CeldaBasicax2, fontStdBN, xPercentil, gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                End If
                If (frmMain.chkDesviación.Checked) Then
                    ComienzoY = ComienzoY + CeldaBasicax2
                    Box(ComienzoX, ComienzoY, ColBasica, CeldaBasicax2, fontStdBN, "Des. Típica:", gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                    Box(ComienzoX + ColBasica, ComienzoY, ColBasicaGrande, CeldaBasicax2, fontStdBN, xDevTipica, gfxHor, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                End If

                ComienzoY = ComienzoY + CeldaBasicax2 + 10
                ' The observations label is pinned at 474 + 20 + 10 = 504, below where the fifth
                ' statistics row ends, whatever rows were drawn.
                ComienzoY = 474 + CeldaBasicax2 + 10
                Box(ComienzoX, ComienzoY, ColBasica, CeldaBasicax2, fontStdBN, "Observaciones: ", gfxHor, False, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

                'dibujamos todas las observaciones.
                Dim LineaCompleta As String = ""
                ' IndiceCaracterIni is a 1-based start and NumCaracteresLinea a length, as Mid takes
                ' (text, start, length).
                Dim IndiceCaracterIni As Integer = 1
                Dim NumCaracteresLinea As Integer = 1
                Dim DibujarMarco As Boolean = True
                LineaCompleta = Mid(Observacion, 1, NumCaracteresLinea)
                ' With empty observations this loop never runs, and only the label box appears.
                Do While (IndiceCaracterIni <= Observacion.Length)
                    ' Iteramos dentro de la cadena de texto de observaciones hasta que el tamaño ocupado por el texto ocupe mas
                    ' que la anchura de las dos celdas convinadas.
                    Do While ((gfxHor.MeasureString(LineaCompleta, fontStdBN).Width < ColBasica + ColBasicaGrande - 10) And (NumCaracteresLinea <= Observacion.Length))
                        ' Grows the line one character at a time until it is at least 212 points
                        ' wide (94 + 128 - 10) or runs past the end of the text.
                        NumCaracteresLinea = NumCaracteresLinea + 1
                        LineaCompleta = Mid(Observacion, IndiceCaracterIni, NumCaracteresLinea)
                    Loop
                    'Revisamos si el ultimo renglon lo escribimos o no, para que no nos quedemos con alguna palabra sin escribir.
                    '   - Si la ultima palabra es mas larga que el resto del texto, no trataremos de añadirla pues se irá fuera
                    '     de la cela de cometarios.
                    '   - Si la palara que queda es la mas corta... comprobamos que no haya una palabra proxima con una longitud menor
                    '     al final, cara a ver si hay que incluirlo fen el renglon completo.
                    Dim LenUltimaPalabra As Integer = LineaCompleta.Length - InStrRev(LineaCompleta, " ") + 1
                    ' Position of the first space after the character that follows the line, or 0
                    ' when there is none. LenUltimaPalabra counts from the line's last space to
                    ' its end, space included.
                    Dim LenPalabraSig As Integer = InStr(Mid(Observacion, IndiceCaracterIni + NumCaracteresLinea + 1, Observacion.Length), " ")
                    ' When either length is under 4 the break moves. If the trailing fragment is
                    ' shorter, the line is cut back so it ends at its last space; otherwise it
                    ' grows by LenPalabraSig + 1 characters.
                    If (Math.Min(LenPalabraSig, LenUltimaPalabra) < 4) Then
                        If (LenUltimaPalabra < LenPalabraSig) Then
                            NumCaracteresLinea = NumCaracteresLinea - LenUltimaPalabra + 1
                        Else
                            NumCaracteresLinea = NumCaracteresLinea + LenPalabraSig + 1
                        End If
                        LineaCompleta = Mid(Observacion, IndiceCaracterIni, NumCaracteresLinea)
                    End If
                    ' The text box is 222 wide (94 + 128) and 60 high, one row below the label,
                    ' with text aligned to its top. Its frame flag is true only on the first pass.
                    Box(ComienzoX, ComienzoY + CeldaBasicax2, ColBasica + ColBasicaGrande, CeldaBasicax2 + CeldaBasicax2 + CeldaBasicax2, fontStdBN, LineaCompleta, gfxHor, DibujarMarco, Transp, Negro, XStringAlignment.Near, XLineAlignment.Near)
                    DibujarMarco = False

                    ' The next line starts right after the characters just drawn.
                    IndiceCaracterIni = IndiceCaracterIni + NumCaracteresLinea
                    NumCaracteresLinea = 1
                    ' Seeds the next pass with a single character, as before the first pass.
                    LineaCompleta = Mid(Observacion, IndiceCaracterIni, 1)
                    ' Each following line is 13 points lower (20 - 7), so the text moves down
                    ' inside the 60-point box.
                    ComienzoY = ComienzoY + CeldaBasicax2 - 7
                Loop


                ' CONTENIDOS en la cabecera del PDF.
                ' Numero de pagina.
                If (frmMain.sTabVertical.Visible And ((IndFilaIn(1) > -1) Or (IndFilaIn(2) > -1) Or (IndFilaIn(3) > -1))) Then
                    ' The page number appears only when a second page will follow. The condition
                    ' repeats the one that opens page 2.
                    Dim fontPaginas As XFont = New XFont(NOMBRE_FUENTE, 10, XFontStyleEx.Regular)
                    gfxHor.DrawString("Pag. 1/2", fontPaginas, XBrushes.Black, AnchoPagina1 - 40, AltoPagina1 - 15, XStringFormat.TopLeft)
                End If

                'TEXTO DE RESUMEN.
                Dim formato As New XStringFormat
                formato.Alignment = XStringAlignment.Center
                formato.LineAlignment = XLineAlignment.Center

                'EJES
                '************************************************************
                '   EJE X
                If (frmMain.rbtnVisual_Polar.Checked) Then
                    Dim fontEjes As XFont = New XFont(NOMBRE_FUENTE, 10, XFontStyleEx.Regular)
                    ' Centred in a 100 x 50 rectangle, so the text centre is at (300, 527).
                    gfxHor.DrawString("Grados [º]", fontEjes, ObtenerColor(Negro), New XRect(250, 502, 100, 50), formato)
                End If

                'Leyenda
                '************************************************************
                Dim ComienzoLeyendaY As Integer

                ' Lists each enabled series name in 15-point rows from y 472 (polar) or 463 (other
                ' views). Disabled series take no row.
                If (frmMain.rbtnVisual_Polar.Checked) Then
                    ComienzoLeyendaY = 472
                    For Each objSerie As DataVisualization.Charting.Series In frmMain.chartTest.Series
                        If objSerie.Enabled Then
                            Box(60, ComienzoLeyendaY, 90, 15, New XFont(NOMBRE_FUENTE, 9, XFontStyleEx.Regular), objSerie.Name, gfxHor, False, Blanco, Negro, XStringAlignment.Near, XLineAlignment.Center)
                            ComienzoLeyendaY = ComienzoLeyendaY + 15
                        End If

                    Next
                Else
                    ComienzoLeyendaY = 463
                    For Each objSerie As DataVisualization.Charting.Series In frmMain.chartTest.Series
                        If objSerie.Enabled Then
                            Box(60, ComienzoLeyendaY, 90, 15, New XFont(NOMBRE_FUENTE, 9, XFontStyleEx.Regular), objSerie.Name, gfxHor, False, Blanco, Negro, XStringAlignment.Near, XLineAlignment.Center)
                            ComienzoLeyendaY = ComienzoLeyendaY + 15
                        End If

                    Next
                End If

                ' Closes this page's drawing context. PDFsharp lets a page have only one open
                ' XGraphics, and the rotated axis title below opens another one.
                gfxHor.Dispose()

                '   EJE Y
                'rotacion de las letras. grados sexagesimales / radianes
                If (frmMain.rbtnVisual_Polar.Checked) Then
                    Dim gfxVertical As XGraphics = XGraphics.FromPdfPage(PDFPage1)
                    ' Rotates -90 degrees about (315, 200) so the title reads bottom to top beside
                    ' the y axis.
                    gfxVertical.RotateAtTransform(-90, New XPoint(315, 200))
                    gfxVertical.DrawString("Candelas [cd]", New XFont(NOMBRE_FUENTE, 10, XFontStyleEx.Regular), XBrushes.Black, New XPoint(260, 190), formato)
                End If

                'FIN del grafico principal.
            End If
            '************************************************************
            '   GRAFICOS VERTICALES
            If (frmMain.sTabVertical.Visible And ((IndFilaIn(1) > -1) Or (IndFilaIn(2) > -1) Or (IndFilaIn(3) > -1))) Then
                Dim PDFPage2 As PdfPage = PdfDoc.AddPage
                PDFPage2.Size = PageSize.A4
                PDFPage2.Orientation = PageOrientation.Landscape
                Dim AnchoPagina2 As Double = PDFPage2.Width
                Dim AltoPagina2 As Double = PDFPage2.Height
                Dim AnchoDibujado As Integer = AnchoPagina2 / 2 + 20

                Dim gfxVert As XGraphics = XGraphics.FromPdfPage(PDFPage2)

                ' Logotipo de la empresa.
                Dim ImageLogo As XImage = ImagenPDF(frmMain.pboxLogo.Image)
                Dim AltoLogo As Double = 1.7 * BaseLogo
                Dim AnchoLogo As Double = ImageLogo.Width * AltoLogo / ImageLogo.Height
                gfxVert.DrawImage(ImageLogo, 25, 10, AnchoLogo, AltoLogo)
                gfxVert.DrawString(frmMain.txtTituloPDF.Text, fontTitulo, XBrushes.Black, 25 + AnchoLogo + 200, 15, XStringFormat.TopCenter)

                ' Ratios para diferentes tamaños de los graficos. (En principio todos tienen la misma proporcion 
                ' entre ternas o cuaternas
                Dim RatioLat As Double = 2.7
                ' cRegistros and DivTotal feed the average divergence. Each drawn vertical block
                ' adds one to the count.
                Dim cRegistros As Integer = 0
                Dim DivTotal As Double = 0
                Dim SubtitulosTerna As XFont = New XFont(NOMBRE_FUENTE, 12, XFontStyleEx.Underline)
                Dim FilaM As Integer = 0
                Dim ColuM As Integer = 0
                Dim FilaA As Integer = 0
                Dim ColuA As Integer = 0
                Dim FilaD As Integer = 0
                Dim AnchoChart As Integer = frmMain.pnlChartV1.Width
                Dim AltoChart As Integer = frmMain.pnlChartV1.Height
                ' This shadow colour, taken from the first vertical legend, is the one set back on
                ' all three legends.
                Dim ChartShadowColor As Color = frmMain.ChartVertical1.Legends(0).ShadowColor
                '******************************************
                '** CUADROS COLORIMÉTRICOS
                ' Y, para el caso de la info colorimétrica. Fila inicial dependerá del número de graficos que 
                ' representemos.
                '******************************************
                If ((Not PuntoCero) AndAlso (IndFilaIn(2) > -1)) Then
                    ' Es necesario recalcular los parámetros en función de los gráficos que se han de 
                    ' representar.
                    'Posición inicial del grafico vertical superior: Y=100
                    Dim ColuRes As Integer = CInt(AnchoPagina2 - 150)
                    ' The second chart goes top right. Its summary is at x = 842 - 150 = 692, y =
                    ' 110. The summaries at y 5, 110 and 215 each fit a heading and five 17-point
                    ' rows without overlapping.
                    FilaD = 110
                    ' Para alineación de los subtítulos de las distintas gráficas.
                    ColuM = CInt(AnchoPagina2 / 2) - 40
                    FilaM = 100
                    gfxVert.DrawString(frmMain.txtTestVertTextoLibre_2.Text, SubtitulosTerna, XBrushes.Black, ColuM, FilaM, XStringFormat.TopLeft)
                    ' Fixed panel size for the capture. After the three blocks, the panels get
                    ' their saved or half-tab sizes back.
                    frmMain.pnlChartV2.Width = 407
                    frmMain.pnlChartV2.Height = 235

                    ' Cuadrado tipo de color
                    '******************************************
                    'Dibujo de un grafico de color blanco que, al renderizar a "baja calidad" nos permita una carga rápida,
                    'tanto en PDF como en imagen. El GDI+ no posibilita por ejemplo que quitemos el color de fondo del área. Lo hacemos
                    ' significando un color blanco puro. Asimismo, para crearlo, necesitaremos que el label DEL GRAFICO
                    'sea visible, cosa que no es deseable para excportar a pdf innecesariamente. Por este motivo, dibujaremos 
                    'variando momentáneamente las propiedades del grafico y restaremos el vlaor posteriormente.
                    '******************************************
                    ' Recuperamos el grafico.
                    ' LAs operaciones tendremos que hacerlas con el grafico adyacente al cuadro color,
                    ' La idnea es apilar todo lo posible las imágenes para reducir el área de la imagen al mínimo.

                    ' Asignaremos colores al color de fondo temporalmente, cara a facilitar el trasvase a PdfDocument.
                    Dim ColBack As Color = frmMain.ChartVertical2.BackColor
                    ' Two captures come from this one chart. The first has a white background, a
                    ' hidden title, no legend and no border, and gives only the plot. The second
                    ' hides the chart area and shows the legend with no border and a white shadow,
                    ' and gives only the legend. Each image is placed on its own, and every
                    ' changed property is set back afterwards.
                    frmMain.ChartVertical2.BackColor = Color.White

                    frmMain.ChartVertical2.Titles(0).Visible = False
                    frmMain.ChartVertical2.Legends(0).Enabled = False
                    frmMain.ChartVertical2.BorderlineWidth = 0


                    Dim bmpChart As New Bitmap(frmMain.ChartVertical2.Width, frmMain.ChartVertical2.Height)
                    ' This sets only the DPI tag. The pixel size stays the chart size, and
                    ' DrawImage below scales to an explicit size.
                    bmpChart.SetResolution(300, 300)
                    frmMain.ChartVertical2.DrawToBitmap(bmpChart, frmMain.ChartVertical2.DisplayRectangle)
                    Dim ChartImage As XImage = ImagenPDF(bmpChart)
                    bmpChart.Dispose()
                    ' Guardamos a fichero el grafico actual al tamaño minimo para poder redimensionar la hoja y guardar un fichero
                    ' mas comprimido.
                    Dim AltoChartImage As Integer = CInt(AnchoPagina2 / RatioLat) / (ChartImage.Width / ChartImage.Height)
                    frmMain.ChartVertical2.ChartAreas(0).Visible = False
                    frmMain.ChartVertical2.Legends(0).Enabled = True
                    frmMain.ChartVertical2.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                    frmMain.ChartVertical2.Legends(0).ShadowColor = Color.White

                    Dim bmpChart2 As New Bitmap(frmMain.ChartVertical2.Width, frmMain.ChartVertical2.Height)
                    bmpChart2.SetResolution(300, 300)
                    frmMain.ChartVertical2.DrawToBitmap(bmpChart2, frmMain.ChartVertical2.DisplayRectangle)
                    Dim ChartImage2 As XImage = ImagenPDF(bmpChart2)
                    bmpChart2.Dispose()
                    ' The legend image sits at (340, 120), at the same size as the plot image.
                    gfxVert.DrawImage(ChartImage2, 340, 120, CInt(AnchoPagina2 / RatioLat), AltoChartImage)

                    frmMain.ChartVertical2.ChartAreas(0).Visible = True
                    frmMain.ChartVertical2.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                    frmMain.ChartVertical2.Legends(0).ShadowColor = ChartShadowColor

                    ' Plot position: 421 - 85 = 336 across, and 298 - 30 - 180 + 40 = 128 down for
                    ' a 180-point image. CInt rounds 297.5 to the even 298.
                    ColuA = CInt(AnchoPagina2 / 2) - 50 - 10 - 25
                    FilaA = CInt(AltoPagina2 / 2) - 30 - AltoChartImage + 10 + 10 + 20
                    gfxVert.DrawImage(ChartImage, ColuA, FilaA, CInt(AnchoPagina2 / RatioLat), AltoChartImage)
                    ' Retornamos el valor original al color de background.
                    frmMain.ChartVertical2.BackColor = ColBack
                    frmMain.ChartVertical2.Titles(0).Visible = True
                    frmMain.ChartVertical2.Legends(0).Enabled = True
                    frmMain.ChartVertical2.BorderlineWidth = 2

                    '******************************************
                    ' FIN Dibujo de un cuadrado de color.
                    '******************************************
                    Incluir_Resumen_Resultados(ColuRes, FilaD, frmMain.VectorDeTests_V2(IndFilaIn(2)), 1, gfxVert)
                    cRegistros = cRegistros + 1
                    DivTotal = DivTotal + frmMain.VectorDeTests_V2(IndFilaIn(2)).Divergencia

                End If
                '******************************************
                '   VERTICAL 1
                '******************************************
                If (IndFilaIn(1) > -1) Then
                    ColuM = 25
                    FilaM = 100
                    ' The first chart's summary is at x 692 and y 5, above the second one.
                    Dim ColuRes As Integer = AnchoPagina2 - 150  ' Ajustamos el tamaño del gráfico para que Enmedio el texto con los de más debajo.
                    FilaD = 5
                    'No se trata de un grafico, como los de más abajo, porque en el PDF disponemos de más espacio.
                    gfxVert.DrawString(frmMain.txtTestVertTextoLibre_1.Text, SubtitulosTerna, XBrushes.Black, ColuM, FilaM, XStringFormat.TopLeft)
                    frmMain.pnlChartV1.Width = 407
                    frmMain.pnlChartV1.Height = 235

                    ' Cuadrado tipo de color
                    '******************************************
                    'Dibujo de un grafico de color blanco que, al renderizar a "baja calidad" nos permita una carga rápida,
                    'tanto en PDF como en imagen. El GDI+ no posibilita por ejemplo que quitemos el color de fondo del área. Lo hacemos
                    'ciñiéndonos un color blanco puro. Asimismo, para crearlo, necesitaremos que el label DEL GRAFICO sea visible, cosa
                    'que no es deseable para excportar a pdf innecesariamente. Por este motibo, dibujaremos variando momentáneamente las
                    'propiedades del grafico y restaremos el vlaor posteriormente.
                    '******************************************
                    ' Recuperamos el grafico.
                    ' LAs operaciones tendremos que hacerlas con el grafico adyacente al cuadro color,
                    ' La idea es apilar todo lo posible las imágenes para reducir el área de la imagen al mínimo.

                    ' Asignaremos colores al color de fondo temporalmente, cara a facilitar el trasvase a PdfDocument.
                    Dim ColBack As Color = frmMain.ChartVertical1.BackColor
                    ' Same two-capture sequence as for the second vertical chart: the plot first,
                    ' then the legend alone.
                    frmMain.ChartVertical1.BackColor = Color.White
                    frmMain.ChartVertical1.BorderlineWidth = 0

                    frmMain.ChartVertical1.Titles(0).Visible = False
                    frmMain.ChartVertical1.Legends(0).Enabled = False

                    Dim bmpChart As New Bitmap(frmMain.ChartVertical1.Width, frmMain.ChartVertical1.Height)
                    bmpChart.SetResolution(300, 300)
                    frmMain.ChartVertical1.DrawToBitmap(bmpChart, frmMain.ChartVertical1.DisplayRectangle)
                    Dim ChartImage As XImage = ImagenPDF(bmpChart)
                    bmpChart.Dispose()
                    ' Guardamos a fichero el grafico actual al tamaño minimo para poder redimensionar la hoja y guardar un fichero
                    ' mas comprimido.
                    If (PuntoCero) Then
                        ' In sectorial mode only this chart is drawn, so it gets a wider ratio:
                        ' 842 / 1.3 = 648 points wide. The second and third blocks are skipped in
                        ' this mode, so the change reaches only this chart.
                        RatioLat = 1.3
                    End If
                    Dim AltoChartImage As Integer = CInt(AnchoPagina2 / RatioLat) / (ChartImage.Width / ChartImage.Height)
                    frmMain.ChartVertical1.ChartAreas(0).Visible = False
                    frmMain.ChartVertical1.Legends(0).Enabled = True
                    frmMain.ChartVertical1.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                    frmMain.ChartVertical1.Legends(0).ShadowColor = Color.White

                    Dim bmpChart2 As New Bitmap(frmMain.ChartVertical1.Width, frmMain.ChartVertical1.Height)
                    bmpChart2.SetResolution(300, 300)
                    frmMain.ChartVertical1.DrawToBitmap(bmpChart2, frmMain.ChartVertical1.DisplayRectangle)
                    Dim ChartImage2 As XImage = ImagenPDF(bmpChart2)
                    bmpChart2.Dispose()
                    ' The legend goes at the left edge, 120 down.
                    gfxVert.DrawImage(ChartImage2, 0, 120, CInt(AnchoPagina2 / RatioLat), AltoChartImage)
                    ' Mostramos el grafico original
                    frmMain.ChartVertical1.ChartAreas(0).Visible = True
                    frmMain.ChartVertical1.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                    frmMain.ChartVertical1.Legends(0).ShadowColor = ChartShadowColor

                    ColuA = 10 ' Posición X del grafico
                    ' For a 180-point image: 298 - 30 - 180 + 40 = 128.
                    FilaA = CInt(AltoPagina2 / 2) - 30 - AltoChartImage + 10 + 10 + 20 ' Altura donde situamos el grafico
                    If (PuntoCero) Then
                        ColuA = ColuA + 10
                        ' Sectorial mode: a 648 x 374 image (from a 407 x 235 bitmap) moves to x
                        ' 20 and y 298 - 30 - 374 + 40 + 175 = 109.
                        FilaA = FilaA + 125 + 50
                    End If
                    gfxVert.DrawImage(ChartImage, ColuA, FilaA, CInt(AnchoPagina2 / RatioLat), AltoChartImage)
                    ' Retornamos el valor original al color de background.
                    frmMain.ChartVertical1.BackColor = ColBack
                    frmMain.ChartVertical1.BorderlineWidth = 2
                    frmMain.ChartVertical1.Titles(0).Visible = True
                    frmMain.ChartVertical1.Legends(0).Enabled = True
                    '******************************************
                    ' Fin Dibujo de un cuadrado de color.
                    Incluir_Resumen_Resultados(ColuRes, FilaD, frmMain.VectorDeTests_V1(IndFilaIn(1)), 0, gfxVert)
                    cRegistros = cRegistros + 1
                    DivTotal = DivTotal + frmMain.VectorDeTests_V1(IndFilaIn(1)).Divergencia

                End If
                '******************************************
                '   VERTICAL 3
                '******************************************
                If ((Not PuntoCero) AndAlso (IndFilaIn(3) > -1)) Then
                    ' Es necesario recalcular los parámetros en función de los gráficos que se han de 
                    ' representar.
                    Dim ColuRes As Integer = CInt(AnchoPagina2 - 150)
                    ' The third chart goes bottom left. Its summary is at y 215, below the second
                    ' one's.
                    FilaD = 215
                    ' Para alineación de los subtítulos de las distintas gráficas.
                    ColuM = 25
                    ' The subtitle sits at 298 + 25 = 323, just under the horizontal divider at
                    ' 313.
                    FilaM = CInt(AltoPagina2 / 2.0) + 25

                    gfxVert.DrawString(frmMain.txtTestVertTextoLibre_3.Text, SubtitulosTerna, XBrushes.Black, ColuM, FilaM, XStringFormat.TopLeft)
                    frmMain.pnlChartV3.Width = 407
                    frmMain.pnlChartV3.Height = 235
                    ' Cuadrado tipo de color
                    '******************************************
                    'Dibujo de un grafico de color blanco que, al renderizar a "baja calidad" nos permita una carga rápida,
                    'tanto en PDF como en imagen. El GDI+ no posibilita por ejemplo que quitemos el color de fondo del área. Lo hacemos
                    'ígniéndonos un color blancopuro. Asimismo, para crearlo, necesitaremos que el label DEL GRAFICO
                    'sea visible, cosa que no es deseable para excportar a pdf innecesariamente. Por este motibo, dibujaremos 
                    'variando momentáneamente las propiedades del grafico y restaremos el vlaor posteriormente.

                    ' Recuperamos el grafico.
                    ' LAs operaciones tendremos que hacerlas con el grafico adyacente al cuadro color,
                    ' La idnea es apilar todo lo posible las imágenes para reducir el área de la imagen al mínimo.

                    ' Asignaremos colores al color de fondo temporalmente, cara a facilitar el trasvase a PdfDocument.
                    Dim ColBack As Color = frmMain.ChartVertical3.BackColor
                    ' Same two-capture sequence as for the second vertical chart: the plot first,
                    ' then the legend alone.
                    frmMain.ChartVertical3.BackColor = Color.White

                    frmMain.ChartVertical3.Titles(0).Visible = False
                    frmMain.ChartVertical3.Legends(0).Enabled = False
                    frmMain.ChartVertical3.BorderlineWidth = 0

                    Dim bmpChart As New Bitmap(frmMain.ChartVertical3.Width - 0, frmMain.ChartVertical3.Height - 0)
                    bmpChart.SetResolution(300, 300)
                    frmMain.ChartVertical3.DrawToBitmap(bmpChart, frmMain.ChartVertical3.DisplayRectangle)
                    Dim ChartImage As XImage = ImagenPDF(bmpChart)
                    bmpChart.Dispose()
                    ' Guardamos a fichero el grafico actual al tamaño minimo para poder redimensionar la hoja y guardar un fichero
                    ' mas comprimido.
                    Dim AnchoChartImage As Integer = CInt(AnchoPagina2 / RatioLat)

                    Dim AltoChartImage As Integer = CInt(AnchoPagina2 / RatioLat) / (ChartImage.Width / ChartImage.Height)
                    frmMain.ChartVertical3.ChartAreas(0).Visible = False
                    frmMain.ChartVertical3.Legends(0).Enabled = True
                    frmMain.ChartVertical3.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
                    frmMain.ChartVertical3.Legends(0).ShadowColor = Color.White

                    Dim bmpChart2 As New Bitmap(frmMain.ChartVertical3.Width, frmMain.ChartVertical3.Height)
                    bmpChart2.SetResolution(300, 300)
                    frmMain.ChartVertical3.DrawToBitmap(bmpChart2, frmMain.ChartVertical3.DisplayRectangle)
                    Dim ChartImage2 As XImage = ImagenPDF(bmpChart2)
                    bmpChart2.Dispose()
                    ' The legend goes at x 0, y 350.
                    gfxVert.DrawImage(ChartImage2, 0, 350, CInt(AnchoPagina2 / RatioLat), AltoChartImage)

                    frmMain.ChartVertical3.ChartAreas(0).Visible = True
                    frmMain.ChartVertical3.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                    frmMain.ChartVertical3.Legends(0).ShadowColor = ChartShadowColor

                    ColuA = 10
                    ' Keeps the image bottom at AltoPagina2 - 52. For a 180-point image: 595 - 70 -
                    ' 180 + 18 = 363.
                    FilaA = CInt(AltoPagina2) - 70 - AltoChartImage + 18
                    gfxVert.DrawImage(ChartImage, ColuA, FilaA, CInt(AnchoPagina2 / RatioLat), AltoChartImage)
                    ' Retornamos el valor original al color de background.
                    frmMain.ChartVertical3.BackColor = ColBack
                    frmMain.ChartVertical3.BorderlineWidth = 2
                    frmMain.ChartVertical3.Titles(0).Visible = True
                    frmMain.ChartVertical3.Legends(0).Enabled = True
                    '******************************************
                    Incluir_Resumen_Resultados(ColuRes, FilaD, frmMain.VectorDeTests_V3(IndFilaIn(3)), 2, gfxVert)
                    cRegistros = cRegistros + 1
                    DivTotal = DivTotal + frmMain.VectorDeTests_V3(IndFilaIn(3)).Divergencia


                End If

                'Recuperamos el tamaño original de los pictures.
                Dim AltoChartMitad As Integer = frmMain.Supertabpanel_Vertical.Height / 2
                ' The first panel returns to its saved size. The second and third go to half the
                ' vertical tab panel.
                Dim AnchoChartMitad As Integer = frmMain.Supertabpanel_Vertical.Width / 2
                frmMain.pnlChartV1.Width = AnchoChart
                frmMain.pnlChartV1.Height = AltoChart
                frmMain.pnlChartV2.Width = AnchoChartMitad
                frmMain.pnlChartV2.Height = AltoChartMitad
                frmMain.pnlChartV3.Width = AnchoChartMitad
                frmMain.pnlChartV3.Height = AltoChartMitad

                'Dibujar cuadro contenedor
                Dim cuadroCont As XPen
                cuadroCont = New XPen(XColor.FromArgb(0, 0, 0))
                If (Not PuntoCero) Then
                    ' Quadrant dividers, drawn only when three charts can appear: a vertical line
                    ' at x 346 from y 77 to 535, and a horizontal one at y 313 from x 10 to 667.
                    gfxVert.DrawLine(cuadroCont, CInt(AnchoPagina2 / 2) - 50 - 25, 77, CInt(AnchoPagina2 / 2) - 50 - 25, AltoPagina2 - 60)
                    gfxVert.DrawLine(cuadroCont, 10, CInt(AltoPagina2 / 2) - 5 + 20, AnchoPagina2 - 175, CInt(AltoPagina2 / 2) - 5 + 20)
                End If

                ' INFO GENERAL.
                '   ID Test.
                Dim fontGranTitulo As XFont = New XFont(NOMBRE_FUENTE, 21, XFontStyleEx.Bold)
                gfxVert.DrawString(IdTest, fontGranTitulo, XBrushes.Black, 25, 70, XStringFormat.TopLeft)

                'Cuadrado mostrando la colorimetria.
                '=======================================================================
                ' Dibujamos rectángulo con color
                Dim AnchoCuadroColor As Integer = 200
                ' Colour box of 200 x 200 at x 421 - 60 = 361 and y 595 - 70 - 200 = 325.
                Dim AltoCuadroColor As Integer = 200
                Dim ComienzoX As Integer = (CInt(AnchoPagina2 / 2)) - 50 - 10
                Dim ComienzoY As Integer = CInt(AltoPagina2) - 70 - AltoCuadroColor

                ' Sectorial mode has no right-hand quadrants, so a 150-point box goes at the top
                ' right: x = 842 - 150 - 15 = 677, y 175.
                If (PuntoCero) Then
                    AnchoCuadroColor = 150
                    AltoCuadroColor = 150
                    ComienzoX = CInt(AnchoPagina2 - AnchoCuadroColor - 15)
                    ComienzoY = 175
                End If
                'Capturamos el black info a bitmap para poder traspasarlo al PDF.
                Dim bmpColor As New Bitmap(frmMain.pboxColor.Width - 10, frmMain.pboxColor.Height - 0)
                ' The bitmap is 10 px narrower than the picture box, so the right edge of the
                ' render falls outside it.
                frmMain.pboxColor.DrawToBitmap(bmpColor, frmMain.pboxColor.DisplayRectangle)
                Dim ImageInf As XImage = ImagenPDF(bmpColor)
                bmpColor.Dispose()
                gfxVert.DrawImage(ImageInf, ComienzoX, ComienzoY, AnchoCuadroColor, AltoCuadroColor)

                '=======================================================================
                ' Dibujo de los cuadrados contenedores...

                Dim posIniCont As New Point With {
                    .X = CInt(AnchoPagina2 / 2) - 40,
                    .Y = 25
                }
                Dim posFinCont As New Point With {
                    .X = CInt(AnchoPagina2 / 2) + 225,
                    .Y = 284
                }


                ' The frame sits 5 points outside the image on every side, e.g. 356..571 by
                ' 320..535 for the default box.
                posIniCont.X = ComienzoX - 5
                posIniCont.Y = ComienzoY - 5
                posFinCont.X = posIniCont.X + AnchoCuadroColor + 10
                posFinCont.Y = posIniCont.Y + AltoCuadroColor + 10

                gfxVert.DrawLine(cuadroCont, posIniCont.X, posIniCont.Y, posFinCont.X, posIniCont.Y)
                gfxVert.DrawLine(cuadroCont, posIniCont.X, posIniCont.Y, posIniCont.X, posFinCont.Y)
                gfxVert.DrawLine(cuadroCont, posIniCont.X, posFinCont.Y, posFinCont.X, posFinCont.Y)
                gfxVert.DrawLine(cuadroCont, posFinCont.X, posIniCont.Y, posFinCont.X, posFinCont.Y)

                ' Mostramos resultados de colorimetria
                Dim ColuGuardadoRes As Integer = AnchoPagina2 - 150
                ' Colorimetry at (692, 344): a heading, then rows at 361, 378 and 395.
                Dim FilaGuardadoRes As Integer = 344

                Incluir_Resumen_Colorimetria(ColuGuardadoRes, FilaGuardadoRes, gfxVert)

                '#######################################################################
                '#### Info de la divergencia general de los test del grafico.
                '#######################################################################
                ' Encabezado de resumen
                Dim AnchoCeldas1 As Integer = 80
                Dim AnchoCeldas2 As Integer = 60
                Dim AltoCelda As Integer = 17
                Dim ColuA2 As Integer = AnchoPagina2 - 150
                ' The divergence row at y 325 ends at 342, just above the colorimetry heading at
                ' 344.
                Dim FilaA2 As Integer = 325
                If (PuntoCero) Then
                    ' In sectorial mode the colour box starts at 175, so the divergence moves up
                    ' to 120.
                    FilaA2 = 120
                End If
                ' Average over the blocks actually drawn, which cRegistros counts. Divergences
                ' 1.2, 1.5 and 1.8 give 4.5 / 3 = 1.50; with no block drawn the value stays empty.
                ' Format uses the current culture's decimal separator.
                Dim tmpDiv As String = If(cRegistros > 0, Format(DivTotal / cRegistros, "0.00"), "")
                Box(ColuA2, FilaA2, AnchoCeldas1, AltoCelda, fontStdBN, "Divergencia:", gfxVert, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                Box(ColuA2 + AnchoCeldas1, FilaA2, AnchoCeldas2, AltoCelda, fontStdBN, tmpDiv, gfxVert, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

                '#######################################################################
                '#### FIN Info de la divergencia general de los test del grafico.
                '#######################################################################

                'RESUMEN GENERAL:
                If (Not (frmMain.sTabHorizontal.Visible And (IndFila > -1))) Then
                    'adaptamos las coordenadas de inicio de las tablas
                    ColuA2 = ColuA2 - 110
                    ' The details table goes on this page only when page 1 is not drawn. It sits
                    ' at x 582, with the heading at 397 and 14-point rows from 422, in cells 110
                    ' and 140 wide.
                    FilaA2 = 360
                    AltoCelda = AltoCelda - 3
                    AnchoCeldas1 = AnchoCeldas1 + 30
                    AnchoCeldas2 = AnchoCeldas2 + 80

                    Mostrar_Informe_Resultados(gfxVert, ColuA2, FilaA2, AnchoCeldas1, AltoCelda, AnchoCeldas1, AnchoCeldas2, AnchoPagina2, AltoPagina2, fontStdBN, fontBasicoBN)
                End If
                fontStdBN = New XFont(NOMBRE_FUENTE, 11, XFontStyleEx.Regular)
                Dim TextoFecha2 As String = "Archivo generado el " & DateTime.Today.Date & " a las " & Format(Now, "HH:mm")
                gfxVert.DrawString(TextoFecha2, fontStdBN, XBrushes.Black, 13, AltoPagina2 - 50, XStringFormat.TopLeft)

                Box(10, AltoPagina2 - 30, 568, 20, fontStdBN, TextoExtra, gfxVert, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

                ' CONTENIDOS en la cabecera del PDF.
                ' Numero de pagina.
                If (frmMain.sTabHorizontal.Visible And (IndFilaIn(0) > -1)) Then
                    Dim fontPaginas As XFont = New XFont(NOMBRE_FUENTE, 10, XFontStyleEx.Regular)
                    ' The page number appears only when page 1 exists, matching the check on page
                    ' 1.
                    gfxVert.DrawString("Pag. 2/2", fontPaginas, XBrushes.Black, AnchoPagina2 - 40, AltoPagina2 - 15, XStringFormat.TopLeft)
                End If

            End If
            'FIN GRAFICOS VERTICALES.

            If PdfDoc.PageCount > 0 Then
                ' The file is saved only when there is at least one page. xdg-open opens it in the
                ' program registered for PDF files (Mono's Process.Start on a document fails).
                PdfDoc.Save(Nombre)
                Process.Start("xdg-open", """" & Nombre & """")
            End If

        Catch ex As Exception
            ' Ante cualquier error lógico o de cualquier otro tipo ponemos los objetos de la interface
            'gráfica al valor original
            Try
                'GENERAL.=======================================================
                frmMain.chartTest.Height = AltoOriginalGrafico
                ' Restores the size saved before the Try. The inner Try swallows any further error
                ' so the message below is always shown.
                frmMain.chartTest.Width = AnchoOriginalGrafico
                If frmMain.chartTest.Series.Count > 0 Then
                    If (IndFilaIn(0) > -1) Then
                        frmMain.chartTest.Series(IndFilaIn(0)).IsVisibleInLegend = True
                    End If
                End If
                frmMain.chartTest.Titles(0).Visible = True
                'Restauración de los estilos (a medida se vaya presentando tipos nuevos de gráficos, tendremos que ir incluyendo las propiedades estándar cara a reasignarlas).
                frmMain.chartTest.BorderlineWidth = 2
                frmMain.chartTest.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Raised
                frmMain.chartTest.Legends(0).Enabled = True

                'GRAFICOS VERTICALES.===========================================
                'Recuperamos el tamaño original de los pictures.
                Dim AltoChart As Integer = frmMain.Supertabpanel_Vertical.Height / 2
                ' The panel sizes saved in the Try are out of scope here, so all three panels go
                ' back to half the vertical tab panel.
                Dim AnchoChart As Integer = frmMain.Supertabpanel_Vertical.Width / 2
                frmMain.pnlChartV1.Width = AnchoChart
                frmMain.pnlChartV1.Height = AltoChart
                frmMain.pnlChartV2.Width = AnchoChart
                frmMain.pnlChartV2.Height = AltoChart
                frmMain.pnlChartV3.Width = AnchoChart
                frmMain.pnlChartV3.Height = AltoChart

                '*****************************
                ' LOS DIFERENTES SERIES.
                '*****************************
                frmMain.ChartVertical1.BorderlineWidth = 2
                frmMain.ChartVertical1.Titles(0).Visible = True
                frmMain.ChartVertical1.Legends(0).Enabled = True
                If frmMain.ChartVertical1.Series.Count > 0 Then
                    If (IndFilaIn(1) > -1) Then
                        frmMain.ChartVertical1.Series(IndFilaIn(1)).IsVisibleInLegend = True
                    End If
                End If
                '***** 2
                frmMain.ChartVertical2.BorderlineWidth = 2
                frmMain.ChartVertical2.Titles(0).Visible = True
                frmMain.ChartVertical2.Legends(0).Enabled = True

                If frmMain.ChartVertical2.Series.Count > 0 Then
                    If (IndFilaIn(2) > -1) Then
                        frmMain.ChartVertical2.Series(IndFilaIn(2)).IsVisibleInLegend = True
                    End If
                End If
                '***** 3
                frmMain.ChartVertical3.BorderlineWidth = 2
                frmMain.ChartVertical3.Titles(0).Visible = True
                frmMain.ChartVertical3.Legends(0).Enabled = True
                If frmMain.ChartVertical3.Series.Count > 0 Then
                    If (IndFilaIn(3) > -1) Then
                        frmMain.ChartVertical3.Series(IndFilaIn(3)).IsVisibleInLegend = True
                    End If
                End If

                ' Estilos!!!!
                frmMain.ChartVertical1.ChartAreas(0).Visible = True
                frmMain.ChartVertical1.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                ' The saved shadow colours are also out of scope here, so semi-transparent black
                ' is set instead.
                frmMain.ChartVertical1.Legends(0).ShadowColor = Color.FromArgb(128, 0, 0, 0)

                frmMain.ChartVertical2.ChartAreas(0).Visible = True
                frmMain.ChartVertical2.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                frmMain.ChartVertical2.Legends(0).ShadowColor = Color.FromArgb(128, 0, 0, 0)
                ' 3
                frmMain.ChartVertical3.ChartAreas(0).Visible = True
                frmMain.ChartVertical3.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                frmMain.ChartVertical3.Legends(0).ShadowColor = Color.FromArgb(128, 0, 0, 0)

                frmMain.chartTest.ChartAreas(0).Visible = True
                frmMain.chartTest.Legends(0).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                frmMain.chartTest.Legends(0).ShadowColor = Color.FromArgb(128, 0, 0, 0)

                If (mvarEranVisiblesLosTitulosEjes = True) Then
                    frmMain.lblTituloEjeXpolar.Visible = True
                    frmMain.lblTituloEjeYpolar.Visible = True
                End If
            Catch ex2 As Exception

            End Try

            ' On this path no file is saved or opened.
            MsgBox("Ha ocurrido un error. El PDF no se ha podido generar. Error: " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Draws one vertical chart's statistics at (X, Y): a heading and one 17-point row per ticked
    ''' statistic, up to 102 points in all. IndiceTest 1 and 2 label the start as c120 and c240; any
    ''' other value labels it c0.
    ''' </summary>
    Private Sub Incluir_Resumen_Resultados(X As Integer, Y As Integer, Info As clsSerieTest, IndiceTest As Integer, ByRef gfx As XGraphics)
        ' IndiceTest --> 0 --> Inicio 0
        ' IndiceTest --> 1 --> Inicio 120
        ' IndiceTest --> 2 --> Inicio 240
        Try
            ' Creación de los subtitulos correspondientes.
            Dim AnchoCeldas1 As Integer = 80
            Dim AnchoCeldas2 As Integer = 60
            Dim AltoCelda As Integer = 17
            Dim SubTitulosTerna As XFont = New XFont(NOMBRE_FUENTE, 12, XFontStyleEx.Bold Or XFontStyleEx.Underline)
            Dim fontStdBN As XFont = New XFont(NOMBRE_FUENTE, 11, XFontStyleEx.Regular)
            Dim tmpTitulo As String = "c0"
            If IndiceTest = 1 Then tmpTitulo = "c120"
            If IndiceTest = 2 Then tmpTitulo = "c240"
            gfx.DrawString(" Resultados Inicio: " & tmpTitulo, SubTitulosTerna, XBrushes.Black, X, Y, XStringFormat.TopLeft)
            If frmMain.chkMaxima.Checked Then
                ' The first row sits one row below the heading. Unticked statistics leave no gap.
                Y = Y + 17
                Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Int. Máxima:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, Info.Maximo, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            End If
            If frmMain.chkMinima.Checked Then
                Y = Y + AltoCelda
                Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Int. Mínima:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, Info.Minimo, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            End If
            If frmMain.chkMedia.Checked Then
                Y = Y + AltoCelda
                Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Int. Media:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, Info.Media, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            End If
            If frmMain.chkPercentil.Checked Then
                Y = Y + AltoCelda
                Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Percentil 10:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, Info.Percentil10, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            End If
            If frmMain.chkDesviación.Checked Then
                Y = Y + AltoCelda
                Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Des. Típica:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
                Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, Info.DesviacionTipica, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            End If

        Catch ex As Exception
            ' Errors are shown and swallowed here, so CrearPDF carries on and still saves the
            ' file.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Three fixed rows, 17 points apart under a heading at Y, filled with the colorimetry text
    ''' boxes as typed.
    ''' </summary>
    Private Sub Incluir_Resumen_Colorimetria(X As Integer, Y As Integer, ByRef gfx As XGraphics)
        Try
            ' Creación de los subtitulos correspondientes.
            Dim AnchoCeldas1 As Integer = 80
            Dim AnchoCeldas2 As Integer = 60
            Dim AltoCelda As Integer = 17
            Dim SubTitulosTerna As XFont = New XFont(NOMBRE_FUENTE, 12, XFontStyleEx.Bold Or XFontStyleEx.Underline)
            Dim fontStdBN As XFont = New XFont(NOMBRE_FUENTE, 11, XFontStyleEx.Regular)
            gfx.DrawString(" Resultados Colorimetría: ", SubTitulosTerna, XBrushes.Black, X, Y, XStringFormat.TopLeft)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Coord. X:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, frmMain.txtColorPosX.Text, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Coord. Y:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, frmMain.txtColorPosY.Text, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCeldas1, AltoCelda, fontStdBN, "Color:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCeldas1, Y, AnchoCeldas2, AltoCelda, fontStdBN, frmMain.txtColorIALA.Text, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub Cadena2CadenasS(TextoEntrada As String, AnchoPxCuadro As Double, ByRef NumFilas As Long, ByRef NumeroCaracteresxFila() As Long)

    End Sub

    ''' <summary>
    ''' Draws a rectangle with optional text inside it. With Border False the outline is stroked
    ''' with a white pen, so it does not show on a white page but still paints over anything beneath
    ''' it.
    ''' </summary>
    Private Sub Box(X As Double, Y As Double, Ancho As Double, Alto As Double, Font As XFont, Texto As String, gfx As XGraphics, Optional Border As Boolean = True, Optional ColorFondoIn As Byte = Transp, Optional ColorTextoIn As Byte = Negro, Optional AlignmentHorizontal As XStringAlignment = XStringAlignment.Near, Optional AlignmentVertical As XLineAlignment = XLineAlignment.Center)
        ' Dibuja un cuadrado en las coordenadas deseadas.
        Try
            ' Permitimos que un rectangulo tenga contorno o borde.
            Dim pen As XPen
            If Border Then
                pen = New XPen(XColor.FromArgb(0, 0, 0))
            Else
                pen = New XPen(XColor.FromArgb(255, 255, 255))
            End If

            Dim BrushFondo As XBrush = ObtenerColor(ColorFondoIn)
            Dim BrushTexto As XBrush = ObtenerColor(ColorTextoIn)
            gfx.DrawRectangle(pen, BrushFondo, New XRect(X, Y, Ancho, Alto))
            ' Nothing compares equal to an empty string here, so in both cases only the rectangle
            ' is drawn.
            If Texto <> "" Then
                Dim format As New XStringFormat
                format.Alignment = AlignmentHorizontal
                format.LineAlignment = AlignmentVertical
                If AlignmentVertical = XLineAlignment.BaseLine Then
                    ' Zero height applies to the text rectangle only. The rectangle drawn above
                    ' keeps its height.
                    Alto = 0
                End If
                If AlignmentHorizontal = XStringAlignment.Near Then
                    ' The leading space keeps left-aligned text off the border. Callers that
                    ' already prefix a space end up with two.
                    Texto = " " & Texto
                End If

                gfx.DrawString(Texto, Font, BrushTexto, New XRect(X, Y, Ancho, Alto), format)
            End If
        Catch ex As Exception
            ' Errors are shown and swallowed here, so one failed cell does not stop CrearPDF.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error PDF: Box")
        End Try

    End Sub

    ''' <summary>
    ''' Maps a colour code to a stock PDFsharp brush. Unknown codes, and any error, give
    ''' transparent.
    ''' </summary>
    Private Function ObtenerColor(ColorIn As Byte) As XBrush
        Try
            Dim Brocha As XBrush
            Select Case ColorIn
                Case Transp
                    Brocha = XBrushes.Transparent
                Case Azul
                    Brocha = XBrushes.SteelBlue
                Case AzulClaro
                    Brocha = XBrushes.AliceBlue
                Case Morado
                    Brocha = XBrushes.Lavender
                Case Amarillo
                    Brocha = XBrushes.Yellow
                Case cMagenta
                    Brocha = XBrushes.Magenta
                Case cCyan
                    Brocha = XBrushes.Cyan
                Case Violeta
                    Brocha = XBrushes.Violet
                Case Verde
                    Brocha = XBrushes.Green
                Case Rojo
                    Brocha = XBrushes.Red
                Case Negro
                    Brocha = XBrushes.Black
                Case Blanco
                    Brocha = XBrushes.White
                Case Rodamina
                    Brocha = XBrushes.DeepPink
                Case GrisClaro
                    Brocha = XBrushes.WhiteSmoke
                Case GrisOscuro
                    Brocha = XBrushes.SlateGray
                Case Else
                    Brocha = XBrushes.Transparent
            End Select

            Return Brocha
        Catch ex As Exception
            ObtenerColor = XBrushes.Transparent
        End Try
    End Function

    ''' <summary>
    ''' Draws the test details table from frmMain fields at X. Y is ByRef: on return it holds the
    ''' top of the last row, 37 + 25 + 10 * AltoCelda below the start, which is 262 with 20-point
    ''' rows.
    ''' </summary>
    Private Sub Mostrar_Informe_Resultados(ByRef gfx As XGraphics, X As Integer, ByRef Y As Integer, AnchoCelda As Integer, AltoCelda As Integer, AnchoCelda1 As Integer, AnchoCelda2 As Integer, AnchoPagina As Integer, AltoPagina As Integer, fontStdIn As XFont, fontPrincipal As XFont)
        Try
            Dim fontStdBN As XFont = New XFont(NOMBRE_FUENTE, 11, XFontStyleEx.Regular)
            ' The heading takes the style of fontPrincipal at 12 points. Both callers pass a bold
            ' underlined font.
            Dim fontDetalles As XFont = New XFont(NOMBRE_FUENTE, 12, fontPrincipal.Style)

            Dim xModelo As String = " " & frmMain.txtModelo.Text
            Dim xNumSerie As String = " " & frmMain.txtNumSerie.Text
            Dim xColor As String = " " & frmMain.txtColor.Text
            Dim xPotencia As String = " " & frmMain.txtPotencia.Text
            Dim xTension As String = " " & frmMain.txtTension.Text
            Dim xCorriente As String = " " & frmMain.txtCorriente.Text
            Dim xFechaInicio As String = " " & frmMain.txtFechaIni.Text
            Dim xUsuario As String = " " & frmMain.txtUsuario.Text
            Dim xArchivo As String = " " & frmMain.txtFichero.Text
            ' Text fields are printed as typed, each with a leading space.
            Dim xTemperatura As String = " " & frmMain.txtTemperatura.Text & " [deg, C]"
            ' The Decimal from the numeric box is turned to text in the current culture.
            Dim xDistancia As String = " " & frmMain.nudDistancia.Value & " m."

            Y = Y + 37
            gfx.DrawString(" Detalles del test:", fontDetalles, XBrushes.Black, X, Y, XStringFormat.TopLeft)

            Y = Y + 25
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Modelo Linterna:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xModelo, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Nº Serie:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xNumSerie, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Color:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xColor, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Potencia:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xPotencia, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Tension:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xTension, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Corriente:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xCorriente, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Temperatura:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xTemperatura, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)


            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Fecha Inicio:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xFechaInicio, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Usuario:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xUsuario, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Archivo:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xArchivo, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)

            Y = Y + AltoCelda
            Box(X, Y, AnchoCelda1, AltoCelda, fontStdBN, "Distancia:", gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)
            Box(X + AnchoCelda1, Y, AnchoCelda2, AltoCelda, fontStdBN, xDistancia, gfx, True, Transp, Negro, XStringAlignment.Near, XLineAlignment.Center)


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Module
