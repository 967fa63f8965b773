''' <summary>
''' MASS/ENERGY MEASURE - Fuel consumption (this include fuel calorific values)
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class FuelConsumption
    Inherits AMeasure

    Public Const Denotation As String = "Fuel consumption"

    ''' <summary>
    ''' Creates a new FuelConsumption instance with value equal to 0 from its default base unit GJ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Delegates to the Decimal constructor, so the zero value is stored in the GJ base unit.
        Me.New(0.0)
    End Sub

    ''' <summary>
    ''' Creates a new FuelConsumption instance with the provided value
    ''' </summary>
    ''' <param name="Value">A decimal value in GJ (representing Fuel consumption).</param>
    Public Sub New(ByVal Value As Decimal)
        MyBase.New(Value, FuelConsumption.Unit.BaseUnit)
        mboolCalculateFuelFlow = False
    End Sub

    ''' <summary>
    ''' The value is read as expressed in the given unit and is not rescaled here, so 2 with
    ''' MegaWattHours means 2 MWh.
    ''' </summary>
    Public Sub New(ByVal Value As Decimal, ByVal Unit As FuelConsumption.Unit)
        MyBase.New(Value, Unit)
        mboolCalculateFuelFlow = False
    End Sub

    ''' <summary>
    ''' Creates a copy of the provided FuelConsumption instance
    ''' </summary>
    ''' <param name="copie">The FuelConsumption instance to be copied</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal copie As FuelConsumption)
        ' Passes the source's value and its current unit, so the copy keeps the unit the source is
        ' displayed in.
        Me.New(copie.Value, copie.mobjCurrentUnit)
    End Sub

    ''' <summary>
    ''' Cloning goes through the copy constructor and therefore carries over the value and current
    ''' unit.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return New FuelConsumption(Me)
    End Function

    ''' <summary>
    ''' Each instance starts with its own 0 kg/s MassFlow.
    ''' </summary>
    Private mobjFlow As MassFlow = New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
    Public Property Flow() As MassFlow
        Get
            Return mobjFlow
        End Get
        Set(ByVal value As MassFlow)
            mobjFlow = value
        End Set
    End Property

    Private mboolCalculateFuelFlow As Boolean = False

    ''' <summary>
    ''' Accumulates in this instance's current unit by reading each operand in that unit. With this
    ''' = 1 MWh and an operand of 3.6 GJ, the operand reads as 3.6 / 3.6 = 1 MWh, giving 2 MWh. With
    ''' no operands, the result equals this value.
    ''' </summary>
    Public Function Add(ByVal ParamArray Fuels() As FuelConsumption) As FuelConsumption
        Dim lValue As Decimal = Me(mobjCurrentUnit)
        ' An invalid own value is returned as it stands, so the marker it holds is kept.
        If Not IsValidNumber(lValue) Then Return New FuelConsumption(lValue, mobjCurrentUnit)
        For Each lFuel As FuelConsumption In Fuels
            ' One invalid operand ends the loop, and the result is NOT_VALID_NUMBER whatever the
            ' other operands hold.
            If Not UnitUtil.IsValidNumber(lFuel) Then Return New FuelConsumption(NOT_VALID_NUMBER, mobjCurrentUnit)
            lValue += lFuel(mobjCurrentUnit)
        Next
        Return New FuelConsumption(lValue, mobjCurrentUnit)
    End Function

    ''' <summary>
    ''' Mirrors Add with subtraction. For example, 5 GJ minus 1 MWh gives 5 - 3.6 = 1.4 GJ.
    ''' </summary>
    Public Function Substract(ByVal ParamArray Fuels() As FuelConsumption) As FuelConsumption
        Dim lValue As Decimal = Me(mobjCurrentUnit)
        If Not IsValidNumber(lValue) Then Return New FuelConsumption(lValue, mobjCurrentUnit)
        For Each lFuel As FuelConsumption In Fuels
            If Not UnitUtil.IsValidNumber(lFuel) Then Return New FuelConsumption(NOT_VALID_NUMBER, mobjCurrentUnit)
            lValue -= lFuel(mobjCurrentUnit)
        Next
        Return New FuelConsumption(lValue, mobjCurrentUnit)
    End Function

    ''' <summary>
    ''' The result takes Value1's current unit, so operand order decides the unit of the sum.
    ''' </summary>
    Public Shared Operator +(ByVal Value1 As FuelConsumption, ByVal Value2 As FuelConsumption) As FuelConsumption
        Return Value1.Add(Value2)
    End Operator

    Public Shared Operator -(ByVal Value1 As FuelConsumption, ByVal Value2 As FuelConsumption) As FuelConsumption
        Return Value1.Substract(Value2)
    End Operator

    ''' <summary>
    ''' Builds a temporary instance in From and reads it back in To. For example, 7.2 GJ to MWh
    ''' gives 7.2 / 3.6 = 2.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Decimal, ByVal From As FuelConsumption.Unit, ByVal [To] As FuelConsumption.Unit) As Decimal
        If From Is Nothing Or [To] Is Nothing Then Return NOT_VALID_NUMBER
        Return (New FuelConsumption(value, From))([To])
    End Function

    ''' <summary>
    ''' NaN has no Decimal form, so it is swapped for the invalid marker and reported back as NaN
    ''' instead of being converted.
    ''' </summary>
    Public Shared Function Convert(ByVal value As Double, ByVal From As FuelConsumption.Unit, ByVal [To] As FuelConsumption.Unit) As Double
        If From Is Nothing Or [To] Is Nothing Then Return NOT_VALID_NUMBER_DOUBLE
        Dim val As Decimal
        If Double.IsNaN(value) Then
            val = NOT_VALID_NUMBER_DECIMAL
        Else
            val = value
        End If
        Dim lCelsiusValue = New FuelConsumption(val, From)
        If lCelsiusValue.Value = NOT_VALID_NUMBER_DECIMAL Then
            Return Double.NaN
        Else
            Return lCelsiusValue([To])
        End If
    End Function

    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return FuelConsumption.Unit.BaseUnit
        End Get
    End Property

    Public MustInherit Class Unit
        Inherits AMeasure.Unit

        Public Shared Gigajoule As FuelConsumption.Unit = New mGigajoule
        Public Shared MegaWattHours As FuelConsumption.Unit = New mMWh
        Public Shared MMBTU As FuelConsumption.Unit = New mMMBTU
        ''' <summary>
        ''' Shared fields initialise in declaration order, so Gigajoule already exists when BaseUnit
        ''' is assigned.
        ''' </summary>
        Public Shared BaseUnit As Unit = Unit.Gigajoule

