' Stands in for DevComponents DotNetBar: SuperTabControl, SuperTabItem and SuperTabControlPanel.
' A strip of tabs on top (one per visible item); the selected item's panel fills the rest.

Namespace DevComponents.DotNetBar

    Public Class SuperTabStripSelectedTabChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property OldValue As BaseItem
        Public ReadOnly Property NewValue As BaseItem

        Public Sub New(oldValue As BaseItem, newValue As BaseItem)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
    End Class

    ''' <summary>A tab: its Text shows on the strip; AttachedControl is shown while it is selected.</summary>
    Public Class SuperTabItem
        Inherits BaseItem

        Public Property AttachedControl As Control

        Public ReadOnly Property IsSelected As Boolean
            Get
                Dim owner = TryCast(OwnerControl, SuperTabControl)
                Return owner IsNot Nothing AndAlso owner.SelectedTab Is Me
            End Get
        End Property
    End Class

    ''' <summary>The panel of one tab.</summary>
    Public Class SuperTabControlPanel
        Inherits Panel

        Public Property TabItem As SuperTabItem
    End Class

    ''' <summary>The strip's menu and close boxes (kept, not drawn).</summary>
    Public Class SuperTabStripControlBox
        Inherits BaseItem

        Public ReadOnly Property MenuBox As New BaseItem()
        Public ReadOnly Property CloseBox As New BaseItem()
    End Class

    Public Class SuperTabControl
        Inherits Control
        Implements ISupportInitialize, IItemContainer

        Private Const TabPad As Integer = 10
        Private ReadOnly _tabs As SubItemsCollection
        Private _selected As SuperTabItem
        Private _pendingIndex As Integer = -1
        Private _initializing As Boolean

        Public Event SelectedTabChanged As EventHandler(Of SuperTabStripSelectedTabChangedEventArgs)

        Public Sub New()
            _tabs = New SubItemsCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or
                     ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Public ReadOnly Property Tabs As SubItemsCollection
            Get
                Return _tabs
            End Get
        End Property

        Public ReadOnly Property ControlBox As New SuperTabStripControlBox()
        ''' <summary>
        ''' ReorderTabsEnabled, TabStripColor and TabStyle are stored here but never read. Tabs
        ''' cannot be dragged to a new place, and OnPaint draws flat tabs in one fixed accent colour
        ''' whatever these hold. In DotNetBar these settings change how the strip behaves and looks.
        ''' </summary>
        Public Property ReorderTabsEnabled As Boolean = True
        Public Property TabStripColor As New Rendering.SuperTabColorTable()
        Public Property TabStyle As eSuperTabStyle

        Private ReadOnly Property StripHeight As Integer
            Get
                Return Font.Height + 10
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Return New Rectangle(0, StripHeight, Width, Math.Max(0, Height - StripHeight))
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedTab As SuperTabItem
            Get
                Return _selected
            End Get
            Set(value As SuperTabItem)
                Select_(value, Not _initializing)
            End Set
        End Property

        Public Property SelectedTabIndex As Integer
            Get
                Return If(_selected Is Nothing, _pendingIndex, _tabs.IndexOf(_selected))
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < _tabs.Count AndAlso TypeOf _tabs(value) Is SuperTabItem Then
                    SelectedTab = DirectCast(_tabs(value), SuperTabItem)
                Else
                    _pendingIndex = value
                End If
            End Set
        End Property

        Private Sub Select_(item As SuperTabItem, raise As Boolean)
            If item Is _selected Then Return
            Dim old = _selected
            _selected = item
            UpdatePanels()
            Invalidate()
            If raise Then RaiseEvent SelectedTabChanged(Me, New SuperTabStripSelectedTabChangedEventArgs(old, item))
        End Sub

        ''' <summary>Picks a tab when none (or a hidden one) is selected.</summary>
        Private Sub EnsureSelection()
            If _selected IsNot Nothing AndAlso _selected.Visible AndAlso _tabs.Contains(_selected) Then Return
            Dim pick As SuperTabItem = Nothing
            If _selected Is Nothing AndAlso _pendingIndex >= 0 AndAlso _pendingIndex < _tabs.Count Then
                pick = TryCast(_tabs(_pendingIndex), SuperTabItem)
                If pick IsNot Nothing AndAlso Not pick.Visible Then pick = Nothing
            End If
            If pick Is Nothing Then pick = VisibleTabs().FirstOrDefault()
            Select_(pick, Not _initializing)
        End Sub

        Private Function VisibleTabs() As IEnumerable(Of SuperTabItem)
            Return _tabs.OfType(Of SuperTabItem)().Where(Function(t) t.Visible)
        End Function

        Private Sub ItemChanged(item As BaseItem) Implements IItemContainer.ItemChanged
            If Not _initializing Then EnsureSelection()
            UpdatePanels()
            Invalidate()
        End Sub

        ''' <summary>Shows the selected tab's panel over the area below the strip, hides the others.</summary>
        Private Sub UpdatePanels()
            Dim shown = If(_selected Is Nothing, Nothing, _selected.AttachedControl)
            For Each c As Control In Controls
                If Not IsTabPanel(c) Then Continue For
                If c Is shown Then c.Bounds = DisplayRectangle
                If c.Visible <> (c Is shown) Then c.Visible = (c Is shown)
            Next
            If shown IsNot Nothing AndAlso Controls.Contains(shown) Then shown.BringToFront()
        End Sub

        Private Function IsTabPanel(c As Control) As Boolean
            Return TypeOf c Is SuperTabControlPanel OrElse
                   _tabs.OfType(Of SuperTabItem)().Any(Function(t) t.AttachedControl Is c)
        End Function

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If Not _initializing Then UpdatePanels()
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _selected IsNot Nothing AndAlso _selected.AttachedControl IsNot Nothing AndAlso
               Controls.Contains(_selected.AttachedControl) Then _selected.AttachedControl.Bounds = DisplayRectangle
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EnsureSelection()
            UpdatePanels()
            _initializing = False
        End Sub

        ''' <summary>Tab rectangles of the visible items, left to right.</summary>
        Private Iterator Function TabBounds(g As Graphics) As IEnumerable(Of KeyValuePair(Of SuperTabItem, Rectangle))
            Dim x = 2
            For Each t In VisibleTabs()
                Dim w = TextRenderer.MeasureText(g, If(t.Text = "", " ", t.Text), Font).Width + 2 * TabPad
                Yield New KeyValuePair(Of SuperTabItem, Rectangle)(t, New Rectangle(x, 2, w, StripHeight - 2))
                x += w + 2
            Next
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left OrElse e.Y >= StripHeight Then Return
            Using g = CreateGraphics()
                For Each kv In TabBounds(g)
                    If kv.Value.Contains(e.Location) AndAlso kv.Key.Enabled Then
                        SelectedTab = kv.Key
                        Exit For
                    End If
                Next
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim accent = Color.FromArgb(1, 115, 199)
            Using line As New Pen(accent)
                g.DrawLine(line, 0, StripHeight - 1, Width, StripHeight - 1)
            End Using
            For Each kv In TabBounds(g)
                Dim r = kv.Value
                Dim fore = If(Not kv.Key.Enabled, SystemColors.GrayText, ForeColor)
                If kv.Key Is _selected Then
                    Using b As New SolidBrush(accent)
                        g.FillRectangle(b, r)
                    End Using
                    fore = Color.White
                End If
                TextRenderer.DrawText(g, kv.Key.Text, Font, r, fore,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub
    End Class

End Namespace
