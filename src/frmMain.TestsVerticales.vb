Imports DevComponents.DotNetBar
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class frmMain
    Inherits Form

#Region "Eventos Generales"

    ''' <summary>
    ''' Both buttons share this handler and a toggle raises it for each one, so the redraw runs
    ''' twice. It acts only in horizontal mode.
    ''' </summary>
    Private Sub rbtnVisual_Polar_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnVisual_Cartesiana.CheckedChanged, rbtnVisual_Polar.CheckedChanged
        Try
            If mvarTipoTest = "Horz." Then
                Dim indexTestSeleccionado As Integer
                'Como nada más acceder al formulario, se ejecutan todos los eventos, sólo dibujará si hay algún test horizontal seleccionado.
                If Not IsNothing(VectorDeTests) Then
                    'BORRAR TODAS LAS SERIES:
                    chartTest.Series.Clear()
                    'DIBUJAR TODAS LAS SERIES:
                    For i = 0 To VectorDeTests.Length - 1
                        VectorDeTests(i).VisualizarDatosTest()
                    Next
                End If

                'VER/OCULTAR RESULTADOS:
                ''Por defecto al dibujar las líneas, se desmarca la visibilidad por eso lo hemos de volver a marcar
                For i = 0 To dgvResultados.Rows.Count - 1
                    'para analizar la visibilidad es imprescindible el que sea test horizontal.
                    If dgvResultados("cModo", i).Value = Modo_TestActual() And dgvResultados("cTipoTest", i).Value = mvarNumTestVertical Then

                        ' Redrawing the series enables every series again, so rows marked hidden
                        ' must be disabled again after the redraw. Series are found by the cNombre
                        ' value. Only rows of the current mode and test number are touched.
                        If dgvResultados("cVer", i).Value = False Then
                            chartTest.Series(dgvResultados("cNombre", i).Value).Enabled = False
                        End If
                    End If
                Next

                'FILA SELECCIONADA
                indexTestSeleccionado = Detectar_IndiceSerie_Seleccionada("", Nothing)
                ' With -1 or -2 from the row search, no summary chart is drawn.
                If indexTestSeleccionado = -1 Or indexTestSeleccionado = -2 Then
                    Exit Sub
                End If

                'Grafica Resumen:
                Graficar_Resultado_Resumen(indexTestSeleccionado)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub mnuTest_Click(sender As Object, e As EventArgs) Handles mnuTestHorizontal.Click, mnuTestVertical.Click, mnuTestHor_Vert.Click

        Try
            ' The sender is identified by name, so all three menu items share one handler. Only
            ' the chosen item's tab or tabs are shown.
            If sender.name = mnuTestHorizontal.Name Then
                'PARA EL "MODO TEST"
                sTabHorizontal.Visible = True
                sTabVertical.Visible = False

                'PARA LA BARRA DE MENU:

                mnuTestVertical.Checked = False
                mnuTestHor_Vert.Checked = False

                SuperTabControl1.SelectedTab = sTabHorizontal
            ElseIf sender.name = mnuTestVertical.Name Then
                'PARA EL "MODO TEST"
                sTabHorizontal.Visible = False
                sTabVertical.Visible = True

                'PARA LA BARRA DE MENU:
                mnuTestHorizontal.Checked = False
                mnuTestHor_Vert.Checked = False

                SuperTabControl1.SelectedTab = sTabVertical
            ElseIf sender.name = mnuTestHor_Vert.Name Then
                'PARA EL "MODO TEST"
                sTabHorizontal.Visible = True
                sTabVertical.Visible = True

                'PARA LA BARRA DE MENU:
                mnuTestVertical.Checked = False
                mnuTestHorizontal.Checked = False


                SuperTabControl1.SelectedTab = sTabHorizontal
            End If

            'PARA EL SELECTOR DE MANTENER INTENSIDAD
            ModoContinuoToolStripMenuItem.Checked = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub SuperTabControl1_SelectedTabChanged(sender As Object, e As SuperTabStripSelectedTabChangedEventArgs) Handles SuperTabControl1.SelectedTabChanged
        Try

            ' While mvarModoTest is True, a test cannot be started and the turn count cannot be
            ' changed on any tab.
            If mvarModoTest = False Then
                Me.btnEjecutarTest.Enabled = True
                Me.nudNumVueltasXtest.Enabled = True
            Else
                Me.btnEjecutarTest.Enabled = False
                Me.nudNumVueltasXtest.Enabled = False
            End If

            If Not IsNothing(SuperTabControl1.SelectedTab) And sTabHorizontal.Name <> "" And sTabVertical.Name <> "" Then
                If SuperTabControl1.SelectedTab.Name = sTabVertical.Name Then
                    'Escribo el tipo de test seleccionado
                    mvarTipoTest = "Vert."
                    'Inicializo el Test Vertical activo
                    If mvarUltimoTestVerticalSeleccionado = -1 Then
                        mvarUltimoTestVerticalSeleccionado = 1
                    End If
                    Select Case mvarUltimoTestVerticalSeleccionado
                        Case 0, 1
                            Me.rbtnTestVert_1.Checked = True
                            mvarNumTestVertical = 1
                            'Actualizo los valores del Test dibujado
                            Realizar_Copia_Test(VectorDeTests_V1, VectorDeTests)
                            'Actualizo el Promedio
                            'INICIALIZAR PROMEDIO.
                            SeriePromedio = New clsSerieTest
                            ' If no average is stored, SeriePromedio stays a new, empty
                            ' clsSerieTest rather than Nothing, so the statistics boxes are filled
                            ' from the empty series.
                            If Not IsNothing(SeriePromedio_V1) Then
                                SeriePromedio_V1.Copiar(SeriePromedio)
                            End If
                        Case 2
                            Me.rbtnTestVert_2.Checked = True
                            mvarNumTestVertical = 2
                            'Actualizo los valores del Test dibujado
                            Realizar_Copia_Test(VectorDeTests_V2, VectorDeTests)
                            'Actualizo el Promedio
                            'INICIALIZAR PROMEDIO.
                            SeriePromedio = New clsSerieTest
                            If Not IsNothing(SeriePromedio_V2) Then
                                SeriePromedio_V2.Copiar(SeriePromedio)
                            End If
                        Case 3
                            Me.rbtnTestVert_3.Checked = True
                            mvarNumTestVertical = 3
                            'Actualizo los valores del Test dibujado
                            Realizar_Copia_Test(VectorDeTests_V3, VectorDeTests)
                            'Actualizo el Promedio
                            'INICIALIZAR PROMEDIO.
                            SeriePromedio = New clsSerieTest
                            If Not IsNothing(SeriePromedio_V3) Then
                                SeriePromedio_V3.Copiar(SeriePromedio)
                            End If
                    End Select
                    'Actualizo el GridConfiguracion con los valores del Test dibujado
                    Actualizar_GridConfiguracion_SegunTest()

                    'Una vez elegido el test concreto a visualizar, inicializo el número de vueltas por test.
                    Me.nudNumVueltasXtest.Value = 1
                    ' The enable block at the top of this handler runs first. The vertical branch
                    ' then sets one turn per test and locks that control.
                    Me.nudNumVueltasXtest.Enabled = False


                ElseIf SuperTabControl1.SelectedTab.Name = sTabHorizontal.Name Then
                    'Si se venía del test vertical:
                    If mvarTipoTest = "Vert." Then
                        'Copio el último ángulo seleccionado
                        mvarUltimoTestVerticalSeleccionado = mvarNumTestVertical
                    End If


                    'MODO TEST HORIZONTAL:
                    'Escribo el tipo de test seleccionado
                    mvarTipoTest = "Horz."
                    ' 0 is the test number of the horizontal test. Chart_Actual maps it to
                    ' chartTest, and grid rows with cTipoTest 0 belong to it.
                    mvarNumTestVertical = 0
                    'Actualizo los valores del Test dibujado
                    Realizar_Copia_Test(VectorDeTests_H0, VectorDeTests)
                    'Actualizo el Promedio
                    'INICIALIZAR PROMEDIO.
                    SeriePromedio = New clsSerieTest
                    If Not IsNothing(SeriePromedio_H0) Then
                        SeriePromedio_H0.Copiar(SeriePromedio)
                    End If
                    'Actualizo el GridConfiguracion con los valores del Test dibujado
                    Actualizar_GridConfiguracion_SegunTest()
                    ' AndAlso stops the index on a Nothing array.
                    If Not (IsNothing(VectorDeTests_H0)) AndAlso Not (IsNothing(VectorDeTests_H0(0))) Then
                        Me.nudNumVueltasXtest.Value = VectorDeTests_H0(0).NumVueltasTest
                    End If
                ElseIf SuperTabControl1.SelectedTab.Name = stabControl.Name Then
                    'MODO ESTABILIZACIÓN.

                    Me.btnEjecutarTest.Enabled = False

                    'Copio el último ángulo seleccionado
                    If mvarTipoTest = "Vert." Then
                        ' Leaving for the stabilization tab also keeps the vertical test, so it
                        ' can be restored later.
                        mvarUltimoTestVerticalSeleccionado = mvarNumTestVertical
                    End If
                End If
            Else
                'No hay ningún TAB seleccionado:
                'Pondré el modo TEST HORIZONTAL seleccionado:
                'Escribo el tipo de test seleccionado
                mvarTipoTest = "Horz."
                mvarNumTestVertical = 0
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' ByRef lets this replace the caller's array. If the source is Nothing or empty (its last
    ''' curve deleted), or its first element is Nothing, the destination becomes Nothing. Otherwise
    ''' every slot is a new clsSerieTest filled by DesdeTest(i).Copiar, so a non-empty destination
    ''' never holds a Nothing element 0.
    ''' </summary>
    Private Sub Realizar_Copia_Test(ByVal DesdeTest() As clsSerieTest, ByRef HastaTest() As clsSerieTest)
        Try

            If IsNothing(DesdeTest) OrElse DesdeTest.Length = 0 Then
                HastaTest = Nothing
                Return
            End If

            If IsNothing(DesdeTest(0)) Then
                HastaTest = Nothing
                Return
            End If

            ' This sets the upper bound to Length - 1, so three source tests give indices 0 to 2.
            ' Old contents are dropped.
            ReDim HastaTest(DesdeTest.Length - 1)

            For i = 0 To DesdeTest.Length - 1
                HastaTest(i) = New clsSerieTest
                DesdeTest(i).Copiar(HastaTest(i))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    'Al cambiar de rbtnTest_N:  
    Private Sub rbtnTest_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnTestVert_1.CheckedChanged, rbtnTestVert_2.CheckedChanged, rbtnTestVert_3.CheckedChanged
        Try
            ' CheckedChanged also fires for the button being unchecked. Only the newly checked one
            ' does the work, so the slot is loaded once.
            If sender.name = "" Or sender.checked = False Then Exit Sub

            If sender.name = rbtnTestVert_1.Name Then
                mvarNumTestVertical = 1
                'Recuperamos las series del test concreto seleccionado:
                Realizar_Copia_Test(VectorDeTests_V1, VectorDeTests)
                'INICIALIZAR PROMEDIO.
                SeriePromedio = New clsSerieTest
                If Not IsNothing(SeriePromedio_V1) Then
                    SeriePromedio_V1.Copiar(SeriePromedio)
                End If

                Actualizar_GridConfiguracion_SegunTest()

            ElseIf sender.name = rbtnTestVert_2.Name Then
                mvarNumTestVertical = 2
                'Recuperamos las series del test concreto seleccionado:
                Realizar_Copia_Test(VectorDeTests_V2, VectorDeTests)
                'INICIALIZAR PROMEDIO.
                SeriePromedio = New clsSerieTest
                If Not IsNothing(SeriePromedio_V2) Then
                    SeriePromedio_V2.Copiar(SeriePromedio)
                End If

                Actualizar_GridConfiguracion_SegunTest()

            ElseIf sender.name = rbtnTestVert_3.Name Then
                mvarNumTestVertical = 3
                'Recuperamos las series del test concreto seleccionado:
                Realizar_Copia_Test(VectorDeTests_V3, VectorDeTests)
                'INICIALIZAR PROMEDIO.
                SeriePromedio = New clsSerieTest
                If Not IsNothing(SeriePromedio_V3) Then
                    SeriePromedio_V3.Copiar(SeriePromedio)
                End If

                Actualizar_GridConfiguracion_SegunTest()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Test numbers 0 to 3 map to the four charts. Any other number gives Nothing, as does any
    ''' exception.
    ''' </summary>
    Public Function Chart_Actual() As Chart
        Try
            Select Case mvarNumTestVertical
                Case 0
                    Return chartTest
                Case 1
                    Return ChartVertical1
                Case 2
                    Return ChartVertical2
                Case 3
                    Return ChartVertical3
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function Modo_TestActual() As String
        Try
            'Si el SuperTabControl1 era test vertical, el mvarTipoTest = CTE_TEST_VERTICAL, y cogerá el ángulo en el campo mvarNumTestVertical.
            Dim modo = mvarTipoTest

            If mvarTipoTest = "Vert." Then
                ' The label is "Vert." plus the angle of the current vertical test, for example
                ' "Vert. 45" for test 2 set to 45. This string must match the cModo grid column.
                ' It needs mvarNumTestVertical from 1 to 3. With 0 the index is -1, so the message
                ' box appears and "" is returned.
                modo = modo & " " & mvarVectorAngulosTestVertical(mvarNumTestVertical - 1)
            End If

            Return modo
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Saves the working VectorDeTests back into the slot for the current test number (0 is
    ''' horizontal, 1 to 3 are vertical). Switching tab or vertical test overwrites VectorDeTests
    ''' from the stored slot, so changes not saved here first are replaced. Any other number saves
    ''' nothing.
    ''' </summary>
    Private Sub Actualizar_VectorDeTests_Actual()
        Try
            Select Case mvarNumTestVertical
                Case 0
                    Realizar_Copia_Test(VectorDeTests, VectorDeTests_H0)
                Case 1
                    Realizar_Copia_Test(VectorDeTests, VectorDeTests_V1)
                Case 2
                    Realizar_Copia_Test(VectorDeTests, VectorDeTests_V2)
                Case 3
                    Realizar_Copia_Test(VectorDeTests, VectorDeTests_V3)
            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Sub
    'Si se pasa como parámetro un número mayor que cero, borrará las filas del ángulo test vertical. Si es 0 borrará las filas del test horizontal. Si es 4, borrará las filas Verticales
    Private Sub BorrarFilasGrid_SegunAngulo(ByVal Borrar_Angulo As Integer)
        Try
            Select Case Borrar_Angulo
                Case 0
                    For i = dgvResultados.Rows.Count - 1 To 0 Step -1
                        ' Only the first letter is compared, so every "Vert. <angle>" row matches
                        ' "V" whatever its angle. The loop runs backwards so RemoveAt does not
                        ' shift rows that are still to be checked.
                        If Mid(dgvResultados("cModo", i).Value, 1, 1) = Mid("Horz.", 1, 1) Then
                            dgvResultados.Rows.RemoveAt(i)
                        End If
                    Next
                Case 1, 2, 3
                    For i = dgvResultados.Rows.Count - 1 To 0 Step -1
                        If (dgvResultados("cTipoTest", i).Value = mvarNumTestVertical) Then
                            dgvResultados.Rows.RemoveAt(i)
                        End If
                    Next
                Case 4
                    For i = dgvResultados.Rows.Count - 1 To 0 Step -1
                        If Mid(dgvResultados("cModo", i).Value, 1, 1) = Mid("Vert.", 1, 1) Then
                            dgvResultados.Rows.RemoveAt(i)
                        End If
                    Next

            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    'Actualiza todos los valores de gridConfiguracion en cuanto al test seleccionado así como titulos del gráfico: Max,Media-Posición, Minima-Posición y Numero de puntos.
    Private Sub Actualizar_GridConfiguracion_SegunTest()
        'INFORMACIÓN AL USUARIO...
        'Los valores que se guardarán en el objeto SeriePromedio = las series guardadas en el array VectorDetests_Hi, dependerá del TestActivo. 
        Try
            Actualizar_ColorFondo_Grafica_Seleccionada()

            If Not IsNothing(VectorDeTests) Then
                ' Element 0 can be read here without a check because Realizar_Copia_Test leaves
                ' VectorDeTests either Nothing or with element 0 set.
                Me.nudNumVueltasXtest.Value = VectorDeTests(0).NumVueltasTest
                If Not IsNothing(SeriePromedio) Then
                    Me.txtProm_DTipica.Text = SeriePromedio.DesviacionTipica
                    Me.txtProm_Max.Text = SeriePromedio.Maximo & " + " & SeriePromedio.AnguloDelMaximo
                    Me.txtProm_Media.Text = SeriePromedio.Media
                    Me.txtProm_Mediana.Text = SeriePromedio.Mediana
                    Me.txtProm_Min.Text = SeriePromedio.Minimo & " + " & SeriePromedio.AnguloDelMinimo
                    Me.txtProm_NumPtos.Text = SeriePromedio.NumPuntosSerie()
                    Me.txtProm_Percentil.Text = SeriePromedio.Percentil10
                    ' The slider is divided by 200 steps per revolution to give RPM. For example,
                    ' 300 gives 1.5 and 400 gives 2. It comes from the slider, not from the stored
                    ' series.
                    Me.txtProm_RPM.Text = Me.sldVelocidad.Value / 200 ' / 200(pasos/vuelta)
                    Me.txtProm_Tvuelta.Text = SeriePromedio.TiempoDeVuelta()

                Else
                    Inicializar_Textos_Promedio()
                End If
            Else
                Inicializar_Textos_Promedio()
            End If


            'Las grafica resumen corresponderá a lo establecido en el objeto VectorDeTest
            If Not (IsNothing(VectorDeTests)) Then
                ' GraficaResumen holds the name of a radio button. If no name matches, the current
                ' choice stays as it is.
                If VectorDeTests(0).GraficaResumen = rbnMaxima.Name Then
                    'MAXIMA:
                    rbnMaxima.Checked = True
                ElseIf VectorDeTests(0).GraficaResumen = rbnMedia.Name Then
                    'MEDIA:
                    rbnMedia.Checked = True
                ElseIf VectorDeTests(0).GraficaResumen = rbnMinima.Name Then
                    'MINIMA:
                    rbnMinima.Checked = True
                ElseIf VectorDeTests(0).GraficaResumen = rbnPercentil.Name Then
                    'PERCENTIL:
                    rbnPercentil.Checked = True
                End If
            End If


            ActivarResultados()

            Modo_TestActual()
            'Recorremos el listado de resultados deseleccionando las filas que no estén incluidas en el modo actual.
            For i = 0 To dgvResultados.Rows.Count - 1

                ' Every row is reset to white first, so only rows of the current test number stay
                ' marked in light blue.
                dgvResultados.Rows(i).DefaultCellStyle.BackColor = Color.White
                If dgvResultados("cTipoTest", i).Value = mvarNumTestVertical Then
                    dgvResultados.Rows(i).DefaultCellStyle.BackColor = Color.LightBlue

                End If
            Next

            'Sólo en TEST HORIZONTAL se podrá cambiar el visualizar polar o cartesiano.
            If Modo_TestActual() = "Horz." Then
                ' Only the horizontal mode returns exactly "Horz.". Vertical labels carry an
                ' angle, so the polar/Cartesian choice is disabled there.
                gboxPolar_Cartesiana.Enabled = True
            Else
                gboxPolar_Cartesiana.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    'Al hacer click sobre alguna de las chart_vertical, se pondrá marcada la correspondiente a la zona clickada:
    Private Sub ChartVertical1_Click(sender As Object, e As EventArgs) Handles ChartVertical1.Click, ChartVertical2.Click, ChartVertical3.Click
        Try
            If sender.name = ChartVertical1.Name Then
                rbtnTestVert_1.Checked = True

            ElseIf sender.name = ChartVertical2.Name Then
                rbtnTestVert_2.Checked = True

            ElseIf sender.name = ChartVertical3.Name Then
                rbtnTestVert_3.Checked = True

            End If
        Catch ex As Exception
        End Try
    End Sub
    'Cuando sea click sobre la chart la pondremos el borde marcado y las demás borde blanco:
    Private Sub Actualizar_ColorFondo_Grafica_Seleccionada()
        Try
            ' Only vertical tests 1 to 3 are marked. For 0 the colors are left as they are.
            Select Case mvarNumTestVertical
                Case 1
                    rbtnTestVert_1.BackColor = ColorMarca
                    rbtnTestVert_2.BackColor = Color.White
                    rbtnTestVert_3.BackColor = Color.White

                    pnlChartV1.Style.BorderColor = ColorMarca
                    pnlChartV2.Style.BorderColor = Color.White
                    pnlChartV3.Style.BorderColor = Color.White

                Case 2
                    rbtnTestVert_1.BackColor = Color.White
                    rbtnTestVert_2.BackColor = ColorMarca
                    rbtnTestVert_3.BackColor = Color.White

                    pnlChartV1.Style.BorderColor = Color.White
                    pnlChartV2.Style.BorderColor = ColorMarca
                    pnlChartV3.Style.BorderColor = Color.White
                Case 3
                    rbtnTestVert_1.BackColor = Color.White
                    rbtnTestVert_2.BackColor = Color.White
                    rbtnTestVert_3.BackColor = ColorMarca

                    pnlChartV1.Style.BorderColor = Color.White
                    pnlChartV2.Style.BorderColor = Color.White
                    pnlChartV3.Style.BorderColor = ColorMarca
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub nudAng_1_ValueChanged(sender As Object, e As EventArgs) Handles nudAng_1.ValueChanged, nudAng_2.ValueChanged, nudAng_3.ValueChanged
        If sender.name() = nudAng_1.Name Then
            ' The array index is the control number minus one. Modo_TestActual reads these angles
            ' to build the row labels.
            mvarVectorAngulosTestVertical(0) = nudAng_1.Value
        ElseIf sender.name() = nudAng_2.Name Then
            mvarVectorAngulosTestVertical(1) = nudAng_2.Value
        ElseIf sender.name = nudAng_3.Name Then
            mvarVectorAngulosTestVertical(2) = nudAng_3.Value
        End If
    End Sub

    Private Sub nudTestVert1_Offset_ValueChanged(sender As Object, e As EventArgs) Handles nudTestVert1_Offset.ValueChanged, nudTestVert2_Offset.ValueChanged, nudTestVert3_Offset.ValueChanged
        If sender.name = nudTestVert1_Offset.Name Then
            ' The offset index is the test number minus one, the same as for the angles.
            mvarVectorOffsetTestVertical(0) = nudTestVert1_Offset.Value

        ElseIf sender.name = nudTestVert2_Offset.Name Then
            mvarVectorOffsetTestVertical(1) = nudTestVert2_Offset.Value

        ElseIf sender.name = nudTestVert3_Offset.Name Then
            mvarVectorOffsetTestVertical(2) = nudTestVert3_Offset.Value

        End If
    End Sub
#End Region

End Class
