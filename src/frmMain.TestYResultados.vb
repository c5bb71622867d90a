' Runs a measuring test, stops or finishes it, and shows the results: each analysed series becomes
' a row in dgvResultados and a summary of the selected series appears in pnlResultados.
' Ejecutar_Test checks both serial ports and the test parameters, then disables the controls,
' sizes VectorDeTests and clears the current chart before it starts an automatic or manual run.
' The controls are enabled again by btnPararTest_Click or by
' InformarTestFinalizadoHabilitarControles. Deleting or renaming a curve finds it in Chart_Actual
' by its grid name and uses that chart index into VectorDeTests, so grid names, chart series and
' array order must stay in step. A rename depends on the old name that was captured when the name
' cell was double-clicked.
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one grid row per series. A normal series is analysed here first and the progress
    ''' label shows its name. An average series is taken as already computed and is only displayed.
    ''' If an exception occurs after the row is added, the row keeps only the cells set so far and a
    ''' message is shown.
    ''' </summary>
    Public Sub AnyadirSerieAlGrid(ByVal Serie As clsSerieTest, Optional ByVal EsSeriePromedio As Boolean = False)

        Try
            Dim PosicionFila As Integer 'LAS FILAS SE IRAN AÑADIENDO SECUENCIALMENTE

            If EsSeriePromedio = False Then
                lblProgresoTest.Text = "Analizando " & Serie.NombreDeLaSerie
                Call Serie.EjecutarAnalisisTest()
            End If

            Call Serie.VisualizarDatosTest()

            ' Adding a single row makes it the last one, so PosicionFila is Count - 1. For
            ' example, with 3 rows already present, the new row has index 3.
            dgvResultados.Rows.Add(1)
            PosicionFila = dgvResultados.Rows.Count - 1

            dgvResultados.Item("cModo", PosicionFila).Value = Modo_TestActual()
            dgvResultados.Item("cVer", PosicionFila).Value = True
            dgvResultados.Item("cNombre", PosicionFila).Value = Serie.NombreDeLaSerie
            dgvResultados.Item("cNumPtos", PosicionFila).Value = Serie.NumPuntosSerie
            ' Max and min cells hold the value with two decimals plus its angle and a degree sign.
            ' For example, 123.456 at 45 becomes "123.46 Cd + 45°" in the current culture's number
            ' format.
            dgvResultados.Item("cMax", PosicionFila).Value = FormatNumber(Serie.Maximo, 2) & " Cd + " & Serie.AnguloDelMaximo & Chr(176)
            dgvResultados.Item("cMin", PosicionFila).Value = FormatNumber(Serie.Minimo, 2) & " Cd + " & Serie.AnguloDelMinimo & Chr(176)
            dgvResultados.Item("cMedia", PosicionFila).Value = FormatNumber(Serie.Media, 2) & " Cd"
            dgvResultados.Item("cMediana", PosicionFila).Value = FormatNumber(Serie.Mediana, 2) & " Cd"
            dgvResultados.Item("cPercentil", PosicionFila).Value = FormatNumber(Serie.Percentil10, 2) & " Cd"
            dgvResultados.Item("cDesTip", PosicionFila).Value = FormatNumber(Serie.DesviacionTipica, 2) & " Cd"

            ' The RPM cell is the speed slider value divided by 200. For example, a slider value
            ' of 600 is stored as 3.
            dgvResultados.Item("cRPM", PosicionFila).Value = sldVelocidad.Value / 200
            dgvResultados.Item("cTVuelta", PosicionFila).Value = Serie.TiempoDeVuelta

            ' The row is tagged with the test number: 0 for the horizontal test, 1 to 3 for the
            ' vertical ones, matching the arrays in the rename handler. btnBorrar compares this
            ' tag with mvarNumTestVertical before it lets a row be deleted.
            dgvResultados.Item("cTipoTest", PosicionFila).Value = mvarNumTestVertical

            dgvResultados.Rows(dgvResultados.Rows.Count - 1).DefaultCellStyle.BackColor = ColorFilaGrid

            Call ActivarResultados()


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error al añadir serie a la tabla.")
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Refreshes the summary panel and summary chart for the series picked by
    ''' Detectar_IndiceSerie_Seleccionada. When there is no single selection, it hides the panel and
    ''' shows a message instead. Any exception is ignored, leaving the screen as far as it got.
    ''' </summary>
    Public Function ActivarResultados() As Boolean

        Try

            If mvarNumTestVertical > 0 Then
                ' For a vertical test, the title shows that test's start angle and the divergence
                ' of the first entry. The start angle comes from index mvarNumTestVertical - 1, so
                ' test 2 reads index 1. The divergence is formatted to two decimals.
                Chart_Actual.Titles(0).Text = "Inicio = " & mvarVectorAngulosTestVertical(mvarNumTestVertical - 1) & Chr(176) & "     Divergencia = " & Format(VectorDeTests(0).Divergencia, "0.00") & Chr(176)
            End If

            Dim PosicionFila As Integer

            ' A non-negative result is used directly as an index into VectorDeTests. A negative
            ' result takes the no-single-series branch.
            PosicionFila = Detectar_IndiceSerie_Seleccionada("", Nothing)

            If PosicionFila >= 0 Then

                ' The relative coefficient of variation is the standard deviation over the mean
                ' times 100. It is computed only when the mean is positive, which avoids a
                ' division by zero. For example, a deviation of 3 and a mean of 20 give 15.
                Dim CVRelativo As Double = 0
                If VectorDeTests(PosicionFila).Media > 0 Then
                    CVRelativo = VectorDeTests(PosicionFila).DesviacionTipica / VectorDeTests(PosicionFila).Media * 100
                End If
                If CVRelativo <> 0 Then
                    If CVRelativo > 15 Then
                    End If
                End If

                lblResultados.Text = ""
                lblResultados.Visible = False

                ' The text boxes are blanked before they are filled. If reading the series throws,
                ' they stay empty instead of showing the previously selected series.
                txtRes_Max.Text = ""
                txtRes_AngMax.Text = ""
                txtRes_Min.Text = ""
                txtRes_AngMin.Text = ""
                txtRes_Media.Text = ""
                txtRes_Percentil10.Text = ""

                pnlResultados.Visible = True

                txtRes_Max.Text = FormatNumber(VectorDeTests(PosicionFila).Maximo, 2) & " Cd"
                txtRes_AngMax.Text = VectorDeTests(PosicionFila).AnguloDelMaximo & Chr(176)
                txtRes_Min.Text = FormatNumber(VectorDeTests(PosicionFila).Minimo, 2) & " Cd"
                txtRes_AngMin.Text = VectorDeTests(PosicionFila).AnguloDelMinimo & Chr(176)
                txtRes_Media.Text = FormatNumber(VectorDeTests(PosicionFila).Media, 2) & " Cd"
                txtRes_Percentil10.Text = FormatNumber(VectorDeTests(PosicionFila).Percentil10, 2) & " Cd"

                Call Graficar_Resultado_Resumen(PosicionFila)

            Else
                lblResultados.Text = "Los resultados solo se muestran para una sola serie."
                lblResultados.Visible = True

                pnlResultados.Visible = False

                ' -1 is passed when no single series is selected.
                Call Graficar_Resultado_Resumen(-1)

            End If


        Catch ex As Exception
        End Try

    End Function


    Private Sub btnEjecutarTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEjecutarTest.Click
        Call Ejecutar_Test()
    End Sub
    ''' <summary>
    ''' Early exits taken before the run starts return the default False. The checks run in order:
    ''' photometer port, motor port, overwrite confirmation if Chart_Actual has series, then the
    ''' parameter check.
    ''' </summary>
    Public Function Ejecutar_Test() As Boolean

        Try

            If ComFotometro.IsOpen = False Then
                MsgBox("El fotómetro no está conectado.", MsgBoxStyle.Exclamation, "")
                Exit Function

            Else
                If ComMotor.IsOpen = False Then
                    MsgBox("La mesa está desconectada.", MsgBoxStyle.Exclamation, "")
                    Exit Function
                End If
            End If

            If Chart_Actual.Series.Count > 0 Then
                If MsgBox("Se va a borrar la representación actual. ¿Desea continuar?", MsgBoxStyle.YesNo, "Confirmar") = MsgBoxResult.No Then

                    Exit Function
                End If
            End If

            If Not ComprobarParametrosDelTest() Then Exit Function 'Y DEFINIR TODOS LOS PARAMETROS DEL TEST


            Call HabilitarControlesTest(False)

            Call HabilitarControlesMesa(False)

            ' The test ID is six date digits, an underscore and four time digits, so two runs
            ' started within the same minute get the same ID.
            txtIDTest.Text = Format(Now, "yyMMdd_HHmm")
            txtFechaIni.Text = Format(Now, "dd/MM/yy HH:mm")

            btnPararTest.Enabled = True
            btnEjecutarTest.Enabled = False
            chartTest.Titles(0).Text = "Test " & txtIDTest.Text
            lblNumVuelta.Text = "1"
            lblNumMedidas.Text = "0"
            lblResultados.Text = ""
            pnlResultados.Visible = False


            ' The array holds one entry per turn, so 3 turns give indices 0 to 2, all starting as
            ' Nothing until filled.
            ReDim VectorDeTests(nudNumVueltasXtest.Value - 1) 'AL REDIMENSIONAR PIERDO EL VECTOR ANTIGUO


            lblProgresoTest.Text = "Posicionando mesa"
            pnlProgreso.Visible = True

            ' mvarTipoTest must match "Horz." or "Vert." exactly; any other value clears nothing.
            ' Only the horizontal test also clears the average information. For a vertical test,
            ' if no radio button is checked, no chart or rows are cleared.
            If mvarTipoTest = "Horz." Then
                chartTest.Series.Clear()
                Call BorrarFilasGrid_SegunAngulo(0)
                Call BorrarInfo_RelativaPromedio()

            ElseIf mvarTipoTest = "Vert." Then
                If rbtnTestVert_1.Checked Then
                    ChartVertical1.Series.Clear()
                    Call BorrarFilasGrid_SegunAngulo(1)

                ElseIf rbtnTestVert_2.Checked Then
                    ChartVertical2.Series.Clear()
                    Call BorrarFilasGrid_SegunAngulo(2)


                ElseIf rbtnTestVert_3.Checked Then
                    ChartVertical3.Series.Clear()
                    Call BorrarFilasGrid_SegunAngulo(3)

                End If
            End If

            ' The motorised table starts EJECUTAR_NUEVO_TEST; the manual table starts
            ' EJECUTAR_TEST_MANUAL.
            If mvarEsMesaManual = False Then
                Call EJECUTAR_NUEVO_TEST()
            Else
                Call EJECUTAR_TEST_MANUAL()
            End If

            ' Returns True once the run has been started; any exception returns False after its
            ' message, with the controls restored as Parar does.
            Ejecutar_Test = True


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            btnPararTest_Click(Nothing, Nothing)
            Ejecutar_Test = False
            Exit Function
        End Try


    End Function

    ''' <summary>
    ''' Raises mvarStopTest and restores the controls. Ejecutar_Test also calls it with Nothing
    ''' arguments, so it must not use sender or e.
    ''' </summary>
    Public Sub btnPararTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPararTest.Click

        mvarStopTest = True
        lblProgresoTest.Text = "Test cancelado"


        btnPararTest.Enabled = False
        Call HabilitarControlesTest(True)

        ' HabilitarControlesMesa also returns early when enabling with a manual table, so both
        ' checks keep the table controls off in manual mode.
        If mvarEsMesaManual = False Then
            Call HabilitarControlesMesa(True)
        End If

        pnlProgreso.Visible = False
        Call Establecer_Charts_Inactivos(False)
    End Sub


    ''' <summary>
    ''' Unchecks all six scale items and then checks the clicked one, so exactly one stays checked.
    ''' sender is typed Object, so setting CheckState is late-bound and relies on Option Strict
    ''' being off.
    ''' </summary>
    Private Sub mnuCambioEscala_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEscala_0.Click, mnuEscala_1.Click, mnuEscala_2.Click, mnuEscala_3.Click, mnuEscala_4.Click, mnuEscala_5.Click

        mnuEscala_0.CheckState = CheckState.Unchecked
        mnuEscala_1.CheckState = CheckState.Unchecked
        mnuEscala_2.CheckState = CheckState.Unchecked
        mnuEscala_3.CheckState = CheckState.Unchecked
        mnuEscala_4.CheckState = CheckState.Unchecked
        mnuEscala_5.CheckState = CheckState.Unchecked

        sender.CheckState = CheckState.Checked

    End Sub



    Private Sub btnMedida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMedida.Click

        TomarMedidaFotometro()

    End Sub


    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click

        If dgvResultados.Rows.Count = 0 Then Exit Sub

        ' Only the current row can be deleted. Its cTipoTest tag must equal the active test
        ' number.
        Dim PosicionFila As Integer = dgvResultados.CurrentRow.Index
        If dgvResultados.Item("cTipoTest", PosicionFila).Value <> mvarNumTestVertical Then
            MsgBox("Solo se puede eliminar filas de un Test activo.", MsgBoxStyle.Information, Nothing)
            Exit Sub
        End If

        Dim CurveName As String = dgvResultados.Item("cNombre", PosicionFila).Value
        ' The chart series is found by the grid name, which the rename handler keeps identical in
        ' both places.
        Dim PosicionFilaEnGrafica As Integer = Chart_Actual.Series.IndexOf(CurveName)

        If PosicionFila >= 0 Then
            ' Only Yes deletes; No and Cancel both leave everything as it was.
            If MsgBox("¿Está seguro de que desea eliminar la curva """ & Chart_Actual.Series(PosicionFilaEnGrafica).Name & """?", MsgBoxStyle.YesNoCancel, "Eliminar curva") = MsgBoxResult.Yes Then
                Chart_Actual.Series.RemoveAt(PosicionFilaEnGrafica)
                dgvResultados.Rows.RemoveAt(PosicionFila)

                ' When the removed entry is the last one, nothing needs shifting and the ReDim
                ' alone drops it.
                If PosicionFilaEnGrafica < VectorDeTests.Count - 1 Then
                    ' Shifts every entry after the deleted one down by one place. Example: with 5
                    ' tests and series 1 removed, entries 2..4 move to 1..3, and the ReDim below
                    ' trims the array to indices 0..3. This relies on chart series order matching
                    ' VectorDeTests order, as the rename does.
                    Array.Copy(VectorDeTests, PosicionFilaEnGrafica + 1, VectorDeTests, PosicionFilaEnGrafica, VectorDeTests.Count - 1 - (PosicionFilaEnGrafica + 1) + 1)
                End If
                ' Shrinks the array by one. A one-entry array becomes an empty array, since ReDim
                ' to -1 gives no elements.
                ReDim Preserve VectorDeTests(VectorDeTests.Count - 2)

                Call Actualizar_VectorDeTests_Actual()

            End If
        Else
            MsgBox("Debe seleccionar primero la curva que desea eliminar", MsgBoxStyle.Exclamation, "Eliminar curva")
        End If


    End Sub


    Private Sub SalirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing asks for confirmation first. It then clears the continuous-polling and test flags,
    ''' closes the photometer port, and turns off the table connection while ComMotor may still be
    ''' open. Only after that does it close the motor port and save the parameters.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If MsgBox("¿Desea Cerrar el formulario?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            e.Cancel = True
            Exit Sub
        End If

        mvarModoInterrogacionContinua = False
        mvarStopTest = True

        If ComFotometro.IsOpen Then
            ComFotometro.Close()
        End If

        Call ActivarConexionMesa(False)

        If ComMotor.IsOpen Then
            ComMotor.Close()
        End If

        Call SaveSettings_Parametros()

        ' End terminates the whole application at once, so nothing after this point runs.
        Me.Dispose()
        End

    End Sub

    ''' <summary>
    ''' Runs when a test completes. It clicks btnNmuestras when its caption reads "Fin" and restores
    ''' the controls. The alarm sounds for as long as the modal message box is open. The results
    ''' view is refreshed last.
    ''' </summary>
    Private Sub InformarTestFinalizadoHabilitarControles()

        If btnNmuestras.Text = "Fin" Then
            Call btnNmuestras_Click(Nothing, Nothing)
        End If


        btnPararTest.Enabled = False
        Call HabilitarControlesTest(True)
        Call HabilitarControlesMesa(True)

        Call Actualizar_VectorDeTests_Actual()

        Alarma_Musical(True)
        MessageBox.Show(Me, "Test finalizado", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Alarma_Musical(False)

        pnlProgreso.Visible = False

        Call ActivarResultados()

    End Sub

    ''' <summary>
    ''' Enables or disables the menus and test buttons together. On the vertical tab the turns count
    ''' always stays disabled, and on the control tab the run button always stays disabled, whatever
    ''' Habilitar is.
    ''' </summary>
    Private Sub HabilitarControlesTest(ByVal Habilitar As Boolean)

        mnuSalir.Enabled = Habilitar
        mnuTest.Enabled = Habilitar
        mnuSobre.Enabled = Habilitar

        mnuEjecutarTest.Enabled = Habilitar
        btnBorrar.Enabled = Habilitar
        mnuModo.Enabled = Habilitar

        If Me.sTabVertical.IsSelected Then
            Me.nudNumVueltasXtest.Enabled = False
        Else
            Me.nudNumVueltasXtest.Enabled = Habilitar
        End If


        If Me.stabControl.IsSelected Then
            btnEjecutarTest.Enabled = False
        Else
            btnEjecutarTest.Enabled = Habilitar
        End If

    End Sub

    ''' <summary>
    ''' Disabling always applies. Enabling is skipped completely for a manual table, which also
    ''' leaves the cursor unchanged. The cursor is reset only when enabling.
    ''' </summary>
    Private Sub HabilitarControlesMesa(ByVal estado As Boolean)

        Try
            If estado = True And mvarEsMesaManual = True Then

                Exit Sub

            End If

            btnEnabled.Enabled = estado
            btnDisabled.Enabled = estado

            btnRetrocederMesa.Enabled = estado
            btnAvanzarMesa.Enabled = estado
            btnHome.Enabled = estado
            sldSegundosRampas.Enabled = estado
            sldVelocidad.Enabled = estado
            btnPararMesa.Enabled = estado

            btnPosicionarMesaEn.Enabled = estado
            kncPosicionMesa.Enabled = estado
            btnPosicionarMesaEn.Enabled = estado
            btnRetrocede1Grado.Enabled = estado
            btnRetrocede01Grado.Enabled = estado
            btnRetrocede001Grado.Enabled = estado
            btnAvanza1Grado.Enabled = estado
            btnAvanza01Grado.Enabled = estado
            btnAvanza001Grado.Enabled = estado


            nudAng_1.Enabled = estado
            nudTestVert1_Offset.Enabled = estado

            nudAng_2.Enabled = estado
            nudTestVert2_Offset.Enabled = estado

            nudAng_3.Enabled = estado
            nudTestVert3_Offset.Enabled = estado

            rbnPaso001grado.Enabled = estado
            rbnPaso01grado.Enabled = estado
            rbnPaso1grado.Enabled = estado
            rbnNumPuntos.Enabled = estado
            rbnPasoConfig.Enabled = estado
            nudNumPasosTest.Enabled = estado
            nudIntervaloPaso.Enabled = estado
            rbnMovimientoAbsoluto.Enabled = estado
            rbnMovimientoRelativo.Enabled = estado

            If estado = True Then
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies a rename made in the name column to the grid, the chart series, VectorDeTests and
    ''' the per-test array. The old name comes from mvarNombreSeriePrevioAlCambio, which only the
    ''' double-click handler sets. Each rejected name puts the old name back into the cell.
    ''' </summary>
    Private Sub dgvResultados_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResultados.CellEndEdit

        Try

            Dim index As Integer = dgvResultados.Columns.Item("cNombre").Index

            If index = e.ColumnIndex Then
                Dim PosicionFila As Integer = e.RowIndex
                Dim NuevoNombreSerie As String = dgvResultados.Item("cNombre", PosicionFila).Value

                ' An unchanged name needs no work.
                If NuevoNombreSerie = mvarNombreSeriePrevioAlCambio Then Exit Sub

                If IsNothing(NuevoNombreSerie) OrElse NuevoNombreSerie = "" Then
                    MsgBox("El nombre no puede ser vacío.", MsgBoxStyle.Information)
                    dgvResultados.Item("cNombre", PosicionFila).Value = mvarNombreSeriePrevioAlCambio
                    Exit Sub
                End If

                ' The chart is searched by the old name. If no series has it, for example because
                ' the edit did not start with a double-click on this row, the rename is refused.
                Dim PosicionFilaEnGrafica As Integer = Chart_Actual.Series.IndexOf(mvarNombreSeriePrevioAlCambio)

                If PosicionFilaEnGrafica = -1 Then
                    MsgBox("Seleccione primero la fila que desea modificar.", MsgBoxStyle.Information)
                    dgvResultados.Item("cNombre", PosicionFila).Value = mvarNombreSeriePrevioAlCambio
                    Exit Sub
                End If

                ' Names are cut to 20 characters before the duplicate check, so the cut name
                ' stays unique. Example: a 25 character name keeps only its first 20.
                NuevoNombreSerie = Mid(NuevoNombreSerie, 1, 20)
                'PRIMERO CONTROLAR SI EL NOMBRE NUEVO YA LO TIENE ALGUNA OTRA SERIE EN ESTA GRAFICA
                For i As Integer = 0 To Chart_Actual.Series.Count - 1
                    ' The series being renamed is skipped, so keeping its own name does not count
                    ' as a duplicate.
                    If i = PosicionFilaEnGrafica Then Continue For
                    If Chart_Actual.Series.Item(i).Name = NuevoNombreSerie Then
                        MsgBox("Este nombre ya está en uso en la misma gráfica.", MsgBoxStyle.Information)
                        dgvResultados.Item("cNombre", PosicionFila).Value = mvarNombreSeriePrevioAlCambio
                        Exit Sub
                    End If
                Next

                dgvResultados.Item("cNombre", PosicionFila).Value = NuevoNombreSerie
                Chart_Actual.Series.Item(PosicionFilaEnGrafica).Name = NuevoNombreSerie

                'AHORA CAMBIO EL NOMBRE EN EL VECTOR DE SERIES
                VectorDeTests(PosicionFilaEnGrafica).NombreDeLaSerie = NuevoNombreSerie

                ' The per-test copy is chosen by mvarNumTestVertical and assumes the same index
                ' order as the chart. Any value other than 0 to 3 updates none of them.
                Select Case mvarNumTestVertical
                    Case 0
                        VectorDeTests_H0(PosicionFilaEnGrafica).NombreDeLaSerie = NuevoNombreSerie
                    Case 1
                        VectorDeTests_V1(PosicionFilaEnGrafica).NombreDeLaSerie = NuevoNombreSerie
                    Case 2
                        VectorDeTests_V2(PosicionFilaEnGrafica).NombreDeLaSerie = NuevoNombreSerie
                    Case 3
                        VectorDeTests_V3(PosicionFilaEnGrafica).NombreDeLaSerie = NuevoNombreSerie
                End Select
            End If

        Catch ex As Exception
            ' Errors are only written to the console, and the grid keeps whatever had been set
            ' before the failure.
            Console.WriteLine(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Commits a pending edit as soon as the cell becomes dirty, so the new value is stored without
    ''' waiting for the user to leave the cell.
    ''' </summary>
    Private Sub dgvResultados_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvResultados.CurrentCellDirtyStateChanged

        Try

            If dgvResultados.IsCurrentCellDirty = True Then
                dgvResultados.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ' Mono's check box cell does not mark the current cell dirty, so a click on cVer is committed
    ' here and shows or hides the series at once.
    Private Sub dgvResultados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResultados.CellContentClick
        If e.ColumnIndex = dgvResultados.Columns("cVer").Index Then dgvResultados.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>
    ''' An empty name is replaced by the previous one. e.Cancel is never set, so editing always ends
    ''' and CellEndEdit then applies its own checks.
    ''' </summary>
    Private Sub dgvResultados_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvResultados.CellValidating

        Try

            Dim index As Integer = dgvResultados.Columns.Item("cNombre").Index

            If index = e.ColumnIndex Then
                Dim PosicionFila As Integer = e.RowIndex
                Dim NuevoNombreSerie As String = dgvResultados.Item("cNombre", PosicionFila).Value

                If IsNothing(NuevoNombreSerie) OrElse NuevoNombreSerie = "" Then
                    MsgBox("El nombre no puede ser vacío.", MsgBoxStyle.Information)
                    dgvResultados.Item("cNombre", PosicionFila).Value = mvarNombreSeriePrevioAlCambio
                End If
            End If

        Catch ex As Exception
            Console.WriteLine(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a name cell records its current value. CellEndEdit uses it to find the
    ''' series to rename and to restore the cell when a name is rejected.
    ''' </summary>
    Private Sub dgvResultados_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResultados.CellDoubleClick

        Try

            Dim index As Integer = dgvResultados.Columns.Item("cNombre").Index

            If index = e.ColumnIndex Then
                Dim PosicionFila As Integer = e.RowIndex
                mvarNombreSeriePrevioAlCambio = dgvResultados.Item("cNombre", PosicionFila).Value
            End If

        Catch ex As Exception
            Console.WriteLine(Err.Description)
        End Try
    End Sub
End Class
