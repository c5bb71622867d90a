Imports System.IO.Ports
Imports System.Reflection

''' <summary>
''' The stand-in table answers a serial number that btnConectarMesa_Click refuses, so table jobs
''' begin behind the licence check: the port is opened on the stand-in as the handler opens it and
''' frmMain is left as the handler's accepted branch leaves it.
''' </summary>
Public Module Mesa
    ''' <summary>
    ''' Writes a private instance field of frmMain on Ui.Principal by reflection. If no private
    ''' instance field has that name, GetField returns Nothing and the SetValue call throws.
    ''' </summary>
    Public Sub Campo(ByVal Nombre As String, ByVal Valor As Object)
        GetType(Galvinia.frmMain).GetField(Nombre, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Ui.Principal, Valor)
    End Sub

    ''' <summary>
    ''' Invokes a public or private instance method of frmMain by name and returns its result, which
    ''' is Nothing for a Sub. The ParamArray arguments must match the method's parameters, and an
    ''' overloaded name makes GetMethod throw.
    ''' </summary>
    Public Function Llamar(ByVal Nombre As String, ParamArray Argumentos() As Object) As Object
        Return GetType(Galvinia.frmMain).GetMethod(Nombre, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Ui.Principal, Argumentos)
    End Function

    ''' <summary>The photometer through its handler, the table behind the check, then Continuar.</summary>
    Public Sub ConectarBanco(Optional ByVal Manual As Boolean = False)
        ' The photometer goes through the program's own Conectar handler on the selected port, so
        ' only the table connection is built by hand below.
        Ui.Ejecutar(Sub()
                        Ui.Principal.cmbPuertosFotometro.SelectedItem = Ui.PuertoFotometro
                        Ui.Principal.btnConectar.PerformClick()
                    End Sub)
        ConectarTrasLicencia(Manual)
        ' Continuar is clicked only after both connections are in place.
        Ui.Ejecutar(Sub() Ui.Principal.btnContinuar.PerformClick())
    End Sub

    ''' <summary>
    ''' Opens ComMotor at 38400 baud, 8 data bits, no parity, one stop bit and no handshake, with
    ''' 3000 ms timeouts. It then sets the button text, the status icon and the two private flags.
    ''' </summary>
    Public Sub ConectarTrasLicencia(Optional ByVal Manual As Boolean = False)
        Ui.Ejecutar(Sub()
                        With Ui.Principal
                            .ComMotor.PortName = Ui.PuertoMesa
                            .ComMotor.BaudRate = 38400
                            .ComMotor.Parity = Parity.None
                            .ComMotor.StopBits = StopBits.One
                            .ComMotor.DataBits = 8
                            .ComMotor.Handshake = Handshake.None
                            .ComMotor.ReadTimeout = 3000
                            .ComMotor.WriteTimeout = 3000
                            .ComMotor.Open()
                            .btnConectarMesa.Text = "Desconectar"
                            .sbarIcoEstadoMesa.Image = Galvinia.My.Resources.verde_12x12
                            Campo("mvarHayConexionMesa", True)
                            Campo("mvarEsMesaManual", Manual)
                            ' A manual table must answer "LOG ON" with a reply containing OK in
                            ' any case. Its DataReceived event is then wired to the form's private
                            ' handler. A non-manual table gets the basic initialisation and a
                            ' state read instead.
                            If Manual Then
                                Assert.Contains("OK", Galvinia.mod_S310.EnviarTramaStr_EsperarRespuesta("LOG ON", 100).ToUpper)
                                AddHandler .ComMotor.DataReceived, CType([Delegate].CreateDelegate(GetType(SerialDataReceivedEventHandler), Ui.Principal, "ComMotor_DataReceived"), SerialDataReceivedEventHandler)
                            Else
                                Galvinia.mod_S310.S310_InicializacionBasica()
                                Galvinia.mod_S310.S310_LeerEstadoActual()
                                .lnkColdstart.Visible = True
                                Llamar("ActualizarEstadoRealMesa")
                                .PanelEx1.Enabled = True
                            End If
                        End With
                    End Sub)
    End Sub
End Module
