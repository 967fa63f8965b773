' Adjusts the energy input of a proposed direct furnace so that its total energy in matches the
' base furnace's total energy in, scaled by the ratio of their charge flowrates. Each public
' Update method first builds mass balance, flue gas flowrate, energy balance and loss results for
' both furnaces, reusing cached results keyed by furnace and a proposed flag. It then reads the
' heat recovered on the combustion air, charge and other air streams through the heat recovery
' tunnel. The total energy in sums those recovered heats with fossil, electric, other and steam
' power, and the gap to the target is assigned to burner 0, the electric rated power percentage or
' the other energy sources. The electric and other energy paths recalculate the proposed balances
' in a loop until the assigned value changes by no more than 5% between passes or 50 passes have
' run.
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery

Namespace ThermalEquipment.Direct_Furnace
    <CLSCompliant(True)>
    Public Class FurnaceCombustionFlowrateCalculation

        ''' <summary>
        ''' Upper bound on passes of the electric and other energy loops; each loop also stops
        ''' earlier once the relative change falls to MIN_PRECISION.
        ''' </summary>
        Public Const MAX_ITER As Integer = 50
        ''' <summary>
        ''' Divisor applied to combustion air heat recovery in the total energy in; at 1 the
        ''' recovered heat counts in full, e.g. 120 kW stays 120 kW.
        ''' </summary>
        Public Const EF_COMBUSTION As Decimal = 1D
        ''' <summary>
        ''' Divisor applied to the charge and other air heat recovery terms; at 1 these are added
        ''' unchanged.
        ''' </summary>
        Public Const EF_TRANSFER As Decimal = 1D
        ''' <summary>
        ''' Relative change between passes treated as converged: 0.05 means a new value within 5% of
        ''' the previous one, e.g. 300 kW to 310 kW gives 0.033 and stops the loop.
        ''' </summary>
        Public Const MIN_PRECISION As Decimal = 0.05D

        ''' <summary>
        ''' Supplies the combustion air, charge and other air streams by furnace name; set by the
        ''' constructor and dereferenced by both Read methods whenever the furnace is not Nothing.
        ''' </summary>
        Private mobjHeatRecoveryTunnel As Tunnel.IFurnaceToHRTunnel = Nothing

        ''' <summary>
        ''' Base results are rebuilt by InitializeCalculations; the energy balance is what
        ''' CalculateTotalFurnaceEnergyIn(False) reads.
        ''' </summary>
        Private BaseMassBalance As FurnaceMassBalance = Nothing
        Private BaseFluegasFlowrate As New FurnaceFluegasFlowrate
        Private BaseEnergyBalance As New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
        Private BaseFurnaceLosses As New FurnaceLossesEvaluation

        ''' <summary>
        ''' Proposed results, rebuilt by CalculateProposedBalances on every loop pass so the energy
        ''' balance reflects the furnace settings just written.
        ''' </summary>
        Private ProposedMassBalance As FurnaceMassBalance = Nothing
        Private ProposedFluegasFlowrate As New FurnaceFluegasFlowrate
        Private ProposedEnergyBalance As New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
        Private ProposedFurnaceLosses As New FurnaceLossesEvaluation

        ''' <summary>
        ''' Heat recovered in kW on the base furnace's streams; these start at Decimal.MaxValue and
        ''' hold real values only after ReadBaseHeatRecoveryValues, which must run before the base
        ''' total is summed.
        ''' </summary>
        Private mdecBaseHeatRecovery_Heat_CombustionAir As Decimal = Decimal.MaxValue
        Private mdecBaseHeatRecovery_Heat_Charge As Decimal = Decimal.MaxValue
        Private mdecBaseHeatRecovery_Heat_OtherAir As Decimal = Decimal.MaxValue

        ''' <summary>
        ''' Proposed counterparts, refreshed by ReadProposedHeatRecoveryValues after each
        ''' recalculation of the proposed balances.
        ''' </summary>
        Private mdecProposedHeatRecovery_Heat_CombustionAir As Decimal = Decimal.MaxValue
        Private mdecProposedHeatRecovery_Heat_Charge As Decimal = Decimal.MaxValue
        Private mdecProposedHeatRecovery_Heat_OtherAir As Decimal = Decimal.MaxValue

        ''' <summary>
        ''' Rebuilds the four proposed results in dependency order, mass balance first, since the
        ''' flue gas flowrate, energy balance and losses all take it as input. The first three are
        ''' reused from the shared cache under the proposed flag True when present, otherwise
        ''' computed and stored; losses are recomputed every time.
        ''' </summary>
        Private Sub CalculateProposedBalances(ProposedFurnace As IDirectFurnace)

            'Create new instances of the Proposed calculations (MB, EB, Flowrate, Losses)
            ProposedMassBalance = New FurnaceMassBalance
            ProposedFluegasFlowrate = New FurnaceFluegasFlowrate
            ProposedEnergyBalance = New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            ProposedFurnaceLosses = New FurnaceLossesEvaluation

            ' A cached object replaces the fresh instance created above, so the field then refers
            ' to the cached result.
            If FurnaceMassBalance.IsInCache(TryCast(ProposedFurnace, DirectFurnace), True) Then
                ProposedMassBalance = FurnaceMassBalance.GetCachedValue(TryCast(ProposedFurnace, DirectFurnace), True)
            Else
                ProposedMassBalance.Calculate(ProposedFurnace)
                FurnaceMassBalance.SetCachedValue(TryCast(ProposedFurnace, DirectFurnace), True, ProposedMassBalance)
            End If

            If FurnaceFluegasFlowrate.IsInCache(TryCast(ProposedFurnace, DirectFurnace), True) Then
                ProposedFluegasFlowrate = FurnaceFluegasFlowrate.GetCachedValue(TryCast(ProposedFurnace, DirectFurnace), True)
            Else
                ProposedFluegasFlowrate.Calculations(ProposedFurnace, ProposedMassBalance)
                FurnaceFluegasFlowrate.SetCachedValue(TryCast(ProposedFurnace, DirectFurnace), True, ProposedFluegasFlowrate)
            End If

            If FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(TryCast(ProposedFurnace, DirectFurnace), True) Then
                ProposedEnergyBalance = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(TryCast(ProposedFurnace, DirectFurnace), True)
            Else
                ProposedEnergyBalance.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(ProposedFurnace, ProposedMassBalance)
                FurnaceEnergyBalance_EnergyAndGasStreamsInputs.SetCachedValue(TryCast(ProposedFurnace, DirectFurnace), True, ProposedEnergyBalance)
            End If

            ' Losses need both the mass balance and the flue gas flowrate, so this step must stay
            ' last.
            ProposedFurnaceLosses.Furnace_Losses_FlueGasLosses_Calcs(ProposedFurnace, ProposedMassBalance, ProposedFluegasFlowrate)

        End Sub

        ''' <summary>
        ''' Builds the base results the same way as CalculateProposedBalances, with the cache flag
        ''' False, then builds the proposed ones; each Update method calls this before reading any
        ''' balance.
        ''' </summary>
        Private Sub InitializeCalculations(BaseFurnace As IDirectFurnace, ProposedFurnace As IDirectFurnace)

            'Create new instances of the Base calculations (MB, EB, Flowrate, Losses)
            BaseMassBalance = New FurnaceMassBalance
            BaseFluegasFlowrate = New FurnaceFluegasFlowrate
            BaseEnergyBalance = New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            BaseFurnaceLosses = New FurnaceLossesEvaluation

            If FurnaceMassBalance.IsInCache(TryCast(BaseFurnace, DirectFurnace), False) Then
                BaseMassBalance = FurnaceMassBalance.GetCachedValue(TryCast(BaseFurnace, DirectFurnace), False)
            Else
                BaseMassBalance.Calculate(BaseFurnace)
                FurnaceMassBalance.SetCachedValue(TryCast(BaseFurnace, DirectFurnace), False, BaseMassBalance)
            End If

            If FurnaceFluegasFlowrate.IsInCache(TryCast(BaseFurnace, DirectFurnace), False) Then
                BaseFluegasFlowrate = FurnaceFluegasFlowrate.GetCachedValue(TryCast(BaseFurnace, DirectFurnace), False)
            Else
                BaseFluegasFlowrate.Calculations(BaseFurnace, BaseMassBalance)
                FurnaceFluegasFlowrate.SetCachedValue(TryCast(BaseFurnace, DirectFurnace), False, BaseFluegasFlowrate)
            End If

            If FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(TryCast(BaseFurnace, DirectFurnace), False) Then
                BaseEnergyBalance = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(TryCast(BaseFurnace, DirectFurnace), False)
            Else
                BaseEnergyBalance.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(BaseFurnace, BaseMassBalance)
                FurnaceEnergyBalance_EnergyAndGasStreamsInputs.SetCachedValue(TryCast(BaseFurnace, DirectFurnace), False, BaseEnergyBalance)
            End If

            BaseFurnaceLosses.Furnace_Losses_FlueGasLosses_Calcs(BaseFurnace, BaseMassBalance, BaseFluegasFlowrate)

            CalculateProposedBalances(ProposedFurnace)

        End Sub

        ''' <summary>
        ''' Fills the three base heat recovery fields in kW from the tunnel streams found by furnace
        ''' name with the proposed flag False. A missing stream, or a result that fails the number
        ''' check, yields 0, and a Nothing furnace sets all three to 0.
        ''' </summary>
        Private Sub ReadBaseHeatRecoveryValues(BaseFurnace As IDirectFurnace)

            If BaseFurnace Is Nothing Then
                mdecBaseHeatRecovery_Heat_CombustionAir = 0D
                mdecBaseHeatRecovery_Heat_Charge = 0D
                mdecBaseHeatRecovery_Heat_OtherAir = 0D
            Else

                Dim lobjCombustionAirStream As CombustionAirStream = mobjHeatRecoveryTunnel.GetCombustionAirStream(BaseFurnace.Name, False)
                If lobjCombustionAirStream IsNot Nothing Then
                    ' Sums the stream's exchangers and converts the total to kilowatts, the unit
                    ' all energy terms in this class share.
                    mdecBaseHeatRecovery_Heat_CombustionAir = CalculateHeatRecovered(lobjCombustionAirStream).Value(Units.HeatLoad.Unit.KiloWatt)
                    If Not UtilModule.IsValidNumber(mdecBaseHeatRecovery_Heat_CombustionAir) Then mdecBaseHeatRecovery_Heat_CombustionAir = 0D
                Else
                    mdecBaseHeatRecovery_Heat_CombustionAir = 0D
                End If

                Dim lobjFurnaceLoadStream As FurnaceLoadStream = mobjHeatRecoveryTunnel.GetFurnaceLoadStream(BaseFurnace.Name, False)
                If lobjFurnaceLoadStream IsNot Nothing Then
                    mdecBaseHeatRecovery_Heat_Charge = CalculateHeatRecovered(lobjFurnaceLoadStream).Value(Units.HeatLoad.Unit.KiloWatt)
                    If Not UtilModule.IsValidNumber(mdecBaseHeatRecovery_Heat_Charge) Then mdecBaseHeatRecovery_Heat_Charge = 0D
                Else
                    mdecBaseHeatRecovery_Heat_Charge = 0D
                End If

                Dim lobjOtherAirStream As OtherAirStream = mobjHeatRecoveryTunnel.GetOtherAirStream(BaseFurnace.Name, False)
                If lobjOtherAirStream IsNot Nothing Then
                    mdecBaseHeatRecovery_Heat_OtherAir = CalculateHeatRecovered(lobjOtherAirStream).Value(Units.HeatLoad.Unit.KiloWatt)
                    If Not UtilModule.IsValidNumber(mdecBaseHeatRecovery_Heat_OtherAir) Then mdecBaseHeatRecovery_Heat_OtherAir = 0D
                Else
                    mdecBaseHeatRecovery_Heat_OtherAir = 0D
                End If

            End If

        End Sub

        ''' <summary>
        ''' Get the sum of HeatRecovered of all of the heat recovery equipments in the stream
        ''' </summary>
        ''' <param name="Stream"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <CLSCompliant(False)>
        Public Shared Function CalculateHeatRecovered(ByVal Stream As FurnaceLoopElement) As Units.HeatLoad

            ' Starts from zero and adds the HeatRecovered of each exchanger, skipping values that
            ' fail the validity check; a stream with no exchangers gives zero. Any exception is
            ' passed to ExceptionAppend and a zero heat load is returned, so callers always
            ' receive a value.
            Try
                Dim Base As Units.AUnit = UnitUtil.SymbolToUnit(Units.HeatLoad.Unit.KiloWatt.Symbol(), Units.HeatLoad.Unit.BaseUnit)
                Dim decHeatRecovered As New Units.HeatLoad(0, Base)

                For Each lobjExchanger As HeatExchange.Stream.Exchanger.AHRExchanger In Stream.Exchangers

                    If Not UnitUtil.IsValidNumber(lobjExchanger.HeatRecovered()) Then
                        Continue For
                    End If
                    decHeatRecovered += lobjExchanger.HeatRecovered()
                Next
                Return decHeatRecovered
            Catch excpt As Exception
                ExceptionAppend(excpt)
                Return New Units.HeatLoad(0D)
            End Try
        End Function

        ''' <summary>
        ''' Same as ReadBaseHeatRecoveryValues but with the proposed flag True, so the tunnel
        ''' returns the proposed furnace's streams; called again after each recalculation of the
        ''' proposed balances.
        ''' </summary>
        Private Sub ReadProposedHeatRecoveryValues(ProposedFurnace As IDirectFurnace)
            If ProposedFurnace Is Nothing Then
                mdecProposedHeatRecovery_Heat_CombustionAir = 0D
                mdecProposedHeatRecovery_Heat_Charge = 0D
                mdecProposedHeatRecovery_Heat_OtherAir = 0D
            Else

                Dim lobjCombustionAirStream As CombustionAirStream = mobjHeatRecoveryTunnel.GetCombustionAirStream(ProposedFurnace.Name, True)
                If lobjCombustionAirStream IsNot Nothing Then
                    mdecProposedHeatRecovery_Heat_CombustionAir = CalculateHeatRecovered(lobjCombustionAirStream).Value(Units.HeatLoad.Unit.KiloWatt)
                    If Not UtilModule.IsValidNumber(mdecProposedHeatRecovery_Heat_CombustionAir) Then mdecProposedHeatRecovery_Heat_CombustionAir = 0D
                Else
                    mdecProposedHeatRecovery_Heat_CombustionAir = 0D
                End If

                Dim lobjFurnaceLoadStream As FurnaceLoadStream = mobjHeatRecoveryTunnel.GetFurnaceLoadStream(ProposedFurnace.Name, True)
                If lobjFurnaceLoadStream IsNot Nothing Then
                    mdecProposedHeatRecovery_Heat_Charge = CalculateHeatRecovered(lobjFurnaceLoadStream).Value(Units.HeatLoad.Unit.KiloWatt)
                    If Not UtilModule.IsValidNumber(mdecProposedHeatRecovery_Heat_Charge) Then mdecProposedHeatRecovery_Heat_Charge = 0D
                Else
                    mdecProposedHeatRecovery_Heat_Charge = 0D
                End If

                Dim lobjOtherAirStream As OtherAirStream = mobjHeatRecoveryTunnel.GetOtherAirStream(ProposedFurnace.Name, True)
                If lobjOtherAirStream IsNot Nothing Then
                    mdecProposedHeatRecovery_Heat_OtherAir = CalculateHeatRecovered(lobjOtherAirStream).Value(Units.HeatLoad.Unit.KiloWatt)
                    If Not UtilModule.IsValidNumber(mdecProposedHeatRecovery_Heat_OtherAir) Then mdecProposedHeatRecovery_Heat_OtherAir = 0D
                Else
                    mdecProposedHeatRecovery_Heat_OtherAir = 0D
                End If

            End If
        End Sub

        ''' <summary>
        ''' The tunnel must not be Nothing if either Read method will receive a furnace; the
        ''' remaining balance fields are created at their declarations.
        ''' </summary>
        <CLSCompliant(False)>
        Public Sub New(ByVal HeatRecoveryTunnel As Tunnel.IFurnaceToHRTunnel)
            mobjHeatRecoveryTunnel = HeatRecoveryTunnel
            BaseMassBalance = New FurnaceMassBalance
            ProposedMassBalance = New FurnaceMassBalance
        End Sub


        ''' <summary>
        ''' Sums the three heat recovery terms, each divided by its efficiency factor, with the
        ''' fossil, electric, other and steam power of the chosen energy balance, and returns 0 when
        ''' that balance is Nothing. The matching Read method must have run first. Callers subtract
        ''' one term from this total to get all other inputs, e.g. a total of 1400 kW minus 200 kW
        ''' electric leaves 1200 kW.
        ''' </summary>
        Private Function CalculateTotalFurnaceEnergyIn(IsProposed As Boolean) As Decimal
            Dim decEnergyIn As Decimal = 0D

            If IsProposed Then
                If ProposedEnergyBalance Is Nothing Then
                    Return decEnergyIn
                Else
                    decEnergyIn = mdecProposedHeatRecovery_Heat_CombustionAir / EF_COMBUSTION
                    decEnergyIn += mdecProposedHeatRecovery_Heat_Charge / EF_TRANSFER
                    decEnergyIn += mdecProposedHeatRecovery_Heat_OtherAir / EF_TRANSFER 'HR
                    decEnergyIn += ProposedEnergyBalance.FossilFuelPower_Sum  'Fossil
                    decEnergyIn += ProposedEnergyBalance.ElectricActualPower 'Elec
                    decEnergyIn += ProposedEnergyBalance.OtherEnergyPower 'Other
                    decEnergyIn += ProposedEnergyBalance.SteamPower
                End If
            Else
                If BaseEnergyBalance Is Nothing Then
                    Return decEnergyIn
                Else
                    decEnergyIn = mdecBaseHeatRecovery_Heat_CombustionAir / EF_COMBUSTION
                    decEnergyIn += mdecBaseHeatRecovery_Heat_Charge / EF_TRANSFER
                    decEnergyIn += mdecBaseHeatRecovery_Heat_OtherAir / EF_TRANSFER 'HR
                    decEnergyIn += BaseEnergyBalance.FossilFuelPower_Sum  'Fossil
                    decEnergyIn += BaseEnergyBalance.ElectricActualPower 'Elec
                    decEnergyIn += BaseEnergyBalance.OtherEnergyPower 'Other
                    decEnergyIn += BaseEnergyBalance.SteamPower
                End If
            End If

            Return decEnergyIn

        End Function

        ''' <summary>
        ''' Sets the proposed electric rated power percentage so that electricity supplies whatever
        ''' the target energy in leaves after all other inputs. Returns with no change if either
        ''' furnace is Nothing.
        ''' </summary>
        Public Sub UpdateProposedElectricityInput(ByVal BaseFurnace As IDirectFurnace, ByVal ProposedFurnace As IDirectFurnace)

            If ProposedFurnace Is Nothing Then Return
            If BaseFurnace Is Nothing Then Return

            Dim decIterNumber As Decimal = 1D
            Dim intIterCount As Integer = 0

            'Precision of energy balance up to 0.05 between base and proposed energy in 
            Dim decPrecision As Decimal = 0D

            InitializeCalculations(BaseFurnace, ProposedFurnace)
            ReadBaseHeatRecoveryValues(BaseFurnace)

            Dim decFlowrate_Base As Decimal = BaseFurnace.FlowLoadIn.Value(Units.MassFlow.Unit.KiloPerSecond)
            Dim decFlowrate_Proposed As Decimal = ProposedFurnace.FlowLoadIn.Value(Units.MassFlow.Unit.KiloPerSecond)

            Dim decEnergy_Base As Decimal = mdecBaseHeatRecovery_Heat_CombustionAir / EF_COMBUSTION + mdecBaseHeatRecovery_Heat_Charge / EF_TRANSFER + mdecBaseHeatRecovery_Heat_OtherAir / EF_TRANSFER + BaseEnergyBalance.FossilFuelPower_Sum + BaseEnergyBalance.ElectricActualPower + BaseEnergyBalance.OtherEnergyPower + BaseEnergyBalance.SteamPower

            decEnergy_Base = CalculateTotalFurnaceEnergyIn(False)

            Dim decEnergy_ProposedMustBe As Decimal

            ' The target scales base energy in by charge flowrate: base 2 kg/s, proposed 3 kg/s
            ' and base 1000 kW give 1500 kW; a zero base flowrate keeps the target equal to the
            ' base energy.
            If decFlowrate_Base = 0 Then
                decEnergy_ProposedMustBe = decEnergy_Base
            Else
                decEnergy_ProposedMustBe = (decFlowrate_Proposed / decFlowrate_Base) * decEnergy_Base
            End If

            ReadProposedHeatRecoveryValues(ProposedFurnace)

            ' Target minus all non-electric inputs is the electric power required: a 1500 kW
            ' target with a 1400 kW total, of which 200 kW is electric, gives 1500 - 1200 = 300
            ' kW.
            Dim decEnergy_Proposed_ElecAdditional As Decimal = decEnergy_ProposedMustBe - (CalculateTotalFurnaceEnergyIn(True) - ProposedEnergyBalance.ElectricActualPower)

            Dim decProposedOpRatedPower As Decimal = ProposedFurnace.ElectricRatedPower.Value(Units.HeatLoad.Unit.KiloWatt)
            Dim decNewOpRatedPower As Decimal

            ' Converts the required power to a percentage of rated power: 300 kW on a 600 kW
            ' rating gives 50%. A required power of zero or less, or a rating that is not a usable
            ' divisor, gives 0%.
            If decEnergy_Proposed_ElecAdditional > 0 And UtilModule.IsValidDenominator(decProposedOpRatedPower) Then
                decNewOpRatedPower = 100 * (decEnergy_Proposed_ElecAdditional) / decProposedOpRatedPower
            Else
                decNewOpRatedPower = 0
            End If

            ProposedFurnace.ElectricRatedPowerPercentage = decNewOpRatedPower
            ' Back to kilowatts, e.g. 50% of 600 kW is 300 kW; this is the first reference value
            ' for the loop's relative change.
            Dim decAdditionalPower As Decimal = (decNewOpRatedPower * decProposedOpRatedPower) / 100
            Dim decAdditionalPowerPrev As Decimal = decAdditionalPower

            ' decIterNumber starts at 1, so at least one pass always runs; each pass recomputes
            ' the balances with the percentage just written, since the electric input changes the
            ' energy balance.
            Do Until Math.Abs(decIterNumber) <= MIN_PRECISION Or intIterCount >= MAX_ITER

                CalculateProposedBalances(ProposedFurnace)

                decAdditionalPowerPrev = decAdditionalPower

                ReadProposedHeatRecoveryValues(ProposedFurnace)
                decEnergy_Proposed_ElecAdditional = decEnergy_ProposedMustBe - (CalculateTotalFurnaceEnergyIn(True) - ProposedEnergyBalance.ElectricActualPower)

                If decEnergy_Proposed_ElecAdditional > 0 And UtilModule.IsValidDenominator(decProposedOpRatedPower) Then
                    decNewOpRatedPower = (100 * (decEnergy_Proposed_ElecAdditional) / decProposedOpRatedPower)
                Else
                    decNewOpRatedPower = 0
                End If

                decAdditionalPower = (decNewOpRatedPower * decProposedOpRatedPower) / 100
                decPrecision = decIterNumber
                If UtilModule.IsValidDenominator(decAdditionalPowerPrev) Then
                    ' Relative change of the electric power between passes: 300 kW then 310 kW
                    ' gives 0.0333, within MIN_PRECISION; a previous value that is not a usable
                    ' divisor sets 0 and ends the loop.
                    decIterNumber = (((decAdditionalPower - decAdditionalPowerPrev) / decAdditionalPowerPrev))
                Else
                    decIterNumber = 0D
                End If

                ' Written on every pass, so the last computed percentage stays on the furnace even
                ' when the loop ends by reaching MAX_ITER.
                ProposedFurnace.ElectricRatedPowerPercentage = decNewOpRatedPower
                'ElectricRatedPowerPercentage Proposed is updated

                intIterCount += 1

            Loop

        End Sub

        ''' <summary>
        ''' Sets the proposed other energy sources so that they supply what the target energy in
        ''' leaves after all other inputs, recalculating until the value settles. Returns with no
        ''' change if either furnace is Nothing.
        ''' </summary>
        Public Sub UpdateProposedOtherEnergyInput(ByVal BaseFurnace As IDirectFurnace, ByVal ProposedFurnace As IDirectFurnace)

            If ProposedFurnace Is Nothing Then Return
            If BaseFurnace Is Nothing Then Return

            Dim decIterNumDiff As Decimal = 1D
            Dim intIterCount As Integer = 0
            'precision of energy balance up to 0.05 between base and proposed energy in
            Dim decPrecision As Decimal = 1D
            InitializeCalculations(BaseFurnace, ProposedFurnace)
            ReadBaseHeatRecoveryValues(BaseFurnace)

            Dim decFlowrate_Base As Decimal = BaseFurnace.FlowLoadIn.Value(Units.MassFlow.Unit.KiloPerSecond)
            Dim decFlowrate_Proposed As Decimal = ProposedFurnace.FlowLoadIn.Value(Units.MassFlow.Unit.KiloPerSecond)
            Dim decEnergy_Base As Decimal = CalculateTotalFurnaceEnergyIn(False)


            Dim decEnergy_ProposedMustBe As Decimal
            If decFlowrate_Base = 0 Then
                decEnergy_ProposedMustBe = decEnergy_Base
            Else
                decEnergy_ProposedMustBe = (decFlowrate_Proposed / decFlowrate_Base) * decEnergy_Base

            End If

            'Primal
            ReadProposedHeatRecoveryValues(ProposedFurnace)

            ' Initial estimate, replaced inside the loop before use; decOtherEnergy starts from
            ' the balance's current other energy power, so the first pass compares the new value
            ' against it.
            Dim decEnergy_Proposed_Other As Decimal = decEnergy_ProposedMustBe - (CalculateTotalFurnaceEnergyIn(True) - ProposedEnergyBalance.OtherEnergyPower)
            Dim decOtherEnergy As Decimal = ProposedEnergyBalance.OtherEnergyPower
            Dim decOtherEnergyPrev As Decimal = decOtherEnergy

            ' decIterNumDiff starts at 1, so at least one pass runs.
            Do Until Math.Abs(decIterNumDiff) <= MIN_PRECISION Or intIterCount >= MAX_ITER

                'Everythign is relatively to scaling up the Otherwise 
                CalculateProposedBalances(ProposedFurnace)
                decOtherEnergyPrev = decOtherEnergy
                'Read the Energy Rate of the Heat Recovery which is obtained by Proposed Balance Calculations
                ReadProposedHeatRecoveryValues(ProposedFurnace)
                'Read the Energy Rate of the Heat Recovery which is obtained by Proposed Balance Calculations

                decEnergy_Proposed_Other = decEnergy_ProposedMustBe - (mdecProposedHeatRecovery_Heat_Charge / EF_TRANSFER + mdecProposedHeatRecovery_Heat_OtherAir / EF_TRANSFER + ProposedEnergyBalance.FossilFuelPower_Sum + ProposedEnergyBalance.ElectricActualPower + ProposedEnergyBalance.SteamPower)

                ' Target minus every input except other energy: a 1500 kW target with a 1400 kW
                ' total, of which 100 kW is other energy, gives 200 kW.
                decEnergy_Proposed_Other = decEnergy_ProposedMustBe - (CalculateTotalFurnaceEnergyIn(True) - ProposedEnergyBalance.OtherEnergyPower)


                ' A negative remainder means the other inputs already exceed the target; other
                ' energy is then set to 0 instead of a negative load.
                If decEnergy_Proposed_Other < 0 Then decEnergy_Proposed_Other = 0
                decOtherEnergy = decEnergy_Proposed_Other
                ' If the previous value is not a usable divisor, e.g. the furnace had no other
                ' energy, the difference is set to 0 and this pass is the last.
                If UtilModule.IsValidDenominator(decOtherEnergyPrev) Then
                    decIterNumDiff = ((decOtherEnergy - decOtherEnergyPrev) / decOtherEnergyPrev)
                Else
                    decIterNumDiff = 0D
                End If

                ' Stored in kW rounded to five decimal places; the next pass's
                ' CalculateProposedBalances uses it.
                ProposedFurnace.OtherEnergySources = New Units.HeatLoad(Math.Round(decEnergy_Proposed_Other, 5), Units.HeatLoad.Unit.KiloWatt)
                'Updated Proposed Other Energy 

                intIterCount += 1

            Loop

        End Sub

        ''' <summary>
        ''' Chooses which proposed input absorbs the energy difference, from the energy sources of
        ''' both furnaces. With base burners the preference is proposed burners, then electricity,
        ''' then other sources. With base electricity and no base burners it is proposed
        ''' electricity, then other sources. Otherwise only proposed other sources are adjusted, and
        ''' any remaining combination leaves the proposed furnace unchanged.
        ''' </summary>
        Public Sub UpdatePowerRatingPercentage(ByVal BaseFurnace As IDirectFurnace, ByVal ProposedFurnace As IDirectFurnace)
            If ProposedFurnace Is Nothing Then Return
            If BaseFurnace Is Nothing Then Return


            If BaseFurnace.Burners.Count > 0 Then
                If ProposedFurnace.Burners.Count > 0 Then
                    UpdateBurnerRatedPowerPercentage(BaseFurnace, ProposedFurnace)
                ElseIf ProposedFurnace.IsUsingElectricity Then
                    UpdateProposedElectricityInput(BaseFurnace, ProposedFurnace)
                ElseIf ProposedFurnace.IsUsingOtherEnergySources Then
                    UpdateProposedOtherEnergyInput(BaseFurnace, ProposedFurnace)
                End If
            ElseIf BaseFurnace.IsUsingElectricity Then
                If ProposedFurnace.IsUsingElectricity Then
                    UpdateProposedElectricityInput(BaseFurnace, ProposedFurnace)
                ElseIf ProposedFurnace.IsUsingOtherEnergySources Then
                    UpdateProposedOtherEnergyInput(BaseFurnace, ProposedFurnace)
                End If
            ElseIf ProposedFurnace.IsUsingOtherEnergySources Then
                UpdateProposedOtherEnergyInput(BaseFurnace, ProposedFurnace)
            End If
        End Sub

        ''' <summary>
        ''' Single pass with no loop: sets burner 0's rated power percentage so it supplies the
        ''' fossil power the target needs beyond the current output of the other proposed burners.
        ''' Returns with no change if a furnace is Nothing or the proposed furnace has no burners.
        ''' </summary>
        Private Sub UpdateBurnerRatedPowerPercentage(ByVal BaseFurnace As IDirectFurnace, ByVal ProposedFurnace As IDirectFurnace)

            If ProposedFurnace Is Nothing Then Return
            If BaseFurnace Is Nothing Then Return
            If ProposedFurnace.Burners.Count <= 0 Then Return

            Dim intIterCount As Integer = 0
            Dim decEnergyIn_Base As Decimal = 0

            InitializeCalculations(BaseFurnace, ProposedFurnace)
            ReadBaseHeatRecoveryValues(BaseFurnace)
            ReadProposedHeatRecoveryValues(ProposedFurnace)

            ' Decimal.MaxValue stays as a placeholder when the flowrate fails the check, and later
            ' validity checks decide whether it is used.
            Dim decFlowrate_Base As Decimal = Decimal.MaxValue
            If UnitUtil.IsValidNumber(BaseFurnace.FlowLoadIn) Then
                decFlowrate_Base = BaseFurnace.FlowLoadIn.Value(Units.MassFlow.Unit.KiloPerSecond)
            End If
            Dim decFlowrate_Proposed As Decimal = Decimal.MaxValue
            If UnitUtil.IsValidNumber(ProposedFurnace.FlowLoadIn) Then
                decFlowrate_Proposed = ProposedFurnace.FlowLoadIn.Value(Units.MassFlow.Unit.KiloPerSecond)
            End If

            ' The base total is only summed when all seven of its terms pass the check; otherwise
            ' the placeholder stays.
            Dim decEnergy_Base As Decimal = Decimal.MaxValue
            If UtilModule.AreValidNumbers(New Decimal() {mdecBaseHeatRecovery_Heat_CombustionAir, _
                                                         mdecBaseHeatRecovery_Heat_Charge, _
                                                         mdecBaseHeatRecovery_Heat_OtherAir, _
                                                         BaseEnergyBalance.FossilFuelPower_Sum, _
                                                         BaseEnergyBalance.ElectricActualPower, _
                                                         BaseEnergyBalance.OtherEnergyPower, _
                                                         BaseEnergyBalance.SteamPower}) Then
                decEnergy_Base = CalculateTotalFurnaceEnergyIn(False)
            End If

            Dim decEnergy_ProposedMustBe As Decimal
            If decFlowrate_Base = 0 Then
                decEnergy_ProposedMustBe = decEnergy_Base
            Else
                If UtilModule.AreValidNumbers(New Decimal() {decFlowrate_Proposed, decFlowrate_Base, decEnergy_Base}) And UtilModule.IsValidDenominator(decFlowrate_Base) Then
                    decEnergy_ProposedMustBe = (decFlowrate_Proposed / decFlowrate_Base) * decEnergy_Base
                Else
                    decEnergy_ProposedMustBe = Decimal.MaxValue
                End If

            End If

            ' Only burners at indices 1 and 2 are summed here, each as rated kW times percentage /
            ' 100, e.g. 500 kW at 40% gives 200 kW; with a single burner the sum is 0.
            If ProposedFurnace.Burners.Count > 1 Then
                If UnitUtil.IsValidNumber(ProposedFurnace.Burners(1).RatedPower()) And UtilModule.IsValidNumber(ProposedFurnace.Burners(1).RatedPowerPercentage) Then
                    decEnergyIn_Base += (ProposedFurnace.Burners(1).RatedPower().Value(HeatLoad.Unit.KiloWatt) * ProposedFurnace.Burners(1).RatedPowerPercentage) / 100
                End If

                If ProposedFurnace.Burners.Count > 2 Then
                    If UnitUtil.IsValidNumber(ProposedFurnace.Burners(2).RatedPower()) And UtilModule.IsValidNumber(ProposedFurnace.Burners(2).RatedPowerPercentage) Then
                        decEnergyIn_Base += (ProposedFurnace.Burners(2).RatedPower().Value(HeatLoad.Unit.KiloWatt) * ProposedFurnace.Burners(2).RatedPowerPercentage) / 100
                    End If
                End If
            Else
                decEnergyIn_Base = 0D
            End If

            Dim decEnergy_Proposed_Burner0 As Decimal = Decimal.MaxValue
            If UtilModule.AreValidNumbers(New Decimal() {decEnergy_ProposedMustBe, _
                                                         mdecProposedHeatRecovery_Heat_CombustionAir, _
                                                         mdecProposedHeatRecovery_Heat_Charge, _
                                                         mdecProposedHeatRecovery_Heat_OtherAir, _
                                                         ProposedEnergyBalance.ElectricActualPower, _
                                                         ProposedEnergyBalance.OtherEnergyPower, _
                                                         ProposedEnergyBalance.SteamPower}) Then
                ' Fossil power required: target minus all non-fossil inputs, e.g. a 1500 kW target
                ' with 400 kW non-fossil gives 1100 kW.
                decEnergy_Proposed_Burner0 = decEnergy_ProposedMustBe - (CalculateTotalFurnaceEnergyIn(True) - ProposedEnergyBalance.FossilFuelPower_Sum)
            End If

            Dim decEnergy_Proposed_Burner0_2 As Decimal = Decimal.MaxValue
            If UtilModule.AreValidNumbers(New Decimal() {decEnergy_Proposed_Burner0, decEnergyIn_Base}) Then
                ' Removes the output of burners 1 and 2: 1100 - 200 = 900 kW left for burner 0.
                decEnergy_Proposed_Burner0_2 = decEnergy_Proposed_Burner0 - decEnergyIn_Base
            End If

            Dim decProposedBurner0Rated As Decimal = Decimal.MaxValue
            If UnitUtil.IsValidNumber(ProposedFurnace.Burners(0).RatedPower()) Then
                decProposedBurner0Rated = ProposedFurnace.Burners(0).RatedPower().Value(Units.HeatLoad.Unit.KiloWatt)
            End If
            Dim decNewRateP0 As Decimal = Decimal.MaxValue
            ' A negative remainder, a value that fails the validity check, or a rated power that is
            ' not a usable divisor sets burner 0 to 0%. The percentage is therefore never negative.
            If decEnergy_Proposed_Burner0_2 < 0 Or UtilModule.AreValidNumbers(New Decimal() {decEnergy_Proposed_Burner0_2, decProposedBurner0Rated}) = False Or UtilModule.IsValidDenominator(decProposedBurner0Rated) = False Then
                decNewRateP0 = 0
            Else
                ' 900 kW on a 1200 kW rating gives 75%; no upper limit is applied, so a remainder
                ' above the rating gives more than 100%.
                decNewRateP0 = (100 * decEnergy_Proposed_Burner0_2) / decProposedBurner0Rated
            End If

            ProposedFurnace.Burners(0).RatedPowerPercentage = decNewRateP0

        End Sub

    End Class
End Namespace
