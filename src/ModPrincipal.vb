''' <summary>
''' Holds the test's shared settings and helpers built around the main form frmMain. Public fields
''' keep the vertical test's three angles, three offsets, a counter, stop flags and a last-selected
''' value, all with their starting defaults. ComprobarParametrosDelTest checks the form's data
''' fields before a test, CorreccionDecimal adapts typed decimals to the current culture, and
''' Lista_Controles gives the names of 24 of the form's controls. All three functions read frmMain's
''' default instance directly.
''' </summary>
Module ModPrincipal

#Region "Constantes"
    Public mvarTipoTest As String
    Public Const CTE_TEST_VERTICAL As String = "Vert."
    Public Const CTE_TEST_HORIZONTAL As String = "Horz."
    Public ColorMarca As System.Drawing.Color = System.Drawing.Color.LightBlue
    Public ColorFilaGrid As System.Drawing.Color = System.Drawing.Color.LightSkyBlue
    Public Enum enumDistribuidor
        TELSAREX
        DORVERIA
        DALLETRA
    End Enum
#End Region

#Region "Propiedades"
    Public mvarNumTestVertical As Integer = 0
    ''' <summary>
    ''' The upper bound 2 gives three elements, indices 0 to 2, one per vertical-test angle.
    ''' </summary>
    Public mvarVectorAngulosTestVertical(2) As Decimal
    ''' <summary>
    ''' Three offsets matching the three angles, each starting at 1.
    ''' </summary>
    Public mvarVectorOffsetTestVertical() As Decimal = New Decimal() {1, 1, 1}
    Public mvarStopTest As Boolean = False
    Public mvarStopMesa As Boolean = True
    Public mvarUltimoTestVerticalSeleccionado As Integer = -1
#End Region

    ''' <summary>
    ''' With no As clause the result is an Object holding a Boolean: True when all eight fields have
    ''' text or the user answers Yes, False only when the user answers No.
    ''' </summary>
    Public Function ComprobarParametrosDelTest()
        ' Comprobar los datos
        With frmMain
            ' A Byte is enough, since at most eight fields can be counted.
            Dim NumCamposVacios As Byte = 0
            If .txtNumSerie.Text.Length = 0 Then NumCamposVacios += 1
            If .txtTemperatura.TextLength = 0 Then NumCamposVacios += 1
            If .txtModelo.TextLength = 0 Then NumCamposVacios += 1
            If .txtTension.TextLength = 0 Then NumCamposVacios += 1
            If .txtColor.TextLength = 0 Then NumCamposVacios += 1
            If .txtCorriente.TextLength = 0 Then NumCamposVacios += 1
            If .txtPotencia.TextLength = 0 Then NumCamposVacios += 1
            If .txtUsuario.TextLength = 0 Then NumCamposVacios += 1

            If NumCamposVacios = 0 Then
                ' No faltan parámetros por rellenar
                Return True
            Else
                ' Hay parámetros que no se han rellenado
                If MsgBox("Faltan " & CStr(NumCamposVacios) & " campos por rellenar." & vbCrLf & "¿Desea continuar de todas maneras?", MsgBoxStyle.YesNo, "Datos del test") = MsgBoxResult.No Then
                    Return False
                Else
                    Return True
                End If
            End If
        End With
    End Function

    Public Function CorreccionDecimal(Entrada As String) As String
        ' Only the separator is swapped: "3.5" becomes "3,5" where the culture uses a comma, and
        ' "3,5" becomes "3.5" otherwise.
        If Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
            Return Entrada.Replace(".", ",")
        Else
            Return Entrada.Replace(",", ".")
        End If
    End Function

    Public Function Lista_Controles() As String()
        Try
            Return New String() {frmMain.nudAng_1.Name, frmMain.nudAng_2.Name, frmMain.nudAng_3.Name, frmMain.nudTestVert1_Offset.Name, frmMain.nudTestVert2_Offset.Name, frmMain.nudTestVert3_Offset.Name, frmMain.rbnPaso1grado.Name,
                                 frmMain.rbnPaso01grado.Name, frmMain.rbnPaso001grado.Name, frmMain.rbnPasoConfig.Name, frmMain.rbnNumPuntos.Name, frmMain.nudIntervaloPaso.Name, frmMain.nudNumPasosTest.Name,
                                 frmMain.sldSegundosRampas.Name, frmMain.sldVelocidad.Name, frmMain.lblSegRampa.Name, frmMain.lblVelocidad.Name, frmMain.txtColorIALA.Name, frmMain.txtColorPosX.Name, frmMain.txtColorPosY.Name,
                                 frmMain.txtTestVertTextoLibre_1.Name, frmMain.txtTestVertTextoLibre_2.Name, frmMain.txtTestVertTextoLibre_3.Name, frmMain.chkTestSectorial.Name}
        Catch ex As Exception
            ' On failure the message is shown and Nothing is returned instead of an array, so
            ' callers must handle Nothing.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

End Module
