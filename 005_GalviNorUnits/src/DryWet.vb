' Converts a quantity between a dry basis, which is the base unit, and a wet basis, using
' reciprocal formulas rather than a fixed factor. The Wet unit clamps inputs at 0 and, when
' converting back to dry, at 100, so its conversions never divide by zero. Construction, cloning
' and the shared Convert overloads follow the same pattern as the other measures: they wrap a
' number in a temporary DryWet and read it back in the target unit.
Imports System.Collections.Generic

''' <summary>
''' Represents a quantity expressed on a dry or a wet basis.
''' </summary>
Public Class DryWet
	Inherits AMeasure

#Region " STATIC MEMBERS "
	Public Const Denotation As String = "DryWet"
#End Region

#Region " UNITS "
	''' <summary>
	''' Represents all the defined way to represent a dry or wet basis.
	''' </summary>
	Public MustInherit Class Unit
		Inherits AMeasure.Unit

		''' <summary>
		''' Both symbol values go to the integer-symbol base constructor in place of literal symbol
		''' text.
		''' </summary>
		Private Const STR_DRY As Integer = 11033
		Private Const STR_WET As Integer = 11034

		Public Shared Dry As DryWet.Unit = New mDry
		Public Shared Wet As DryWet.Unit = New mWet

		''' <summary>
		''' Declared below Dry so the shared initialiser sees the already built instance. It is
		''' typed as AMeasure.Unit rather than DryWet.Unit.
		''' </summary>
		Public Shared BaseUnit As AMeasure.Unit = Dry

		Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
			Get
				Return New List(Of AUnit) From {Dry, Wet}
			End Get
		End Property

		''' <summary>
		''' The index is ignored; every call returns both units.
		''' </summary>
		Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
			Get
				Return AllUnits
			End Get
		End Property

		Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
			MyBase.New(Symbol, Denotation)
		End Sub

		Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
			MyBase.New(SymbolIndex, Denotation)
		End Sub

		Protected Class mDry
			Inherits DryWet.Unit

			Public Sub New()
				MyBase.New(STR_DRY, "Dryunit")
			End Sub

			Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value
			End Function
			Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
				Return Value
			End Function
		End Class
		Protected Class mWet
			Inherits DryWet.Unit

			Public Sub New()
				MyBase.New(STR_WET, "WetUnit")
			End Sub

			Public Overrides Function FromBaseUnit(ByVal Value As Decimal) As Decimal
				If Value <= 0 Then
					Return 0
				Else
					' Converts dry to wet: 25 on a dry basis gives 100 / (1 + 4) = 20. Zero or
					' negative input has already returned 0, before 100 / Value could divide by
					' zero.
					Return 100 / (1 + (100 / Value))
				End If
			End Function
			Public Overrides Function ToBaseUnit(ByVal Value As Decimal) As Decimal
				If Value <= 0 Then
					Return 0
				ElseIf Value >= 100 Then
					Return 100
				Else
					Return 100 / ((100 / Value) - 1)
				End If
			End Function
		End Class
	End Class
#End Region

#Region " CONSTRUCTORS "
	Public Sub New(ByVal Value As Decimal)
		Me.New(Value, DryWet.Unit.BaseUnit)
	End Sub
	Public Sub New(ByVal Value As Decimal, ByVal Unit As DryWet.Unit)
		MyBase.New(Value, Unit)
	End Sub
	Public Sub New(ByVal Copie As DryWet)
		Me.New(Copie.Value, Copie.mobjCurrentUnit)
	End Sub
	Public Sub New()
		Me.New(0)
	End Sub
	Public Sub New(ByVal Base As DryWet, ByVal Proposed As DryWet)
		MyBase.New(Base, Proposed)
	End Sub
#End Region

	Public Overrides Function Clone() As Object
		Return New DryWet(Me)
	End Function

	Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
		Get
			Return DryWet.Unit.BaseUnit
		End Get
	End Property

	' // Re-declaration of the Convert method.
	Public Shared Shadows Function Convert(ByVal value As Decimal, ByVal From As DryWet.Unit, ByVal [To] As DryWet.Unit) As Decimal
		If From Is Nothing Or [To] Is Nothing Then
			Return UnitUtil.INVALID_NUMBER
		End If
		Dim Current As DryWet = New DryWet(value, From)
		Return Current([To])
	End Function
	Public Shared Shadows Function Convert(ByVal value As Double, ByVal From As DryWet.Unit, ByVal [To] As DryWet.Unit) As Double
		If From Is Nothing Or [To] Is Nothing Then
			Return UnitUtil.INVALID_NUMBER2
		End If

		Dim deciValue As Decimal
		' NaN is mapped to the sentinel so the check below can report it as NaN. A null unit
		' instead returns INVALID_NUMBER2.
		If Double.IsNaN(value) Then
			deciValue = UnitUtil.INVALID_NUMBER
		Else
			deciValue = New Decimal(value)
		End If
		Dim MeasureObject As DryWet = New DryWet(deciValue, From)
		' When the current value is invalid, the value cannot be convert, return NaN.
		If MeasureObject.Value = UnitUtil.INVALID_NUMBER Then
			Return Double.NaN
		End If
		Return Decimal.ToDouble(MeasureObject([To]))
	End Function
End Class
