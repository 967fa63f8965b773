''' <summary>
''' Represents a pressure difference as an AMeasure in kilopascals, with Pa, MPa, psi and bar as
''' alternatives. A difference has no reference point, so every unit is a pure scale factor on the
''' base value and no atmosphere offset is applied, unlike the absolute and gauge units of Pressure.
''' Constructors end in the AMeasure constructor, and the shared Convert methods build a temporary
''' PressureDrop in the source unit and read it through its default member in the target unit.
''' </summary>
Public Class PressureDrop : Inherits AMeasure
    Public Const Denotation As String = "Pressure drop"
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.Baseunit
        End Get
    End Property

    Public Sub New(Value As Decimal)
        ' A value given without a unit is read as kPa.
        MyClass.New(Value, Unit.Baseunit)
    End Sub

    Public Sub New(Value As Decimal, Unit As Unit)
        MyBase.New(Value, Unit)
    End Sub

    Public Sub New(Copie As PressureDrop)
        MyClass.New(Copie.Value, DirectCast(Copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        MyClass.New(0D)
    End Sub

    ''' <summary>
    ''' Unlike the other measures, the first argument here is a Pressure while the second is a
    ''' PressureDrop; both go to the AMeasure constructor as they are.
    ''' </summary>
    Public Sub New(Base As Pressure, Proposed As PressureDrop)
        MyBase.New(Base, Proposed)
    End Sub

    Public Overrides Function Clone() As Object
        Return New PressureDrop(Me)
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
        ' A missing unit gives Decimal.MaxValue rather than an exception.
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim MyUnit As New PressureDrop(value, From)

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
        ' NaN is carried as Decimal.MaxValue because Decimal has no NaN, and it becomes NaN again
        ' below; doubles beyond the Decimal range make CDec throw OverflowException.
        Dim MyUnit As New PressureDrop(If(Double.IsNaN(value), Decimal.MaxValue, CDec(value)), From)

        If MyUnit.Value = Decimal.MaxValue Then Return Double.NaN
        Return CDbl(MyUnit([To]))
    End Function

    ''' <summary>
    ''' Base class for pressure drop units. Any new unit must inherit from this class.
    ''' </summary>
    Public MustInherit Class Unit : Inherits AMeasure.Unit
        ''' <summary>
        ''' Grouping ignores its index, so this default index and any other give the same list.
        ''' </summary>
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0
        Public Shared Pascals As Unit = New mPascals()
        Public Shared KiloPascal As Unit = New mKiloPascals()
        Public Shared MegaPascal As Unit = New mMegaPascals()
        Public Shared psi As Unit = New mpsi()
        Public Shared bar As Unit = New mbar()

        ''' <summary>
        ''' Must follow KiloPascal, since shared initializers run top to bottom.
        ''' </summary>
        Public Shared Baseunit As Unit = KiloPascal

        Private Const ATMOSPHERE As Decimal = 101.325D
        Private Const KILOPASCAL_TO_MEGAPASCAL As Decimal = 0.001D
        Private Const KILOPASCALS_TO_PASCALS As Decimal = 1000D
        Private Const KILOPASCALS_TO_PSI As Decimal = 0.145038D
        Private Const KILOPASCALS_TO_ATMOSPHERES As Decimal = 0.009869D
        Private Const KILOPASCALS_TO_BAR As Decimal = 0.01D

        Private Sub New(Symbol As String, Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of GalviNor.Units.AUnit)
            Get
                ' The list starts with kPa, the base unit, and is built anew on each read.
                Return New List(Of AUnit) From {KiloPascal, Pascals, MegaPascal, psi, bar}
            End Get
        End Property

        Default Public Overrides ReadOnly Property Grouping(Index As Integer) As System.Collections.Generic.IEnumerable(Of GalviNor.Units.AUnit)
            Get
                Dim lst As New List(Of AUnit)
                ' Every index, including 0 and negatives, falls to Case Else and returns all five
                ' units.
                Select Case Index
                    Case Else
                        Return AllUnits
                End Select
            End Get
        End Property

        Protected Class mKiloPascals : Inherits Unit
            Public Sub New()
                MyBase.New("kPa", "kilo Pascals")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function
        End Class
        Protected Class mPascals : Inherits Unit
            Public Sub New()
                MyBase.New("Pa", "Pascals")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. a 2 kPa drop is 2000 Pa.
                Return Value * KILOPASCALS_TO_PASCALS
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCALS_TO_PASCALS
            End Function
        End Class
        Protected Class mMegaPascals : Inherits Unit
            Public Sub New()
                MyBase.New("MPa", "mega pascals")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. 500 kPa × 0.001 = 0.5 MPa.
                Return Value * KILOPASCAL_TO_MEGAPASCAL
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCAL_TO_MEGAPASCAL
            End Function
        End Class
        Protected Class mpsi : Inherits Unit
            Public Sub New()
                ' Plain psi, with no a or g suffix, since a difference is the same in absolute and
                ' gauge terms.
                MyBase.New("psi", "Pounds per square inches")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. a 10 kPa drop is 1.45038 psi; ToBaseUnit divides by the same factor to
                ' invert it.
                Return Value * KILOPASCALS_TO_PSI
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCALS_TO_PSI
            End Function
        End Class
        Protected Class mbar : Inherits Unit
            Public Sub New()
                MyBase.New("bar", "Bar")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                ' E.g. a 50 kPa drop is 0.5 bar.
                Return Value * KILOPASCALS_TO_BAR
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / KILOPASCALS_TO_BAR
            End Function
        End Class
    End Class
End Class
