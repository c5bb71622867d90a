' Stands in for DevComponents DotNetBar: PanelEx, LabelX, Controls.GroupPanel and the style objects
' (ElementStyle, ItemStyle) their designer code fills. Drawn plainly: fill, borders, text.

Namespace DevComponents.DotNetBar

    Friend Module SchemeColors
        ''' <summary>The colour a colour-scheme part stands for.</summary>
        Function Resolve(part As eColorSchemePart, fallback As Color) As Color
            ' Two parts map to fixed colours here and every other part gets the fallback, whereas
            ' in DotNetBar a colour-scheme part takes its colour from the current colour scheme
            ' and so follows the chosen style.
            Select Case part
                Case eColorSchemePart.BarDockedBorder : Return Color.FromArgb(1, 115, 199)
                Case eColorSchemePart.ItemText : Return Color.Black
                Case Else : Return fallback
            End Select
        End Function
    End Module

    ''' <summary>Background, borders and text placement of a control or item.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ElementStyle
        Private _backColor As Color = Color.Empty
        Private _borderColor As Color = Color.Empty

        ''' <summary>Raised when a colour changes, so the owner repaints.</summary>
        Public Event Changed As EventHandler

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColorGradientAngle As Integer
        Public Property BorderTop As eStyleBorderType
        Public Property BorderBottom As eStyleBorderType
        Public Property BorderLeft As eStyleBorderType
        Public Property BorderRight As eStyleBorderType
        Public Property BorderTopWidth As Integer
        Public Property BorderBottomWidth As Integer
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property CornerDiameter As Integer
        Public Property CornerType As eCornerType
        Public Property TextAlignment As eStyleTextAlignment
        Public Property TextLineAlignment As eStyleTextAlignment
        Public Property TextColorSchemePart As eColorSchemePart
        Public Property [Class] As String = ""

        ''' <summary>Border widths of the sides whose border is drawn.</summary>
        Friend Function BorderPadding() As Padding
            Return New Padding(If(BorderLeft = eStyleBorderType.None, 0, BorderLeftWidth),
                               If(BorderTop = eStyleBorderType.None, 0, BorderTopWidth),
                               If(BorderRight = eStyleBorderType.None, 0, BorderRightWidth),
                               If(BorderBottom = eStyleBorderType.None, 0, BorderBottomWidth))
        End Function

        ''' <summary>Fills the background and draws the solid borders inside bounds.</summary>
        Friend Sub Paint(g As Graphics, bounds As Rectangle)
            If BackColor.A > 0 Then
                Using b As New SolidBrush(BackColor)
                    g.FillRectangle(b, bounds)
                End Using
            End If
            Dim p = BorderPadding()
            If BorderColor.A = 0 Then Return
            Using b As New SolidBrush(BorderColor)
                g.FillRectangle(b, bounds.Left, bounds.Top, bounds.Width, p.Top)
                g.FillRectangle(b, bounds.Left, bounds.Bottom - p.Bottom, bounds.Width, p.Bottom)
                g.FillRectangle(b, bounds.Left, bounds.Top, p.Left, bounds.Height)
                g.FillRectangle(b, bounds.Right - p.Right, bounds.Top, p.Right, bounds.Height)
            End Using
        End Sub
    End Class

    ''' <summary>A colour given either directly or as a colour-scheme part.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyleColor
        Public Property Color As Color = Color.Empty
        Public Property ColorSchemePart As eColorSchemePart

        Friend Function Resolve(fallback As Color) As Color
            If Not Color.IsEmpty Then Return Color
            Return SchemeColors.Resolve(ColorSchemePart, fallback)
        End Function
    End Class

    ''' <summary>The style of a PanelEx.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyle
        Public Property Alignment As StringAlignment = StringAlignment.Near
        Public Property BackColor1 As New ItemStyleColor()
        Public Property BackColor2 As New ItemStyleColor()
        Public Property Border As eBorderType
        Public Property BorderColor As New ItemStyleColor()
        Public Property BorderWidth As Integer = 1
        Public Property CornerType As eCornerType
        Public Property ForeColor As New ItemStyleColor()
        Public Property GradientAngle As Integer
    End Class

    ''' <summary>A panel with a styled background, border and centred text.</summary>
    Public Class PanelEx
        Inherits Panel

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or
                     ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Style As New ItemStyle()
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DisabledBackColor As Color = Color.Empty

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim r = ClientRectangle
            ' Only BackColor1.Color is read, so a BackColor1 given as a colour-scheme part leaves
            ' the panel unfilled and BackColor2 with GradientAngle give no gradient here, whereas
            ' DotNetBar resolves the part and draws the gradient.
            Dim back = If(Enabled OrElse DisabledBackColor.IsEmpty, Style.BackColor1.Color, DisabledBackColor)
            If Not back.IsEmpty Then
                Using b As New SolidBrush(back)
                    g.FillRectangle(b, r)
                End Using
            End If
            If Style.Border <> eBorderType.None AndAlso r.Width > 2 AndAlso r.Height > 2 Then
                Using pen As New Pen(Style.BorderColor.Resolve(Color.Gray))
                    g.DrawRectangle(pen, 0, 0, r.Width - 1, r.Height - 1)
                    Dim w = Math.Max(Style.BorderWidth, 1)
                    If Style.Border = eBorderType.DoubleLine AndAlso w > 1 Then
                        g.DrawRectangle(pen, w - 1, w - 1, r.Width - 2 * w + 1, r.Height - 2 * w + 1)
                    End If
                End Using
            End If
            If Text <> "" Then
                Using b As New SolidBrush(Style.ForeColor.Resolve(ForeColor)),
                      f As New StringFormat() With {.Alignment = Style.Alignment, .LineAlignment = StringAlignment.Center}
                    g.DrawString(Text, Font, b, r, f)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>A label that draws its text, optionally turned vertical.</summary>
    Public Class LabelX
        Inherits Control

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or
                     ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
        End Sub

        ''' <summary>
        ''' BackgroundStyle is only held: OnPaint never paints it, whereas the library's LabelX
        ''' draws this background and its borders behind the text.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property TextAlignment As StringAlignment = StringAlignment.Near
        Public Property TextOrientation As eOrientation = eOrientation.Horizontal
        ''' <summary>For vertical text: True reads bottom-up, False top-down.</summary>
        Public Property VerticalTextTopUp As Boolean = True

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Using b As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText)),
                  f As New StringFormat() With {.Alignment = TextAlignment, .LineAlignment = StringAlignment.Center}
                If TextOrientation = eOrientation.Vertical Then
                    Dim state = g.Save()
                    If VerticalTextTopUp Then
                        g.TranslateTransform(0, Height)
                        g.RotateTransform(-90)
                    Else
                        g.TranslateTransform(Width, 0)
                        g.RotateTransform(90)
                    End If
                    g.DrawString(Text, Font, b, New RectangleF(0, 0, Height, Width), f)
                    g.Restore(state)
                Else
                    g.DrawString(Text, Font, b, ClientRectangle, f)
                End If
            End Using
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>A panel framed by the borders of its Style, with its Text as a caption on top.</summary>
    Public Class GroupPanel
        Inherits Panel

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or
                     ControlStyles.OptimizedDoubleBuffer, True)
            AddHandler Style.Changed, Sub() Invalidate()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Style As New ElementStyle()
        ''' <summary>
        ''' StyleMouseDown and StyleMouseOver are never read, so the panel looks the same under the
        ''' mouse here, whereas in DotNetBar these styles apply while the mouse is pressed or over
        ''' the panel.
        ''' </summary>
        Public ReadOnly Property StyleMouseDown As New ElementStyle()
        Public ReadOnly Property StyleMouseOver As New ElementStyle()
        Public Property CanvasColor As Color = Color.White
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DisabledBackColor As Color = Color.Empty

        Private Function CaptionHeight() As Integer
            Return If(Text = "", 0, Font.Height + 4)
        End Function

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            PerformLayout()
            Invalidate()
        End Sub

        ''' <summary>Keeps the children inside the borders and below the caption.</summary>
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            Dim p = Style.BorderPadding()
            p.Top += CaptionHeight()
            If Padding <> p Then Padding = p
            MyBase.OnLayout(levent)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Style.Paint(e.Graphics, ClientRectangle)
            Dim h = CaptionHeight()
            If h = 0 Then Return
            Dim p = Style.BorderPadding()
            Dim r As New Rectangle(p.Left, p.Top, Width - p.Horizontal, h)
            Dim al = CType(CInt(Style.TextAlignment), StringAlignment)
            Using b As New SolidBrush(SchemeColors.Resolve(Style.TextColorSchemePart, ForeColor)),
                  f As New StringFormat() With {.Alignment = al, .LineAlignment = StringAlignment.Center}
                e.Graphics.DrawString(Text, Font, b, r, f)
            End Using
        End Sub
    End Class

End Namespace
