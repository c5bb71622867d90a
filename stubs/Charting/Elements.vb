' Stands in for the chart control (System.Windows.Forms.DataVisualization.Charting) because
' Mono's is not implemented. This file: the chart elements (series, points, chart areas, axes,
' titles, legends) and the enums the program uses. Properties hold what was set; the ones that
' change the picture repaint the chart.

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line = 3
        Spline = 4
        Polar = 26
    End Enum

    Public Enum MarkerStyle
        None = 0
        Circle = 2
    End Enum

    Public Enum ChartDashStyle
        NotSet = 0
        Solid = 5
    End Enum

    Public Enum BorderSkinStyle
        None = 0
        Raised = 2
    End Enum

    Public Enum GradientStyle
        None = 0
        LeftRight = 1
    End Enum

    Public Enum LegendStyle
        Column = 0
    End Enum

    Public Enum LegendTableStyle
        Tall = 2
    End Enum

    ''' <summary>Base of every element: a name and the way back to the chart to repaint it.</summary>
    Public MustInherit Class ChartNamedElement
        Friend Chart As Chart
        Friend Parent As ChartNamedElement
        Private _name As String = ""

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value : Changed()
            End Set
        End Property

        Friend Sub Changed()
            Dim e As ChartNamedElement = Me
            While e.Parent IsNot Nothing
                e = e.Parent
            End While
            If e.Chart IsNot Nothing Then e.Chart.Invalidate()
        End Sub
    End Class

    ''' <summary>Position in percent of the chart (of the chart area for InnerPlotPosition).</summary>
    Public Class ElementPosition
        ''' <summary>
        ''' Setting X, Y, Width or Height leaves Auto unchanged and repaints nothing; in the real
        ''' control, setting any of them turns Auto off.
        ''' </summary>
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single

        Friend Function ToRect(r As RectangleF) As RectangleF
            Return New RectangleF(r.X + r.Width * X / 100, r.Y + r.Height * Y / 100, r.Width * Width / 100, r.Height * Height / 100)
        End Function
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()

        Public Sub New(x As Double, y As Double)
            XValue = x
            YValues = New Double() {y}
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private _type As SeriesChartType = SeriesChartType.Line
        Private _color As Color = Color.Empty
        Private _width As Integer = 1
        Private _marker As MarkerStyle = MarkerStyle.None
        Private _markerSize As Integer = 5
        Private _enabled As Boolean = True
        Private _inLegend As Boolean = True

        Public ReadOnly Property Points As DataPointCollection
        ''' <summary>
        ''' The properties from ChartArea down to ShadowOffset are only stored and do not repaint,
        ''' unlike those of the real series.
        ''' </summary>
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property BackGradientStyle As GradientStyle
        Public Property LabelBackColor As Color
        Public Property LabelBorderColor As Color
        Public Property LabelBorderWidth As Integer = 1
        Public Property LabelForeColor As Color = Color.Black
        Public Property ShadowColor As Color = Color.FromArgb(128, 0, 0, 0)
        Public Property ShadowOffset As Integer

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Property ChartType As SeriesChartType
            Get
                Return _type
            End Get
            Set(value As SeriesChartType)
                _type = value : Changed()
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value : Changed()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value : Changed()
            End Set
        End Property

        Public Property MarkerStyle As MarkerStyle
            Get
                Return _marker
            End Get
            Set(value As MarkerStyle)
                _marker = value : Changed()
            End Set
        End Property

        Public Property MarkerSize As Integer
            Get
                Return _markerSize
            End Get
            Set(value As Integer)
                _markerSize = value : Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value : Changed()
            End Set
        End Property

        Public Property IsVisibleInLegend As Boolean
            Get
                Return _inLegend
            End Get
            Set(value As Boolean)
                _inLegend = value : Changed()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Grid has no link to the chart, so changing its properties never repaints, unlike the real
    ''' control.
    ''' </summary>
    Public Class Grid
        Public Property Enabled As Boolean
        Public Property Interval As Double
        Public Property LineColor As Color = Color.Black
    End Class

    ''' <summary>An axis: Minimum/Maximum are NaN (automatic) until set; Interval 0 is automatic.</summary>
    Public Class Axis
        Inherits ChartNamedElement
        Private _min As Double = Double.NaN
        Private _max As Double = Double.NaN
        Private _interval As Double
        Private _title As String = ""

        Public ReadOnly Property MajorGrid As New Grid With {.Enabled = True}
        Public ReadOnly Property MinorGrid As New Grid
        ''' <summary>
        ''' These two colours are stored without repainting; only Minimum, Maximum, Interval, Title
        ''' and Name repaint here.
        ''' </summary>
        Public Property LineColor As Color = Color.Black
        Public Property InterlacedColor As Color = Color.White

        Public Property Minimum As Double
            Get
                Return _min
            End Get
            Set(value As Double)
                _min = value : Changed()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return _max
            End Get
            Set(value As Double)
                _max = value : Changed()
            End Set
        End Property

        Public Property Interval As Double
            Get
                Return _interval
            End Get
            Set(value As Double)
                _interval = value : Changed()
            End Set
        End Property

        Public Property Title As String
            Get
                Return _title
            End Get
            Set(value As String)
                _title = value : Changed()
            End Set
        End Property
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Private _visible As Boolean = True

        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisX2 As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property Position As New ElementPosition
        Public ReadOnly Property InnerPlotPosition As New ElementPosition
        ''' <summary>
        ''' The colours and both positions change without repainting; only Visible and the axes' own
        ''' properties reach the chart, while the real chart area repaints on each.
        ''' </summary>
        Public Property BackColor As Color = Color.Empty
        Public Property BackSecondaryColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Black

        Public Sub New()
            AxisX.Parent = Me : AxisX2.Parent = Me : AxisY.Parent = Me
        End Sub

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Changed()
            End Set
        End Property
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Private _text As String = ""
        Private _visible As Boolean = True

        ''' <summary>
        ''' Only Text, Visible and Name repaint; the position, font, colour and shadow settings are
        ''' stored without repainting, unlike the real title.
        ''' </summary>
        Public ReadOnly Property Position As New ElementPosition
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        Public Property ForeColor As Color = Color.Black
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public Property ShadowColor As Color = Color.FromArgb(128, 0, 0, 0)
        Public Property ShadowOffset As Integer

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value : Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : Changed()
            End Set
        End Property
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Private _enabled As Boolean = True

        ''' <summary>
        ''' Only Enabled and Name repaint; the other settings are stored without repainting, unlike
        ''' the real legend.
        ''' </summary>
        Public ReadOnly Property Position As New ElementPosition
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Black
        Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property ShadowColor As Color = Color.FromArgb(128, 0, 0, 0)
        Public Property ShadowOffset As Integer
        Public Property AutoFitMinFontSize As Integer = 7
        Public Property IsTextAutoFit As Boolean = True
        Public Property LegendStyle As LegendStyle
        Public Property TableStyle As LegendTableStyle

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value : Changed()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has no link to the chart, so setting its style or colours does not repaint, unlike the real
    ''' border skin.
    ''' </summary>
    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle
        Public Property BackColor As Color = Color.Gray
        Public Property PageColor As Color = Color.White
    End Class

End Namespace
