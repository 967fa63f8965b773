''' <summary>
''' Represents a cost per unit of area as an AMeasure value whose unit is one of the shared
''' SurfaceCost.Unit instances. Every constructor funnels into the base constructor with a value and
''' a unit, defaulting to dollars per square metre. Decimal.MaxValue acts as the missing-or-invalid
''' marker that Null, the arithmetic and the converters return on bad input. Add and Substract work
''' in the left operand's unit. DivideTotalCost builds a cost from a total and a Surface, and
''' ToSurfaceUnit maps a cost unit back to its area unit by symbol.
''' </summary>
Public Class SurfaceCost : Inherits AMeasure
    Public Const Denotation As String = "SurfaceCost"

#Region "Constructor"
    Public Sub New(ByVal Value As Decimal)
        Me.New(Value, Unit.Baseunit)
    End Sub 'New

    Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
        MyBase.New(Value,Unit)
    End Sub 'New

    Public Sub New(ByVal Copie As SurfaceCost)
        ' Passes the current unit along with the value, so the copy reports the same unit as the
        ' source.
        Me.New(Copie.Value,Copie.mobjCurrentUnit)
    End Sub 'New

    Public Sub New()
        Me.New(0D)
    End Sub 'New

    Public Sub New(ByVal Base As SurfaceCost, ByVal Proposed As SurfaceCost)
        MyBase.new(Base, Proposed)
    End Sub
#End Region

    Public Overrides Function Clone() As Object
        Return New SurfaceCost(Me)
    End Function


    Public Overrides ReadOnly Property GetBaseUnit As AMeasure.Unit
        Get
            Return Unit.Baseunit
        End Get
    End Property

    ''' <summary>
    ''' Decimal.MaxValue in the base unit marks a missing or invalid cost, the same value the
    ''' arithmetic and converters return on bad input.
    ''' </summary>
    Public Shared Function Null() As SurfaceCost
        Return New SurfaceCost(Decimal.MaxValue)
    End Function

    ''' <summary>
    ''' Equal only when both the base-unit amount and the current unit match: 1 $/ft² and 10.76 $/m²
    ''' share the base amount 10.76 but compare unequal.
    ''' </summary>
    Public Overloads Function Equals(ByVal value As Object) As Boolean
        If value Is Nothing Then
            Return False
        End If

        If Not TypeOf value Is SurfaceCost Then Return False

        Dim temp As SurfaceCost = CType(value, SurfaceCost)
        If Not mdecValueBaseUnit.Equals(temp.mdecValueBaseUnit) Then Return False
        If Not mobjCurrentUnit.Equals(temp.mobjCurrentUnit) Then Return False

        Return True
    End Function

