''' <summary>
''' Measures the power that compressed-air production draws per unit of air flow, built on the
''' AMeasure base, which holds a value together with its current unit. Each nested Unit singleton
''' converts values to and from the base unit, kW per 100 ACFM. The shared Convert overloads build a
''' temporary instance in the source unit and read it back in the target unit. The Double overload
''' maps NaN to and from Decimal.MaxValue, which serves as the missing-value marker. Grouping
''' returns the three units as lists in two orders.
''' </summary>
Public Class SpecificConsumptionCompressedAir
    Inherits AMeasure
    Public Const Denotation As String = "Specific consumption compressed air"

    ''' <summary>
    ''' Returns Decimal.MaxValue when either unit is Nothing. Otherwise it builds a measure in From
    ''' and reads it back in To through Item.
    ''' </summary>
    Public Overloads Shared Function Convert(ByVal value As Decimal, ByVal From As SpecificConsumptionCompressedAir.Unit, ByVal [To] As SpecificConsumptionCompressedAir.Unit) As Decimal
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim Temp As New SpecificConsumptionCompressedAir(value, From)
        Return Temp.Item([To])
    End Function

    ''' <summary>
    ''' NaN goes in as Decimal.MaxValue and comes back out as NaN, so a missing value survives the
    ''' Double path. A Nothing unit returns Decimal.MaxValue widened to Double, about 7.9E+28, not
    ''' NaN. CDec throws OverflowException for infinities or for magnitudes beyond Decimal's range.
    ''' </summary>
    Public Overloads Shared Function Convert(ByVal value As Double, ByVal From As SpecificConsumptionCompressedAir.Unit, ByVal [To] As SpecificConsumptionCompressedAir.Unit) As Double
        If From Is Nothing Or [To] Is Nothing Then Return Decimal.MaxValue
        Dim v As Decimal
        If Double.IsNaN(value) Then
            v = Decimal.MaxValue
        Else
            v = CDec(value)
        End If
        Dim Temp As New SpecificConsumptionCompressedAir(v, From)
        If Temp.Value = Decimal.MaxValue Then Return Double.NaN
        Return Temp.Item([To])
    End Function

    Public Overrides ReadOnly Property GetBaseUnit() As AMeasure.Unit
        Get
            Return Unit.BaseUnit
        End Get
    End Property

    Public Sub New(ByVal value As Decimal)
        MyClass.New(value, Unit.BaseUnit)
    End Sub

    Public Sub New(ByVal value As Decimal, ByVal unit As Unit)
        MyBase.New(value, unit)
    End Sub

    ''' <summary>
    ''' Copies both the value and the current unit, so Clone gives back a measure in the source's
    ''' unit instead of converting it to base.
    ''' </summary>
    Public Sub New(ByVal copie As SpecificConsumptionCompressedAir)
        MyClass.New(copie.Value, copie.mobjCurrentUnit)
    End Sub

    Public Sub New()
        MyClass.New(0)
    End Sub

    Public Sub New(ByVal [Base] As SpecificConsumptionCompressedAir, ByVal Proposed As SpecificConsumptionCompressedAir)
        MyBase.New([Base], Proposed)
    End Sub

    Public Overrides Function Clone() As Object
        Return New SpecificConsumptionCompressedAir(Me)
    End Function

    Public MustInherit Class Unit
        Inherits AMeasure.Unit
        Public Shared KWPer100ACFM As Unit = New mKWPer100ACFM
        Public Shared HpPer100ACFM As Unit = New mHpPer100ACFM
        Public Shared KWPerSm3PerSec As Unit = New mKWPerSm3PerSec
        ''' <summary>
        ''' Must follow the three fields above, because shared fields initialise in declaration
        ''' order. BaseUnit is the same object as KWPer100ACFM.
        ''' </summary>
        Public Shared BaseUnit As Unit = KWPer100ACFM
        Private Const STR_SCFM As Integer = 113
        ''' <summary>
        ''' These integer symbol indexes go to the SymbolIndex constructor instead of literal symbol
        ''' text.
        ''' </summary>
        Private Const STR_HP_CFM As Integer = 11063
        Private Const STR_KW_CFM As Integer = 11062
        Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 0
        Private Sub New(ByVal Symbol As String, Denotation As String)
            MyBase.New(Symbol, Denotation)
        End Sub

        Private Sub New(ByVal SymbolIndex As Integer, Denotation As String)
            MyBase.New(SymbolIndex, Denotation)
        End Sub

        ''' <summary>
        ''' Horsepower per kilowatt. mHpPer100ACFM multiplies by it, so 10 kW/100ACFM reads as 13.41
        ''' hp/100ACFM, and dividing by it takes the value back to base.
        ''' </summary>
        Private Const KW_PER_100ACFM__TO__HP_PER_100SCFM As Decimal = 1.34102209D
        ''' <summary>
        ''' 100 ACFM is about 0.0472 m³/s. Example: 10 kW/100ACFM ÷ 0.04723100845 = 211.7 kW/(m³/s);
        ''' ToBaseUnit multiplies back.
        ''' </summary>
        Private Const KW_PER_100ACFM__TO__KW_PER_SM3_PER_SEC As Decimal = 0.0472310084492873483166717449D
        Public Overrides ReadOnly Property AllUnits As IEnumerable(Of AUnit)
            Get
                ' Builds a fresh list on each call, so a caller can change it without affecting
                ' other callers.
                Return New List(Of AUnit) From {KWPerSm3PerSec, KWPer100ACFM, HpPer100ACFM}
            End Get
        End Property

        Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As IEnumerable(Of AUnit)
            Get
                ' Index 0 or below gives AllUnits. Index 1 gives the same three units with the
                ' base unit first. Any other index falls through to an empty list.
                If Index <= 0 Then Return AllUnits
                Dim tmpList As New List(Of AUnit)
                Select Case Index
                    Case DEFAULT_UNITS_LIST_INDEX + 1
                        tmpList.Add(KWPer100ACFM)
                        tmpList.Add(HpPer100ACFM)
                        tmpList.Add(KWPerSm3PerSec)
                        Return tmpList
                End Select
                Return tmpList
            End Get
        End Property

        Protected Class mKWPer100ACFM
            Inherits Unit
            Public Sub New()
                MyBase.New(STR_KW_CFM, "Kilowatt per 100 standard cubic feet minute")
            End Sub

            ''' <summary>
            ''' This is the base unit, so the value passes through unchanged in both directions.
            ''' </summary>
            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value
            End Function

            Public Overrides Function ToString() As String
                Return Me.Symbol
            End Function
        End Class

        Protected Class mHpPer100ACFM
            Inherits Unit
            Public Sub New()
                MyBase.New(STR_HP_CFM, "Horsepower per 100 standard cubic feet minute")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value * KW_PER_100ACFM__TO__HP_PER_100SCFM
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value / KW_PER_100ACFM__TO__HP_PER_100SCFM
            End Function

            Public Overrides Function ToString() As String
                Return Me.Symbol
            End Function
        End Class

        Protected Class mKWPerSm3PerSec
            Inherits Unit
            Public Sub New()
                MyBase.New("kW/(m³/s)", "Kelvin")
            End Sub

            Public Overrides Function FromBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                ' Dividing by the m³/s equivalent of 100 ACFM turns a per-100-ACFM figure into a
                ' per-m³/s figure.
                Return Value / KW_PER_100ACFM__TO__KW_PER_SM3_PER_SEC
            End Function

            Public Overrides Function ToBaseUnit(ByVal Value As System.Decimal) As System.Decimal
                Return Value * KW_PER_100ACFM__TO__KW_PER_SM3_PER_SEC
            End Function
        End Class
    End Class
End Class
