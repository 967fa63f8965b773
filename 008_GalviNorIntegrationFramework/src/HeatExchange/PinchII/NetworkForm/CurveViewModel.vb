' Wraps an ICurve model for display. Name, points, data source and column names pass straight
' through to the model, while the wrapper adds its own color and line thickness. GetYAtX reads a
' value off the curve's points by linear interpolation, and disposing the wrapper also disposes
' the wrapped model.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Util.Mathemathics

Namespace HeatExchange.PinchII.NetworkForm
    Public Class CurveViewModel
        Implements ICurve

#Region "Constants"
        Public Const NULL_REFERENCE_CONCRETECURVE As String = "A Curve shouldn't be null"
#End Region

#Region "Attributes"
        ''' <summary>
        ''' Protected so subclasses can reach the wrapped model; the constructor makes sure it is
        ''' non-null until disposal sets it to Nothing.
        ''' </summary>
        Protected _Curve As ICurve
        ''' <summary>
        ''' Default color and thickness, used when a caller sets neither; the composite plotter sets
        ''' both.
        ''' </summary>
        Private _CurveColor As System.Windows.Media.Color = System.Windows.Media.Colors.Green
        Protected _LineThickness As Double = 10
        Private disposedValue As Boolean

#End Region

#Region "Properties"
        Public Property CurveColor() As System.Windows.Media.Color
            Get
                Return _CurveColor
            End Get
            Set(ByVal value As System.Windows.Media.Color)
                _CurveColor = value
            End Set
        End Property

        Public ReadOnly Property DataSource() As Microsoft.Research.DynamicDataDisplay.DataSources.EnumerableDataSource(Of System.Data.DataRow) Implements ICurve.DataSource
            Get
                Return _Curve.DataSource
            End Get
        End Property

        Public Property LineThickness() As Double
            Get
                Return _LineThickness
            End Get
            Set(ByVal value As Double)
                _LineThickness = value
            End Set
        End Property

        Public Property Name() As String Implements ICurve.Name
            Get
                Return _Curve.Name
            End Get
            Set(ByVal value As String)
                _Curve.Name = value
            End Set
        End Property

        Public Property Points() As System.Data.DataTable Implements ICurve.Points
            Get
                Return _Curve.Points
            End Get
            Set(ByVal value As System.Data.DataTable)
                _Curve.Points = value
            End Set
        End Property

        Public ReadOnly Property XColumnName() As String Implements ICurve.XColumnName
            Get
                Return _Curve.XColumnName
            End Get
        End Property

        Public ReadOnly Property YColumnName() As String Implements ICurve.YColumnName
            Get
                Return _Curve.YColumnName
            End Get
        End Property
#End Region

#Region "Constructor"
        Public Sub New(ByVal concreteObject As ICurve)
            If (concreteObject Is Nothing) Then
                Throw New ArgumentNullException(NULL_REFERENCE_CONCRETECURVE)
            End If

            _Curve = concreteObject
        End Sub
#End Region

#Region "Methods"

        ''' <summary>
        ''' Scans the points in row order and keeps the nearest point at or below x and the nearest
        ''' point above it, then interpolates between the two. An exact key match returns its Y
        ''' directly.
        ''' </summary>
        Public Function GetYAtX(x As Double) As Double Implements ICurve.GetYAtX
            Dim lowestPoint As PointF = New PointF(Single.NegativeInfinity, Single.NegativeInfinity)
            Dim highestPoint As PointF = New PointF(Single.PositiveInfinity, Single.PositiveInfinity)

            Dim value As Double
            Dim key As Double
            Dim previousKey As Double = Double.MinValue

            For Each row As System.Data.DataRow In Points.Rows
                key = row(XColumnName)
                value = row(YColumnName)

                ' Forces the keys to rise strictly in row order by moving a repeated or falling X
                ' just past the previous key; for keys 0, 0, 10 the second key becomes 1E-09.
                If (key <= previousKey) Then
                    key = previousKey + 0.000000001
                End If

                If (key = x) Then
                    Return value
                End If

                ' Because the keys rise with each row, these tests keep the last key at or below x
                ' and the first key above x.
                If (key <= x And key > lowestPoint.X) Then
                    lowestPoint = New PointF(key, value)
                ElseIf (key >= x And key < highestPoint.X) Then
                    highestPoint = New PointF(key, value)
                End If

                previousKey = key
            Next

            ' If either side still holds its infinite start value, x lies outside the points' X
            ' range or there are no points, and NaN is returned.
            If (Single.IsNegativeInfinity(lowestPoint.X) Or Single.IsNegativeInfinity(lowestPoint.Y) Or Single.IsPositiveInfinity(highestPoint.X) Or Single.IsPositiveInfinity(highestPoint.Y)) Then
                'something is wrong
                Return Double.NaN
            Else
                Return Mathemathics.LinearInterpolation(lowestPoint, highestPoint, x)
            End If

        End Function

        ''' <summary>
        ''' Only the first call does any work. After it, _Curve is Nothing, so the delegating
        ''' members can no longer be used.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    If (_Curve IsNot Nothing) Then
                        _Curve.Dispose()
                    End If
                End If

                _Curve = Nothing
            End If
            Me.disposedValue = True
        End Sub


        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            ' Tells the garbage collector not to run a finalizer for this object, because cleanup
            ' has already run.
            GC.SuppressFinalize(Me)
        End Sub

#End Region
    End Class
End Namespace
