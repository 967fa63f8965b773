Imports System.Data
Imports Microsoft.Research.DynamicDataDisplay.DataSources

Namespace HeatExchange.PinchII.NetworkForm.ClientModel

    ''' <summary>
    ''' A curve of a plotter: its points in a table of two columns (X, then Y) that the calculator
    ''' services fill, drawn through a data source over the rows.
    ''' </summary>
    Public Class Curve
        Implements ICurve

        Private Const X_COLUMN As String = "X"
        Private Const Y_COLUMN As String = "Y"

        Private _DataSource As EnumerableDataSource(Of DataRow)
        Private _Points As DataTable
        Private _DisposedValue As Boolean

        Public Sub New()
            Points = CreatePoints()
        End Sub

        ''' <summary>
        ''' The data source reads the rows of the current table, so rows added later are drawn too.
        ''' </summary>
        Public ReadOnly Property DataSource As EnumerableDataSource(Of DataRow) Implements ICurve.DataSource
            Get
                Return _DataSource
            End Get
        End Property

        Public Property Name As String Implements ICurve.Name

        Public Property Points As DataTable Implements ICurve.Points
            Get
                Return _Points
            End Get
            Set(value As DataTable)
                _Points = value
                _DataSource = New EnumerableDataSource(Of DataRow)(_Points.Rows.Cast(Of DataRow)())
                _DataSource.SetXMapping(Function(row) CDbl(row(X_COLUMN)))
                _DataSource.SetYMapping(Function(row) CDbl(row(Y_COLUMN)))
            End Set
        End Property

        Public ReadOnly Property XColumnName As String Implements ICurve.XColumnName
            Get
                Return X_COLUMN
            End Get
        End Property

        Public ReadOnly Property YColumnName As String Implements ICurve.YColumnName
            Get
                Return Y_COLUMN
            End Get
        End Property

        ''' <summary>
        ''' The two columns in the order the services add the values of a row.
        ''' </summary>
        Protected Overridable Function CreatePoints() As DataTable
            Dim table As New DataTable()
            table.Columns.Add(X_COLUMN, GetType(Double))
            table.Columns.Add(Y_COLUMN, GetType(Double))
            Return table
        End Function

        ''' <summary>
        ''' Y interpolated between the two successive points whose X frame x; NaN outside the curve.
        ''' </summary>
        Public Function GetYAtX(ByVal x As Double) As Double Implements ICurve.GetYAtX
            For index As Integer = 1 To Points.Rows.Count - 1
                Dim x0 As Double = CDbl(Points.Rows(index - 1)(X_COLUMN)), y0 As Double = CDbl(Points.Rows(index - 1)(Y_COLUMN))
                Dim x1 As Double = CDbl(Points.Rows(index)(X_COLUMN)), y1 As Double = CDbl(Points.Rows(index)(Y_COLUMN))
                If x < Math.Min(x0, x1) OrElse x > Math.Max(x0, x1) Then Continue For
                If x0 = x1 Then Return y0
                Return y0 + (y1 - y0) * (x - x0) / (x1 - x0)
            Next
            Return Double.NaN
        End Function

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not _DisposedValue Then
                If disposing AndAlso _Points IsNot Nothing Then _Points.Dispose()
            End If
            _DisposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    ''' <summary>
    ''' A composite curve of the hot streams.
    ''' </summary>
    Public Class HotCurve
        Inherits Curve
        Implements IHotCurve
    End Class

    ''' <summary>
    ''' A composite curve of the cold streams.
    ''' </summary>
    Public Class ColdCurve
        Inherits Curve
        Implements IColdCurve
    End Class

    ''' <summary>
    ''' The part of a hot or cold composite curve that a heat source covers. Its rows are added as
    ''' (temperature, heat load), so its Y column comes first.
    ''' </summary>
    Public Class HighlightCurve
        Inherits Curve
        Implements IHighlightCurve

        Public Property IsHot As Boolean Implements IHighlightCurve.IsHot

        Protected Overrides Function CreatePoints() As DataTable
            Dim table As New DataTable()
            table.Columns.Add(YColumnName, GetType(Double))
            table.Columns.Add(XColumnName, GetType(Double))
            Return table
        End Function
    End Class

End Namespace
