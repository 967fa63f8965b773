''' <summary>
''' Represents an electric power.
''' </summary>
Public Class ElectricPower
	Inherits AMeasure

#Region " STATIC MEMBERS "
	Public Const Denotation As String = "Electric power"
#End Region

#Region " UNITS "
	''' <summary>
	''' Represents all the defined way to represent a Electric Power.
	''' </summary>
	Public MustInherit Class Unit
		Inherits AMeasure.Unit

		''' <summary>
		''' Default grouping index; 2 selects the kW and hp pair in Grouping.
		''' </summary>
		Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 2
		''' <summary>
		''' 1 kW gives 1.34102209 hp, and ToBaseUnit divides by the same factor.
		''' </summary>
		Private Const KILOWATT_TO_HORSEPOWER As Decimal = 1.34102209
		''' <summary>
		''' 1000 kW times this factor gives 3.412 MMBTU/h.
		''' </summary>
		Private Const KILOWATT_TO_MBTUPERHOUR As Decimal = 0.003412

		Public Shared KiloWatt As Unit = New mKiloWatt
		Public Shared HorsePower As Unit = New mHorsePower
		''' <summary>
		''' Shared fields initialise in declaration order, so BaseUnit must stay after KiloWatt.
		''' MBTUPerHour may follow it because BaseUnit does not refer to it.
		''' </summary>
		Public Shared BaseUnit As Unit = KiloWatt
		Public Shared MBTUPerHour As Unit = New mMBTUPerHour

		Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
			MyBase.New(Symbol, Denotation)
		End Sub

		Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
			Get
				Return New List(Of AUnit) From {KiloWatt, HorsePower, MBTUPerHour}
			End Get
		End Property

		''' <summary>
		''' Only index 2 narrows the set, to kW and hp without MMBTU/h. Index 1 and any other value
		''' return the full AllUnits list.
		''' </summary>
		Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
			Get
				Dim List As New List(Of AUnit)

				Select Case Index
					Case 1
						Return AllUnits

					Case 2
						List.Add(KiloWatt)
						List.Add(HorsePower)

					Case Else
						Return AllUnits
				End Select


				Return List
			End Get
		End Property

		Protected Class mHorsePower
			Inherits Unit

			Public Sub New()
				MyBase.New("hp", "Horse power")
			End Sub

			Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value * KILOWATT_TO_HORSEPOWER
			End Function
			Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value / KILOWATT_TO_HORSEPOWER
			End Function
		End Class

		Protected Class mKiloWatt
			Inherits Unit

			Public Sub New()
				' kW is the identity unit, so values stored in it pass through unchanged.
				MyBase.New("kW", "KiloWatt")
			End Sub

			Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value
			End Function
			Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value
			End Function
		End Class

		Protected Class mMBTUPerHour
			Inherits Unit

			Public Sub New()
				MyBase.New("MMBTU/h", "Million BTU per hour")
			End Sub

			Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
				Return Value * KILOWATT_TO_MBTUPERHOUR
			End Function

			Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
				Return Value / KILOWATT_TO_MBTUPERHOUR
			End Function
		End Class
	End Class
#End Region


	Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
		Get
			Return ElectricPower.Unit.BaseUnit
		End Get
	End Property

#Region " CONSTRUCTORS "
	Public Sub New(ByVal Value As Decimal)
		' A bare value is taken as kW.
		Me.New(Value, ElectricPower.Unit.BaseUnit)
	End Sub
	Public Sub New(ByVal Value As Decimal, ByVal Unit As ElectricPower.Unit)
		MyBase.New(Value, Unit)
	End Sub
	Public Sub New(ByVal Copie As ElectricPower)
		' Copies the value together with the source's current unit.
		Me.New(Copie.Value, Copie.mobjCurrentUnit)
	End Sub
	Public Sub New()
		Me.New(0)
	End Sub
	Public Sub New(ByVal Base As ElectricPower, ByVal Proposed As ElectricPower)
		MyBase.New(Base, Proposed)
	End Sub
#End Region

	Public Overrides Function Clone() As Object
		Return New ElectricPower(Me)
	End Function

	' // Re-declaration of the Convert method.
	Public Shared Shadows Function Convert(ByVal value As Decimal, ByVal From As ElectricPower.Unit, ByVal [To] As ElectricPower.Unit) As Decimal
		' A null unit gives the INVALID_NUMBER sentinel. The check uses non-short-circuit Or, so
		' both sides are evaluated.
		If From Is Nothing Or [To] Is Nothing Then
			Return UnitUtil.INVALID_NUMBER
		End If
		Dim Current As ElectricPower = New ElectricPower(value, From)
		' Reading the temporary measure with [To] yields the value expressed in that unit.
		Return Current([To])
	End Function
	Public Shared Shadows Function Convert(ByVal value As Double, ByVal From As ElectricPower.Unit, ByVal [To] As ElectricPower.Unit) As Double
		If From Is Nothing Or [To] Is Nothing Then
			Return UnitUtil.INVALID_NUMBER2
		End If

		Dim deciValue As Decimal
		If Double.IsNaN(value) Then
			deciValue = UnitUtil.INVALID_NUMBER
		Else
			' New Decimal throws OverflowException for infinities or values outside Decimal's
			' range, and this method lets it propagate.
			deciValue = New Decimal(value)
		End If
		Dim MeasureObject As ElectricPower = New ElectricPower(deciValue, From)
		' When the current value is invalid, the value cannot be convert, return NaN.
		If MeasureObject.Value = UnitUtil.INVALID_NUMBER Then
			Return Double.NaN
		End If
		Return Decimal.ToDouble(MeasureObject([To]))
	End Function
End Class
