' Holds the lower and upper ends of the interval handed to ZBrent. Both fields start as Util.NaN,
' so a bound that no branch sets still fails Util.IsValidNumber. The two-argument constructor sets
' both in one step and does not check their order.
Option Explicit On
Option Strict On


Public Class ZBrentBounds
    Private mdecLowerBounds As Decimal = Util.NaN
    Private mdecUpperBounds As Decimal = Util.NaN

    Public Property LowerBounds() As Decimal
        Get
            Return mdecLowerBounds
        End Get
        Set(ByVal value As Decimal)
            mdecLowerBounds = value
        End Set
    End Property

    Public Property UpperBounds() As Decimal
        Get
            Return mdecUpperBounds
        End Get
        Set(ByVal value As Decimal)
            mdecUpperBounds = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal LowerBounds As Decimal, ByVal UpperBounds As Decimal)
        MyBase.New()
        Me.LowerBounds = LowerBounds
        Me.UpperBounds = UpperBounds
    End Sub
End Class
