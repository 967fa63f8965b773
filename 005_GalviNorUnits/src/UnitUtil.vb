Imports System.Runtime.CompilerServices

''' -----------------------------------------------------------------------------
''' <summary>
''' global utility
''' </summary>
''' <remarks>
''' </remarks>
''' <history>
''' </history>
''' -----------------------------------------------------------------------------
Public Module UnitUtil

    ''' <summary>Barrel or US petroleum into litre</summary>
    Friend Const LITRE_PER_BARREL As Decimal = 158.987D

    ''' <summary>
    ''' Constant used when Not-a-Number
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Friend Const NaN As Decimal = Decimal.MaxValue

    ''' <summary>
    ''' Constant used to define the threshold value
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history></history>
    Friend Const THRESHOLD As Decimal = Decimal.MinValue

    ''' <summary>
    ''' Other names the measures use for <see cref="NaN"/> (no value, invalid value)
    ''' </summary>
    Friend Const INVALID_NUMBER As Decimal = NaN
    Friend Const Null As Decimal = NaN
    Friend Const cNaN As Decimal = NaN
    Friend Const cInvalidValue As Decimal = NaN
    Friend Const NOT_VALID_NUMBER As Decimal = NaN
    Friend Const NOT_VALID_NUMBER_DECIMAL As Decimal = NaN
    Friend Const Null_De As Decimal = NaN

    ''' <summary>
    ''' Other names the measures use for <see cref="THRESHOLD"/> (negative or not applicable value)
    ''' </summary>
    Friend Const NegativeValue As Decimal = THRESHOLD
    Friend Const NOT_VALID_NUMBER_NEGATIVE As Decimal = THRESHOLD

    ''' <summary>
    ''' The invalid value of the Double conversions
    ''' </summary>
    Friend Const INVALID_NUMBER2 As Double = Double.NaN
    Friend Const NOT_VALID_NUMBER_DOUBLE As Double = Double.NaN
    Friend Const Null_Do As Double = Double.NaN

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if two values are equal within a decimal precision
    ''' </summary>
    ''' <param name="Expected">Expected value</param>
    ''' <param name="Actual">Actual value</param>
    ''' <param name="Precision">Decimal precision (default: 10)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Friend Function AreAlmostEqual(Expected As Decimal, Actual As Decimal, Optional Precision As Integer = 10) As Boolean
        Dim Eps As Decimal
        ' Math.Pow works in Double and the result is converted to Decimal. Precision 10 gives
        ' 0.0000000001, and a negative Precision gives a tolerance above 1, e.g. -2 gives 100.
        Eps = Math.Pow(10, -Precision)
        ' Tested first so that two identical sentinels count as equal before the validity
        ' check rejects them.
        If Expected.Equals(Actual) Then
            Return True
        End If
        If Not AreValidNumbers(Expected, Actual) Then
            Return False
        End If
        ' A difference of exactly Eps still counts as equal: with Precision 2, 1.005 and 1.015
        ' match.
        If Math.Abs(Expected - Actual) > Eps Then
            Return False
        End If
        Return True
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if value is the threshold constant
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Friend Function IsTreshold(ByVal Value As Decimal) As Boolean
        If Value.Equals(THRESHOLD) Then
            Return True
        End If
        Return False
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if values are valid regards to the definitions of <see cref="NaN"/>
    ''' and <see cref="THRESHOLD"/>
    ''' </summary>
    ''' <param name="Values">Values to check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Friend Function AreValidNumbers(ByVal ParamArray Values() As Decimal) As Boolean
        If Values Is Nothing Then
            Return False
        End If
        ' An empty array passes. Only a Nothing array argument fails.
        For Each Value As Decimal In Values
            If Not IsValidNumber(Value) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Format a real number by using en-CA culture
    ''' </summary>
    ''' <param name="Value">Value to format</param>
    ''' <param name="Precision">Decimal precision (default: 1)</param>
    ''' <param name="FormatProvider">Teh format provider</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Friend Function FormatNumber(ByVal Value As Decimal, _
    Optional ByVal Precision As Integer = 1, _
    Optional ByVal FormatProvider As System.IFormatProvider = Nothing) As String
        Dim F As String
        ' Zero returns before the format is built, so it never gets decimals: 0 with Precision
        ' 2 gives "0", not "0.00". THRESHOLD also prints as "0".
        If Value = 0 Then
            Return "0"
        End If
        If Precision < 0 Then
            Precision = 0
        End If
        F = "N" & Precision
        If Value = NaN Then
            Return "---"
        ElseIf Value = THRESHOLD Then
            Return "0"
        Else
            ' Without a provider, ToString uses the current thread culture for separators. N
            ' adds group separators, so 1234.567 with Precision 1 gives "1,234.6" under a
            ' culture with comma grouping and a point decimal.
            If FormatProvider Is Nothing Then
                Return Value.ToString(F)
            Else
                Return Value.ToString(F, FormatProvider)
            End If
        End If
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if this value can be used in division
    ''' </summary>
    ''' <param name="Value">Value to be checked</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Friend Function IsValidDenominator(ByVal Value As Decimal) As Boolean
        ' Zero is rejected in addition to the two sentinels that IsValidNumber rejects.
        If Value = 0 Then
            Return False
        ElseIf Value = NaN Then
            Return False
        ElseIf Value = THRESHOLD Then
            Return False
        End If
        Return True
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if a value can be used in operations
    ''' </summary>
    ''' <param name="Value">Value to check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Friend Function IsValidNumber(ByVal Value As Decimal) As Boolean
        If Value = NaN Then
            Return False
        ElseIf Value = THRESHOLD Then
            Return False
        End If
        Return True
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if value is the threshold constant
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Public Function IsTreshold(ByVal Value As AMeasure) As Boolean
        If Value Is Nothing Then
            Return False
        End If
        ' Goes through the display value, which keeps THRESHOLD unchanged, so this matches the
        ' stored value.
        Return IsTreshold(Value.Value)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check if values are valid regards to the definitions of <see cref="NaN"/>
    ''' and <see cref="THRESHOLD"/>
    ''' </summary>
    ''' <param name="Values">Values to check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Public Function AreValidNumbers(ByVal ParamArray Values() As AMeasure) As Boolean
        If Values Is Nothing Then
            Return False
        End If
        For Each Value As AMeasure In Values
            ' A Nothing element fails the whole check. An empty list passes.
            If Value Is Nothing Then
                Return False
            End If
            If Not IsValidNumber(Value) Then
                Return False
            End If
        Next
        Return True
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Format a real number by using en-CA culture
    ''' </summary>
    ''' <param name="Value">Value to format</param>
    ''' <param name="Precision">Decimal precision (default: 1)</param>
    ''' <param name="FormatProvider">Format provider (default: nothing -> InvariantCulture)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Public Function FormatNumber(ByVal Value As VolumeFlowLiquid, Optional ByVal Precision As Integer = 1, Optional ByVal FormatProvider As System.IFormatProvider = Nothing) As String
        ' Value must not be Nothing. This overload goes through the Decimal one, so no
        ' DecimalPrecisionBonus is added and zero prints as "0".
        Return FormatNumber(Value.Value, Precision, FormatProvider)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Format a real number by using en-CA culture
    ''' </summary>
    ''' <param name="Value">Value to format</param>
    ''' <param name="Precision">Decimal precision (default: 1)</param>
    ''' <param name="FormatProvider">Format provider (default: nothing -> InvariantCulture)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Public Function FormatNumber(ByVal Value As VolumeFlowGas, Optional ByVal Precision As Integer = 1, Optional ByVal FormatProvider As System.IFormatProvider = Nothing) As String
        ' Works like the liquid overload: Nothing is not accepted, no precision bonus is added
        ' and zero prints as "0".
        Return FormatNumber(Value.Value, Precision, FormatProvider)
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Format a real number by using en-CA culture
    ''' </summary>
    ''' <param name="Value">Value to format</param>
    ''' <param name="Precision">Decimal precision (default: 1)</param>
    ''' <param name="FormatProvider">Format provider (default: nothing -> InvariantCulture)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Public Function FormatNumber(ByVal Value As AMeasure, Optional ByVal Precision As Integer = 1, Optional ByVal FormatProvider As System.IFormatProvider = Nothing) As String
        Dim F As String

        ' Nothing prints as "---", the same text as NaN.
        If Value Is Nothing Then
            Return "---"
        End If

        ' The unit's bonus is added before clamping, so Precision 1 with a bonus of 2 formats
        ' as "N3".
        Precision += Value.CurrentUnitDecimalPrecisionBonus

        If Precision < 0 Then
            Precision = 0
        End If
        F = "N" & Precision

        ' Value is already in the display unit, and the sentinels come back unchanged from the
        ' indexer, so these checks still find them. Unlike the Decimal overload, zero is not
        ' special-cased here: 0 with N1 prints "0.0".
        If Value.Value = NaN Then
            Return "---"
        ElseIf Value.Value = THRESHOLD Then
            Return "0"
        Else
            If FormatProvider Is Nothing Then
                Return Value.Value.ToString(F)
            Else
                Return Value.Value.ToString(F, FormatProvider)
            End If
        End If

    End Function

    Public Function ConvertUnit(ByVal ActualUnit As enumUnit, ByVal Value As Decimal, ByVal WantedUnit As enumUnit) As Decimal
        'this class was first design to convert more easily data
        '   from Scada
        'this looks like a systeme dependent class and should not be here
        '   you should use unit classes
        Try
            ' Only NaN passes through. THRESHOLD is converted as an ordinary number.
            If Value = NaN Then
                Return NaN
            End If

            ' Only the listed pairs convert. Any other pair, including a unit to itself, gives
            ' NaN instead of an exception.
            Select Case ActualUnit

                Case enumUnit.kg_per_s

                    Select Case WantedUnit
                        Case enumUnit.t_per_h
                            ' 1 kg/s is 3.6 t/h, so 2.5 kg/s gives 9. The product is computed
                            ' in Double and converted back to Decimal.
                            Return CType(Value, Double) * 3.6
                        Case enumUnit.kg_per_min
                            ' 2 kg/s gives 120 kg/min.
                            Return Value * 60
                        Case Else
                            Return NaN
                    End Select

                Case enumUnit.kg_per_min

                    Select Case WantedUnit
                        Case enumUnit.kg_per_s
                            ' 120 kg/min gives 2 kg/s.
                            Return Value / 60
                        Case Else
                            Return NaN
                    End Select

                Case enumUnit.psia

                    Select Case WantedUnit
                        Case enumUnit.psig
                            ' Standard atmospheric pressure, 14.7 psi, is used as a fixed
                            ' offset: 100 psia gives 85.3 psig.
                            Return CType(Value, Double) - 14.7
                        Case Else
                            Return NaN
                    End Select
                Case enumUnit.psig

                    Select Case WantedUnit
                        Case enumUnit.psia
                            ' 85.3 psig gives 100 psia.
                            Return CType(Value, Double) + 14.7
                        Case Else
                            Return NaN
                    End Select
                Case enumUnit.Dollar_per_year

                    Select Case WantedUnit
                        Case enumUnit.ThousandDollar_per_year
                            ' 250000 dollars per year gives 250 thousand.
                            Return Value / 1000
                        Case Else
                            Return NaN
                    End Select

                Case enumUnit.ThousandDollar_per_year

                    Select Case WantedUnit
                        Case enumUnit.Dollar_per_year
                            Return Value * 1000
                        Case Else
                            Return NaN
                    End Select

                Case Else
                    Return NaN
            End Select

        Catch ex As Exception
            Throw
        End Try
        Return NaN
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Take a IX_Unit and a denotation for searching inside Unit (IX_Unit has
    ''' IEnumerable interface) for matching unit
    ''' </summary>
    ''' <param name="Denotation"></param>
    ''' <param name="Unit">List of <see cref="AUnit"/> to search</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' <example></example>
    ''' <seealso cref=""></seealso>
    Public Function DenotationToUnit(ByVal Denotation As String, ByVal Unit As AUnit) As AUnit
        For Each unitObj As AUnit In Unit.AllUnits
            ' Exact, case-sensitive match. The first match wins, and Nothing is returned when
            ' none matches. Unit must not be Nothing.
            If unitObj.Denotation.Equals(Denotation) Then
                Return unitObj
            End If
        Next
        Return Nothing
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Take a IX_Unit and an index for providing a list of grouped metrics
    ''' </summary>
    ''' <param name="Unit">List of <see cref="AUnit"/> to search</param>
    ''' <param name="Index">List index->degree,pressure,superheat,...</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' <example></example>
    ''' <seealso cref=""></seealso>
    Public Function GetUnitsList(ByVal Unit As AUnit, ByVal Index As Integer) As IEnumerable(Of AUnit)
        ' Delegates to the Grouping indexer of the unit.
        Return Unit.Grouping(Index)
    End Function

    ''' <summary>This function can be used by child for adding his base unit</summary>
    ''' <remarks></remarks>
    Public Function InitializeDefaultUnits() As IDictionary(Of enumUnitType, AUnit)
        Dim result As System.Collections.Generic.SortedList(Of enumUnitType, AUnit)
        ' SortedList keeps entries ordered by enumUnitType value, not by insertion order. Add
        ' throws ArgumentException on a duplicate key, so each type may appear only once.
        ' Types not listed here, such as Length or Surface, have no entry.
        result = New System.Collections.Generic.SortedList(Of enumUnitType, AUnit)
        result.Add(enumUnitType.Temperature, Temperature.Unit.BaseUnit)
        result.Add(enumUnitType.DeltaTemperature, DeltaTemperature.Unit.BaseUnit)
        result.Add(enumUnitType.Pressure, Pressure.Unit.Baseunit)
        result.Add(enumUnitType.PressureDrop, PressureDrop.Unit.Baseunit)
        result.Add(enumUnitType.Density, Density.Unit.BaseUnit)
        result.Add(enumUnitType.ElectricPower, ElectricPower.Unit.BaseUnit)
        result.Add(enumUnitType.CoolingLoad, CoolingLoad.Unit.BaseUnit)
        result.Add(enumUnitType.MassFlow, MassFlow.Unit.BaseUnit)
        result.Add(enumUnitType.MolecularWeight, MolecularWeight.Unit.BaseUnit)
        result.Add(enumUnitType.HeatLoad, HeatLoad.Unit.BaseUnit)
        result.Add(enumUnitType.SpecificHeat, SpecificHeat.Unit.BaseUnit)
        result.Add(enumUnitType.SpecificConsumptionCompressedAir, SpecificConsumptionCompressedAir.Unit.BaseUnit)
        result.Add(enumUnitType.SteamProduction, SteamProduction.Unit.BaseUnit)
        result.Add(enumUnitType.SpecificConsumptionRefrigeration, SpecificConsumptionRefrigeration.Unit.BaseUnit)
        result.Add(enumUnitType.VolumeFlowLiquid, VolumeFlowLiquid.Unit.BaseUnit)
        result.Add(enumUnitType.VolumeFlowGas, VolumeFlowGas.Unit.BaseUnit)
        Return result
    End Function

    ''' <summary>
    ''' Check Value for using as denominator
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="Unit"></param>
    ''' <returns>True if the value can be used as denominator</returns>
    ''' <remarks>This function ensure that the value for specified unit
    ''' can be used in a division</remarks>
    Public Function IsValidDenominator(ByVal Value As AMeasure, ByVal Unit As AMeasure.Unit) As Boolean
        If Value Is Nothing Then
            Return False
        End If
        'First, check if the measure NaN or Threshold
        If Value.Value = NaN Then
            Return False
        End If

        ' The display value is tested, but sentinels pass through the indexer unchanged, so
        ' this matches a test on the base value.
        If Value.Value = THRESHOLD Then
            Return False
        End If
        'Last, we check for the selected unit
        'A value greater than 0 in base unit system
        'is not sufficient after conversion
        If Value(Unit) = 0 Then
            ' Reached only when the converted value is exactly zero, so tiny nonzero values
            ' pass. A Nothing Unit also lands here, because the indexer returns 0 for it.
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Check Value for general using
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <returns>True if the value can be used</returns>
    ''' <remarks>This function ensure that the value
    ''' can be used in operations</remarks>
    Public Function IsValidNumber(ByVal Value As AMeasure) As Boolean
        ' Nothing counts as invalid rather than raising an exception.
        If Value Is Nothing Then
            Return False
        End If
        'First, check if the measure NaN or Threshold
        If Value.Value = NaN Then
            Return False
        End If

        If Value.Value = THRESHOLD Then
            Return False
        End If
        Return True
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Search a unit symbol inside an unit (derived from IEnumerable)
    ''' </summary>
    ''' <param name="Symbol">symbol unit to search</param>
    ''' <param name="Unit">unit to search</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' <example></example>
    ''' <seealso cref=""></seealso>
    Public Function SymbolToUnit(ByVal Symbol As String, ByVal Unit As AUnit) As AUnit
        For Each unitObj As AUnit In Unit.AllUnits
            ' Exact, case-sensitive match on the symbol in the current language. Nothing is
            ' returned when none matches.
            If unitObj.Symbol.Equals(Symbol) Then
                Return unitObj
            End If
        Next
        Return Nothing
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' returns the measure with the minimal value
    ''' </summary>
    ''' <param name="Measures">a matrix containing SHARED_LIB_UNITS units.</param>
    ''' <returns>the measure with the minimum value</returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Public Function UnitMin(ByVal ParamArray Measures() As AMeasure) As AMeasure
        Dim min As AMeasure = Nothing

        ' Measures itself must not be Nothing, and an empty list returns Nothing. The instance
        ' is returned, not a copy.
        If Measures.Length > 0 Then min = Measures(0)

        For i As Integer = 1 To Measures.Length - 1
            ' Uses the > operator on base values, so a Nothing element throws. THRESHOLD
            ' always wins, NaN is picked only when every element is NaN, and ties keep the
            ' earlier element. Measures of different types are compared by their raw base
            ' numbers.
            If min > Measures(i) Then min = Measures(i)
        Next

        Return min
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' returns the measure with the maximal value
    ''' </summary>
    ''' <param name="Measures">a matrix containing SHARED_LIB_UNITS units.</param>
    ''' <returns>the measure with the maximum value</returns>
    ''' <remarks></remarks>
    ''' <history></history>
    ''' -----------------------------------------------------------------------------
    Public Function UnitMax(ByVal ParamArray Measures() As AMeasure) As AMeasure
        Dim max As AMeasure = Nothing

        If Measures.Length > 0 Then max = Measures(0)

        For i As Integer = 1 To Measures.Length - 1
            ' Mirrors UnitMin: NaN always wins here, THRESHOLD only when every element is
            ' THRESHOLD, and ties keep the earlier element.
            If max < Measures(i) Then max = Measures(i)
        Next

        Return max
    End Function

End Module
