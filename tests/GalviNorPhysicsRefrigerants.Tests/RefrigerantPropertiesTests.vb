Imports GalviNor.Physics.Refrigerants

''' <summary>
''' Refrigerant properties through the calculators as the refrigeration module calls them (P in kPa,
''' T in K), checked against published saturation-table values (IIR reference: h = 200 kJ/kg for
''' saturated liquid at 0 °C).
''' </summary>
Public Class RefrigerantPropertiesTests

    Private Const ErrorValue As Decimal = Decimal.MaxValue

    ' Saturated vapour: R22 at 0 °C (497.6 kPa) 405.4 kJ/kg, R134a at 0 °C (292.8 kPa) 398.6 kJ/kg
    ' and at 40 °C (1016.6 kPa) 419.4 kJ/kg; within 2 kJ/kg.
    <Theory>
    <InlineData(Refrigerant.R22, 497.6, 273.2, 405.4)>
    <InlineData(Refrigerant.R134a, 292.8, 273.2, 398.6)>
    <InlineData(Refrigerant.R134a, 1016.6, 313.2, 419.4)>
    Public Sub GasEnthalpyFromPressureAndTemperature(r As Refrigerant, p As Decimal, t As Decimal, expected As Double)
        Dim h = Gas.Calculator.CalculateProperty(r, Gas.KnownProperties.P_T, p, t, Gas.ThermoDynamicProperty.Hg)
        Assert.InRange(CDbl(h), expected - 2, expected + 2)
    End Sub

    ' The temperature found back from (P, h) is the one the enthalpy came from.
    <Fact>
    Public Sub GasTemperatureFromPressureAndEnthalpy()
        Dim h = Gas.Calculator.CalculateProperty(Refrigerant.R134a, Gas.KnownProperties.P_T, 500D, 320D, Gas.ThermoDynamicProperty.Hg)
        Dim t = Gas.Calculator.CalculateProperty(Refrigerant.R134a, Gas.KnownProperties.P_Hg, 500D, h, Gas.ThermoDynamicProperty.T)
        Assert.InRange(CDbl(t), 319.9, 320.1)
    End Sub

    ' Saturated liquid R134a at 1016.6 kPa (40 °C): 256.4 kJ/kg and 1146.7 kg/m³.
    <Fact>
    Public Sub SaturatedLiquidEnthalpyAndDensity()
        Dim h = Liquid.Calculator.CalculateProperty(Refrigerant.R134a, Liquid.KnownProperties.PSatl, 1016.6D, 0D, Liquid.ThermoDynamicProperty.Hl)
        Dim d = Liquid.Calculator.CalculateProperty(Refrigerant.R134a, Liquid.KnownProperties.PSatl, 1016.6D, 0D, Liquid.ThermoDynamicProperty.Dl)
        Assert.InRange(CDbl(h), 254.9, 257.9)
        Assert.InRange(CDbl(d), 1135, 1158)
    End Sub

    ' Saturation pressure at 0 °C: R22 497.6 kPa, R134a 292.8 kPa, ammonia 429.4 kPa; within 1 %.
    <Theory>
    <InlineData(Refrigerant.R22, 497.6)>
    <InlineData(Refrigerant.R134a, 292.8)>
    <InlineData(Refrigerant.R717, 429.4)>
    Public Sub SaturationPressureAtTemperature(r As Refrigerant, expected As Double)
        Dim p = Gas.Calculator.CalculateProperty(r, Gas.KnownProperties.PSatg, 273.15D, 0D, Gas.ThermoDynamicProperty.PSatg)
        Assert.InRange(CDbl(p), expected * 0.99, expected * 1.01)
    End Sub

    ' Supercritical CO2 at 10 MPa and 40 °C: about 331 kJ/kg, read from the embedded table; the
    ' entropy found from that enthalpy gives the enthalpy back.
    <Fact>
    Public Sub SupercriticalCarbonDioxideEnthalpyFromTable()
        Dim h = Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_T, 10000D, 313.15D, Gas.ThermoDynamicProperty.Hg)
        Assert.InRange(CDbl(h), 321, 341)
        Dim s = Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_Hg, 10000D, h, Gas.ThermoDynamicProperty.Sg)
        Dim back = Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_Sg, 10000D, s, Gas.ThermoDynamicProperty.Hg)
        Assert.InRange(CDbl(back), CDbl(h) - 1, CDbl(h) + 1)
    End Sub

    ' The pressure limits are those of the gas fits: R22 from 2.5 to 580 psi.
    <Fact>
    Public Sub PressureLimits()
        Assert.Equal(17.2D, ACalculator.GetPMin(Refrigerant.R22))
        Assert.Equal(3999D, ACalculator.GetPMax(Refrigerant.R22))
        Assert.Equal(ErrorValue, ACalculator.GetPMax(Refrigerant.R12))
    End Sub

    <Fact>
    Public Sub OutOfRangeGivesErrorValue()
        Assert.Equal(ErrorValue, Gas.Calculator.CalculateProperty(Refrigerant.R22, Gas.KnownProperties.P_T, 9000D, 400D, Gas.ThermoDynamicProperty.Hg))
        Assert.Equal(ErrorValue, Liquid.Calculator.CalculateProperty(Refrigerant.R134a, Liquid.KnownProperties.P_T, ErrorValue, 300D, Liquid.ThermoDynamicProperty.Hl))
        Assert.Equal(ErrorValue, Gas.Calculator.CalculateProperty(Refrigerant.R134a, Gas.KnownProperties.P_Hg, 500D, 5000D, Gas.ThermoDynamicProperty.T))
    End Sub

    ' The embedded CO2 tables are written with dot decimals and read the same in a comma-decimal
    ' culture: 0.08344 W/m.K at 860 psi and 290 K, 124.47 kJ/kg at 1071 psi and 240 K.
    <Fact>
    Public Sub CarbonDioxideTablesReadInCommaDecimalCulture()
        Dim previous = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("fr-FR")
        Try
            Dim conductivity = GalviNor.Physics.Refrigerants.IO.ResourceFileReader.LoadPointsFromFile("DataOfConductivitySubcritical.csv")
            Dim enthalpy = GalviNor.Physics.Refrigerants.IO.ResourceFileReader.LoadPointsFromFile("DataSuperSatCO2points.csv", 4)
            Assert.Equal(136, conductivity.Count)
            Assert.Equal(0.08344, conductivity(0).Z)
            Assert.Equal(369, enthalpy.Count)
            Assert.Equal(124.47, enthalpy(0).Z)
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = previous
        End Try
    End Sub

    ' CO2 gas at 6500 kPa and 300 K, a temperature on a row of the conductivity table: about
    ' 0.027 W/m.K, as the table gives at 920 and 950 psi.
    <Fact>
    Public Sub CarbonDioxideConductivityAtTabulatedTemperature()
        Dim k = Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_T, 6500D, 300D, Gas.ThermoDynamicProperty.Cg)
        Assert.InRange(CDbl(k), 0.025, 0.029)
    End Sub

    ' Supercritical CO2 at 10 MPa and 40 °C: the temperature found back from the table's enthalpy
    ' or entropy is 40 °C, and the density from the enthalpy is the one at 40 °C.
    <Fact>
    Public Sub SupercriticalCarbonDioxideTemperatureFromEnthalpyOrEntropy()
        Dim h = Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_T, 10000D, 313.15D, Gas.ThermoDynamicProperty.Hg)
        Dim s = Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_T, 10000D, 313.15D, Gas.ThermoDynamicProperty.Sg)
        Dim rho = Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_T, 10000D, 313.15D, Gas.ThermoDynamicProperty.Rho)
        Assert.InRange(CDbl(Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_Hg, 10000D, h, Gas.ThermoDynamicProperty.T)), 312.65, 313.65)
        Assert.InRange(CDbl(Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_Sg, 10000D, s, Gas.ThermoDynamicProperty.T)), 312.65, 313.65)
        Assert.InRange(CDbl(Gas.Calculator.CalculateProperty(Refrigerant.R744, Gas.KnownProperties.P_Hg, 10000D, h, Gas.ThermoDynamicProperty.Rho)), CDbl(rho) * 0.99, CDbl(rho) * 1.01)
    End Sub

    ' The supercritical CO2 table read at its lowest pressure (1071 psi): between its 240 K and
    ' 245 K rows (124.47 and 133.70 kJ/kg) the entropy lies halfway, and on the 240 K row it is
    ' the tabulated 0.6929 kJ/kg.K.
    <Fact>
    Public Sub SupercriticalCarbonDioxideTableReadOnItsFirstPressureAndTemperature()
        Dim s = Interpolation.InterpolationHelper.InterpolateR744SuperCricitalGeneric(1071, 129.085, 0, 4, 3)
        Assert.InRange(s, 0.7109, 0.7129)
        Assert.Equal(0.6929, Interpolation.InterpolationHelper.InterpolateR744SuperCricitalGeneric(1071, 124.47, 0, 4, 3), 4)
    End Sub

End Class
