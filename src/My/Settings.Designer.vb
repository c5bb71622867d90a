Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.6.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                   If Not addedHandler Then
                        SyncLock addedHandlerLockObject
                            If Not addedHandler Then
                                AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                                addedHandler = True
                            End If
                        End SyncLock
                    End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Modelo() As String
            Get
                Return CType(Me("Modelo"), String)
            End Get
            Set(ByVal value As String)
                Me("Modelo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property NumSerie() As String
            Get
                Return CType(Me("NumSerie"), String)
            End Get
            Set(ByVal value As String)
                Me("NumSerie") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Color() As String
            Get
                Return CType(Me("Color"), String)
            End Get
            Set(ByVal value As String)
                Me("Color") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Potencia() As String
            Get
                Return CType(Me("Potencia"), String)
            End Get
            Set(ByVal value As String)
                Me("Potencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Usuario() As String
            Get
                Return CType(Me("Usuario"), String)
            End Get
            Set(ByVal value As String)
                Me("Usuario") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property Distancia() As Decimal
            Get
                Return CType(Me("Distancia"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Distancia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Tension() As String
            Get
                Return CType(Me("Tension"), String)
            End Get
            Set(ByVal value As String)
                Me("Tension") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Corriente() As String
            Get
                Return CType(Me("Corriente"), String)
            End Get
            Set(ByVal value As String)
                Me("Corriente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Temperatura() As String
            Get
                Return CType(Me("Temperatura"), String)
            End Get
            Set(ByVal value As String)
                Me("Temperatura") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property A() As String
            Get
                Return CType(Me("A"), String)
            End Get
            Set(ByVal value As String)
                Me("A") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property B() As String
            Get
                Return CType(Me("B"), String)
            End Get
            Set(ByVal value As String)
                Me("B") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("2")> _
        Public Property NumVueltas() As Integer
            Get
                Return CType(Me("NumVueltas"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("NumVueltas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Resolucion() As String
            Get
                Return CType(Me("Resolucion"), String)
            End Get
            Set(ByVal value As String)
                Me("Resolucion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Retardo() As Integer
            Get
                Return CType(Me("Retardo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Retardo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property comFotometro() As String
            Get
                Return CType(Me("comFotometro"), String)
            End Get
            Set(ByVal value As String)
                Me("comFotometro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property comMesa() As String
            Get
                Return CType(Me("comMesa"), String)
            End Get
            Set(ByVal value As String)
                Me("comMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property VelocidadMesa() As Integer
            Get
                Return CType(Me("VelocidadMesa"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("VelocidadMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property AceleracionMesa() As Integer
            Get
                Return CType(Me("AceleracionMesa"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("AceleracionMesa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Angulo1() As Decimal
            Get
                Return CType(Me("Angulo1"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Angulo1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Angulo2() As Decimal
            Get
                Return CType(Me("Angulo2"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Angulo2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Angulo3() As Decimal
            Get
                Return CType(Me("Angulo3"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Angulo3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property Offset1() As Decimal
            Get
                Return CType(Me("Offset1"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Offset1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property Offset2() As Decimal
            Get
                Return CType(Me("Offset2"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Offset2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property Offset3() As Decimal
            Get
                Return CType(Me("Offset3"), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me("Offset3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TestsActivos() As Byte
            Get
                Return CType(Me("TestsActivos"), Byte)
            End Get
            Set(ByVal value As Byte)
                Me("TestsActivos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property MovimientoRelativo() As Boolean
            Get
                Return CType(Me("MovimientoRelativo"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MovimientoRelativo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property VerificarPosicionesDestino() As Boolean
            Get
                Return CType(Me("VerificarPosicionesDestino"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("VerificarPosicionesDestino") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.Galvinia.My.MySettings
            Get
                Return Global.Galvinia.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
