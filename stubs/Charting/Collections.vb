' Stands in for the chart control (System.Windows.Forms.DataVisualization.Charting) because
' Mono's is not implemented. This file: the named collections (Series, ChartAreas, Titles,
' Legends) and a series' Points. Every change repaints the chart.

Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>Items by index or by name; a name may appear once, an unknown name throws.</summary>
    Public Class ChartNamedElementCollection(Of T As {ChartNamedElement, New})
        Inherits Collection(Of T)
        Private ReadOnly _chart As Chart

        Friend Sub New(owner As Chart)
            _chart = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("A chart element with the name '" & name & "' could not be found in the '" & GetType(T).Name & "' collection.")
                Return Me.Items(i)
            End Get
        End Property

        Public Overloads Function IndexOf(name As String) As Integer
            For i As Integer = 0 To Count - 1
                If Me.Items(i).Name = name Then Return i
            Next
            Return -1
        End Function

        Public Overloads Function Add(name As String) As T
            Dim e As New T
            e.Name = name
            Add(e)
            Return e
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            ' An empty name becomes the type name plus Count + 1, so with two items present the
            ' new one is named Series3, and the insert throws if that name is already taken; the
            ' real collection instead picks the first unused number.
            If item.Name = "" Then item.Name = GetType(T).Name & (Count + 1)
            If IndexOf(item.Name) >= 0 Then Throw New ArgumentException("A chart element with the name '" & item.Name & "' already exists in the '" & GetType(T).Name & "' collection.")
            item.Chart = _chart
            MyBase.InsertItem(index, item)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            item.Chart = _chart
            MyBase.SetItem(index, item)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me.Items(index).Chart = Nothing
            MyBase.RemoveItem(index)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each e As T In Me.Items
                e.Chart = Nothing
            Next
            MyBase.ClearItems()
            _chart.Invalidate()
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly _series As Series

        Friend Sub New(owner As Series)
            _series = owner
        End Sub

        ''' <summary>Adds a point and gives its index.</summary>
        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint(xValue, yValue))
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            _series.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Changed()
        End Sub
    End Class

End Namespace
