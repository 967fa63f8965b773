' Models a density with kilograms per cubic metre as the base unit. Each nested unit object
' converts to and from kg/m³, and a Density is read in another unit by going through that base.
' Two shared factories derive a density from physical inputs: water from a temperature, and a gas
' from pressure, molar mass and temperature. Either factory returns a Density holding
' UnitUtil.INVALID_NUMBER when a guard fails or the arithmetic throws. The shared Convert
' overloads wrap a raw number in a temporary Density so they reuse the same path.
Imports System.Collections.Generic

''' <summary>
''' Represents the density of a material.
''' </summary>
''' <remarks>The density is a number that expresses the ratio of mass to volume.</remarks>
Public Class Density
	Inherits AMeasure

#Region " STATIC MEMBERS "
	Public Const Denotation As String = "Density"

	Public Shared OilDensity As New Density(900, Density.Unit.KiloPerCubicMeter)

	''' <summary>
	''' An utility function that arithmetically deduce the density of water in function of its temperature.
	''' </summary>
	''' <param name="Temperature">The const temperature for which the density will be calculated.</param>
	Public Shared Function GenerateWaterDensity(ByVal Temperature As Temperature) As Density

		' This guard and the sentinel check below both turn an unusable temperature into an
		' invalid density instead of passing it to the formula.
		If Not UnitUtil.IsValidNumber(Temperature) Then
			Return New Density(UnitUtil.INVALID_NUMBER)
		End If
		Try
			If Temperature.Value = UnitUtil.INVALID_NUMBER Then
				Return New Density(UnitUtil.INVALID_NUMBER)
			End If

			' Comprised between 0°C to 100°C
			Dim Value As Decimal = CType(1000 * (1 - (((Temperature(Temperature.Unit.Celsius) + 288.9414) / (508929.2 * (Temperature(Temperature.Unit.Celsius) + 68.12963))) * ((Temperature(Temperature.Unit.Celsius) - 3.9863) ^ 2))), Decimal)
			Return New Density(Value, Density.Unit.KiloPerCubicMeter)
		Catch e As Exception
			Return New Density(UnitUtil.INVALID_NUMBER)
		End Try
	End Function

	Public Shared Function GenerateGasDensity(ByVal Pressure As Pressure, ByVal MolarMass As Decimal, ByVal Temperature As Temperature) As Density
		If Not UnitUtil.AreValidNumbers(Pressure, Temperature) Then
			Return New Density(UnitUtil.INVALID_NUMBER)
		End If

		If Not UnitUtil.IsValidNumber(MolarMass) Then
			Return New Density(UnitUtil.INVALID_NUMBER)
		End If

		Try
			' gas  additional constants.
			Dim R As Decimal = 8.314

			' This is ideal-gas density, P·M/(R·T) in kg/m³, with MolarMass given in g/mol, hence
			' the division by 1000. For example, 101325 Pa, 28.97 g/mol and 273.15 K give 2935.385
			' / 2270.969 ≈ 1.2926 kg/m³. A temperature of zero kelvin makes the divisor zero, and
			' the resulting exception ends in the Catch.
			Dim Value As Decimal = ((Pressure(Pressure.Unit.Pascals) * (MolarMass / 1000)) / (R * Temperature(Temperature.Unit.Kelvin)))
			Return New Density(Value, Density.Unit.KiloPerCubicMeter)
		Catch e As Exception
			Return New Density(UnitUtil.INVALID_NUMBER)
		End Try
	End Function

