''' <summary>
''' Represents a pressure as an AMeasure whose base unit is absolute kilopascals, with absolute and
''' gauge forms of Pa, kPa, MPa, psi and bar plus absolute atmospheres. Gauge units subtract a fixed
''' 101.325 kPa atmosphere from the absolute base value before scaling and add it back after
''' unscaling, so any conversion between a gauge and an absolute unit goes through that offset.
''' MakeGaugeUnit and MakeAtmosphericUnit swap a unit for its counterpart by reference, and the
''' shared Convert methods build a temporary Pressure in the source unit and read it through its
''' default member in the target unit.
''' </summary>
Public Class Pressure : Inherits AMeasure
    Public Const Denotation As String = "Pressure"
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.Baseunit
        End Get
    End Property

    Public Sub New(Value As Decimal)
        ' A value given without a unit is read as absolute kPa, the base unit.
        MyClass.New(Value, Unit.Baseunit)
    End Sub

    Public Sub New(Value As Decimal, Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    Public Sub New(Copie As Pressure)
        MyClass.New(Copie.Value, DirectCast(Copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        ' Zero absolute kPa lies below one atmosphere, so read as kPa(g) it is -101.325.
        MyClass.New(0D)
    End Sub

    Public Sub New(Base As Pressure, Proposed As Pressure)
        MyBase.New(Base, Proposed)
    End Sub

    Public Overrides Function Clone() As Object
        Return New Pressure(Me)
    End Function

    ''' <summary>
    ''' Convert a unit to his "gauge" equivalent
    ''' </summary>
    ''' <param name="Unit">unit to convert</param>
    ''' <returns>The "gauge" unit</returns>
    ''' <remarks>if the convertion is not yet supported, the original unit is returned</remarks>
    Public Shared Function MakeGaugeUnit(Unit As Unit) As Unit
        ' Matching uses reference identity, which works because each unit is a single shared
        ' instance; Unit.bar reads the shared field even though the parameter is also named Unit.
        If Unit Is Unit.bar Then Return Unit.barG
        If Unit Is Unit.KiloPascal Then Return Unit.KiloPascalG
        If Unit Is Unit.Pascals Then Return Unit.PascalG
        If Unit Is Unit.psi Then Return Unit.psiG
        If Unit Is Unit.MegaPascal Then Return Unit.MegaPascalG

        ' Atmospheres and units already in gauge form have no mapping and come back unchanged.
        Return Unit
    End Function
    ''' <summary>
    ''' Convert a unit to his "atmospheric" equivalent
    ''' </summary>
    ''' <param name="Unit">unit to convert</param>
    ''' <returns>The "atmospheric" unit</returns>
    ''' <remarks>if the convertion is not yet supported, the original unit is returned</remarks>
    Public Shared Function MakeAtmosphericUnit(Unit As Unit) As Unit
        If Unit Is Unit.barG Then Return Unit.bar
        If Unit Is Unit.KiloPascalG Then Return Unit.KiloPascal
        If Unit Is Unit.PascalG Then Return Unit.Pascals
        If Unit Is Unit.psiG Then Return Unit.psi
        If Unit Is Unit.MegaPascalG Then Return Unit.MegaPascal

        ' Absolute units and atmospheres come back unchanged.
        Return Unit
    End Function
    ''' <summary>
    ''' Converts from one unit to another
    ''' </summary>
    ''' <param name="value">value to convert</param>
    ''' <param name="From">Unit of the uncoverted value</param>
    ''' <param name="To">Unit to convert to</param>
    ''' <returns>Value converted</returns>
    ''' <remarks>units must be part of the same class</remarks>
    Public Shared Function Convert(value As Decimal, From As Unit, [To] As Unit) As Decimal
        ' Either unit being Nothing yields Decimal.MaxValue rather than an exception.
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim MyUnit As New Pressure(value, From)

        Return MyUnit([To])
    End Function
    ''' <summary>
    ''' Converts from one unit to another
    ''' </summary>
    ''' <param name="value">value to convert</param>
    ''' <param name="From">Unit of the uncoverted value</param>
    ''' <param name="To">Unit to convert to</param>
    ''' <returns>Value converted</returns>
    ''' <remarks>units must be part of the same class</remarks>
    Public Shared Function Convert(value As Double, From As Unit, [To] As Unit) As Double
        ' The null-unit result is Decimal.MaxValue as a double, not NaN.
        If From Is Nothing Or [To] Is Nothing Then Return CDbl(Decimal.MaxValue)
        ' NaN has no Decimal form, so it is carried as Decimal.MaxValue and reported as NaN on the
        ' next line; CDec throws OverflowException for doubles beyond the Decimal range.
        Dim MyUnit As New Pressure(If(Double.IsNaN(value), Decimal.MaxValue, CDec(value)), From)

        If MyUnit.Value = Decimal.MaxValue Then Return Double.NaN
        Return CDbl(MyUnit([To]))
    End Function

    ''' <summary>
    ''' Base class for pressure units. Any new unit must inherit from this class.
    ''' </summary>
    Public MustInherit Class Unit : Inherits AMeasure.Unit
        ''' <summary>
        ''' Grouping(4) is the eight-unit list of Pa, kPa, psi and bar in absolute and gauge form,
        ''' leaving out MPa and atmospheres.
        ''' </summary>
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 4
        Public Shared Pascals As Unit = New mPascals()
        Public Shared KiloPascal As Unit = New mKiloPascals()
        Public Shared psi As Unit = New mpsi()
        Public Shared Atmospheres As Unit = New mAtmospheres()
        Public Shared bar As Unit = New mbar()

        Public Shared PascalG As Unit = New mPascalsG()
        Public Shared KiloPascalG As Unit = New mKiloPascalsG()
        Public Shared MegaPascal As Unit = New mMegaPascals()
        Public Shared MegaPascalG As Unit = New mMegaPascalsG()
        Public Shared psiG As Unit = New mpsiG()
        Public Shared barG As Unit = New mBarG()

        ''' <summary>
        ''' Declared after KiloPascal because shared fields initialize in order; placed earlier it
        ''' would be Nothing.
        ''' </summary>
        Public Shared Baseunit As Unit = KiloPascal

        ''' <summary>
        ''' One standard atmosphere in kPa, the offset between absolute and gauge values.
        ''' </summary>
        Private Const ATMOSPHERE As Decimal = 101.325D
        Private Const KILOPASCAL_TO_MEGAPASCAL As Decimal = 0.001D
        Private Const KILOPASCALS_TO_PASCALS As Decimal = 1000D
        Private Const KILOPASCALS_TO_PSI As Decimal = 0.145038D
        ''' <summary>
        ''' Applied to one atmosphere this gives 101.325 × 0.009869 = 0.999976425 atm.
        ''' </summary>
        Private Const KILOPASCALS_TO_ATMOSPHERES As Decimal = 0.009869D
        Private Const KILOPASCALS_TO_BAR As Decimal = 0.01D

        Private Sub New(Symbol As String, Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of GalviNor.Units.AUnit)
            Get
                ' A new list on each read, with each unit's absolute form before its gauge form
                ' and atmospheres last.
                Return New List(Of AUnit) From {Pascals, PascalG, KiloPascal, KiloPascalG, MegaPascal, MegaPascalG, psi, psiG, bar, barG, Atmospheres}
            End Get
        End Property

        ''' <summary>
        ''' Index 1 gives kPa(g) and psig, 2 gives six psi, kPa and bar units, 3 gives psia and kPa,
        ''' 4 gives the default eight; any other index, including 0 and negatives, gives all eleven
        ''' units.
        ''' </summary>
        Default Public Overrides ReadOnly Property Grouping(Index As Integer) As System.Collections.Generic.IEnumerable(Of GalviNor.Units.AUnit)
            Get
                Dim lst As New List(Of AUnit)
                Select Case Index
                    Case 1
                        lst.Add(KiloPascalG)
                        lst.Add(psiG)
                    Case 2 'Toutes les unités usuelles anglaises
                        lst.Add(psiG)
                        lst.Add(psi)
                        lst.Add(KiloPascalG)
                        lst.Add(KiloPascal)
                        lst.Add(bar)
                        lst.Add(barG)
                    Case 3
                        lst.Add(psi)
                        lst.Add(KiloPascal)
                    Case 4
                        lst.Add(Pascals)
                        lst.Add(PascalG)
                        lst.Add(KiloPascal)
                        lst.Add(KiloPascalG)
                        lst.Add(psi)
                        lst.Add(psiG)
                        lst.Add(bar)
                        lst.Add(barG)
                    Case Else
                        Return AllUnits
                End Select
                Return lst
            End Get
        End Property

        Protected Class mKiloPascals : Inherits Unit
            Public Sub New()
                MyBase.New("kPa", "kilo Pascals")
            End Sub

            ''' <summary>
            ''' This is the base unit itself, so both directions are the identity.
            ''' </summary>
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function
        End Class
        Protected Class mKiloPascalsG : Inherits Unit
            Public Sub New()
                MyBase.New("kPa(g)", "Kilo pascal gauge")
            End Sub

            ''' <summary>
            ''' Absolute to gauge: e.g. 201.325 kPa absolute becomes 100 kPa(g); a value below one
            ''' atmosphere gives a negative gauge reading.
            ''' </summary>
            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value - ATMOSPHERE
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value + ATMOSPHERE
            End Function
        End Class
        Protected Class mMegaPascals : Inherits Unit
            Public Sub New()
                MyBase.New("MPa", "mega pascals")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value * KILOPASCAL_TO_MEGAPASCAL
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCAL_TO_MEGAPASCAL
            End Function
        End Class
        Protected Class mMegaPascalsG : Inherits Unit
            Public Sub New()
                MyBase.New("MPa(g)", "mega pascals gauge")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' The offset is removed in kPa before scaling, e.g. 1101.325 kPa becomes 1000 ×
                ' 0.001 = 1 MPa(g).
                Return (Value - ATMOSPHERE) * KILOPASCAL_TO_MEGAPASCAL
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' Inverse order: unscale to kPa first, then add the atmosphere, so 1 MPa(g)
                ' returns to 1101.325 kPa.
                Return (Value / KILOPASCAL_TO_MEGAPASCAL) + ATMOSPHERE
            End Function
        End Class
        Protected Class mPascals : Inherits Unit
            Public Sub New()
                MyBase.New("Pa", "Pascals")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value * KILOPASCALS_TO_PASCALS
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCALS_TO_PASCALS
            End Function
        End Class
        Protected Class mPascalsG : Inherits Unit
            Public Sub New()
                MyBase.New("Pa(g)", "Pascal gauge")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. 101.425 kPa absolute gives 0.1 × 1000 = 100 Pa(g).
                Return (Value - ATMOSPHERE) * KILOPASCALS_TO_PASCALS
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return (Value / KILOPASCALS_TO_PASCALS) + ATMOSPHERE
            End Function
        End Class
        Protected Class mpsi : Inherits Unit
            Public Sub New()
                ' Absolute psi; the symbol carries the a to tell it apart from psig.
                MyBase.New("psia", "Pounds per square inches")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. 100 kPa × 0.145038 = 14.5038 psia.
                Return Value * KILOPASCALS_TO_PSI
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCALS_TO_PSI
            End Function
        End Class
        Protected Class mpsiG : Inherits Unit
            Public Sub New()
                MyBase.New("psig", "Pounds per square inches gauge")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. 200 kPa absolute gives 98.675 × 0.145038 = 14.31162465 psig.
                Return (Value - ATMOSPHERE) * KILOPASCALS_TO_PSI
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return (Value / KILOPASCALS_TO_PSI) + ATMOSPHERE
            End Function
        End Class
        Protected Class mAtmospheres : Inherits Unit
            Public Sub New()
                MyBase.New("atm", "Atmosphere")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value * KILOPASCALS_TO_ATMOSPHERES
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' Dividing by the same factor turns 1 atm into about 101.327 kPa rather than
                ' exactly ATMOSPHERE.
                Return Value / KILOPASCALS_TO_ATMOSPHERES
            End Function
        End Class
        Protected Class mbar : Inherits Unit
            Public Sub New()
                MyBase.New("bar", "Bar")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. 250 kPa × 0.01 = 2.5 bar.
                Return Value * KILOPASCALS_TO_BAR
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCALS_TO_BAR
            End Function
        End Class
        Protected Class mBarG : Inherits Unit
            Public Sub New()
                MyBase.New("bar(g)", "Bar gauge")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. 201.325 kPa absolute gives 100 × 0.01 = 1 bar(g).
                Return (Value - ATMOSPHERE) * KILOPASCALS_TO_BAR
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                ' Divides first, then adds the atmosphere, so 1 bar(g) returns to 201.325 kPa.
                Return (Value / KILOPASCALS_TO_BAR) + ATMOSPHERE
            End Function
        End Class
    End Class
End Class