#Region "Math function"

    Public Function Add(value As SurfaceCost) As SurfaceCost

        ' Certain number checks.
        If value Is Nothing Then Return New SurfaceCost(Decimal.MaxValue)
        ' A Nothing operand or an amount failing UnitUtil's check yields the marker instead of a
        ' sum.
        If Not UnitUtil.AreValidNumbers(mdecValueBaseUnit, value.mdecValueBaseUnit) Then Return New SurfaceCost(Decimal.MaxValue)

        ' Both operands are read in this instance's unit and the result keeps that unit: 10 $/m² +
        ' 1 $/ft² reads the second as 10.76 $/m², giving 20.76 $/m².
        Return New SurfaceCost(Me.Item(mobjCurrentUnit) + value.Item(mobjCurrentUnit), mobjCurrentUnit)
    End Function

    Public Function Substract(value As SurfaceCost) As SurfaceCost

        ' Certain number checks.
        If value Is Nothing Then Return New SurfaceCost(Decimal.MaxValue)
        If Not UnitUtil.AreValidNumbers(mdecValueBaseUnit, value.mdecValueBaseUnit) Then Return New SurfaceCost(Decimal.MaxValue)

        ' Same unit handling as Add: 10 $/m² − 1 $/ft² gives −0.76 $/m².
        Return New SurfaceCost(Me.Item(mobjCurrentUnit) - value.Item(mobjCurrentUnit), mobjCurrentUnit)
    End Function

    Public Shared Operator +(ByVal value1 As SurfaceCost, ByVal value2 As SurfaceCost) As SurfaceCost
        ' The result takes the left operand's unit; a Nothing left operand raises
        ' NullReferenceException instead of returning the marker.
        Return value1.Add(value2)
    End Operator

    Public Shared Operator -(ByVal value1 As SurfaceCost, ByVal value2 As SurfaceCost) As SurfaceCost
        Return value1.Substract(value2)
    End Operator


    ''' <summary>
    ''' Used to divide a total cost by a surface.
    ''' </summary>
    Public Shared Function DivideTotalCost(totalCost As Decimal, surface As Surface) As SurfaceCost
        If Not UnitUtil.IsValidNumber(totalCost) Then Return New SurfaceCost(Decimal.MaxValue, Unit.DollarPerSquareMetre)
        If surface Is Nothing Then Return New SurfaceCost(Decimal.MaxValue, Unit.DollarPerSquareMetre)

        Dim decValue As Decimal
        ' The cost unit follows the area's current unit: 500 over 50 m² gives 10 $/m², and 500
        ' over 100 ft² gives 5 $/ft². A zero area makes the Decimal division throw
        ' DivideByZeroException.
        Select Case surface.CurrentUnitSymbol
            Case Surface.Unit.SquareMetre.Symbol
                decValue = totalCost / surface(Surface.Unit.SquareMetre)
                Return New SurfaceCost(decValue, SurfaceCost.Unit.DollarPerSquareMetre)
            Case Surface.Unit.SquareCentimetre.Symbol
                decValue = totalCost / surface(Surface.Unit.SquareCentimetre)
                Return New SurfaceCost(decValue, SurfaceCost.Unit.DollarPerSquareCentimetre)
            Case Surface.Unit.SquareFeet.Symbol
                decValue = totalCost / surface(Surface.Unit.SquareFeet)
                Return New SurfaceCost(decValue, SurfaceCost.Unit.DollarPerSquareFeet)
        End Select
        Throw New InvalidOperationException("Surface unit is missing in surfacecost multiply function.")
    End Function

    ''' <summary>
    ''' Used for tou get the surface part of a surface cost unit.
    ''' </summary>
    ''' <param name="SurfaceCostUnit">The current surface cost unit.</param>
    ''' <returns>The matching surface unit.</returns>
    Public Shared Function ToSurfaceUnit(SurfaceCostUnit As SurfaceCost.Unit) As Surface.Unit
        ' Matches by symbol text, so each cost unit needs a distinct symbol; an unmatched symbol
        ' falls through to the exception.
        Select Case SurfaceCostUnit.Symbol
            Case SurfaceCost.Unit.DollarPerSquareMetre.Symbol
                Return Surface.Unit.SquareMetre
            Case SurfaceCost.Unit.DollarPerSquareCentimetre.Symbol
                Return Surface.Unit.SquareCentimetre
            Case SurfaceCost.Unit.DollarPerSquareFeet.Symbol
                Return Surface.Unit.SquareFeet
        End Select
        Throw New InvalidOperationException("Unit is missing from SurfaceUnit converter.")
    End Function

#End Region

#Region "Convert"

    Public Shared Function Convert(ByVal value As Decimal, ByVal From As Unit, ByVal [To] As Unit) As Decimal

        ' Null check.
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        ' Reuses the unit conversions by building a temporary cost in From and reading it in To: 1
        ' from $/ft² to $/m² gives 10.76.
        Dim temp As New SurfaceCost(value, From)
        Return temp([To])
    End Function 'Convert

    ''' <summary>
    ''' For GUI purposes
    ''' </summary>
    Public Shared Function Convert(ByVal value As Double, ByVal From As Unit, ByVal [To] As Unit) As Double
        ' Null check.
        If From Is Nothing Or [To] Is Nothing Then Return 7.922816251426434E+28

        Dim decValue As Decimal 
        ' NaN becomes the marker; infinities or magnitudes beyond Decimal's range make CType throw
        ' OverflowException.
        If Double.IsNaN(value) Then
            decValue = Decimal.MaxValue
        Else
            decValue = CType(value, Decimal)
        End If

        Dim temp As New SurfaceCost(decValue, From)

        ' A marker value goes back to the GUI as NaN instead of being converted.
        If temp.Value = Decimal.MaxValue Then
            Return Double.NaN
        End If

        Return CType(temp([To]), Double)
    End Function 'Convert

#End Region

End Class
