' Stands in for DevComponents DotNetBar: ButtonX (a button whose SubItems open from a drop-down
' arrow) and Controls.DataGridViewButtonXColumn (grid button cells that show the column's Image).

Namespace DevComponents.DotNetBar

    ''' <summary>A button. With SubItems, a split part on the right opens them as a menu and each
    ''' entry raises its ButtonItem's Click; the rest of the button raises Click.</summary>
    Public Class ButtonX
        Inherits Button

        Private Const ArrowWidth As Integer = 16
        Private ReadOnly _subItems As New SubItemsCollection(Nothing)
        Private _arrowPressed As Boolean

        ' Text colour of its own, as the colour table gives it: a grey parent (the tab control)
        ' would make enabled buttons look disabled.
        Public Sub New()
            ForeColor = SystemColors.ControlText
        End Sub

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property SplitButton As Boolean

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return _subItems
            End Get
        End Property

        Private ReadOnly Property HasMenu As Boolean
            Get
                Return _subItems.Count > 0
            End Get
        End Property

        ''' <summary>Whether a press at x opens the menu (the split part, or anywhere when not split).</summary>
        Private Function OnArrow(x As Integer) As Boolean
            Return HasMenu AndAlso (Not SplitButton OrElse x >= Width - ArrowWidth)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _arrowPressed = e.Button = MouseButtons.Left AndAlso OnArrow(e.X)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If _arrowPressed Then
                _arrowPressed = False
                ShowDropDown()
            Else
                MyBase.OnClick(e)
            End If
        End Sub

        ''' <summary>Opens the SubItems below the button.</summary>
        Public Sub ShowDropDown()
            Dim menu As New ContextMenuStrip()
            For Each item In _subItems
                If Not item.Visible Then Continue For
                Dim entry As New ToolStripMenuItem(item.Text) With {.Enabled = item.Enabled, .Name = item.Name}
                Dim bi = TryCast(item, ButtonItem)
                If bi IsNot Nothing Then AddHandler entry.Click, Sub() bi.PerformClick()
                menu.Items.Add(entry)
            Next
            AddHandler menu.Closed, Sub() BeginInvoke(New MethodInvoker(AddressOf menu.Dispose))
            menu.Show(Me, New Point(0, Height))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not HasMenu Then Return
            Dim x = Width - ArrowWidth
            Using pen As New Pen(SystemColors.ControlDark)
                If SplitButton Then e.Graphics.DrawLine(pen, x, 4, x, Height - 5)
            End Using
            Dim cx = x + ArrowWidth \ 2, cy = Height \ 2
            Using b As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                e.Graphics.FillPolygon(b, {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
            End Using
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    ''' <summary>A column of clickable button cells that show the column's Image.</summary>
    Public Class DataGridViewButtonXColumn
        Inherits DataGridViewButtonColumn

        Public Sub New()
            CellTemplate = New DataGridViewButtonXCell()
        End Sub

        Public Property Image As Image
        Public Property ImagePosition As eImagePosition = eImagePosition.Left

        Public Overrides Function Clone() As Object
            Dim c = DirectCast(MyBase.Clone(), DataGridViewButtonXColumn)
            c.Image = Image
            c.ImagePosition = ImagePosition
            Return c
        End Function
    End Class

    ''' <summary>A button cell that draws its column's Image over the button.</summary>
    Public Class DataGridViewButtonXCell
        Inherits DataGridViewButtonCell

        Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle,
                                      rowIndex As Integer, elementState As DataGridViewElementStates,
                                      value As Object, formattedValue As Object, errorText As String,
                                      cellStyle As DataGridViewCellStyle,
                                      advancedBorderStyle As DataGridViewAdvancedBorderStyle,
                                      paintParts As DataGridViewPaintParts)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue,
                         errorText, cellStyle, advancedBorderStyle, paintParts)
            Dim col = TryCast(OwningColumn, DataGridViewButtonXColumn)
            If col Is Nothing OrElse col.Image Is Nothing OrElse rowIndex < 0 Then Return
            Dim img = col.Image
            Dim s = Math.Min(1.0, Math.Min((cellBounds.Width - 6) / img.Width, (cellBounds.Height - 6) / img.Height))
            If s <= 0 Then Return
            Dim w = CInt(img.Width * s), h = CInt(img.Height * s)
            graphics.DrawImage(img, cellBounds.X + (cellBounds.Width - w) \ 2, cellBounds.Y + (cellBounds.Height - h) \ 2, w, h)
        End Sub
    End Class

End Namespace
