Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread, as the program does: My.Forms' default instances
''' belong to the thread that makes them. Message boxes and file dialogs that the handlers open are
''' answered from a queue, as a user would: a DialogResult for a message box, a path for a file
''' dialog. Their texts are kept in Mensajes.
''' </summary>
Public Module Ui
    Private Contexto As Control
    Private Anterior As Galvinia.frmMain
    Public ReadOnly Respuestas As New Queue(Of Object)
    Public ReadOnly Mensajes As New List(Of String)
    Public ReadOnly PuertoFotometro As String = Environment.GetEnvironmentVariable("GALVINIA_TTY_FOTOMETRO")
    Public ReadOnly PuertoMesa As String = Environment.GetEnvironmentVariable("GALVINIA_TTY_MESA")

    ''' <summary>The program's main form; read it on the UI thread only (inside Ejecutar or Leer).</summary>
    Public ReadOnly Property Principal As Galvinia.frmMain
        Get
            Return Galvinia.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>A fresh start of the main form, as the program's start makes it.</summary>
    Public Sub Arrancar()
        ' As in a fresh process: no series or test state left in shared fields by earlier tests.
        Galvinia.frmMain.VectorDeTests = Nothing : Galvinia.frmMain.VectorDeTests_H0 = Nothing
        Galvinia.frmMain.VectorDeTests_V1 = Nothing : Galvinia.frmMain.VectorDeTests_V2 = Nothing : Galvinia.frmMain.VectorDeTests_V3 = Nothing
        Galvinia.mvarTipoTest = Nothing
        Galvinia.mvarNumTestVertical = 0
        Galvinia.mvarUltimoTestVerticalSeleccionado = -1
        Ejecutar(Sub()
                     If Anterior IsNot Nothing Then
                         If Anterior.ComFotometro.IsOpen Then Anterior.ComFotometro.Close()
                         If Anterior.ComMotor.IsOpen Then Anterior.ComMotor.Close()
                     End If
                     Galvinia.My.MyProject.Forms.frmMain = Nothing
                     Anterior = Principal
                     Principal.Show()
                 End Sub)
    End Sub

    Private Sub Iniciar()
        If Contexto IsNot Nothing Then Return
        ' Mono's file dialogs open on the desktop folder and stop on a message box where it is missing.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Dim Listo As New ManualResetEvent(False)
        Dim Hilo As New Thread(Sub()
                                   Contexto = New Control
                                   Dim h = Contexto.Handle
                                   Dim Vigia As New Windows.Forms.Timer With {.Interval = 200}
                                   AddHandler Vigia.Tick, AddressOf Contestar
                                   Vigia.Start()
                                   Listo.Set()
                                   Application.Run()
                               End Sub)
        Hilo.SetApartmentState(ApartmentState.STA)
        Hilo.IsBackground = True
        Hilo.Start()
        Listo.WaitOne()
    End Sub

    ''' <summary>Runs the action on the UI thread and gives back its exception, if any.</summary>
    Public Sub Ejecutar(ByVal Accion As Action)
        Iniciar()
        Dim Fallo As Exception = Nothing
        Contexto.Invoke(Sub()
                            Try
                                Accion()
                            Catch ex As Exception
                                Fallo = ex
                            End Try
                        End Sub)
        If Fallo IsNot Nothing Then Throw New Exception(Fallo.ToString(), Fallo)
    End Sub

    Public Function Leer(Of T)(ByVal Funcion As Func(Of T)) As T
        Dim Valor As T
        Ejecutar(Sub() Valor = Funcion())
        Return Valor
    End Function

    ''' <summary>Waits until the condition, read on the UI thread, holds.</summary>
    Public Sub Esperar(ByVal Condicion As Func(Of Boolean), Optional ByVal Segundos As Integer = 60)
        Dim Limite = DateTime.Now.AddSeconds(Segundos)
        Do Until Leer(Condicion)
            If DateTime.Now > Limite Then Throw New TimeoutException("condition not reached in " & Segundos & " s")
            Thread.Sleep(100)
        Loop
    End Sub

    Private Sub Contestar(ByVal sender As Object, ByVal e As EventArgs)
        For Each Ventana As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not Ventana.Modal OrElse Not Ventana.Visible Then Continue For
            Dim Texto = Ventana.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If Texto IsNot Nothing Then
                Mensajes.Add(CStr(Texto.GetValue(Ventana)))
                Ventana.DialogResult = If(Respuestas.Count > 0 AndAlso TypeOf Respuestas.Peek() Is DialogResult, CType(Respuestas.Dequeue(), DialogResult), DialogResult.OK)
            ElseIf Respuestas.Count > 0 AndAlso TypeOf Respuestas.Peek() Is String Then
                Dim Nombre = Controles(Ventana).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                Nombre.Text = CStr(Respuestas.Dequeue())
                CType(Ventana.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub

    Private Function Controles(ByVal Padre As Control) As IEnumerable(Of Control)
        Return Padre.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controles(c)))
    End Function
End Module
