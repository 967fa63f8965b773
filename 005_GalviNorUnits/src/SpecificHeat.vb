''' <summary>
''' Measures specific heat capacity, with kJ/(kg·°C) as the base unit and Btu/(lb·°F) as the only
''' other unit. It follows the AMeasure pattern of the other measures: a value held with a current
''' unit, and shared Convert overloads that go through a temporary instance, with Decimal.MaxValue
''' as the missing value. It adds factory methods for typical heat capacities of air, oil, water and
''' solids. A Null factory returns the missing-value marker.
''' </summary>
Public Class SpecificHeat
    Inherits AMeasure
    Public Const Denotation As String = "Specific heat"
    Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0
    ''' <summary>
    ''' Returns Decimal.MaxValue if either unit is Nothing. Otherwise it returns the value read back
    ''' in To through Item.
    ''' </summary>
    Public Overloads Shared Function Convert(ByVal value As Decimal, ByVal From As SpecificHeat.Unit, ByVal [To] As SpecificHeat.Unit) As Decimal
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim Input As New SpecificHeat(value, From)
        Return Input.Item([To])
    End Function

    ''' <summary>
    ''' NaN maps to Decimal.MaxValue on the way in and back to NaN on the way out, so Null values
    ''' survive the Double path. CDec throws OverflowException for infinities or for values outside
    ''' Decimal's range.
    ''' </summary>
    Public Overloads Shared Function Convert(ByVal value As Double, ByVal From As SpecificHeat.Unit, ByVal [To] As SpecificHeat.Unit) As Double
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim v As Decimal
        If Double.IsNaN(value) Then
            v = Decimal.MaxValue
        Else
            v = CDec(value)
        End If
        Dim Input As New SpecificHeat(v, From)
        If Input.Value = Decimal.MaxValue Then Return Double.NaN
        Return Input.Item([To])
    End Function

    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    Public Sub New(ByVal Value As Decimal)
        Me.New(Value, Unit.BaseUnit)
    End Sub

    Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    Public Sub New(ByVal Copie As SpecificHeat)
        Me.New(Copie.Value, Copie.mobjCurrentUnit)
    End Sub

    Public Sub New()
        Me.New(0)
    End Sub

    Public Sub New(ByVal Base As SpecificHeat, ByVal Proposed As SpecificHeat)
        MyBase.New(Base, Proposed)
    End Sub

    ''' <summary>
    ''' The factories always build in kJ/(kg·°C), whatever unit the settings modules choose.
    ''' </summary>
    Public Shared Function GenerateAirCP() As SpecificHeat
        Return New SpecificHeat(SPECIFICHEAT_AIR, Unit.KiloJoulePerKilogramCelsius)
    End Function

    Public Shared Function GenerateOilCP() As SpecificHeat
        Return New SpecificHeat(SPECIFICHEAT_OIL, Unit.KiloJoulePerKilogramCelsius)
    End Function

    Public Shared Function GenerateWaterCP() As SpecificHeat
        Return New SpecificHeat(SPECIFICHEAT_WATER, Unit.KiloJoulePerKilogramCelsius)
    End Function

    Public Shared Function GenerateSolidCP() As SpecificHeat
        Return New SpecificHeat(SPECIFICHEAT_SOLID, Unit.KiloJoulePerKilogramCelsius)
    End Function

    Public Overrides Function Clone() As Object
        Return New SpecificHeat(Me)
    End Function

    ''' <summary>
    ''' Builds Decimal.MaxValue in the base unit, which is the value the Double Convert overload
    ''' turns into NaN.
    ''' </summary>
    Public Shared Function Null() As SpecificHeat
        Return New SpecificHeat(Decimal.MaxValue)
    End Function

    ''' <summary>
    ''' Typical heat capacities in kJ/(kg·°C), used by the Generate factories.
    ''' </summary>
    Protected Const SPECIFICHEAT_AIR As Decimal = 1.01D
    Protected Const SPECIFICHEAT_OIL As Decimal = 2.07D
    Protected Const SPECIFICHEAT_WATER As Decimal = 4.18D
    Protected Const SPECIFICHEAT_SOLID As Decimal = 0.85D
    ''' <summary>
    ''' Btu/(lb·°F) per kJ/(kg·°C). mBTUPerPoundsFahrenheit multiplies by it, so water at 4.18 reads
    ''' as 4.18 × 0.238846 ≈ 0.998 Btu/(lb·°F), and ToBaseUnit divides to go back.
    ''' </summary>
    Private Const KiloToPounds As Decimal = 0.238846D

    Public MustInherit Class Unit
        Inherits AMeasure.Unit
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0
        Public Shared KiloJoulePerKilogramCelsius As Unit = New mKiloJoulePerKilogramCelsius
        Public Shared BTUPerPoundsFahrenheit As Unit = New mBTUPerPoundsFahrenheit

        ''' <summary>
        ''' Follows the unit fields because shared fields initialise in declaration order. It is the
        ''' same object as KiloJoulePerKilogramCelsius.
        ''' </summary>
        Public Shared BaseUnit As Unit = KiloJoulePerKilogramCelsius

        Private Sub New(ByVal Symbol As String, Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit) From {KiloJoulePerKilogramCelsius, BTUPerPoundsFahrenheit}
            End Get
        End Property

        Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                ' Every index, including 0 and negatives, returns the full AllUnits list, and the
                ' empty list made first is replaced. The cast works because AllUnits builds a new
                ' List on each call.
                Dim tmpList As New List(Of AUnit)
                Select Case Index
                    Case Else
                        tmpList = CType(AllUnits, List(Of AUnit))
                End Select
                Return tmpList
            End Get
        End Property

        Protected Class mKiloJoulePerKilogramCelsius
            Inherits Unit
            Public Sub New()
                MyBase.New("kJ/(kg °C)", "KiloJoule per kilogram celsius")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                ' This is the base unit, so the value passes through unchanged.
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value
            End Function
        End Class

        Protected Class mBTUPerPoundsFahrenheit
            Inherits Unit
            Public Sub New()
                MyBase.New("Btu/(lb °F)", "BTU per pound fahrenheit")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value * KiloToPounds
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value / KiloToPounds
            End Function
        End Class
    End Class
End Class
