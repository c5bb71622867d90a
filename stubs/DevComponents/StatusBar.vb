' Stands in for DevComponents DotNetBar: Metro.MetroStatusBar, a bar that draws its items
' (LabelItem: image then text; ProgressBarItem: a bar, moving when Marquee) left to right.

Namespace DevComponents.DotNetBar.Metro

    Public Class MetroStatusBar
        Inherits Control
        Implements IItemContainer

        Private ReadOnly _items As SubItemsCollection
        Private ReadOnly _timer As New Timer() With {.Interval = 60}
        Private _phase As Integer

        Public Sub New()
            _items = New SubItemsCollection(Me)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.Selectable, False)
            BackColor = Color.FromArgb(1, 115, 199)
            ForeColor = Color.White
            AddHandler _timer.Tick, Sub()
                                        _phase += 4
                                        Invalidate()
                                    End Sub
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(400, 22)
            End Get
        End Property

        Public ReadOnly Property Items As SubItemsCollection
            Get
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' BackgroundStyle is only held: the bar always paints its fixed BackColor, whereas in
        ''' DotNetBar this style sets the bar's background and border.
        ''' </summary>
        Public ReadOnly Property BackgroundStyle As New ElementStyle()
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property DragDropSupport As Boolean
        Public Property ItemSpacing As Integer = 2

        Private Sub ItemChanged(item As BaseItem) Implements IItemContainer.ItemChanged
            Invalidate()
        End Sub

        ''' <summary>Width of an item: its Width when set, else its content.</summary>
        Private Function ItemWidth(g As Graphics, item As BaseItem) As Integer
            If item.Width > 0 Then Return item.Width
            Dim li = TryCast(item, LabelItem)
            If li Is Nothing Then Return 50
            Dim w = li.PaddingRight
            If li.Image IsNot Nothing Then w += li.Image.Width + If(li.Text = "", 0, 3)
            If li.Text <> "" Then w += TextRenderer.MeasureText(g, li.Text, Font).Width
            Return w
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim x = 4
            Dim marquee = False
            For Each item In _items
                If Not item.Visible Then Continue For
                Dim w = ItemWidth(g, item)
                Dim r As New Rectangle(x, 0, w, Height)
                Dim li = TryCast(item, LabelItem)
                If li IsNot Nothing Then
                    Dim tx = x
                    If li.Image IsNot Nothing Then
                        g.DrawImage(li.Image, x, (Height - li.Image.Height) \ 2, li.Image.Width, li.Image.Height)
                        tx += li.Image.Width + 3
                    End If
                    TextRenderer.DrawText(g, li.Text, Font, New Rectangle(tx, 0, r.Right - tx, Height), ForeColor,
                                          TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding)
                End If
                Dim pb = TryCast(item, ProgressBarItem)
                If pb IsNot Nothing Then
                    Dim box As New Rectangle(x, 4, w, Height - 9)
                    Using back As New SolidBrush(Color.White), chunk As New SolidBrush(Color.FromArgb(6, 176, 37))
                        g.FillRectangle(back, box)
                        If pb.ProgressType = eProgressItemType.Marquee AndAlso w > 12 Then
                            marquee = True
                            Dim cw = Math.Max(8, w \ 3)
                            Dim cx = _phase Mod (w + cw) - cw
                            g.SetClip(box)
                            g.FillRectangle(chunk, x + cx, box.Y, cw, box.Height)
                            g.ResetClip()
                        End If
                        g.DrawRectangle(Pens.Gray, box)
                    End Using
                End If
                x += w + ItemSpacing
            Next
            ' The timer runs only while a marquee is visible.
            If _timer.Enabled <> marquee Then _timer.Enabled = marquee
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