#End Region

	Public Overrides Function Clone() As Object
		Return New Density(Me)
	End Function

	''' <summary>
	''' Represents all the defined way to represent a density.
	''' </summary>
	Public MustInherit Class Unit
		Inherits AMeasure.Unit

		Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0

		''' <summary>
		''' Handed to the integer-symbol base constructor instead of a symbol string.
		''' </summary>
		Private Const STR_POUNDS_SQUARE_FEET As Integer = 11059

		Public Shared KiloPerCubicMeter As Density.Unit = New mKiloPerCubicMeter
		Public Shared GramsPerCubicCentimeter As Density.Unit = New mGramsPerCubicCentimeter
		Public Shared PoundsPerCubicFoot As Density.Unit = New mPoundsPerCubicFoot

		Private Const KILOGRAMPERMETER_TO_GRAMPERCM As Decimal = 0.001
		Private Const KILOGRAMPERMETRE_TO_POUNDSPERFOOT As Decimal = 0.0624279606

		''' <summary>
		''' Shared initialisers run in declaration order, so BaseUnit must stay below
		''' KiloPerCubicMeter or it would hold Nothing.
		''' </summary>
		Public Shared BaseUnit As Density.Unit = KiloPerCubicMeter

		Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
			Get
				Return New List(Of AUnit) From {KiloPerCubicMeter, GramsPerCubicCentimeter, PoundsPerCubicFoot}
			End Get
		End Property

		''' <summary>
		''' Index 1 gives only kg/m³ and lb/ft³. Any other index, including DEFAULT_UNITS_LIST_INDEX
		''' 0, gives all three units.
		''' </summary>
		Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
			Get
				Dim List As New List(Of AUnit)
				Select Case Index
					Case 1
						List.Add(KiloPerCubicMeter)
						List.Add(PoundsPerCubicFoot)

					Case Else
						List = AllUnits
				End Select
				Return List
			End Get
		End Property

		Private Sub New(ByVal Symbol As String, ByVal Denotation As String, ByVal DecimalPrecisionBonus As Integer)
			MyBase.New(Symbol, Denotation)
			' Stored in an inherited field: 2 for kg/m³ and lb/ft³, and 1 for g/cm³.
			mintDecimalPrecisionBonus = DecimalPrecisionBonus
		End Sub

		Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String, ByVal DecimalPrecisionBonus As Integer)
			MyBase.New(SymbolIndex, Denotation)
			mintDecimalPrecisionBonus = DecimalPrecisionBonus
		End Sub

		Protected Class mKiloPerCubicMeter
			Inherits Density.Unit

			Public Sub New()
				MyBase.New("kg/m³", "KiloPerCubicMeter", 2)
			End Sub

			Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value
			End Function
			Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value
			End Function
		End Class
		Protected Class mGramsPerCubicCentimeter
			Inherits Density.Unit

			Public Sub New()
				MyBase.New("g/cm³", "GramsPerCubicCentimeter", 1)
			End Sub

			Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
				' 1000 kg/m³ × 0.001 = 1 g/cm³, and ToBaseUnit divides by the same factor. The
				' lb/ft³ unit works the same way, with 1000 kg/m³ giving 62.4279606.
				Return Value * KILOGRAMPERMETER_TO_GRAMPERCM
			End Function
			Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value / KILOGRAMPERMETER_TO_GRAMPERCM
			End Function
		End Class
		Protected Class mPoundsPerCubicFoot
			Inherits Density.Unit

			Public Sub New()
				MyBase.New(STR_POUNDS_SQUARE_FEET, "PoundsPercubicFoot", 2)
			End Sub

			Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value * KILOGRAMPERMETRE_TO_POUNDSPERFOOT
			End Function
			Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value / KILOGRAMPERMETRE_TO_POUNDSPERFOOT
			End Function
		End Class
	End Class

#Region " CONSTRUCTORS "
	Public Sub New(ByVal Value As Decimal)
		Me.New(Value, Density.Unit.BaseUnit)
	End Sub
	Public Sub New(ByVal Value As Decimal, ByVal Unit As Density.Unit)
		MyBase.New(Value, Unit)
	End Sub
	Public Sub New(ByVal Copie As Density)
		' Keeps the source's current unit along with its value.
		Me.New(Copie.Value, Copie.mobjCurrentUnit)
	End Sub
	Public Sub New()
		Me.New(0)
	End Sub
	Public Sub New(ByVal Base As Density, ByVal Proposed As Density)
		MyBase.New(Base, Proposed)
	End Sub
#End Region

	Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
		Get
			Return Density.Unit.BaseUnit
		End Get
	End Property

	' // Re-declaration of the Convert method.
	Public Shared Shadows Function Convert(ByVal value As Decimal, ByVal From As Density.Unit, ByVal [To] As Density.Unit) As Decimal
		' A missing unit yields the INVALID_NUMBER sentinel rather than an exception; Or evaluates
		' both tests.
		If From Is Nothing Or [To] Is Nothing Then
			Return UnitUtil.INVALID_NUMBER
		End If
		Dim Current As Density = New Density(value, From)
		Return Current([To])
	End Function
	Public Shared Shadows Function Convert(ByVal value As Double, ByVal From As Density.Unit, ByVal [To] As Density.Unit) As Double
		If From Is Nothing Or [To] Is Nothing Then
			Return UnitUtil.INVALID_NUMBER2
		End If

		Dim deciValue As Decimal
		If Double.IsNaN(value) Then
			deciValue = UnitUtil.INVALID_NUMBER
		Else
			' New Decimal throws OverflowException for infinities or values beyond Decimal's
			' range, and this method does not catch it. NaN instead maps to the sentinel and comes
			' back as NaN.
			deciValue = New Decimal(value)
		End If
		Dim MeasureObject As Density = New Density(deciValue, From)
		' When the current value is invalid, the value cannot be convert, return NaN.
		If MeasureObject.Value = UnitUtil.INVALID_NUMBER Then
			Return Double.NaN
		End If
		Return Decimal.ToDouble(MeasureObject([To]))
	End Function
End Class
