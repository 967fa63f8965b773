' Stands in for the WinForms charting library under Mono: named elements, their collections, series and data points.
Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>An element of a chart found by name; it repaints its chart when it changes.</summary>
    Public MustInherit Class ChartNamedElement
        Implements IDisposable

        Public Property Name As String = ""
        Friend Chart As Chart

        Friend Sub Invalidate()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub

        ' The element holds no resources of its own.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The elements of one kind in a chart, by index or by name.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Private ReadOnly mChart As Chart
        Private ReadOnly mPrefix As String

        Friend Sub New(ByVal chart As Chart, ByVal prefix As String)
            mChart = chart
            mPrefix = prefix
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                Dim element As T = FindByName(name)
                If element Is Nothing Then Throw New ArgumentException(String.Format("A chart element with the name '{0}' could not be found in the '{1}'.", name, Me.GetType().Name))
                Return element
            End Get
        End Property

        Public Function FindByName(ByVal name As String) As T
            For Each element As T In Me
                If element.Name = name Then Return element
            Next
            Return Nothing
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            If String.IsNullOrEmpty(item.Name) Then
                Dim number As Integer = Count + 1
                While FindByName(mPrefix & number) IsNot Nothing
                    number += 1
                End While
                item.Name = mPrefix & number
            End If
            If FindByName(item.Name) IsNot Nothing Then Throw New ArgumentException(String.Format("A chart element with the name '{0}' already exists in the '{1}'.", item.Name, Me.GetType().Name))
            item.Chart = mChart
            MyBase.InsertItem(index, item)
            mChart.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Chart = Nothing
            MyBase.RemoveItem(index)
            mChart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each element As T In Me
                element.Chart = Nothing
            Next
            MyBase.ClearItems()
            mChart.Invalidate()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(chart, "ChartArea")
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(chart, "Series")
        End Sub

        Public Overloads Function Add(ByVal name As String) As Series
            Dim item As New Series(name)
            Add(item)
            Return item
        End Function
    End Class

    ''' <summary>A line through its points, drawn in the chart's first area.</summary>
    Public Class Series
        Inherits ChartNamedElement

        Private mColor As Color = Color.Empty
        Private mBorderWidth As Integer = 1

        Public Sub New(ByVal name As String)
            Me.Name = name
            Points = New DataPointCollection(Me)
        End Sub

        ''' <summary>
        ''' ChartType defaults to Line in this stub, while the library's Series defaults to Column.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line

        Public Property Color As Color
            Get
                Return mColor
            End Get
            Set(ByVal value As Color)
                mColor = value
                Invalidate()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return mBorderWidth
            End Get
            Set(ByVal value As Integer)
                mBorderWidth = value
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property Points As DataPointCollection
    End Class

    Public Class DataPoint
        ''' <summary>
        ''' These are Friend read-only fields in this stub, while the library's DataPoint exposes
        ''' XValue as a public settable property and keeps its Y values in the YValues array.
        ''' </summary>
        Friend ReadOnly XValue As Double
        Friend ReadOnly YValue As Double

        Public Sub New(ByVal xValue As Double, ByVal yValue As Double)
            Me.XValue = xValue
            Me.YValue = yValue
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Private ReadOnly mSeries As Series

        Friend Sub New(ByVal series As Series)
            mSeries = series
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.InsertItem(index, item)
            mSeries.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            mSeries.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            mSeries.Invalidate()
        End Sub
    End Class

End Namespace
