''' <summary>
''' Represents a molar mass as an AMeasure holding a decimal value and one of two units, grams per
''' mol (the base) or pounds per pound-mol. Every constructor ends in the AMeasure constructor with
''' a value and a unit. The shared Convert methods build a throw-away instance in the source unit
''' and read it back through its default member indexed by the target unit. The nested Unit class
''' owns the unit singletons, their display groupings and the to-base and from-base arithmetic that
''' conversions rely on.
''' </summary>
Public Class MolecularWeight : Inherits AMeasure
    Public Const Denotation As String = "Molecular weight"
    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    Public Sub New(value As Decimal)
        MyClass.New(value, Unit.BaseUnit)
    End Sub

    Public Sub New(value As Decimal, Unit As Unit)
        MyBase.New(value, Unit)
    End Sub

    Public Sub New(copie As MolecularWeight)
        ' Copies the value and keeps the source's unit rather than converting to the base unit.
        MyClass.New(copie.Value, DirectCast(copie.mobjCurrentUnit, Unit))
    End Sub

    Public Sub New()
        MyClass.New(0D)
    End Sub

    Public Sub New(Base As MolecularWeight, Proposed As MolecularWeight)
        MyBase.New(Base, Proposed)
    End Sub

    Public Overrides Function Clone() As Object
        Return New MolecularWeight(Me)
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
        ' A missing unit returns Decimal.MaxValue instead of throwing.
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim MyUnit As New MolecularWeight(value, From)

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
        If From Is Nothing Or [To] Is Nothing Then Return CDbl(Decimal.MaxValue)
        ' Decimal cannot hold NaN, so NaN enters as Decimal.MaxValue and is turned back into NaN
        ' below; doubles outside the Decimal range make CDec throw an OverflowException.
        Dim MyUnit As New MolecularWeight(If(Double.IsNaN(value), Decimal.MaxValue, CDec(value)), From)

        If MyUnit.Value = Decimal.MaxValue Then Return Double.NaN
        Return CDbl(MyUnit([To]))
    End Function
    ''' <summary>
    ''' Base class for molecular weight units. Any new unit must inherit from this class.
    ''' </summary>
    Public MustInherit Class Unit : Inherits AMeasure.Unit
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0
        ''' <summary>
        ''' With a factor of 1 both units give the same number, e.g. 18 g/mol converts to 18
        ''' lb/lbmol and back.
        ''' </summary>
        Private Const GRAM_PER_MOL_TO_POUND_PER_POUND_MOL As Decimal = 1D
        Public Shared GramPerMol As Unit = New mGramPerMol()
        Public Shared PoundPerPoundMol As Unit = New mPoundPerPoundMol()
        ''' <summary>
        ''' BaseUnit must stay below GramPerMol: shared initializers run in declaration order, so
        ''' moving it up would leave it Nothing.
        ''' </summary>
        Public Shared BaseUnit As Unit = GramPerMol

        ''' <summary>
        ''' Being private, this constructor can only be reached from types nested inside Unit, so
        ''' every unit has to be declared here.
        ''' </summary>
        Private Sub New(Symbol As String, Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit) From {GramPerMol, PoundPerPoundMol}
            End Get
        End Property

        Default Public Overrides ReadOnly Property Grouping(Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
            Get
                ' Index 0 or below gives all units, 1 gives both units in the same order, and any
                ' other index, e.g. 2, gives an empty list.
                If Index <= DEFAULT_UNITS_LIST_INDEX Then Return AllUnits
                Dim lst As New List(Of AUnit)
                Select Case Index
                    Case 1
                        lst.Add(GramPerMol)
                        lst.Add(PoundPerPoundMol)
                End Select
                Return lst
            End Get
        End Property

        Protected Class mGramPerMol : Inherits Unit
            Public Sub New()
                MyBase.New("g/mol", "Gram per mol")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value
            End Function
        End Class
        Protected Class mPoundPerPoundMol : Inherits Unit
            Public Sub New()
                MyBase.New("lb/lbmol", "Pound per pound mol")
            End Sub

            Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
                Return Value * GRAM_PER_MOL_TO_POUND_PER_POUND_MOL
            End Function

            Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
                Return Value / GRAM_PER_MOL_TO_POUND_PER_POUND_MOL
            End Function
        End Class
    End Class
End Class
