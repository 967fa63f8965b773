' Computes compressor energy figures for a refrigeration room. CompressorWork runs a chain of
' refrigerant property lookups from suction and discharge conditions to a mass flow and a shaft
' power, and stores each intermediate value in the shared CompressorResults. The public functions
' find compressors by name in Equipments and read those stored results to give average load and
' specific consumption. Average load comes from the compressor's own setting or, when flagged,
' from the same-named compressor in the controller's base room. Decimal.MaxValue marks any result
' that cannot be computed.
Imports GalviNor.Units.Pressure.Unit
Imports GalviNor.Units.DeltaTemperature.Unit
Imports GalviNor.integration.Framework.BaseFramework
Imports GalviNor.Units.Temperature.Unit
Imports GalviNor.Integration.Framework.Combustion
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Physics.Refrigerants

Namespace Refrigeration
Partial Public Class RefrigerationRoom
    Inherits Integration.Framework.BaseFramework.AEquipmentRoom

#Region "Fields and Properties"
#End Region
    ''' <summary>
    ''' Calculate the power usage of the compressor
    ''' </summary>
    Private Function CompressorWork(ByRef Compressor As Compressor, _
                                    ByRef Results As CompressorResults, _
                                    ByVal CompressorCapacity As Decimal, _
                                    ByVal S1 As Decimal, _
                                    ByVal AverDischPress As Decimal, _
                                    ByVal EffPenalty As Decimal, _
                                    ByVal H1Gas As Decimal, _
                                    ByRef MassFlowCompressorOutlet As Decimal) As Object
        ' H3S keeps its default of zero if the efficiency denominator below is rejected, and the
        ' later steps then work from zero.
        Dim H3S, M_refri_inj As Decimal
        Try
            Dim S2, H3_RC As Decimal

            M_refri_inj = 0

            Compressor.CompressorCapacity = New CoolingLoad(CompressorCapacity, CoolingLoad.Unit.TonRefrigeration)

            ' Part one, calculate Mass flow rate
            S2 = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.Entropy, AverDischPress, S1, Gas.ThermoDynamicProperty.Enthalpy)

            ' H2S is the discharge enthalpy found at suction entropy S1 and the average discharge
            ' pressure.
            Results.H2S = S2

            Dim ValueEff100 As Decimal = Compressor.Eff_Load.Value(SpecificConsumptionRefrigeration.Unit.BhpPerTR) / 100
            ' Scales the ideal enthalpy rise by efficiency: for a rise of 30, an Eff_Load value of
            ' 80 (0.8) and a penalty of 0.1, H3S = H1Gas + 30 / 0.72 = H1Gas + 41.67.
            If UtilModule.IsValidDenominator(ValueEff100 * (1 - EffPenalty)) Then H3S = (Results.H2S - H1Gas) / (ValueEff100 * (1 - EffPenalty)) + H1Gas

            ' Gives the liquid temperature: the saturation temperature at discharge pressure less
            ' discharge losses, minus the condenser subcooling.
            Dim S2_Rc As Decimal = RefrigerantProperties.Calculate(Compressor.Refrigerant, _
            Gas.KnownProperties.SaturationTemperature, _
            AverDischPress - Compressor.PaDischLosses.Value(Pressure.Unit.psi), _
            Decimal.Zero, Gas.ThermoDynamicProperty.Temperature) - Compressor.CondenserSubcooling.Value(GalviNor.Units.DeltaTemperature.Unit.Celsius)

            Results.H3_RC = RefrigerantProperties.Calculate(Compressor.Refrigerant, _
            Liquid.KnownProperties.Pressure, _
            AverDischPress - Compressor.PaDischLosses.Value(Pressure.Unit.psi), _
               S2_Rc, _
               Liquid.ThermoDynamicProperty.Enthalpy)

            H3_RC = Results.H3_RC
            ' For a capacity of 100 and an enthalpy difference of 200, M_refri = 100 * 4.72 *
            ' 0.746 / 200 = 1.761. If the difference is rejected, M_refri keeps its earlier value.
            If UtilModule.IsValidDenominator(Results.H_EvaporatorGas - H3_RC) Then Results.M_refri = (CompressorCapacity * 4.72D * 0.746D) / (Results.H_EvaporatorGas - H3_RC)

            ' Part 2 to calcul power compressor
            Results.CompressorPowerUsage = (H3S - H1Gas) * (Results.M_refri)

            'H2_Losses
            Dim Compressor_HeatLoss As Decimal = Compressor.HeatLoss / 100
            ' Removes the heat-loss share of the actual rise: with H1Gas 100, H3S 150 and HeatLoss
            ' 10, H2_Losses = 150 - 5 = 145.
            Results.H2_Losses = H3S - (H3S - H1Gas) * Compressor_HeatLoss

            'T2 
            Results.T2 = RefrigerantProperties.Calculate(Compressor.Refrigerant, _
            Gas.KnownProperties.Temperature, AverDischPress, Results.H2_Losses, Gas.ThermoDynamicProperty.Enthalpy)

            ' For screw
            If Compressor.CompressorType = Parser.CompressorType.SingleScrew Or _
                Compressor.CompressorType = Parser.CompressorType.TwinScrew Then
                ' Only liquid-injected screw compressors adjust the mass flow and power, and only
                ' this branch writes MassFlowCompressorOutlet. Otherwise the caller's value is
                ' left as it was.
                If Compressor.Oil_Cooling = Parser.OilcoolingType.LiquidInjection Then
                    ' Gives the enthalpy at the stated discharge temperature, which the injected
                    ' flow must bring the gas down to.
                    Results.H2_Screw = RefrigerantProperties.Calculate(Compressor.Refrigerant, _
                    Gas.KnownProperties.Temperature, AverDischPress, Compressor.DischargeTemperature.Value(Temperature.Unit.Celsius), _
                    Gas.ThermoDynamicProperty.Enthalpy)

                    ' The injected flow comes from an energy balance. If the denominator is
                    ' rejected, M_refri_inj stays zero and the flow is unchanged.
                    If UtilModule.IsValidDenominator(CDbl(Results.H2_Screw - Results.H3_RC) - 0.5 * CDbl(Results.H2_Losses - H1Gas)) Then M_refri_inj = (Results.M_refri * (Results.H2_Losses - Results.H2_Screw)) / (Results.H2_Screw - Results.H3_RC - 0.5D * (Results.H2_Losses - H1Gas))
                    Dim Old_MRefrigerantInjectionSet As Decimal = Results.M_refri
                    MassFlowCompressorOutlet = Results.M_refri + M_refri_inj
                    ' The average of inlet and outlet flow equals M_refri plus half the injection:
                    ' 2 plus an injection of 0.4 gives an outlet of 2.4 and a working flow of 2.2.
                    Dim Old_M_refrigerant As Decimal = (Old_MRefrigerantInjectionSet + MassFlowCompressorOutlet) / 2.0D 'Average  Mass flow 
                    Results.M_refri = Old_M_refrigerant
                    Results.CompressorPowerUsage = Results.M_refri * (H3S - H1Gas)
                End If
            End If

            ' Returns the computed power minus 0.9 of the motor rating converted with 0.746, as a
            ' Double. The error path instead returns a Decimal.
            Return CDbl(Results.CompressorPowerUsage) - CDbl(Compressor.MotorSize.Value(CoolingLoad.Unit.HorsePower)) * 0.9 * 0.746

        Catch ex As Exception
            ' Records the exception and falls through to the Decimal.MaxValue result.
            ExceptionAppend(ex)
        End Try
        Return Decimal.MaxValue
    End Function

#Region "Compressors"

    Public Function CompressorAverageLoadBasedOnBaseCase(ByVal CompressorName As String) As Decimal
        ' A base-case load needs the controller and its base room. Without either, the sentinel is
        ' returned.
        If mRefrigerationController Is Nothing Then Return Decimal.MaxValue
        If mRefrigerationController.BaseRoom Is Nothing Then Return Decimal.MaxValue
        Dim compressor_controller As Compressor
        Dim compressor_Base As Compressor
        Dim equipment As BaseEquipment
        equipment = Equipments.Find(CompressorName)
        If Not TypeOf equipment Is Compressor Then Return Decimal.MaxValue
        compressor_controller = equipment
        ' The base room is searched under the same name, so both rooms must name the compressor
        ' identically.
        equipment = mRefrigerationController.BaseRoom.Equipments.Find(CompressorName)
        compressor_Base = equipment
        If compressor_Base Is Nothing Then Return Decimal.MaxValue

        If UnitUtil.AreValidNumbers(compressor_Base.CompressorCapacity, _
                                    compressor_controller.CompressorCapacity, _
                                    compressor_controller.RefrigerationLoadReduction) = False Then Return Decimal.MaxValue
        'we need averageload base case
        If UtilModule.IsValidNumber(compressor_Base.AverageLoad) = False Then Return Decimal.MaxValue
        Dim TonRefrigeration As AUnit
        ' Capacities and the load reduction are all read in tons of refrigeration, so the ratio
        ' below has no units.
        TonRefrigeration = UnitUtil.SymbolToUnit(CoolingLoad.Unit.TonRefrigeration.Symbol, CoolingLoad.Unit.BaseUnit)
        ' Base load minus reduction, as a share of this capacity: 80% of 100 TR is 80, minus 10
        ' gives 70, over 100 TR gives 70.
        Return (((compressor_Base.AverageLoad / 100) * compressor_Base.CompressorCapacity.Value(TonRefrigeration)) - _
                compressor_controller.RefrigerationLoadReduction.Value(TonRefrigeration)) / compressor_controller.CompressorCapacity.Value(TonRefrigeration) * 100
    End Function

    Public Function GetCompressorAverageLoad(ByVal CompressorName As String) As Decimal
        Dim equipment As BaseEquipment
        equipment = Equipments.Find(CompressorName)
        If Not TypeOf equipment Is Compressor Then Return Decimal.MaxValue
        Dim compressor As Compressor = equipment
        ' Flagged compressors take their load from the base case rather than their own AverageLoad
        ' field.
        If compressor.IsCalculBasedOnBaseCase Then Return CompressorAverageLoadBasedOnBaseCase(CompressorName)
        Return compressor.AverageLoad
    End Function

    Public Function CompressorSpecificConsumption(ByVal CompressorName As String) As SpecificConsumptionRefrigeration
        Dim equipment As BaseEquipment
        equipment = Equipments.Find(CompressorName)
        If Not TypeOf equipment Is Compressor Then Return New SpecificConsumptionRefrigeration(Decimal.MaxValue)

        Dim compressor As Compressor = equipment
        ' This may itself be Decimal.MaxValue, which the IsValidNumber check below is expected to
        ' reject.
        Dim AverageLoad As Decimal = GetCompressorAverageLoad(CompressorName)

        ' Needs CompressorResults from an earlier CompressorWork run. Otherwise the sentinel is
        ' returned.
        If Not compressor.CompressorResults Is Nothing Then

            If UtilModule.IsValidNumber(AverageLoad) And _
                UnitUtil.IsValidNumber(compressor.CompressorCapacity) And _
                UtilModule.IsValidNumber(compressor.CompressorResults.CompressorPowerUsage) Then

                If UtilModule.IsValidDenominator((AverageLoad / 100) * compressor.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)) Then
                    ' A power of 70 at 70% load on 100 TR gives 70 / (0.746 * 0.7 * 100) = 1.340
                    ' BhpPerTR.
                    Return New SpecificConsumptionRefrigeration(compressor.CompressorResults.CompressorPowerUsage / _
                                                               ((0.746D * AverageLoad / 100.0D) * _
                                                               compressor.CompressorCapacity.Value(CoolingLoad.Unit.TonRefrigeration)), _
                                                               SpecificConsumptionRefrigeration.Unit.BhpPerTR)
                End If
            End If
        End If
        Return New SpecificConsumptionRefrigeration(Decimal.MaxValue)
    End Function

#End Region

End Class
End Namespace
