' Route subclass whose ComputePoints defers entirely to the base GoXam route, plus a private
' helper that turns an (x, y) direction into an angle in radians.
Option Explicit On
Option Strict On

Imports System.Windows

Imports Northwoods.GoXam
Imports Northwoods.GoXam.Model
Imports Northwoods.GoXam.Layout
Imports Northwoods.GoXam.Shapes
Imports Northwoods.GoXam.Media

Namespace HeatExchange.PinchII.GoXam
    Public Class Route
        Inherits Northwoods.GoXam.Route

#Region "Constructors"

        Public Sub New()
            MyBase.New()


        End Sub

#End Region

#Region "Methods"

        Protected Overrides Function ComputePoints() As Boolean

            Return MyBase.ComputePoints
        End Function

        ''' <summary>
        ''' Axis directions give fixed angles (0, π/2, π, 3π/2, and 3π/2 for (0, 0)), NaN off the
        ''' axes gives 0, and other vectors take the atan of abs(y/x) adjusted by quadrant, e.g.
        ''' (-1, -1) gives π/4 - π = -3π/4.
        ''' </summary>
        Private Shared Function GetAngle(ByVal x As Double, ByVal y As Double) As Double
            Dim b As Double
            If x = 0.0R Then
                If y > 0.0R Then
                    b = Math.PI / 2
                Else
                    b = Math.PI * 3 / 2
                End If
            ElseIf y = 0.0R Then
                If x > 0.0R Then
                    b = 0.0R
                Else
                    b = Math.PI
                End If
            ElseIf Double.IsNaN(x) Or Double.IsNaN(y) Then
                b = 0.0R
            Else
                b = Math.Atan(Math.Abs(y / x))
                If x < 0.0R And y < 0.0R Then
                    b = b - Math.PI
                ElseIf x < 0.0R Then
                    b = Math.PI - b
                ElseIf y < 0.0R Then
                    b = -b
                End If
            End If
            Return b
        End Function

#End Region


    End Class


End Namespace
