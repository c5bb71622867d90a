' Stands in for the chart control (System.Windows.Forms.DataVisualization.Charting) because
' Mono's is not implemented. This file: the Chart control and its plain drawing (titles, legends,
' per chart area its axes and grids, the enabled series as lines or as polar curves, markers).
' Clicks, resizing and the rest come from Control; Refresh/Invalidate repaint it.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Paints the whole chart on each repaint with nothing cached: OnPaint calls DrawChart, which
    ''' carves the client rectangle into title strips, legend boxes and chart-area rectangles, then
    ''' draws each area, then the legends and titles over them, then the border. Series go to areas
    ''' and legends by name, and unknown names fall back to the first. Each area draws as polar or
    ''' Cartesian. Axis ranges are rebuilt from the enabled points each time, so a change to data or
    ''' settings shows on the next Invalidate.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ' Default colours of series that have none set, in the order of the Series collection.
        Private Shared ReadOnly Palette As Color() = {
            Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
            Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105),
            Color.FromArgb(255, 227, 130), Color.FromArgb(18, 156, 221), Color.FromArgb(202, 107, 75),
            Color.FromArgb(0, 92, 219), Color.FromArgb(243, 210, 136), Color.FromArgb(80, 99, 129),
            Color.FromArgb(241, 185, 168), Color.FromArgb(224, 131, 10), Color.FromArgb(120, 147, 190)}
        Private ReadOnly _axisFont As New Font("Microsoft Sans Serif", 8)
        Private _borderlineWidth As Integer = 1

        Public ReadOnly Property Series As ChartNamedElementCollection(Of Charting.Series)
        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Titles As ChartNamedElementCollection(Of Title)
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
        ''' <summary>
        ''' This BorderSkin is kept but never drawn, whereas the library control draws a frame
        ''' around the chart when its SkinStyle is other than None.
        ''' </summary>
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public Property BackSecondaryColor As Color = Color.Empty
        Public Property BorderlineColor As Color = Color.Black
        Public Property BorderlineDashStyle As ChartDashStyle = ChartDashStyle.NotSet

        Public Sub New()
            Series = New ChartNamedElementCollection(Of Charting.Series)(Me)
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Titles = New ChartNamedElementCollection(Of Title)(Me)
            Legends = New ChartNamedElementCollection(Of Legend)(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Size = New Size(300, 300)
        End Sub

        Public Property BorderlineWidth As Integer
            Get
                Return _borderlineWidth
            End Get
            Set(value As Integer)
                _borderlineWidth = value : Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawChart(e.Graphics, New RectangleF(0, 0, ClientSize.Width, ClientSize.Height))
        End Sub

        ' ---- layout -------------------------------------------------------------------------

        Private Sub DrawChart(g As Graphics, bounds As RectangleF)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, bounds)
            End Using
            Dim free As RectangleF = bounds
            free.Inflate(-6, -6)

            ' Titles: docked at the top one under another, or where their Position says.
            Dim titleRects As New List(Of KeyValuePair(Of Title, RectangleF))
            For Each t As Title In Titles
                If Not t.Visible OrElse t.Text = "" Then Continue For
                Dim r As RectangleF
                If t.Position.Auto Then
                    Dim h As Single = g.MeasureString(t.Text, t.Font, CInt(Math.Max(1, free.Width))).Height + 4
                    r = New RectangleF(free.X, free.Y, free.Width, h)
                    free.Y += h : free.Height -= h
                Else
                    r = t.Position.ToRect(bounds)
                End If
                titleRects.Add(New KeyValuePair(Of Title, RectangleF)(t, r))
            Next

            ' Legends: docked at the top right of what is left, or where their Position says.
            Dim legendRects As New List(Of KeyValuePair(Of Legend, RectangleF))
            For Each lg As Legend In Legends
                Dim items As List(Of Charting.Series) = LegendItems(lg)
                If Not lg.Enabled OrElse items.Count = 0 Then Continue For
                Dim w As Single = 0
                For Each s As Charting.Series In items
                    w = Math.Max(w, g.MeasureString(s.Name, lg.Font).Width)
                Next
                w += 40
                Dim h As Single = items.Count * (lg.Font.GetHeight(g) + 4) + 6
                Dim r As RectangleF
                If lg.Position.Auto Then
                    r = New RectangleF(free.Right - w, free.Y, w, h)
                    free.Width -= w + 4
                Else
                    r = lg.Position.ToRect(bounds)
                    r.Width = Math.Max(r.Width, w) : r.Height = Math.Max(r.Height, h)
                End If
                legendRects.Add(New KeyValuePair(Of Legend, RectangleF)(lg, r))
            Next

            ' Chart areas: the automatic ones share what is left, one under another.
            Dim autoCount As Integer = 0, k As Integer = 0
            For Each a As ChartArea In ChartAreas
                If a.Visible AndAlso a.Position.Auto Then autoCount += 1
            Next
            For Each a As ChartArea In ChartAreas
                If Not a.Visible Then Continue For
                Dim r As RectangleF
                If a.Position.Auto Then
                    r = New RectangleF(free.X, free.Y + free.Height * k / autoCount, free.Width, free.Height / autoCount)
                    k += 1
                Else
                    r = a.Position.ToRect(bounds)
                End If
                Dim list As List(Of Charting.Series) = AreaSeries(a)
                ' A single Polar series makes the whole area polar. Every other chart type, such
                ' as Column, Bar, Pie or Point, is drawn here as a connected line, while the
                ' library control draws each type in its own form.
                If list.Exists(Function(s) s.ChartType = SeriesChartType.Polar) Then
                    DrawPolar(g, a, r, list)
                Else
                    DrawCartesian(g, a, r, list)
                End If
            Next

            For Each p As KeyValuePair(Of Legend, RectangleF) In legendRects
                DrawLegend(g, p.Key, p.Value)
            Next
            For Each p As KeyValuePair(Of Title, RectangleF) In titleRects
                Dim t As Title = p.Key
                If Shows(t.BackColor) Then
                    Using b As New SolidBrush(t.BackColor)
                        g.FillRectangle(b, p.Value)
                    End Using
                End If
                Using b As New SolidBrush(t.ForeColor), sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    g.DrawString(t.Text, t.Font, b, p.Value, sf)
                End Using
            Next

            ' Any dash style other than NotSet gives a solid border here, because the pen's
            ' DashStyle is never set; the library control draws dashes or dots according to
            ' ChartDashStyle.
            If BorderlineDashStyle <> ChartDashStyle.NotSet AndAlso BorderlineWidth > 0 Then
                g.SmoothingMode = SmoothingMode.None
                Using pen As New Pen(BorderlineColor, BorderlineWidth)
                    Dim hw As Single = BorderlineWidth / 2.0F
                    g.DrawRectangle(pen, bounds.X + hw, bounds.Y + hw, bounds.Width - BorderlineWidth, bounds.Height - BorderlineWidth)
                End Using
            End If
        End Sub

        ' The series drawn in an area: those naming it, and those naming no existing area go to the first.
        Private Function AreaSeries(a As ChartArea) As List(Of Charting.Series)
            Dim list As New List(Of Charting.Series)
            For Each s As Charting.Series In Series
                Dim i As Integer = ChartAreas.IndexOf(s.ChartArea)
                If ChartAreas(If(i < 0, 0, i)) Is a Then list.Add(s)
            Next
            Return list
        End Function

        ' The entries of a legend: enabled series shown in legends that name it (or no existing legend: the first).
        Private Function LegendItems(lg As Legend) As List(Of Charting.Series)
            Dim list As New List(Of Charting.Series)
            For Each s As Charting.Series In Series
                Dim i As Integer = Legends.IndexOf(s.Legend)
                If s.Enabled AndAlso s.IsVisibleInLegend AndAlso Legends(If(i < 0, 0, i)) Is lg Then list.Add(s)
            Next
            Return list
        End Function

        Private Function SeriesColor(s As Charting.Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            Return Palette(Math.Max(0, Series.IndexOf(s)) Mod Palette.Length)
        End Function

        Private Shared Function Shows(c As Color) As Boolean
            Return Not c.IsEmpty AndAlso c.A > 0
        End Function

        ' ---- scales ---------------------------------------------------------------------------

        Private Shared Function NiceStep(range As Double) As Double
            If Not (range > 0) OrElse Double.IsInfinity(range) Then Return 1
            Dim raw As Double = range / 5
            Dim mag As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim f As Double = raw / mag
            Return If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10))) * mag
        End Function

        ' Minimum, maximum and interval of an axis: as set, or from the data (dMin > dMax: no data).
        Private Shared Sub AxisScale(ax As Axis, dMin As Double, dMax As Double, fromZero As Boolean, ByRef mn As Double, ByRef mx As Double, ByRef iv As Double)
            If dMin > dMax Then dMin = 0 : dMax = 10
            If fromZero Then dMin = Math.Min(dMin, 0) : dMax = Math.Max(dMax, 0)
            mn = If(Double.IsNaN(ax.Minimum), dMin, ax.Minimum)
            mx = If(Double.IsNaN(ax.Maximum), dMax, ax.Maximum)
            If mx <= mn Then
                If Double.IsNaN(ax.Maximum) Then mx = mn + 1 Else mn = mx - 1
            End If
            iv = ax.Interval
            If Not (iv > 0) OrElse (mx - mn) / iv > 100 Then iv = NiceStep(mx - mn)
            If Double.IsNaN(ax.Minimum) Then mn = Math.Floor(mn / iv + 0.000000001) * iv
            If Double.IsNaN(ax.Maximum) Then mx = Math.Ceiling(mx / iv - 0.000000001) * iv
            If mx <= mn Then mx = mn + iv
        End Sub

        Private Shared Function Ticks(mn As Double, mx As Double, iv As Double) As List(Of Double)
            Dim list As New List(Of Double)
            If Not (iv > 0) Then Return list
            Dim first As Double = Math.Ceiling(mn / iv - 0.000000001) * iv
            Dim n As Integer = 0
            While first + n * iv <= mx + iv * 0.000000001 AndAlso n < 1000
                list.Add(first + n * iv) : n += 1
            End While
            Return list
        End Function

        Private Shared Function GridTicks(gr As Grid, mn As Double, mx As Double, iv As Double) As List(Of Double)
            If Not gr.Enabled Then Return New List(Of Double)
            Return Ticks(mn, mx, If(gr.Interval > 0, gr.Interval, iv))
        End Function

        Private Shared Function Lbl(v As Double) As String
            Return (Math.Round(v, 8) + 0.0).ToString()
        End Function

        Private Shared Function Clamp(v As Double) As Single
            Return CSng(Math.Max(-100000.0, Math.Min(100000.0, v)))
        End Function

        ' Range of the enabled series' points (xs True: X values, else Y values).
        Private Shared Sub DataRange(list As List(Of Charting.Series), xs As Boolean, ByRef mn As Double, ByRef mx As Double)
            mn = Double.PositiveInfinity : mx = Double.NegativeInfinity
            For Each s As Charting.Series In list
                If Not s.Enabled Then Continue For
                For Each p As DataPoint In s.Points
                    If p.YValues Is Nothing OrElse p.YValues.Length = 0 Then Continue For
                    Dim v As Double = If(xs, p.XValue, p.YValues(0))
                    If Double.IsNaN(v) Then Continue For
                    mn = Math.Min(mn, v) : mx = Math.Max(mx, v)
                Next
            Next
        End Sub

        ' ---- areas ----------------------------------------------------------------------------

        Private Sub DrawCartesian(g As Graphics, a As ChartArea, r As RectangleF, list As List(Of Charting.Series))
            Dim dMin, dMax, x0, x1, xi, y0, y1, yi As Double
            DataRange(list, True, dMin, dMax)
            AxisScale(a.AxisX, dMin, dMax, False, x0, x1, xi)
            DataRange(list, False, dMin, dMax)
            AxisScale(a.AxisY, dMin, dMax, True, y0, y1, yi)
            Dim xt As List(Of Double) = Ticks(x0, x1, xi), yt As List(Of Double) = Ticks(y0, y1, yi)
            Dim fh As Single = _axisFont.GetHeight(g)

            Dim plot As RectangleF
            If a.InnerPlotPosition.Auto Then
                Dim lw As Single = 0
                For Each v As Double In yt
                    lw = Math.Max(lw, g.MeasureString(Lbl(v), _axisFont).Width)
                Next
                Dim left As Single = lw + 8 + If(a.AxisY.Title <> "", fh + 4, 0)
                Dim bottom As Single = fh + 8 + If(a.AxisX.Title <> "", fh + 4, 0)
                plot = New RectangleF(r.X + left, r.Y + fh, r.Width - left - fh * 1.5F, r.Height - bottom - fh)
            Else
                plot = a.InnerPlotPosition.ToRect(r)
            End If
            If plot.Width < 2 OrElse plot.Height < 2 Then Return
            Dim px As Func(Of Double, Single) = Function(x) Clamp(plot.X + (x - x0) / (x1 - x0) * plot.Width)
            Dim py As Func(Of Double, Single) = Function(y) Clamp(plot.Bottom - (y - y0) / (y1 - y0) * plot.Height)

            If Shows(a.BackColor) Then
                Using b As New SolidBrush(a.BackColor)
                    g.FillRectangle(b, plot)
                End Using
            End If
            For Each gr As Grid In {a.AxisX.MinorGrid, a.AxisX.MajorGrid}
                Using pen As New Pen(gr.LineColor)
                    For Each v As Double In GridTicks(gr, x0, x1, xi)
                        g.DrawLine(pen, px(v), plot.Top, px(v), plot.Bottom)
                    Next
                End Using
            Next
            For Each gr As Grid In {a.AxisY.MinorGrid, a.AxisY.MajorGrid}
                Using pen As New Pen(gr.LineColor)
                    For Each v As Double In GridTicks(gr, y0, y1, yi)
                        g.DrawLine(pen, plot.Left, py(v), plot.Right, py(v))
                    Next
                End Using
            Next

            ' Axis lines, tick marks, labels and titles.
            Using pen As New Pen(a.AxisX.LineColor), b As New SolidBrush(Color.Black),
                  sf As New StringFormat With {.Alignment = StringAlignment.Center}
                g.DrawLine(pen, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
                For Each v As Double In xt
                    g.DrawLine(pen, px(v), plot.Bottom, px(v), plot.Bottom + 4)
                    g.DrawString(Lbl(v), _axisFont, b, px(v), plot.Bottom + 5, sf)
                Next
                If a.AxisX.Title <> "" Then g.DrawString(a.AxisX.Title, _axisFont, b, plot.X + plot.Width / 2, plot.Bottom + fh + 9, sf)
            End Using
            Using pen As New Pen(a.AxisY.LineColor), b As New SolidBrush(Color.Black),
                  sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                g.DrawLine(pen, plot.Left, plot.Top, plot.Left, plot.Bottom)
                For Each v As Double In yt
                    g.DrawLine(pen, plot.Left - 4, py(v), plot.Left, py(v))
                    g.DrawString(Lbl(v), _axisFont, b, plot.Left - 5, py(v), sf)
                Next
                If a.AxisY.Title <> "" Then
                    Dim st As GraphicsState = g.Save()
                    g.TranslateTransform(r.X + 2, plot.Y + plot.Height / 2)
                    g.RotateTransform(-90)
                    sf.Alignment = StringAlignment.Center : sf.LineAlignment = StringAlignment.Near
                    g.DrawString(a.AxisY.Title, _axisFont, b, 0, 0, sf)
                    g.Restore(st)
                End If
            End Using

            Dim state As GraphicsState = g.Save()
            g.SetClip(plot)
            For Each s As Charting.Series In list
                If Not s.Enabled Then Continue For
                Dim pts As New List(Of PointF)
                For Each p As DataPoint In s.Points
                    If p.YValues IsNot Nothing AndAlso p.YValues.Length > 0 AndAlso Not Double.IsNaN(p.YValues(0)) Then pts.Add(New PointF(px(p.XValue), py(p.YValues(0))))
                Next
                DrawSeries(g, s, pts)
            Next
            g.Restore(state)
        End Sub

        ' Polar: X is the angle in degrees (0 at the top, clockwise), Y the radius from the centre.
        Private Sub DrawPolar(g As Graphics, a As ChartArea, r As RectangleF, list As List(Of Charting.Series))
            Dim dMin, dMax, y0, y1, yi As Double
            DataRange(list, False, dMin, dMax)
            AxisScale(a.AxisY, dMin, dMax, True, y0, y1, yi)
            Dim xi As Double = If(a.AxisX.Interval > 0, a.AxisX.Interval, 30)
            Dim box As RectangleF = If(a.InnerPlotPosition.Auto, r, a.InnerPlotPosition.ToRect(r))
            Dim margin As Single = g.MeasureString("330", _axisFont).Width + 4
            Dim rad As Single = Math.Min(box.Width, box.Height) / 2 - margin
            If rad < 2 Then Return
            Dim cx As Single = box.X + box.Width / 2, cy As Single = box.Y + box.Height / 2
            Dim pt As Func(Of Double, Double, PointF) = Function(ang, rr) New PointF(Clamp(cx + rr * Math.Sin(ang * Math.PI / 180)), Clamp(cy - rr * Math.Cos(ang * Math.PI / 180)))
            Dim rOf As Func(Of Double, Double) = Function(v) Math.Max(0, (v - y0) / (y1 - y0) * rad)
            Dim circle As New RectangleF(cx - rad, cy - rad, 2 * rad, 2 * rad)

            If Shows(a.BackColor) Then
                Using b As New SolidBrush(a.BackColor)
                    g.FillEllipse(b, circle)
                End Using
            End If
            For Each gr As Grid In {a.AxisX.MinorGrid, a.AxisX.MajorGrid}
                Using pen As New Pen(gr.LineColor)
                    For Each v As Double In GridTicks(gr, 0, 359.999, xi)
                        g.DrawLine(pen, New PointF(cx, cy), pt(v, rad))
                    Next
                End Using
            Next
            For Each gr As Grid In {a.AxisY.MinorGrid, a.AxisY.MajorGrid}
                Using pen As New Pen(gr.LineColor)
                    For Each v As Double In GridTicks(gr, y0, y1, yi)
                        Dim rr As Single = CSng(rOf(v))
                        If rr > 0 Then g.DrawEllipse(pen, cx - rr, cy - rr, 2 * rr, 2 * rr)
                    Next
                End Using
            Next
            Using pen As New Pen(a.AxisX.LineColor), b As New SolidBrush(Color.Black),
                  sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                g.DrawEllipse(pen, circle)
                For Each v As Double In Ticks(0, 359.999, xi)
                    g.DrawString(Lbl(v), _axisFont, b, pt(v, rad + Math.Max(margin / 2, _axisFont.GetHeight(g))), sf)
                Next
            End Using
            Using pen As New Pen(a.AxisY.LineColor), b As New SolidBrush(Color.Black),
                  sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                g.DrawLine(pen, cx, cy, cx, cy - rad)
                For Each v As Double In Ticks(y0, y1, yi)
                    g.DrawString(Lbl(v), _axisFont, b, cx - 2, CSng(cy - rOf(v)), sf)
                Next
            End Using

            Dim state As GraphicsState = g.Save()
            Using clip As New GraphicsPath
                clip.AddEllipse(cx - rad - 3, cy - rad - 3, 2 * rad + 6, 2 * rad + 6)
                g.SetClip(clip, CombineMode.Intersect)
            End Using
            For Each s As Charting.Series In list
                If Not s.Enabled Then Continue For
                Dim pts As New List(Of PointF)
                For Each p As DataPoint In s.Points
                    If p.YValues IsNot Nothing AndAlso p.YValues.Length > 0 AndAlso Not Double.IsNaN(p.YValues(0)) Then pts.Add(pt(p.XValue, rOf(p.YValues(0))))
                Next
                DrawSeries(g, s, pts)
            Next
            g.Restore(state)
        End Sub

        Private Sub DrawSeries(g As Graphics, s As Charting.Series, pts As List(Of PointF))
            Dim c As Color = SeriesColor(s)
            If pts.Count > 1 AndAlso s.BorderWidth > 0 Then
                Using pen As New Pen(c, s.BorderWidth) With {.LineJoin = LineJoin.Round}
                    g.DrawLines(pen, pts.ToArray())
                End Using
            End If
            ' Every marker style is drawn as a filled circle in the series colour, while the
            ' library control draws squares, diamonds, triangles, crosses and stars as those
            ' shapes.
            If s.MarkerStyle <> MarkerStyle.None AndAlso s.MarkerSize > 0 Then
                Dim m As Single = s.MarkerSize
                Using b As New SolidBrush(c)
                    For Each p As PointF In pts
                        g.FillEllipse(b, p.X - m / 2, p.Y - m / 2, m, m)
                    Next
                End Using
            End If
        End Sub

        Private Sub DrawLegend(g As Graphics, lg As Legend, r As RectangleF)
            If lg.ShadowOffset > 0 AndAlso Shows(lg.ShadowColor) Then
                Using b As New SolidBrush(lg.ShadowColor)
                    g.FillRectangle(b, r.X + lg.ShadowOffset, r.Y + lg.ShadowOffset, r.Width, r.Height)
                End Using
            End If
            Using b As New SolidBrush(If(Shows(lg.BackColor), lg.BackColor, BackColor))
                g.FillRectangle(b, r)
            End Using
            ' As with the chart border, any style other than NotSet draws a solid line one pixel
            ' wide here, not the dashed or dotted border that the library control draws.
            If lg.BorderDashStyle <> ChartDashStyle.NotSet Then
                Using pen As New Pen(lg.BorderColor)
                    g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                End Using
            End If
            Dim rowH As Single = lg.Font.GetHeight(g) + 4
            Dim y As Single = r.Y + 3
            For Each s As Charting.Series In LegendItems(lg)
                Dim c As Color = SeriesColor(s)
                Dim mid As Single = y + rowH / 2
                Using pen As New Pen(c, Math.Max(1, Math.Min(s.BorderWidth, 4)))
                    g.DrawLine(pen, r.X + 6, mid, r.X + 28, mid)
                End Using
                If s.MarkerStyle <> MarkerStyle.None Then
                    Using b As New SolidBrush(c)
                        g.FillEllipse(b, r.X + 17 - s.MarkerSize / 2.0F, mid - s.MarkerSize / 2.0F, s.MarkerSize, s.MarkerSize)
                    End Using
                End If
                Using b As New SolidBrush(Color.Black), sf As New StringFormat With {.LineAlignment = StringAlignment.Center}
                    g.DrawString(s.Name, lg.Font, b, r.X + 32, mid, sf)
                End Using
                y += rowH
            Next
        End Sub

    End Class

End Namespace
