''' <summary>
''' Measures the power drawn per unit of refrigeration delivered, in the AMeasure pattern: a value
''' held with a current unit, plus nested Unit singletons that convert to and from the base unit,
''' brake horsepower per ton of refrigeration. The shared Convert overloads build a temporary
''' instance in the source unit and read it back in the target unit. Decimal.MaxValue marks a
''' missing value, and the Double overload shows it as NaN. Grouping returns the three units as a
''' list.
''' </summary>
Public Class SpecificConsumptionRefrigeration
    Inherits AMeasure
    Public Const Denotation As String = "Specific consumption refrigeration"

    ''' <summary>
    ''' If either unit is Nothing, this returns Decimal.MaxValue instead of throwing.
    ''' </summary>
    Public Overloads Shared Function Convert(ByVal value As Decimal, ByVal From As SpecificConsumptionRefrigeration.Unit, ByVal [To] As SpecificConsumptionRefrigeration.Unit) As Decimal
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim Temp As New SpecificConsumptionRefrigeration(value, From)
        Return Temp.Item([To])
    End Function

    ''' <summary>
    ''' NaN is carried as Decimal.MaxValue and comes back out as NaN. A Nothing unit returns
    ''' Decimal.MaxValue widened to Double. CDec throws OverflowException for infinities or for
    ''' values outside Decimal's range.
    ''' </summary>
    Public Overloads Shared Function Convert(ByVal value As Double, ByVal From As SpecificConsumptionRefrigeration.Unit, ByVal [To] As SpecificConsumptionRefrigeration.Unit) As Double
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim v As Decimal
        If Double.IsNaN(value) Then
            v = Decimal.MaxValue
        Else
            v = CDec(value)
        End If
        Dim Temp As New SpecificConsumptionRefrigeration(v, From)
        If Temp.Value = Decimal.MaxValue Then Return Double.NaN
        Return Temp.Item([To])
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

    ''' <summary>
    ''' Keeps the source's current unit, which lets Clone return an equal measure in the same unit.
    ''' </summary>
    Public Sub New(ByVal Copie As SpecificConsumptionRefrigeration)
        Me.New(Copie.Value, Copie.mobjCurrentUnit)
    End Sub

    Public Sub New()
        Me.New(0)
    End Sub

    Public Sub New(ByVal Base As SpecificConsumptionRefrigeration, ByVal Proposed As SpecificConsumptionRefrigeration)
        MyBase.New(Base, Proposed)
    End Sub

    Public Overrides Function Clone() As Object
        Return New SpecificConsumptionRefrigeration(Me)
    End Function

    Public MustInherit Class Unit
        Inherits AMeasure.Unit
        Public Shared BhpPerTR As Unit = New mBhpPerTR
        Public Shared KWPerTR As Unit = New mKWPerTR
        Public Shared KWPerKW As Unit = New mKWPerKW
        ''' <summary>
        ''' Declared after BhpPerTR because shared fields initialise in order. BaseUnit and BhpPerTR
        ''' are the same object.
        ''' </summary>
        Public Shared BaseUnit As Unit = BhpPerTR
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0
        ''' <summary>
        ''' kW per brake horsepower: 1 Bhp/TR reads as about 0.7457 kW/TR, and ToBaseUnit divides,
        ''' so 0.7457 kW/TR goes back to 1.
        ''' </summary>
        Private Const BHP_PER_TR_TO_KW_PER_TR As Decimal = 0.7456998713570780925763870154D
        ''' <summary>
        ''' Combines the hp-to-kW factor with the roughly 3.517 kW in one ton of refrigeration:
        ''' 0.7457 ÷ 3.517 ≈ 0.2120, so 1 Bhp/TR reads as about 0.212 kW/kW.
        ''' </summary>
        Private Const BHP_PER_TR_TO_KW_PER_KW As Decimal = 0.2120024734268173017194668285D

        Private Sub New(ByVal Symbol As String, Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                Return New List(Of AUnit) From {BhpPerTR, KWPerTR, KWPerKW}
            End Get
        End Property

        Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                ' Index 1 builds a new list of the three units, and every other index returns
                ' AllUnits. The cast to List works because AllUnits builds a List on each call.
                Dim tmpList As New List(Of AUnit)
                Select Case Index
                    Case DEFAULT_UNITS_LIST_INDEX + 1
                        tmpList.Add(BhpPerTR)
                        tmpList.Add(KWPerTR)
                        tmpList.Add(KWPerKW)
                    Case Else
                        Return CType(AllUnits, List(Of AUnit))
                End Select
                Return tmpList
            End Get
        End Property

        Protected Class mBhpPerTR
            Inherits Unit
            Public Sub New()
                MyBase.New("Bhp/TR", "Break horse power per ton of refrigeration")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                ' This is the base unit, so the value passes through unchanged.
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value
            End Function
        End Class

        Protected Class mKWPerTR
            Inherits Unit
            Public Sub New()
                MyBase.New("kW/TR", "KiloWatt per ton of refrigeration")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value * BHP_PER_TR_TO_KW_PER_TR
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value / BHP_PER_TR_TO_KW_PER_TR
            End Function
        End Class

        Protected Class mKWPerKW
            Inherits Unit
            Public Sub New()
                MyBase.New("kW/kW", "Kilowatt per kilowatt")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value * BHP_PER_TR_TO_KW_PER_KW
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value / BHP_PER_TR_TO_KW_PER_KW
            End Function
        End Class
    End Class
End Class
