' Stands in for DevComponents DotNetBar: Controls.Slider (a track bar) and Editors.IntegerInput
' (an integer up-down box).

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>A track bar; Value is kept within Minimum..Maximum instead of throwing.</summary>
    Public Class Slider
        Inherits TrackBar

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            AutoSize = False
            TickStyle = TickStyle.None
        End Sub

        ''' <summary>
        ''' BackgroundStyle through TrackMarker are only stored and change nothing drawn, whereas
        ''' the real slider uses them for its look and label.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property EnableMarkup As Boolean = True
        Public Property FocusCuesEnabled As Boolean = True
        Public Property LabelPosition As eSliderLabelPosition
        Public Property Style As eDotNetBarStyle
        Public Property TrackMarker As Boolean = True

        Public Shadows Property Value As Integer
            Get
                Return MyBase.Value
            End Get
            Set(value As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, value))
            End Set
        End Property

        ''' <summary>The change of one arrow key press.</summary>
        Public Property [Step] As Integer
            Get
                Return SmallChange
            End Get
            Set(value As Integer)
                SmallChange = value
            End Set
        End Property
    End Class

End Namespace

Namespace DevComponents.Editors

    ''' <summary>Settings of the box's free-text button (kept only).</summary>
    Public Class InputButtonSettings
        Public Property Checked As Boolean
        Public Property Shortcut As DotNetBar.eShortcut
    End Class

    ''' <summary>An integer up-down box. ValueChanged is not raised between BeginInit and EndInit.</summary>
    Public Class IntegerInput
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _box As New NumericUpDown() With {.Dock = DockStyle.Fill, .Minimum = Integer.MinValue, .Maximum = Integer.MaxValue}
        Private _initializing As Boolean

        Public Event ValueChanged As EventHandler

        Public Sub New()
            Controls.Add(_box)
            AddHandler _box.ValueChanged, Sub() If Not _initializing Then OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(80, 20)
            End Get
        End Property

        ''' <summary>
        ''' These four are only stored: the up-down arrows always show and typing stays as
        ''' NumericUpDown handles it, whereas in the real box ShowUpDown hides the arrows.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New DotNetBar.ElementStyle()
        Public ReadOnly Property ButtonFreeText As New InputButtonSettings()
        Public Property FreeTextEntryMode As Boolean
        Public Property ShowUpDown As Boolean = True

        Public Property MinValue As Integer
            Get
                Return CInt(_box.Minimum)
            End Get
            Set(value As Integer)
                _box.Minimum = value
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return CInt(_box.Maximum)
            End Get
            Set(value As Integer)
                _box.Maximum = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return CInt(_box.Value)
            End Get
            Set(value As Integer)
                _box.Value = Math.Max(_box.Minimum, Math.Min(_box.Maximum, value))
            End Set
        End Property

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
        End Sub
    End Class

End Namespace