#Region "Conversion factors"
        ''' <summary>
        ''' Number of GJ in one MWh. MWh multiplies by it on the way to the base unit and divides by
        ''' it on the way back.
        ''' </summary>
        Private Const GigaJoule_TO_MegaWattHours = 3.6D
        ''' <summary>
        ''' Number of MMBTU in one GJ, used in the opposite direction to the MWh factor. For
        ''' example, 10 GJ gives 9.47817 MMBTU.
        ''' </summary>
        Private Const GigaJoule_TO_MMBTU = 0.947817D
#End Region

        ''' <summary>
        ''' Being private, this constructor limits unit creation to the nested classes. MMBTU passes
        ''' a precision bonus of 1, while the others pass 0.
        ''' </summary>
        Private Sub New(ByVal Symbol As String, ByVal Denotation As String, Optional ByVal DecimalPrecisionBonus As Integer = 0)
            MyBase.New(Symbol, Denotation)
            mintDecimalPrecisionBonus = DecimalPrecisionBonus
        End Sub

        Public Overrides ReadOnly Property AllUnits() As IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit)(New AUnit() {Unit.Gigajoule, Unit.MegaWattHours, Unit.MMBTU})
            End Get
        End Property

        ''' <summary>
        ''' The index is ignored, and every grouping is the full unit list.
        ''' </summary>
        Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                Return AllUnits
            End Get
        End Property

        Protected Class mGigajoule
            Inherits Unit
            Public Sub New()
                MyBase.New("GJ", "Gigajoule", 0)
            End Sub

            ''' <summary>
            ''' GJ is the base unit, so both directions return the value unchanged.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value
            End Function
        End Class

        Protected Class mMWh
            Inherits Unit
            Public Sub New()
                MyBase.New("MWh", "MegaWattHours", 0)
            End Sub

            ''' <summary>
            ''' Divides by the factor. For example, 7.2 GJ gives 2 MWh.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / GigaJoule_TO_MegaWattHours
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * GigaJoule_TO_MegaWattHours
            End Function
        End Class

        Protected Class mMMBTU
            Inherits Unit
            Public Sub New()
                MyBase.New("MMBTU", "MMBTU", 1)
            End Sub

            ''' <summary>
            ''' Multiplies by the factor. ToBaseUnit below divides by it, so a round trip returns
            ''' the starting value up to Decimal rounding.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value * GigaJoule_TO_MMBTU
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
                Return Value / GigaJoule_TO_MMBTU
            End Function
        End Class
    End Class

End Class
