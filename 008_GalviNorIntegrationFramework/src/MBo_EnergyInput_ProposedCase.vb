' Estimates the energy input a proposed direct furnace needs by scaling the base furnace's total
' input by the ratio of proposed to base load mass flow. It then solves for the share left to the
' proposed furnace's primary source: the main burner, the electric heating, or other energy. That
' share is written back to a new DirectFurnace built from the proposed one as a load percentage or
' a heat load. The mass balance, flue gas, energy stream and loss calculations are then rerun
' until the relative change between passes is at most MIN_PRECISION or MAX_ITER passes have run.
' Base results and the first proposed results come from shared caches keyed by furnace and a
' proposed flag. The private fields hold the solved values and the loop state, so each call
' overwrites them.
Imports System.Math
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace

''' <summary>
''' Energy Input Module for Proposed Cases on Direct Furnaces.
''' </summary>
<CLSCompliant(True)> _
Public Class MBo_EnergyInput_ProposedCase
    ''' <summary>
    ''' Efficiency Factor Combustion
    ''' </summary>
    Public Const EF_COMBUSTION As Decimal = 1D
    ''' <summary>
    ''' Efficiency Factor Transfered
    ''' </summary>
    Public Const EF_TRANSFER As Decimal = 1D
    ''' <summary>
    ''' Calculation precision between two iterations
    ''' </summary>
    Public Const MIN_PRECISION As Decimal = 0.05D
    ''' <summary>
    ''' Maximum Calculation Iterations
    ''' </summary>
    Public Const MAX_ITER As Integer = 50

#Region "private variables"
    ''' <summary>
    ''' Base heat recovery parts, reset to zero on each call and summed into the base total; with
    ''' both efficiency factors at 1 their divided terms equal the raw heats.
    ''' </summary>
    Private mdecHeatRecovery_Heat_Charge_Base As Decimal = 0.0
    Private mdecHeatRecovery_Heat_CombustionAir_Base As Decimal = 0.0
    Private mdecHeatRecovery_Heat_OtherAir_Base As Decimal = 0.0
    Private mdecHeatRecovery_Heat_Total_Base As Decimal = 0.0

    Private mdecHeatRecovery_PreheatTemperature_Charge_Base As Decimal
    Private mdecHeatRecovery_PreheatTemperature_CombustionAir_Base As Decimal
    Private mdecHeatRecovery_PreheatTemperature_OtherAir_Base As Decimal

    ''' <summary>
    ''' Base total energy input in kW: base heat recovery plus the fossil, electric, other and steam
    ''' power of the base energy streams.
    ''' </summary>
    Private mdecTotalEnergyIn_Base As Decimal

    Private mdecFossilFuelEnergyIn_Total_Base As Decimal

    Private mdecElectricEnergyIn_Base As Decimal
    Private mdecOtherEnergyIn_Base As Decimal

    ''' <summary>
    ''' Proposed heat recovery parts, zeroed before the first estimate and again on every pass, then
    ''' subtracted from the proposed total.
    ''' </summary>
    Private mdecHeatRecovery_Heat_Charge_Proposed As Decimal = 0.0
    Private mdecHeatRecovery_Heat_CombustionAir_Proposed As Decimal = 0.0
    Private mdecHeatRecovery_Heat_OtherAir_Proposed As Decimal = 0.0
    Private mdecHeatRecovery_Heat_Total_Proposed As Decimal = 0.0

    Private mdecHeatRecovery_PreheatTemperature_Charge_Proposed As Decimal
    Private mdecHeatRecovery_PreheatTemperature_CombustionAir_Proposed As Decimal
    Private mdecHeatRecovery_PreheatTemperature_OtherAir_Proposed As Decimal

    ''' <summary>
    ''' Proposed total energy input. It is fixed before any loop starts and is the target that the
    ''' proposed sources are made to meet.
    ''' </summary>
    Private mdecTotalEnergyIn_Proposed As Decimal

    ''' <summary>
    ''' Proposed total less every non-fuel stream, so it still includes the power of the additional
    ''' burners.
    ''' </summary>
    Private mdecFossilFuelEnergyIn_Total_Proposed As Decimal

    ''' <summary>
    ''' Actual power and load percentage of the main burner (index 0); the percentage is clamped at
    ''' 0 when the actual power is negative.
    ''' </summary>
    Private mdecFurnace_BurnerActualPower_Proposed As Decimal = 0.0
    Private mdecFurnace_BurnerLoadPercentage_Proposed As Decimal = 0.0

    ''' <summary>
    ''' Set after the fossil loop ends, from the final main burner percentage and the last mass
    ''' balance.
    ''' </summary>
    Private mdecFossilFuelMassFlowrate_Proposed As Decimal
    Private mdecCombustionAirMassFlowrate_Proposed As Decimal

    Private mdecElectricEnergyIn_Proposed As Decimal
    Private mdecOtherEnergyIn_Proposed As Decimal

    ''' <summary>
    ''' Pass counter shared by the three loops; each branch resets it to 0 before its loop.
    ''' </summary>
    Private intTotalIteration As Integer = 0

    ''' <summary>
    ''' Fossil loop state. Current precision is set to 1 before the loop; since 1 exceeds
    ''' MIN_PRECISION (0.05), at least one pass runs.
    ''' </summary>
    Private mdecCurrent_FossilFuelEnergyIn As Decimal = 0.0
    Private mdecPrevious_FossilFuelEnergyIn As Decimal = 0.0
    Private mdecCurrent_Precision_FossilFuelEnergyIn As Decimal = 1.0
    Private mdecPrevious_Precision_FossilFuelEnergyIn As Decimal = 1.0

    ''' <summary>
    ''' Electric loop state, used the same way as the fossil fields.
    ''' </summary>
    Private mdecCurrent_ElectricEnergyIn As Decimal = 0.0
    Private mdecPrevious_ElectricEnergyIn As Decimal = 0.0
    Private mdecCurrent_Precision_ElectricEnergyIn As Decimal = 1.0
    Private mdecPrevious_Precision_ElectricEnergyIn As Decimal = 1.0

    ''' <summary>
    ''' Other energy loop state, used the same way as the fossil fields.
    ''' </summary>
    Private mdecCurrent_OtherEnergyIn As Decimal = 0.0
    Private mdecPrevious_OtherEnergyIn As Decimal = 0.0
    Private mdecCurrent_Precision_OtherEnergyIn As Decimal = 1.0
    Private mdecPrevious_Precision_OtherEnergyIn As Decimal = 1.0

