' Stands in for DevComponents Instrumentation: KnobControl (a dial with ticks, a zone and a
' pointer), its colour table and its ValueChangedEventArgs.

Namespace DevComponents.Instrumentation

    Public Enum eKnobStyle
        Style1
        Style2
        Style3
        Style4
    End Enum

    Public Class ValueChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property OldValue As Decimal
        Public ReadOnly Property NewValue As Decimal

        Public Sub New(oldValue As Decimal, newValue As Decimal)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
    End Class

    ''' <summary>The knob's colours; Color.Empty means the default colour. A change repaints the knob.</summary>
    Public Class KnobColorTable
        Private _pointer As Color = Color.Empty
        Private _pointerBorder As Color = Color.Empty

        Friend Event Changed As EventHandler

        Public Property KnobIndicatorPointerColor As Color
            Get
                Return _pointer
            End Get
            Set(value As Color)
                _pointer = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property KnobIndicatorPointerBorderColor As Color
            Get
                Return _pointerBorder
            End Get
            Set(value As Color)
                _pointerBorder = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property KnobIndicatorPointerBorderWidth As Integer = 1
        Public Property MajorTickColor As Color = Color.Empty
        Public Property ZoneIndicatorColor As Color = Color.Empty
    End Class

    ''' <summary>A dial showing Value between MinValue and MaxValue over SweepAngle degrees from
    ''' StartAngle (clockwise, 0 = 3 o'clock). A click or drag points it at the mouse; the arrow
    ''' keys move it by one (wrapping at the ends when IgnoreKeyLimits is set).</summary>
    Public Class KnobControl
        Inherits Control

        Private _value As Decimal
        Private _min As Decimal
        Private _max As Decimal = 100
        Private _knobColor As KnobColorTable
        Private _dragging As Boolean

        Public Event ValueChanged As EventHandler(Of ValueChangedEventArgs)

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.Selectable Or
                     ControlStyles.StandardClick, True)
            TabStop = True
            KnobColor = New KnobColorTable()
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(200, 200)
            End Get
        End Property

        Public Property IgnoreKeyLimits As Boolean
        ''' <summary>
        ''' KnobStyle is only held: OnPaint never reads it, so every style draws the same face and
        ''' triangle pointer, whereas in DotNetBar each of the four values selects a different knob
        ''' look.
        ''' </summary>
        Public Property KnobStyle As eKnobStyle
        Public Property MajorTickAmount As Decimal = 10
        Public Property MinorTickAmount As Decimal = 1
        Public Property MaxZonePercentage As Integer = 100
        Public Property SelectionDecimals As Integer
        Public Property StartAngle As Integer = 135
        Public Property SweepAngle As Integer = 270
        Public Property TickLabelFormat As String = ""

        Public Property KnobColor As KnobColorTable
            Get
                Return _knobColor
            End Get
            Set(value As KnobColorTable)
                If _knobColor IsNot Nothing Then RemoveHandler _knobColor.Changed, AddressOf ColorsChanged
                _knobColor = If(value, New KnobColorTable())
                AddHandler _knobColor.Changed, AddressOf ColorsChanged
                Invalidate()
            End Set
        End Property

        Private Sub ColorsChanged(sender As Object, e As EventArgs)
            If IsHandleCreated AndAlso InvokeRequired Then BeginInvoke(New MethodInvoker(AddressOf Invalidate)) Else Invalidate()
        End Sub

        Public Property MinValue As Decimal
            Get
                Return _min
            End Get
            Set(value As Decimal)
                _min = value
                If _value < _min Then Me.Value = _min
                Invalidate()
            End Set
        End Property

        Public Property MaxValue As Decimal
            Get
                Return _max
            End Get
            Set(value As Decimal)
                _max = value
                If _value > _max Then Me.Value = _max
                Invalidate()
            End Set
        End Property

        ''' <summary>The value, kept within MinValue..MaxValue; a change raises ValueChanged.</summary>
        Public Property Value As Decimal
            Get
                Return _value
            End Get
            Set(value As Decimal)
                value = Math.Max(_min, Math.Min(_max, value))
                If value = _value Then Return
                Dim old = _value
                _value = value
                Invalidate()
                OnValueChanged(New ValueChangedEventArgs(old, value))
            End Set
        End Property

        Protected Overridable Sub OnValueChanged(e As ValueChangedEventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Private ReadOnly Property Dial As RectangleF
            Get
                Dim d = Math.Min(ClientSize.Width, ClientSize.Height) - 4
                Return New RectangleF((ClientSize.Width - d) / 2.0F, (ClientSize.Height - d) / 2.0F, d, d)
            End Get
        End Property

        Private Function AngleOf(v As Decimal) As Double
            If _max = _min Then Return StartAngle
            Return StartAngle + CDbl((v - _min) / (_max - _min)) * SweepAngle
        End Function

        Private Function PointAt(angle As Double, radius As Double) As PointF
            Dim r = Dial, a = angle * Math.PI / 180
            Return New PointF(CSng(r.X + r.Width / 2 + radius * Math.Cos(a)), CSng(r.Y + r.Height / 2 + radius * Math.Sin(a)))
        End Function

        ''' <summary>Sets Value from the direction of point p seen from the centre.</summary>
        Private Sub PointTo(p As Point)
            Dim r = Dial
            Dim a = Math.Atan2(p.Y - (r.Y + r.Height / 2), p.X - (r.X + r.Width / 2)) * 180 / Math.PI
            Dim rel = ((a - StartAngle) Mod 360 + 360) Mod 360
            If rel > SweepAngle Then rel = If(rel - SweepAngle < 360 - rel, SweepAngle, 0)
            Dim v = _min + CDec(rel / Math.Max(SweepAngle, 1)) * (_max - _min)
            ' Dividing by 1.000... drops trailing zeros (90.00 becomes 90).
            Value = Math.Round(v, Math.Max(0, Math.Min(SelectionDecimals, 28))) / 1.0000000000000000000000000000D
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                Focus()
                _dragging = True
                PointTo(e.Location)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _dragging AndAlso e.Button = MouseButtons.Left Then PointTo(e.Location)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right : Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            Dim delta As Decimal = 0
            Select Case e.KeyCode
                Case Keys.Up, Keys.Right : delta = 1
                Case Keys.Down, Keys.Left : delta = -1
            End Select
            If delta <> 0 Then
                Dim v = _value + delta
                If IgnoreKeyLimits AndAlso _max > _min Then
                    If v > _max Then v = _min + (v - _max) Else If v < _min Then v = _max - (_min - v)
                End If
                Value = v
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim r = Dial
            If r.Width < 20 Then Return
            Dim radius = r.Width / 2
            Dim kc = _knobColor
            Dim tickColor = If(kc.MajorTickColor.IsEmpty, ForeColor, kc.MajorTickColor)
            ' Face, zone arc (from MaxZonePercentage to the end of the sweep), ticks and labels.
            Using face As New SolidBrush(If(Enabled, Color.WhiteSmoke, SystemColors.Control)), rim As New Pen(Color.Gray, 2)
                g.FillEllipse(face, r)
                g.DrawEllipse(rim, r)
            End Using
            If MaxZonePercentage < 100 Then
                Dim zr = RectangleF.Inflate(r, -6, -6)
                Using zp As New Pen(If(kc.ZoneIndicatorColor.IsEmpty, Color.Silver, kc.ZoneIndicatorColor), 6)
                    g.DrawArc(zp, zr, CSng(StartAngle + SweepAngle * MaxZonePercentage / 100.0), CSng(SweepAngle * (100 - MaxZonePercentage) / 100.0))
                End Using
            End If
            Using major As New Pen(tickColor, 2), minor As New Pen(ForeColor), tb As New SolidBrush(ForeColor),
                  sf As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                DrawTicks(g, minor, MinorTickAmount, radius - 4, radius - 9, Nothing, Nothing, 0)
                DrawTicks(g, major, MajorTickAmount, radius - 3, radius - 14, tb, sf, radius - 26)
            End Using
            ' Pointer: a triangle from near the centre to the rim.
            Dim a = AngleOf(_value)
            Dim tip = PointAt(a, radius - 16), l = PointAt(a - 90, 6), rt = PointAt(a + 90, 6)
            Dim fill = If(kc.KnobIndicatorPointerColor.IsEmpty, Color.FromArgb(255, 128, 0), kc.KnobIndicatorPointerColor)
            Dim border = If(kc.KnobIndicatorPointerBorderColor.IsEmpty, Color.DimGray, kc.KnobIndicatorPointerBorderColor)
            Using b As New SolidBrush(If(Enabled, fill, Color.Silver)), p As New Pen(border, Math.Max(1, kc.KnobIndicatorPointerBorderWidth))
                g.FillPolygon(b, {tip, l, rt})
                g.DrawPolygon(p, {tip, l, rt})
            End Using
            If Focused Then ControlPaint.DrawFocusRectangle(g, ClientRectangle)
        End Sub

        Private Sub DrawTicks(g As Graphics, pen As Pen, amount As Decimal, r1 As Double, r2 As Double,
                              labels As Brush, sf As StringFormat, rl As Double)
            If amount <= 0 OrElse _max <= _min OrElse (_max - _min) / amount > 1000 Then Return
            Dim v = _min
            While v <= _max
                ' A full circle shows MaxValue on top of MinValue: draw it once.
                If Not (SweepAngle >= 360 AndAlso v = _max AndAlso v <> _min) Then
                    Dim a = AngleOf(v)
                    g.DrawLine(pen, PointAt(a, r1), PointAt(a, r2))
                    If labels IsNot Nothing Then
                        Dim c = PointAt(a, rl)
                        g.DrawString(v.ToString(TickLabelFormat), Font, labels, c.X, c.Y, sf)
                    End If
                End If
                v += amount
            End While
        End Sub
    End Class

End Namespace
