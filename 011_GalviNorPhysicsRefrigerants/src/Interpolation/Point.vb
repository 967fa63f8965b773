' Holds one table sample, with coordinates X and Y and value Z. W is set only by the four-value
' constructor; the three-value constructor leaves W as NaN.
Option Strict On
Option Explicit On

Namespace Interpolation
Public Class Point
    Public W As Double = Double.NaN
    Public X As Double = Double.NaN
    Public Y As Double = Double.NaN
    Public Z As Double = Double.NaN

    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Me.X = X
        Me.Y = Y
        Me.Z = Z

    End Sub
    Public Sub New(ByVal W As Double, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Me.W = W
        Me.X = X
        Me.Y = Y
        Me.Z = Z
    End Sub

End Class
End Namespace