#End Region

    ''' <summary>
    ''' Recalculates the energy input of a copy of the proposed furnace from the base case.
    ''' </summary>
    Private Function UpdateEnergyInput(ByVal BaseFurnace As IDirectFurnace, _
                                       ByVal ProposedFurnace As IDirectFurnace) As IDirectFurnace
        ' All load changes below are written to this new furnace, which is what the method
        ' returns.
        Dim objProposedCopy As IDirectFurnace = New DirectFurnace(ProposedFurnace)

        ' Burner index 0 is the main burner. Burners(0) is read on both furnaces without a count
        ' check, so an empty burner list fails at the lines below.
        Dim ind_bur As Integer = 0

        Dim TotalEnergyIn_Proposed As Decimal = 0.0
        Dim TotalEnergyIn_Tmp As Decimal = 0.0
        Dim FuelEnergy_tmp As Decimal = 0.0

        Dim burner_base As IBurnerInformation
        Dim fuelProperties_base As FuelProperties
        Dim burner_proposed As IBurnerInformation
        Dim fuelProperties_proposed As FuelProperties

        burner_base = BaseFurnace.Burners(ind_bur)
        ' CType throws InvalidCastException if the fuel properties object is not a FuelProperties.
        fuelProperties_base = CType(burner_base.Fuel.Properties, FuelProperties)

        burner_proposed = objProposedCopy.Burners(ind_bur)
        fuelProperties_proposed = CType(burner_proposed.Fuel.Properties, FuelProperties)

        Dim LHV_mass As Decimal

        Dim temp_proposed As Decimal = 0.0
        Dim temp_base As Decimal = 0.0
        Dim Burner_Fossil_Fuel_Power As Decimal = 0.0
        Dim Actual_Fossil_Fuel_Power As Decimal = 0.0

        ' Fresh instances serve as fallbacks; each is replaced by the cached object on a cache
        ' hit.
        Dim MassBalance_Base As New FurnaceMassBalance
        Dim FluegasFlowrate_Base As New FurnaceFluegasFlowrate
        Dim EnergyStreams_Base As New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
        Dim FlueGasLosses_Base As New FurnaceLossesEvaluation

        Dim MassBalance_Proposed As New FurnaceMassBalance
        Dim FluegasFlowrate_Proposed As New FurnaceFluegasFlowrate
        Dim EnergyStreams_Proposed As New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
        Dim FlueGasLosses_Proposed As New FurnaceLossesEvaluation

        ' BASE CASE
        If FurnaceMassBalance.IsInCache(CType(BaseFurnace, DirectFurnace), False) Then
            MassBalance_Base = FurnaceMassBalance.GetCachedValue(CType(BaseFurnace, DirectFurnace), False)
        Else
            ' On a cache miss the result is computed and stored under the base flag (False), so
            ' later calls for the same base furnace reuse it. The mass balance must come first
            ' because the flue gas and energy stream steps take it as input.
            MassBalance_Base.Calculate(BaseFurnace)
            FurnaceMassBalance.SetCachedValue(CType(BaseFurnace, DirectFurnace), False, MassBalance_Base)
        End If

        If FurnaceFluegasFlowrate.IsInCache(CType(BaseFurnace, DirectFurnace), False) Then
            FluegasFlowrate_Base = FurnaceFluegasFlowrate.GetCachedValue(CType(BaseFurnace, DirectFurnace), False)
        Else
            FluegasFlowrate_Base.Calculations(BaseFurnace, MassBalance_Base)
            FurnaceFluegasFlowrate.SetCachedValue(CType(BaseFurnace, DirectFurnace), False, FluegasFlowrate_Base)
        End If

        If FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(CType(BaseFurnace, DirectFurnace), False) Then
            EnergyStreams_Base = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(CType(BaseFurnace, DirectFurnace), False)
        Else
            EnergyStreams_Base.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(BaseFurnace, MassBalance_Base)
            FurnaceEnergyBalance_EnergyAndGasStreamsInputs.SetCachedValue(CType(BaseFurnace, DirectFurnace), False, EnergyStreams_Base)
        End If

        ' Losses are not cached and are recomputed on every call; they need both the mass balance
        ' and the flue gas flow rate.
        FlueGasLosses_Base.Furnace_Losses_FlueGasLosses_Calcs(BaseFurnace, MassBalance_Base, FluegasFlowrate_Base)

        'PROPOSED CASE
        If FurnaceMassBalance.IsInCache(CType(ProposedFurnace, DirectFurnace), True) Then
            ' The proposed mass balance is looked up and stored under the caller's
            ' ProposedFurnace, while the steps after it use the copy.
            MassBalance_Proposed = FurnaceMassBalance.GetCachedValue(CType(ProposedFurnace, DirectFurnace), True)
        Else
            MassBalance_Proposed.Calculate(ProposedFurnace)
            FurnaceMassBalance.SetCachedValue(CType(ProposedFurnace, DirectFurnace), True, MassBalance_Proposed)
        End If

        ' The True flag keeps proposed entries apart from base entries for the same furnace.
        If FurnaceFluegasFlowrate.IsInCache(CType(objProposedCopy, DirectFurnace), True) Then
            FluegasFlowrate_Proposed = FurnaceFluegasFlowrate.GetCachedValue(CType(objProposedCopy, DirectFurnace), True)
        Else
            FluegasFlowrate_Proposed.Calculations(objProposedCopy, MassBalance_Proposed)
            FurnaceFluegasFlowrate.SetCachedValue(CType(objProposedCopy, DirectFurnace), True, FluegasFlowrate_Proposed)
        End If

        If FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(CType(objProposedCopy, DirectFurnace), True) Then
            EnergyStreams_Proposed = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(CType(objProposedCopy, DirectFurnace), True)
        Else
            EnergyStreams_Proposed.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(objProposedCopy, MassBalance_Proposed)
            FurnaceEnergyBalance_EnergyAndGasStreamsInputs.SetCachedValue(CType(objProposedCopy, DirectFurnace), True, EnergyStreams_Proposed)
        End If

        ' Losses for the copy are computed from the proposed mass balance and flue gas flow rate.
        FlueGasLosses_Proposed.Furnace_Losses_FlueGasLosses_Calcs(objProposedCopy, MassBalance_Proposed, FluegasFlowrate_Proposed)

        Dim energy_value_proposed As Decimal = 0.0
        Dim ElectricLoadPercentage_Proposed As Decimal = 0.0

        'Heat Recovery SteamSystem Calcs 

        'combustion air
        mdecHeatRecovery_Heat_CombustionAir_Base = 0.0

        'charge
        mdecHeatRecovery_Heat_Charge_Base = 0.0

        'other air
        mdecHeatRecovery_Heat_OtherAir_Base = 0.0

        ' All three base heat recovery parts are zero here, so this total is zero.
        mdecHeatRecovery_Heat_Total_Base = mdecHeatRecovery_Heat_CombustionAir_Base + mdecHeatRecovery_Heat_Charge_Base + mdecHeatRecovery_Heat_OtherAir_Base

        'total energy input at equipment
        mdecTotalEnergyIn_Base = (mdecHeatRecovery_Heat_CombustionAir_Base / EF_COMBUSTION) _
                                + (mdecHeatRecovery_Heat_Charge_Base / EF_TRANSFER) _
                                + (mdecHeatRecovery_Heat_OtherAir_Base / EF_TRANSFER) _
                                + EnergyStreams_Base.FossilFuelPower_Sum _
                                + EnergyStreams_Base.ElectricActualPower _
                                + EnergyStreams_Base.OtherEnergyPower _
                                + EnergyStreams_Base.SteamPower

        'Note: the total Energy is based on Mass flow rate ratio.
        Dim massflowrate_proposed As Decimal
        Dim massflowrate_base As Decimal
        ' Both flows are read in kg/s. For example, base 2 kg/s, proposed 3 kg/s and a base total
        ' of 1000 kW give a proposed total of 1500 kW. A zero base flow keeps the base total and
        ' avoids dividing by zero. A zero proposed flow gives a zero target.
        massflowrate_base = CType(BaseFurnace.FlowLoadIn, Units.AMeasure).Value(Units.MassFlow.Unit.KiloPerSecond)
        massflowrate_proposed = CType(objProposedCopy.FlowLoadIn, Units.AMeasure).Value(Units.MassFlow.Unit.KiloPerSecond)
        If massflowrate_base = 0.0 Then
            mdecTotalEnergyIn_Proposed = mdecTotalEnergyIn_Base
        Else
            mdecTotalEnergyIn_Proposed = massflowrate_proposed / massflowrate_base * mdecTotalEnergyIn_Base
        End If
        'Calculation process The same calculation process with above
        'Heat Recovery SteamSystem Calcs 

        mdecHeatRecovery_Heat_CombustionAir_Proposed = New Decimal
        ' New Decimal is zero, so the first estimate below subtracts no heat recovery.
        mdecHeatRecovery_Heat_Charge_Proposed = New Decimal
        mdecHeatRecovery_Heat_OtherAir_Proposed = New Decimal
        mdecHeatRecovery_Heat_Total_Proposed = New Decimal

        ' One branch at most runs, tested in this order, so a furnace flagged for both fuel and
        ' electricity takes the fossil branch. If no flag is set, the copy is returned with no
        ' load changes.
        If objProposedCopy.IsUsingFossilFuels Then

            'actual power of the additional burners
            If objProposedCopy.Burners.Count > 1 Then

                ' Burners at index 1 and 2 keep their own percentages, and their power is deducted
                ' from the fossil total. For example, 200 kW rated at 50% gives 100 kW. A burner
                ' past index 2 is not added.
                temp_proposed = CType(objProposedCopy.Burners(1).RatedPower, Units.AMeasure).Value(Units.HeatLoad.Unit.KiloWatt)
                temp_base = objProposedCopy.Burners(1).RatedPowerPercentage

                Burner_Fossil_Fuel_Power = (temp_proposed * temp_base) / 100

                Actual_Fossil_Fuel_Power = Actual_Fossil_Fuel_Power + Burner_Fossil_Fuel_Power

                If objProposedCopy.Burners.Count > 2 Then

                    temp_proposed = CType(objProposedCopy.Burners(2).RatedPower, Units.AMeasure).Value(Units.HeatLoad.Unit.KiloWatt)
                    temp_base = objProposedCopy.Burners(2).RatedPowerPercentage

                    Burner_Fossil_Fuel_Power = (temp_proposed * temp_base) / 100

                    Actual_Fossil_Fuel_Power = Actual_Fossil_Fuel_Power + Burner_Fossil_Fuel_Power

                End If
            Else
                ' With a single burner, the main burner carries the whole fossil total.
                Actual_Fossil_Fuel_Power = 0.0
            End If

            'total fossil fuel energy input at equipment
            ' The burners' own power is what is solved for, so only the other sources are taken off.
            mdecFossilFuelEnergyIn_Total_Proposed = mdecTotalEnergyIn_Proposed _
                                                    - (mdecHeatRecovery_Heat_CombustionAir_Proposed / EF_COMBUSTION) _
                                                    - (mdecHeatRecovery_Heat_Charge_Proposed / EF_TRANSFER) _
                                                    - (mdecHeatRecovery_Heat_OtherAir_Proposed / EF_TRANSFER) _
                                                    - EnergyStreams_Proposed.ElectricActualPower _
                                                    - EnergyStreams_Proposed.OtherEnergyPower _
                                                    - EnergyStreams_Proposed.SteamPower

            'Note: Furnace_BurnerActualPower_Proposed need to deduct from total fuel energy
            mdecFurnace_BurnerActualPower_Proposed = mdecFossilFuelEnergyIn_Total_Proposed - Actual_Fossil_Fuel_Power

            ' From here temp_proposed holds the main burner's rated kW and is the divisor. A zero
            ' rating with positive power throws DivideByZeroException.
            temp_proposed = CType(burner_proposed.RatedPower, Units.AMeasure).Value(Units.HeatLoad.Unit.KiloWatt)

            ' For example, total 1500 kW, electric 100 kW, no other or steam, and 100 kW on
            ' additional burners leave 1300 kW for the main burner; at a 2000 kW rating that is
            ' 65%.
            If mdecFurnace_BurnerActualPower_Proposed < 0 Then
                mdecFurnace_BurnerLoadPercentage_Proposed = 0
            Else
                mdecFurnace_BurnerLoadPercentage_Proposed = (100 * mdecFurnace_BurnerActualPower_Proposed) / temp_proposed
            End If

            ' Written to the copy so the next mass balance and energy streams see the new firing
            ' rate.
            burner_proposed.RatedPowerPercentage = mdecFurnace_BurnerLoadPercentage_Proposed

            'Update main energy Total based on difference in burner rated power percentage
            mdecCurrent_FossilFuelEnergyIn = (mdecFurnace_BurnerLoadPercentage_Proposed * temp_proposed) / 100
            ' Forces the first pass, since 1 is above MIN_PRECISION.
            mdecCurrent_Precision_FossilFuelEnergyIn = 1

            intTotalIteration = 0

            ' The loop stops when the absolute relative change is at most 0.05 or after 50 passes.
            ' The last value is kept either way, and nothing records which condition ended the
            ' loop.
            Do While (Abs(mdecCurrent_Precision_FossilFuelEnergyIn) > MIN_PRECISION And intTotalIteration < MAX_ITER)
                ' The mass balance comes from the cache when an entry exists for the copy. The
                ' flue gas, energy stream and loss steps below are recomputed every pass, so they
                ' follow the percentage written in the previous pass.
                If FurnaceMassBalance.IsInCache(CType(objProposedCopy, DirectFurnace), True) Then
                    MassBalance_Proposed = FurnaceMassBalance.GetCachedValue(CType(objProposedCopy, DirectFurnace), True)
                Else
                    MassBalance_Proposed.Calculate(objProposedCopy)
                    FurnaceMassBalance.SetCachedValue(CType(objProposedCopy, DirectFurnace), True, MassBalance_Proposed)
                End If
                FluegasFlowrate_Proposed.Calculations(objProposedCopy, MassBalance_Proposed)
                EnergyStreams_Proposed.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(objProposedCopy, MassBalance_Proposed)

                FlueGasLosses_Proposed.Furnace_Losses_FlueGasLosses_Calcs(objProposedCopy, MassBalance_Proposed, FluegasFlowrate_Proposed)

                ' Saved before recomputing, so the relative change compares this pass with the
                ' last one.
                mdecPrevious_FossilFuelEnergyIn = mdecCurrent_FossilFuelEnergyIn

                'Heat Recovery SteamSystem Calcs 

                'combustion air
                mdecHeatRecovery_Heat_CombustionAir_Proposed = 0.0
                'charge
                mdecHeatRecovery_Heat_Charge_Proposed = 0.0
                'other air
                mdecHeatRecovery_Heat_OtherAir_Proposed = 0.0


                ' Same subtraction as the first estimate, now using this pass's energy streams.
                mdecFossilFuelEnergyIn_Total_Proposed = mdecTotalEnergyIn_Proposed _
                                                        - (mdecHeatRecovery_Heat_CombustionAir_Proposed / EF_COMBUSTION) _
                                                        - (mdecHeatRecovery_Heat_Charge_Proposed / EF_TRANSFER) _
                                                        - (mdecHeatRecovery_Heat_OtherAir_Proposed / EF_TRANSFER) _
                                                        - EnergyStreams_Proposed.ElectricActualPower _
                                                        - EnergyStreams_Proposed.OtherEnergyPower _
                                                        - EnergyStreams_Proposed.SteamPower

                ' The additional burners' power stays fixed across passes; only the main burner is
                ' adjusted.
                mdecFurnace_BurnerActualPower_Proposed = mdecFossilFuelEnergyIn_Total_Proposed - Actual_Fossil_Fuel_Power

                If mdecFurnace_BurnerActualPower_Proposed < 0 Then
                    mdecFurnace_BurnerLoadPercentage_Proposed = 0
                Else
                    mdecFurnace_BurnerLoadPercentage_Proposed = (100 * mdecFurnace_BurnerActualPower_Proposed) / temp_proposed
                End If

                'Update main energy Total based on difference in burner rated power percentage
                mdecCurrent_FossilFuelEnergyIn = (mdecFurnace_BurnerLoadPercentage_Proposed * temp_proposed) / 100
                mdecPrevious_Precision_FossilFuelEnergyIn = mdecCurrent_Precision_FossilFuelEnergyIn
                ' For example, previous 1300 kW and current 1313 kW give 13 / 1300 = 0.01, which
                ' is at most 0.05, so the loop ends.
                mdecCurrent_Precision_FossilFuelEnergyIn = RelativeChange(mdecCurrent_FossilFuelEnergyIn, mdecPrevious_FossilFuelEnergyIn)

                ' Written back so the next pass is based on this percentage.
                burner_proposed.RatedPowerPercentage = mdecFurnace_BurnerLoadPercentage_Proposed

                intTotalIteration += 1
            Loop

            ' The main burner's fuel flow in kg/s: its power in kW over the fuel's LHV in kJ/kg.
            LHV_mass = burner_proposed.Fuel.LHV.Value(Units.LatentHeat.Unit.KiloJouleKilo)
            ' For example, 65% of 2000 kW is 1300 kW; with an LHV of 50000 kJ/kg this gives 0.026
            ' kg/s. A zero LHV throws DivideByZeroException.
            mdecFossilFuelMassFlowrate_Proposed = (mdecFurnace_BurnerLoadPercentage_Proposed * temp_proposed) / 100 / LHV_mass
            ' Taken for the main burner from the mass balance of the last pass.
            mdecCombustionAirMassFlowrate_Proposed = MassBalance_Proposed.OxidizerHumidMassFlowRate(ind_bur)
            '---------------------------------------------------------------------------------------------------------------
        ElseIf objProposedCopy.IsUsingElectricity Then


            ' The electric share is what remains of the proposed total after heat recovery and the
            ' fossil, other and steam streams.
            mdecElectricEnergyIn_Proposed = mdecTotalEnergyIn_Proposed _
                - (mdecHeatRecovery_Heat_CombustionAir_Proposed / EF_COMBUSTION) _
                - (mdecHeatRecovery_Heat_Charge_Proposed / EF_TRANSFER) _
                - (mdecHeatRecovery_Heat_OtherAir_Proposed / EF_TRANSFER) _
                - EnergyStreams_Proposed.FossilFuelPower_Sum _
                - EnergyStreams_Proposed.FossilFuelPower_Sum _
                - EnergyStreams_Proposed.OtherEnergyPower _
                - EnergyStreams_Proposed.SteamPower

            ' Electric rated power in kW, used as the divisor; a zero rating with a positive share
            ' throws DivideByZeroException.
            energy_value_proposed = CType(objProposedCopy.ElectricRatedPower, Units.AMeasure).Value(Units.HeatLoad.Unit.KiloWatt)

            ' A negative share is clamped to 0%. For example, a 1500 kW share on a 2000 kW rating
            ' gives 75%.
            If mdecElectricEnergyIn_Proposed < 0 Then
                ElectricLoadPercentage_Proposed = 0.0
            Else
                ElectricLoadPercentage_Proposed = 100 * mdecElectricEnergyIn_Proposed / energy_value_proposed
            End If

            ' Written to the copy before the loop so the first pass's energy streams use it.
            objProposedCopy.ElectricRatedPowerPercentage = ElectricLoadPercentage_Proposed

            'Update main energy Total based on difference in electric rated power percentage
            mdecCurrent_ElectricEnergyIn = (ElectricLoadPercentage_Proposed * energy_value_proposed) / 100
            ' Forces at least one pass, as in the fossil branch.
            mdecCurrent_Precision_ElectricEnergyIn = 1

            intTotalIteration = 0

            ' The same stopping rule and pass cap as the fossil loop.
            Do While (Abs(mdecCurrent_Precision_ElectricEnergyIn) > MIN_PRECISION And intTotalIteration < MAX_ITER)
                If FurnaceMassBalance.IsInCache(CType(objProposedCopy, DirectFurnace), True) Then
                    MassBalance_Proposed = FurnaceMassBalance.GetCachedValue(CType(objProposedCopy, DirectFurnace), True)
                Else
                    MassBalance_Proposed.Calculate(objProposedCopy)
                    FurnaceMassBalance.SetCachedValue(CType(objProposedCopy, DirectFurnace), True, MassBalance_Proposed)
                End If
                FluegasFlowrate_Proposed.Calculations(objProposedCopy, MassBalance_Proposed)
                EnergyStreams_Proposed.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(objProposedCopy, MassBalance_Proposed)

                FlueGasLosses_Proposed.Furnace_Losses_FlueGasLosses_Calcs(objProposedCopy, MassBalance_Proposed, FluegasFlowrate_Proposed)

                ' Kept as the baseline for this pass's relative change.
                mdecPrevious_ElectricEnergyIn = mdecCurrent_ElectricEnergyIn

                'Heat Recovery SteamSystem Calcs 

                'combustion air
                mdecHeatRecovery_Heat_CombustionAir_Proposed = 0.0
                'charge
                mdecHeatRecovery_Heat_Charge_Proposed = 0.0
                'other air
                mdecHeatRecovery_Heat_OtherAir_Proposed = 0.0

                ' Recomputed from this pass's energy streams, which reflect the percentage written
                ' in the previous pass.
                mdecElectricEnergyIn_Proposed = mdecTotalEnergyIn_Proposed _
                    - (mdecHeatRecovery_Heat_CombustionAir_Proposed / EF_COMBUSTION) _
                    - (mdecHeatRecovery_Heat_Charge_Proposed / EF_TRANSFER) _
                    - (mdecHeatRecovery_Heat_OtherAir_Proposed / EF_TRANSFER) _
                    - EnergyStreams_Proposed.FossilFuelPower_Sum _
                    - EnergyStreams_Proposed.FossilFuelPower_Sum _
                    - EnergyStreams_Proposed.OtherEnergyPower _
                    - EnergyStreams_Proposed.SteamPower

                If mdecElectricEnergyIn_Proposed < 0 Then
                    ElectricLoadPercentage_Proposed = 0.0
                Else
                    ElectricLoadPercentage_Proposed = 100 * mdecElectricEnergyIn_Proposed / energy_value_proposed
                End If

                ' Percentage times rating over 100 gives back the clamped share in kW, so a
                ' clamped pass counts as 0 kW.
                mdecCurrent_ElectricEnergyIn = (ElectricLoadPercentage_Proposed * energy_value_proposed) / 100
                mdecPrevious_Precision_ElectricEnergyIn = mdecCurrent_Precision_ElectricEnergyIn
                ' A previous value of 0 with a positive current value gives 1, which forces
                ' another pass.
                mdecCurrent_Precision_ElectricEnergyIn = RelativeChange(mdecCurrent_ElectricEnergyIn, mdecPrevious_ElectricEnergyIn)

                ' Written back for the next pass's mass balance and energy streams.
                objProposedCopy.ElectricRatedPowerPercentage = ElectricLoadPercentage_Proposed

                intTotalIteration += 1
            Loop
            '-----------------------------------------------------------------------------------------------------------------------------
        ElseIf objProposedCopy.IsUsingOtherEnergySources Then

            ' Other energy takes what is left after heat recovery and the fossil, electric and
            ' steam streams.
            mdecOtherEnergyIn_Proposed = mdecTotalEnergyIn_Proposed _
                - (mdecHeatRecovery_Heat_CombustionAir_Proposed / EF_COMBUSTION) _
                - (mdecHeatRecovery_Heat_Charge_Proposed / EF_TRANSFER) _
                - (mdecHeatRecovery_Heat_OtherAir_Proposed / EF_TRANSFER) _
                - EnergyStreams_Proposed.FossilFuelPower_Sum _
                - EnergyStreams_Proposed.FossilFuelPower_Sum _
                - EnergyStreams_Proposed.ElectricActualPower _
                - EnergyStreams_Proposed.SteamPower


            ' Clamped to zero, so the heat load written to the copy is never negative.
            If mdecOtherEnergyIn_Proposed < 0 Then
                mdecOtherEnergyIn_Proposed = 0
            End If

            ' Other energy is written as a heat load value, not as a percentage of a rating.
            objProposedCopy.OtherEnergySources = New Units.HeatLoad(mdecOtherEnergyIn_Proposed)

            ' Starts the loop from the clamped value; precision 1 forces the first pass.
            mdecCurrent_OtherEnergyIn = mdecOtherEnergyIn_Proposed
            mdecCurrent_Precision_OtherEnergyIn = 1

            intTotalIteration = 0

            ' The same stopping rule and pass cap as the other two loops.
            Do While (Abs(mdecCurrent_Precision_OtherEnergyIn) > MIN_PRECISION And intTotalIteration < MAX_ITER)
                If FurnaceMassBalance.IsInCache(CType(objProposedCopy, DirectFurnace), True) Then
                    MassBalance_Proposed = FurnaceMassBalance.GetCachedValue(CType(objProposedCopy, DirectFurnace), True)
                Else
                    MassBalance_Proposed.Calculate(objProposedCopy)
                    FurnaceMassBalance.SetCachedValue(CType(objProposedCopy, DirectFurnace), True, MassBalance_Proposed)
                End If
                FluegasFlowrate_Proposed.Calculations(objProposedCopy, MassBalance_Proposed)
                EnergyStreams_Proposed.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(objProposedCopy, MassBalance_Proposed)

                FlueGasLosses_Proposed.Furnace_Losses_FlueGasLosses_Calcs(objProposedCopy, MassBalance_Proposed, FluegasFlowrate_Proposed)

                ' Kept as the baseline for this pass's relative change.
                mdecPrevious_OtherEnergyIn = mdecCurrent_OtherEnergyIn

                'Heat Recovery SteamSystem Calcs                 

                'combustion air
                mdecHeatRecovery_Heat_CombustionAir_Proposed = 0.0
                'charge
                mdecHeatRecovery_Heat_Charge_Proposed = 0.0
                'other air
                mdecHeatRecovery_Heat_OtherAir_Proposed = 0.0

                ' Recomputed from this pass's energy streams, which follow the heat load written
                ' in the previous pass.
                mdecOtherEnergyIn_Proposed = mdecTotalEnergyIn_Proposed _
                - (mdecHeatRecovery_Heat_CombustionAir_Proposed / EF_COMBUSTION) _
                - (mdecHeatRecovery_Heat_Charge_Proposed / EF_TRANSFER) _
                - (mdecHeatRecovery_Heat_OtherAir_Proposed / EF_TRANSFER) _
                - EnergyStreams_Proposed.FossilFuelPower_Sum _
                - EnergyStreams_Proposed.FossilFuelPower_Sum _
                - EnergyStreams_Proposed.ElectricActualPower _
                - EnergyStreams_Proposed.SteamPower

                ' Clamping to zero here means the next pass may start from a previous value of
                ' zero, in which case no relative change is computed against it.
                If mdecOtherEnergyIn_Proposed < 0 Then
                    mdecOtherEnergyIn_Proposed = 0
                End If

                ' The clamped value is both the new current value and the value written to the
                ' copy.
                mdecCurrent_OtherEnergyIn = mdecOtherEnergyIn_Proposed
                mdecPrevious_Precision_OtherEnergyIn = mdecCurrent_Precision_OtherEnergyIn
                ' For example, a previous value of 400 kW and a current value of 380 kW give
                ' -0.05; its absolute value 0.05 does not exceed MIN_PRECISION, so the loop ends.
                mdecCurrent_Precision_OtherEnergyIn = RelativeChange(mdecCurrent_OtherEnergyIn, mdecPrevious_OtherEnergyIn)

                ' The unit is given explicitly as kW, matching the kW values subtracted above.
                objProposedCopy.OtherEnergySources = New Units.HeatLoad(mdecOtherEnergyIn_Proposed, Units.HeatLoad.Unit.KiloWatt)

                intTotalIteration += 1
            Loop
        End If

        ' The solved load and the rerun calculations are on the returned copy; the solved values
        ' also stay in the fields until the next call.
        Return objProposedCopy
    End Function

    ''' <summary>
    ''' Relative change of a pass against the previous one. Against a previous value of zero no
    ''' change is computed: 0 when the current value is zero too, else 1, above MIN_PRECISION.
    ''' </summary>
    Private Shared Function RelativeChange(ByVal Current As Decimal, ByVal Previous As Decimal) As Decimal
        If Previous = 0 Then
            If Current = 0 Then Return 0 Else Return 1
        End If
        ' The sign is kept and callers compare its absolute value. For example, current 1313 and
        ' previous 1300 give 0.01.
        Return (Current - Previous) / Previous
    End Function

End Class
