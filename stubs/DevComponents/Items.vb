' Stands in for DevComponents DotNetBar: the items (BaseItem, ButtonItem, LabelItem,
' ProgressBarItem) that tab strips, status bars and split buttons hold, and their collection.

Namespace DevComponents.DotNetBar

    ''' <summary>A control that shows items and is told when one of them changes.</summary>
    Friend Interface IItemContainer
        Sub ItemChanged(item As BaseItem)
    End Interface

    ''' <summary>An item shown by a container control (tab strip, status bar, drop-down).</summary>
    Public Class BaseItem
        Inherits Component

        Private _text As String = ""
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Private _width As Integer
        Private ReadOnly _subItems As New SubItemsCollection(Nothing)

        ''' <summary>The control that shows this item, or Nothing.</summary>
        Friend Property OwnerControl As Control

        Public Property Name As String = ""
        Public Property GlobalItem As Boolean = True

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = _text Then Return
                _text = value
                NotifyChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                NotifyChanged()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                If value = _enabled Then Return
                _enabled = value
                NotifyChanged()
            End Set
        End Property

        ''' <summary>Fixed width in pixels; 0 sizes the item to its content.</summary>
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                NotifyChanged()
            End Set
        End Property

        Public ReadOnly Property SubItems As SubItemsCollection
            Get
                Return _subItems
            End Get
        End Property

        ''' <summary>Tells the container to lay out and repaint, on its own thread.</summary>
        Protected Sub NotifyChanged()
            Dim c = TryCast(OwnerControl, IItemContainer)
            If c Is Nothing Then Return
            If OwnerControl.IsHandleCreated AndAlso OwnerControl.InvokeRequired Then
                OwnerControl.BeginInvoke(New Action(Of BaseItem)(AddressOf c.ItemChanged), Me)
            Else
                c.ItemChanged(Me)
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The items of a container, in the order they were added.</summary>
    Public Class SubItemsCollection
        Inherits Collection(Of BaseItem)

        Private ReadOnly _owner As Control

        Friend Sub New(owner As Control)
            _owner = owner
        End Sub

        Public Sub AddRange(items As BaseItem())
            For Each it In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, it As BaseItem)
            MyBase.InsertItem(index, it)
            If _owner Is Nothing Then Return
            it.OwnerControl = _owner
            DirectCast(_owner, IItemContainer).ItemChanged(it)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim it = Me(index)
            MyBase.RemoveItem(index)
            If _owner Is Nothing Then Return
            it.OwnerControl = Nothing
            DirectCast(_owner, IItemContainer).ItemChanged(it)
        End Sub
    End Class

    ''' <summary>A menu entry (here: an entry of a ButtonX's drop-down).</summary>
    Public Class ButtonItem
        Inherits BaseItem

        Public Event Click As EventHandler

        ''' <summary>Raises Click, as choosing the entry does.</summary>
        Public Sub PerformClick()
            If Enabled Then RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>A text with an optional image, as shown on a status bar.</summary>
    Public Class LabelItem
        Inherits BaseItem

        Private _image As Image
        Private _paddingRight As Integer

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                NotifyChanged()
            End Set
        End Property

        Public Property PaddingRight As Integer
            Get
                Return _paddingRight
            End Get
            Set(value As Integer)
                _paddingRight = value
                NotifyChanged()
            End Set
        End Property
    End Class

    ''' <summary>A progress bar on a status bar; Marquee runs a moving chunk while visible.</summary>
    Public Class ProgressBarItem
        Inherits BaseItem

        Public Property BackStyle As New ElementStyle()
        Public Property ChunkGradientAngle As Single
        Public Property MenuVisibility As eMenuVisibility
        Public Property ProgressType As eProgressItemType = eProgressItemType.Standard
        Public Property RecentlyUsed As Boolean
    End Class

End Namespace
