' Sets out what every refrigerant fit must provide: the molar mass, gas and liquid temperature
' limits, the ranges that bound ZBrent searches, the DeltaT and DeltaP tables, and property
' functions for each phase. Each property takes pressure and temperature, except saturation
' pressure, which takes temperature only. Calculators read the tables and ranges to bound their
' searches and call the property functions to evaluate states. The four concrete helpers derive
' overall limits from these abstract members, so a subclass gets them without extra code.
Namespace BestFit
    Public MustInherit Class ARefrigerantBestFit

        Public MustOverride ReadOnly Property MolarMass As Decimal
        Public MustOverride ReadOnly Property GasTMax As Decimal
        Public MustOverride ReadOnly Property GasTMin As Decimal
        Public MustOverride ReadOnly Property GasValidityRange1 As ZBrentBounds
        Public MustOverride ReadOnly Property GasValidityRange2 As ZBrentBounds
        Public MustOverride ReadOnly Property GasValidityRange3 As ZBrentBounds
        Public MustOverride ReadOnly Property LiquidValidityRange As ZBrentBounds
        Public MustOverride ReadOnly Property LiquidTMax As Decimal
        Public MustOverride ReadOnly Property LiquidTMin As Decimal

        Public MustOverride Function GetDeltaT_Gas() As Decimal()
        Public MustOverride Function GetDeltaP_Gas() As Decimal()
        Public MustOverride Function ConductivityGas(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function DensityGas(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function EnthalpyGas(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function EntropyGas(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function KFactorGas(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function PSatGas(T As Decimal) As Decimal
        Public MustOverride Function ViscosityGas(P As Decimal, T As Decimal) As Decimal

        Public MustOverride Function GetDeltaT_Liquid() As Decimal()
        Public MustOverride Function GetDeltaP_Liquid() As Decimal()
        Public MustOverride Function ConductivityLiquid(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function DensityLiquid(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function EnthalpyLiquid(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function PSatLiquid(T As Decimal) As Decimal
        Public MustOverride Function ViscosityLiquid(P As Decimal, T As Decimal) As Decimal
        Public MustOverride Function EntropyLiquid(P As Decimal, T As Decimal) As Decimal

        ''' <summary>
        ''' The overall pressure span runs from the lower bound of gas range 1 to the upper bound of
        ''' gas range 3, so those two ranges mark its ends and range 2 plays no part here.
        ''' </summary>
        Public Function PMin() As Decimal
            Return GasValidityRange1.LowerBounds
        End Function

        Public Function PMax() As Decimal
            Return GasValidityRange3.UpperBounds
        End Function

        ''' <summary>
        ''' TMin and TMax return the first and last entries of the gas DeltaT table as they stand.
        ''' First and Last throw InvalidOperationException if the table is empty.
        ''' </summary>
        Public Function TMin() As Decimal
            Return GetDeltaT_Gas().First()
        End Function

        Public Function TMax() As Decimal
            Return GetDeltaT_Gas().Last()
        End Function

    End Class
End Namespace
