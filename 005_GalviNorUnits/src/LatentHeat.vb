''' <summary>
''' Represents latent heat as an AMeasure with three units, kJ/kg (the base unit), BTU/lb and MJ/kg,
''' each held as a shared instance of a nested Unit subclass that converts to and from kJ/kg. A
''' value is built with a unit and read in another unit through the inherited indexer, which is what
''' both Convert overloads do. Decimal.MaxValue serves as the "not definable" result, and the Double
''' overload maps it to and from NaN.
''' </summary>
Public Class LatentHeat
    Inherits AMeasure

#Region "P: Shared"
    Public Const Denotation As String = "Latent heat"
#End Region

#Region "P: overrides+shadows"

#End Region
#Region "P: overrides"
    Overrides ReadOnly Property GetBaseUnit As AMeasure.Unit
        Get
            Return LatentHeat.Unit.BaseUnit
        End Get
    End Property

#End Region

#Region "S: Operators"

#End Region
#Region "C: New"
    Public Sub New(value As Decimal)
        ' Defaults to the base unit, kJ/kg.
        Me.New(value, LatentHeat.Unit.BaseUnit)
    End Sub

    Public Sub New(Value As Decimal, Unit As LatentHeat.Unit)
        MyBase.New(Value, Unit)
    End Sub

    Public Sub New(Copie As LatentHeat)
        ' DirectCast throws InvalidCastException if the source's current unit is not a
        ' LatentHeat.Unit.
        Me.New(Copie.Value, DirectCast(Copie.mobjCurrentUnit, LatentHeat.Unit))
    End Sub
    Public Sub New()
        Me.New(0D)
    End Sub
    Public Shared Function OneGigaJoulePerKilo() As LatentHeat
        ' 1,000,000 kJ/kg is 1 GJ/kg; read in MJ/kg it gives 1000.
        Return New LatentHeat(1000000, LatentHeat.Unit.KiloJouleKilo)
    End Function
    Public Overrides Function Clone() As Object
        Return New LatentHeat(Me)
    End Function
#End Region

#Region "S: Utilities"
    Public Shared Shadows Function Convert(value As Decimal, From As LatentHeat.Unit, [To] As LatentHeat.Unit) As Decimal
        Dim retDec As Decimal
        If (From Is Nothing) Or ([To] Is Nothing) Then
            ' Either unit being Nothing returns the marker without building a measure.
            retDec = Decimal.MaxValue ' = Not definable
        Else
            ' For example, 1 MJ/kg becomes 1000 kJ/kg in the base unit, and 1000 × 0.4299 gives
            ' about 429.9 BTU/lb.
            retDec = (New LatentHeat(value, From))([To])
        End If
        Return retDec
    End Function
    Public Shared Shadows Function Convert(value As Double, From As LatentHeat.Unit, [To] As LatentHeat.Unit) As Double
        Dim retDbl As Double, mesTemp As LatentHeat
        If (From Is Nothing) Or ([To] Is Nothing) Then
            ' Decimal.MaxValue is widened to Double rather than set to NaN, so a missing unit and
            ' a NaN input give different results.
            retDbl = Decimal.MaxValue ' = Not definable
        Else
            Dim givenValue As Decimal
            If Double.IsNaN(value) Then
                givenValue = Decimal.MaxValue 'Accept NaN, do not throw except for convnonconv
            Else
                ' The implicit conversion from Double to Decimal throws OverflowException for
                ' infinities and magnitudes beyond the Decimal range.
                givenValue = value
            End If
            mesTemp = New LatentHeat(givenValue, From)
            ' The marker is checked after construction, so a NaN input comes back as NaN and is
            ' never scaled.
            If mesTemp.Value = Decimal.MaxValue Then
                retDbl = Double.NaN
            Else
                retDbl = mesTemp([To])
            End If
        End If
        Return retDbl
    End Function
#End Region
    Public Shadows MustInherit Class Unit
        Inherits AMeasure.Unit

#Region "Declarations"

        Public Shared KiloJouleKilo As LatentHeat.Unit = New mKiloJouleKilo
        Public Shared BTUPounds As LatentHeat.Unit = New mBTUPounds
        Public Shared MegaJoulePerKilogram As LatentHeat.Unit = New mMegaJoulePerKilogram
        ''' <summary>
        ''' Must stay below KiloJouleKilo, because shared initializers run in textual order.
        ''' </summary>
        Public Shared BaseUnit As LatentHeat.Unit = KiloJouleKilo


        ''' <summary>
        ''' The number of BTU/lb in one kJ/kg.
        ''' </summary>
        Private Const KILOJOULEKILO_TO_BTUPOUNDS As Decimal = 0.42992261392949266D

#End Region

        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit) From {KiloJouleKilo, BTUPounds, MegaJoulePerKilogram}
            End Get
        End Property
        ''' <summary>
        ''' Index is ignored, so every index returns all three units.
        ''' </summary>
        Default Public Overrides ReadOnly Property Grouping(Index As Integer) As IEnumerable(Of AUnit)
            Get
                Return AllUnits
            End Get
        End Property

        ''' <summary>
        ''' Private, so only the nested subclasses can create units.
        ''' </summary>
        Private Sub New(Symbol As String, Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

#Region "Subclasses - Conversions"

        Protected Class mKiloJouleKilo
            Inherits LatentHeat.Unit

            Public Sub New()
                MyBase.New("kJ/kg", "KiloJoulePerKilogram")
            End Sub
            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function
        End Class
        Protected Class mBTUPounds
            Inherits LatentHeat.Unit

            Public Sub New()
                MyBase.New("BTU/lb", "BTUPerPound")
            End Sub

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' Dividing converts BTU/lb to kJ/kg, so 100 BTU/lb becomes about 232.6 kJ/kg.
                Return Value / KILOJOULEKILO_TO_BTUPOUNDS
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value * KILOJOULEKILO_TO_BTUPOUNDS
            End Function
        End Class
        Protected Class mMegaJoulePerKilogram
            Inherits LatentHeat.Unit

            Public Sub New()
                MyBase.New("MJ/kg", "MegaJoulePerKilogram")
            End Sub

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' 2.5 MJ/kg becomes 2500 kJ/kg in the base unit.
                Return Value * 1000D
            End Function
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value / 1000D
            End Function
        End Class
#End Region
    End Class
End Class
