' Holds a room's direct furnaces and furnace economizers, turns each furnace's audit inputs into
' efficiency, loss, consumption, cost and emission figures, and sums those figures across the
' room. For one furnace, DirectFurnaceCalculateActualResults and
' DirectFurnaceCalculateLossesResults build the same chain of stages. The mass balance comes
' first. Flue-gas flow rates, energy-and-gas-stream inputs and the charge-material balance each
' take the mass balance. A losses evaluation then takes the mass balance and the flue-gas rates.
' Each stage except the losses evaluation is read from its cache when present and computed
' otherwise. The shared helpers read these stage objects and return -1, or a unit value of -1,
' when inputs are missing or fail validation, so callers test results with IsValidNumber. The
' room-wide totals take Hashtables of stage objects keyed by furnace name and walk the direct
' furnaces in the equipment list.
#Region "Imports "

Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.LanguageResources

#End Region

Namespace ThermalEquipment.ThermalEquipment_Room

    ''' <summary>
    ''' A thermal equipment room whose only instance state is its equipment list. The per-furnace
    ''' helpers are Shared and take every input as an argument, so they can be called without a
    ''' room. The room-wide totals, validation and stream-name queries need the list.
    ''' </summary>
    <Serializable()> <CLSCompliant(False)> Public Class ThermalEquipmentRoom

        Inherits GalviNor.Integration.Framework.BaseFramework.AEquipmentRoom

#Region "Declares "
        'Errors ID
        Private Const STR_ENERGY_INVALID As Integer = 11022
        ''' <summary>
        ''' Resource string ID pushed as an error when the flue-gas flow-rate stage flags its
        ''' concentrations as inconsistent; the text is looked up through ResourcesUtil.GetString
        ''' like the energy message above.
        ''' </summary>
        Private Const STR_FLUEGAS_CONCENTRATION_INCONSISTENT As Integer = 11046
        ''' <summary>
        ''' Resource string ID for a burner flagged as running a rich mixture. The text is formatted
        ''' with the burner number counted from 1, so index 0 in IsRichFuelMixture is reported as
        ''' burner 1.
        ''' </summary>
        Private Const STR_BURNER_RICH_MIXTURE As Integer = 11047

#End Region


#Region "Variables "

        ''' <summary>
        ''' Equipment owned by this room, iterated by GetEquipmentNames, ValidateEquipment, the
        ''' stream-name query and every room-wide total. The name constructor creates it empty and
        ''' the copy constructor rebuilds it. It stays Nothing when the copy constructor receives
        ''' Nothing or when the setter assigns Nothing, which is why the economizer queries at the
        ''' end test it first.
        ''' </summary>
        Private mobjEquipmentList As BaseEquipmentList

#End Region

#Region "Methods "

#Region "Constructors"

#Region "Standard"
        ''' <summary>
        ''' Standard constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            ' Chains to the named constructor with an empty name, so the equipment list is still
            ' created.
            Me.New("")

        End Sub

        <CLSCompliant(False)> _
        Public Sub New(ByVal Name As String)
            MyBase.New(Name)

            ' Starts empty; callers fill it through the list returned by Equipments, or replace it
            ' through that property's setter.
            Me.mobjEquipmentList = New BaseEquipmentList


        End Sub

#End Region


#Region "Copy/Clone"

        ''' <summary>
        ''' Copy constructor used by Clone. The base part is copied first, then the equipment list
        ''' is rebuilt item by item.
        ''' </summary>
        Public Sub New(ByVal Copie As ThermalEquipmentRoom)

            MyBase.New(CType(Copie, AEquipmentRoom))

            ' With no source the list is left Nothing. The base copy constructor has already run
            ' with the Nothing argument.
            If (Copie Is Nothing) Then Return

            Me.mobjEquipmentList = New BaseEquipmentList
            ' Each item is rebuilt through the copy constructor that matches its interface, so the
            ' new list holds new equipment instances rather than the source's objects. A direct
            ' furnace is tested before an economizer.
            For Each equip As IEquipment In Copie.Equipments
                If TypeOf equip Is IDirectFurnace Then
                    Me.mobjEquipmentList.Add(New DirectFurnace(CType(equip, IDirectFurnace)))
                ElseIf TypeOf equip Is IFurnaceEconomizer Then
                    Me.mobjEquipmentList.Add(New FurnaceEconomizer(CType(equip, IFurnaceEconomizer), True))
                Else
                    ' Any item that is neither a direct furnace nor a furnace economizer aborts
                    ' the copy. A room holding other equipment therefore cannot be cloned.
                    Throw New InvalidCastException("Equipment found in thermal equipment room is unknown.")
                End If
            Next equip

        End Sub

#End Region

#End Region

#Region "Functions"

        Public Overrides Sub CalculateRoom()

        End Sub

        Public Overrides Sub CleanUpCache(ByVal EquipmentName As String)

        End Sub


        Public Overrides Function CalculateEquipment(ByVal Name As String, ByVal Type As BaseEquipmentType) As IEquipmentResults
            Return New ThermalEquipmentResults


        End Function

        Public Overrides Function Clone() As Object

            ' Cloning goes through the copy constructor, so it shares that constructor's per-type
            ' rebuild and its exception for unknown equipment.
            Return New ThermalEquipmentRoom(Me)

        End Function

        ''' <summary>
        ''' Returns names in list order for equipment of the requested type. An empty list, or no
        ''' match, gives an empty list rather than Nothing.
        ''' </summary>
        Public Overrides Function GetEquipmentNames(ByVal EquipmentType As BaseEquipmentType) As List(Of String)

            Dim Names As New List(Of String)

            For Each equip As IEquipment In mobjEquipmentList
                If equip.EquipmentType = EquipmentType Then Names.Add(equip.Name)
            Next

            Return Names

        End Function



        ''' <summary>
        ''' Only a direct furnace found by name is checked. An unknown name, or equipment of another
        ''' type, returns the stack as received, or a new empty stack if none was passed.
        ''' Report-value errors are pushed before the furnace's own checks; since a stack is last-in
        ''' first-out, the furnace's own items are popped first.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal EquipmentName As String, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim idx As Integer = mobjEquipmentList.IndexOf(EquipmentName)
            If idx > -1 Then
                ' The found item is held as IValidateEquipment so that its own ValidateEquipment
                ' can be called. The same object is passed to ValidateFurnaceReportValues as a
                ' furnace.
                Dim v As IValidateEquipment = mobjEquipmentList(idx)
                If TypeOf v Is IDirectFurnace Then
                    ErrorStack = ValidateFurnaceReportValues(v, NameSuffix, ErrorStack)
                    ErrorStack = v.ValidateEquipment(NameSuffix, ErrorStack)
                    Return ErrorStack
                End If
            End If

            Return ErrorStack

        End Function

        ''' <summary>
        ''' Runs the full actual-results chain for the furnace and turns three of its findings into
        ''' error items: energy balance over 100, inconsistent flue-gas concentration, and rich
        ''' burner mixtures. The checks apply only to furnaces using fossil fuels; any other furnace
        ''' returns the stack unchanged.
        ''' </summary>
        Function ValidateFurnaceReportValues(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal NameSuffix As String, ByVal ErrorStack As Stack(Of ValidationItem)) As Stack(Of ValidationItem)

            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)

            Dim Result As Direct_Furnace.structDirectFurnaceActualResults = DirectFurnaceCalculateActualResults(Furnace)

            ' Every item pushed below is labelled with the furnace name followed by the caller's
            ' suffix, so items from several furnaces on one stack can be told apart.
            NameSuffix = Furnace.Name & NameSuffix

            If Furnace.IsUsingFossilFuels Then
                Dim Energybalance As Decimal
                ' Efficiency and loss percentages share one denominator, total consumption plus
                ' exothermic energy, so their sum should not pass 100. For example, 55 + 48 = 103
                ' pushes the energy error. A -1 placeholder in either value fails AreValidNumbers
                ' and skips the check.
                If UtilModule.AreValidNumbers(Result.OverallEfficiency, Result.PercentageEnergyLosses) Then
                    Energybalance = Result.OverallEfficiency + Result.PercentageEnergyLosses
                    If Energybalance > 100 Then ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_ENERGY_INVALID), enumSeverity.Errors, -1, BaseEquipmentType.DIRECTFURNANCE))
                End If

                If Result.IsFluegasConcentrationInconsistent Then
                    'error, a value of CO2 in a fluegas concentration is not good and cannot be corrected do, needs to resolve manually in order to have proper combustion computations.
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLUEGAS_CONCENTRATION_INCONSISTENT), enumSeverity.Errors, -1, BaseEquipmentType.DIRECTFURNANCE))
                End If

                ' One error is pushed per burner flagged as rich. The flags come from the mass
                ' balance in the order the balance produced them, so index 2 is reported as burner
                ' 3. An empty list pushes nothing.
                For Index As Integer = 0 To Result.IsRichFuelMixture.Count - 1
                    If Result.IsRichFuelMixture(Index) Then ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BURNER_RICH_MIXTURE, UtilModule.FormatNumber(Index + 1)), enumSeverity.Errors, -1, BaseEquipmentType.DIRECTFURNANCE))
                Next

            End If

            Return ErrorStack

        End Function


#Region "Streams"

        ''' <summary>
        ''' Collects the names of streams that can take recovered heat, in equipment-list order.
        ''' Furnaces add their own preheating streams, and economizers add the furnace stream they
        ''' serve.
        ''' </summary>
        Public Function GetHeatRecoveryStreamNames() As List(Of String)

#Region "Streams for equipment"
            '-DirectFurnace: ->LoadPreheatingStreamName
            ' ->OtherAirPreheatingStreamName
            ' ->CombustionAirPreheatingStreamName

            '-Economizer furnace: ->StreamName (but is the furnace stream)
#End Region

            Dim names As New List(Of String)

            For Each Equip As IEquipment In mobjEquipmentList
                If TypeOf Equip Is IDirectFurnace Then
                    Dim Furnace As IDirectFurnace = DirectCast(Equip, IDirectFurnace)
                    names.Add(Furnace.LoadPreheatingStreamName)
                    ' The other-air stream is listed only when the furnace both has gas injection
                    ' and injects air. Both sides are evaluated because And does not
                    ' short-circuit.
                    If Furnace.HasGasInjection And Furnace.IsInjectingAir Then names.Add(Furnace.OtherAirPreheatingStreamName)
                    ' The combustion-air stream is listed only for a furnace with at least one
                    ' burner.
                    If Furnace.Burners.Count > 0 Then names.Add(Furnace.CombustionAirPreheatingStreamName)
                End If

                If TypeOf Equip Is IFurnaceEconomizer Then
                    Dim Economizer As IFurnaceEconomizer = DirectCast(Equip, IFurnaceEconomizer)
                    ' An economizer's stream names a furnace stream, so an empty name is skipped
                    ' and a name already present is not added again. The furnace entries above are
                    ' added without that duplicate check.
                    If Not IsNullOrEmptyString(Economizer.StreamName) And Not names.Contains(Economizer.StreamName) Then names.Add(Economizer.StreamName)
                End If
            Next

            Return names

        End Function

#End Region

#Region "DirectFurnace"
        ''' <summary>
        ''' These losses are resultas of the loss audit, they are different from the total losses which includes measured losses on the cooling system.
        ''' These are theoretical losses based on the GalviNor audit tool
        ''' </summary>
        ''' <param name="Furnace">furnace for which calculates energy balance losses will be executed</param>
        ''' <returns>energy balance losses</returns>
        ''' <remarks></remarks>
        Public Function DirectFurnaceCalculateLossesResults(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Direct_Furnace.structDirectFurnaceLossesResults

            ' Reset supplies the default struct. The invalid-furnace branch below adds to the
            ' lists it provides, and a furnace whose flue-gas stage is invalid gets it back
            ' unchanged.
            Dim Result As Direct_Furnace.structDirectFurnaceLossesResults = Direct_Furnace.structDirectFurnaceLossesResults.Reset

            ' Without a furnace every total is a -1 load and both lists are empty.
            If Furnace Is Nothing Then
                Result.HeatLossesFromFlueGases = New HeatLoad(-1)
                Result.LosseOpening = New List(Of HeatLoad)
                Result.LossesCoolingCircuits = New List(Of HeatLoad)
                Result.LossesFromCO = New HeatLoad(-1)
                Result.TotalCoolingCircuitLosses = New HeatLoad(-1)
                Result.TotalLosses = New HeatLoad(-1)
                Result.TotalLossesFromFlueGases = New HeatLoad(-1)
                Result.TotalLossesOpenings = New HeatLoad(-1)
                Result.TotalRadiationLosses = New HeatLoad(-1)
                Return Result
            End If


            ' An invalid furnace gets one -1 kW entry per opening and one per cooling circuit. The
            ' lists then keep the same count as the furnace's collections while no values are
            ' computed.
            If Not Furnace.IsValid Then

                'Opening Losses
                For Each op As IDirectFurnaceOpening In Furnace.Openings
                    Result.LosseOpening.Add(New HeatLoad(-1, HeatLoad.Unit.KiloWatt))
                Next

                'Cooling Circuit
                For Each CC As IDirectFurnaceCoolingCircuit In Furnace.CoolingCircuits
                    Result.LossesCoolingCircuits.Add(New HeatLoad(-1, HeatLoad.Unit.KiloWatt))
                Next

                Return Result
            End If

            ' The cache is tried under the False key first, then under True, and the stage is
            ' computed only when neither holds a value. The mass balance must come first because
            ' every later stage, including the losses evaluation, takes it as input.
            Dim Charge As New FurnaceMassBalance
            If FurnaceMassBalance.IsInCache(Furnace, False) Then
                Charge = FurnaceMassBalance.GetCachedValue(Furnace, False)
            ElseIf FurnaceMassBalance.IsInCache(Furnace, True) Then
                Charge = FurnaceMassBalance.GetCachedValue(Furnace, True)
            Else
                Charge.Calculate(Furnace)
            End If

            ' Flue-gas rates are derived from the furnace and the mass balance; they feed the
            ' losses evaluation below.
            Dim Fluegas As New FurnaceFluegasFlowrate
            If FurnaceFluegasFlowrate.IsInCache(Furnace, False) Then
                Fluegas = FurnaceFluegasFlowrate.GetCachedValue(Furnace, False)
            ElseIf FurnaceFluegasFlowrate.IsInCache(Furnace, True) Then
                Fluegas = FurnaceFluegasFlowrate.GetCachedValue(Furnace, True)
            Else
                Fluegas.Calculations(Furnace, Charge)
            End If

            ' Past this point every stage must be usable. An invalid flue-gas stage returns the
            ' Reset values with no partial results.
            If Not Fluegas.IsValid Then
                Return Result
            End If

            ' Energy-and-gas-stream inputs use the same cache order; when not cached they are
            ' computed from the furnace and the mass balance.
            Dim EnergyBalance As New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            If FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(Furnace, False) Then
                EnergyBalance = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(Furnace, False)
            ElseIf FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(Furnace, True) Then
                EnergyBalance = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(Furnace, True)
            Else
                EnergyBalance.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(Furnace, Charge)
            End If

            ' Charge-material, additional-material and product balance, with the same cache order
            ' and the same mass-balance input.
            Dim AddMaterialEnergyBalance As New FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial
            If FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.IsInCache(Furnace, False) Then
                AddMaterialEnergyBalance = FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.GetCachedValue(Furnace, False)
            ElseIf FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.IsInCache(Furnace, True) Then
                AddMaterialEnergyBalance = FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.GetCachedValue(Furnace, True)
            Else
                AddMaterialEnergyBalance.FurnaceEnergyMassBalance_ChargeMaterial_AdditionalMaterial_Product_Calcs(Furnace, Charge)
            End If

            ' The losses evaluation is not looked up in a cache here. It is computed each call
            ' from the furnace, the mass balance and the flue-gas rates, and most of the results
            ' below read its fields.
            Dim LossesEvaluation As New FurnaceLossesEvaluation
            LossesEvaluation.Furnace_Losses_FlueGasLosses_Calcs(Furnace, Charge, Fluegas)

            'Cooling Circuit
            Result.LossesCoolingCircuits = CalculateDirectFurnaceCoolingCircuitLosses(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)

            'Total Cooling Circuit Losses
            Dim TotalCoolingCircuitLossesTempValue As Decimal = LossesEvaluation.Losses_WaterCoolingSystem_Total
            ' The cooling total comes from the losses evaluation, while the per-circuit list just
            ' assigned comes from each circuit's own CalculateEnergy. The two are computed
            ' separately.
            Result.TotalCoolingCircuitLosses = New HeatLoad(TotalCoolingCircuitLossesTempValue, HeatLoad.Unit.KiloWatt)

            'Opening Losses
            Result.LosseOpening = CalculateDirectFurnaceOpeningIndividualLosses(Furnace)
            ' The openings total is the sum of the same per-opening list assigned above, produced
            ' again by a second call.
            Result.TotalLossesOpenings = CalculateDirectFurnaceOpeningLosses(Furnace)

            'Radiation Total Losses
            Result.TotalRadiationLosses = CalculateDirectFurnaceRadiationTotalLosses(Furnace)

            Result.HeatLossesFromFlueGases = CalculateDirectFurnaceHeatLossesFluegas(Furnace, LossesEvaluation)
            Result.LossesFromCO = CalculatedirectfurnaceLossesFromCO(Furnace, LossesEvaluation)
            Result.LossesFromH2 = CalculateDirectFurnaceLossesFromH2(Furnace, LossesEvaluation)
            Result.TotalLossesFromFlueGases = CalculateDirectFurnaceTotalLossesFromFluegases(Furnace, LossesEvaluation)

            ' Sum of flue-gas recovery potential, wall, opening and cooling-water losses, all in
            ' kW.
            Result.TotalLosses = CalculateDirectFurnaceTotalLosses(Furnace, LossesEvaluation)

            ' Dry-basis mole fractions become percentages; for example, 0.095 gives 9.5.
            Result.PercentageCO2 = Fluegas.X_CO2_FlueGases_Dry * 100
            Result.PercentageH2O = Fluegas.X_H2O_FlueGases_Dry * 100

            Return Result

        End Function

        ''' <summary>
        ''' Shared, so the validator and other callers can build one furnace's full report without a
        ''' room. Builds the same stage chain as the losses method, then fills every report field
        ''' from the stage objects through the helpers below. Each helper yields -1 where its own
        ''' inputs fail validation, so one bad field does not blank the others.
        ''' </summary>
        Public Shared Function DirectFurnaceCalculateActualResults(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Direct_Furnace.structDirectFurnaceActualResults

#Region "Declares "
            Dim Results As Direct_Furnace.structDirectFurnaceActualResults = Direct_Furnace.structDirectFurnaceActualResults.Reset
#End Region

#Region "Validation "
            'Result validation
            If Furnace Is Nothing Then
                ' A missing furnace gets -1 in every numeric and unit field, and an empty opening
                ' list.
                Results.OverallEfficiency = -1
                Results.PercentageEnergyLosses = -1
                Results.PercentageDryGasLosses = -1
                Results.PercentageWetGasLosses = -1
                Results.PercentageCOLosses = -1
                Results.PercentageH2Losses = -1
                Results.PercentageCoolingCircuitLosses = -1
                Results.PercentageWallsLosses = -1
                Results.PercentageOpeningLosses = -1
                Results.OtherLosses = -1

                Results.OverallEnergyConsumption = New HeatLoad(-1)
                Results.FossilFuelConsumption = New HeatLoad(-1)
                Results.ElectricityConsumption = New HeatLoad(-1)
                Results.SteamConsumption = New HeatLoad(-1)
                Results.OtherFuelConsumption = New HeatLoad(-1)

                Results.OverallAnnualFuelConsumption = New FuelConsumption(-1)
                Results.AnnualFossilFuelConsumption = New FuelConsumption(-1)
                Results.AnnualElectricityConsumption = New FuelConsumption(-1)
                Results.AnnualSteamConsumption = New FuelConsumption(-1)
                Results.AnnualOtherFuelConsumption = New FuelConsumption(-1)

                Results.EnergyAvailableInFluegas = New HeatLoad(-1)
                Results.FluegasFlow = New MassFlow(-1)
                Results.FluegasPressure = New Pressure(-1)
                Results.FluegasTemperature = New Temperature(-1)
                Results.FluegasAbsoluteHumidity = -1
                Results.FluegasDewpoint = New Temperature(-1)

                Results.ProductEnergy = New HeatLoad(-1)
                Results.ProductFlowrate = New MassFlow(-1)
                Results.ProductTemperature = New Temperature(-1)

                Results.ByProductEnergy = New HeatLoad(-1)
                Results.ByProductFlowrate = New MassFlow(-1)
                Results.ByProductTemperature = New Temperature(-1)

                Results.CostAnnualOperating = -1
                Results.CostAnnualFossilFuel = -1
                Results.CostAnnualElectricity = -1
                Results.CostAnnualSteam = -1
                Results.CostPerTonOfProduct = New MassCost(-1)

                Results.EmissionCO2 = New MassFlow(-1)
                Results.EmissionCO2PerTonOfProduct = -1

                Results.OpeningLossesTotal = New HeatLoad(-1)
                Results.OpeningLosses = New List(Of HeatLoad)

                Return Results

            End If

            ' The by-product flag is copied before the validity check, so even an invalid furnace
            ' reports it. Every other field keeps its Reset value when the furnace is invalid.
            Results.HasByProducts = Furnace.HasByProduct
            If Not Furnace.IsValid Then
                Return Results
            End If

            Dim Charge As New FurnaceMassBalance
            If FurnaceMassBalance.IsInCache(Furnace, False) Then
                Charge = FurnaceMassBalance.GetCachedValue(Furnace, False)
            ElseIf FurnaceMassBalance.IsInCache(Furnace, True) Then
                Charge = FurnaceMassBalance.GetCachedValue(Furnace, True)
            Else
                Charge.Calculate(Furnace)
            End If
            ' Rich-mixture flags come from the mass balance and are stored before the flue-gas
            ' check. ValidateFurnaceReportValues can therefore report them even when the flue-gas
            ' stage turns out invalid.
            Results.IsRichFuelMixture = Charge.IsRichFuelMixture

            Dim Fluegas As New FurnaceFluegasFlowrate
            If FurnaceFluegasFlowrate.IsInCache(Furnace, False) Then
                Fluegas = FurnaceFluegasFlowrate.GetCachedValue(Furnace, False)
            ElseIf FurnaceFluegasFlowrate.IsInCache(Furnace, True) Then
                Fluegas = FurnaceFluegasFlowrate.GetCachedValue(Furnace, True)
            Else
                Fluegas.Calculations(Furnace, Charge)
            End If
            ' The inconsistency flag is likewise stored before the early return on an invalid
            ' flue-gas stage, so the validator still sees it.
            Results.IsFluegasConcentrationInconsistent = Fluegas.IsFluegasConcentrationInconsistent
            If Not Fluegas.IsValid Then
                Return Results
            End If


            Dim EnergyBalance As New FurnaceEnergyBalance_EnergyAndGasStreamsInputs
            If FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(Furnace, False) Then
                EnergyBalance = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(Furnace, False)
            ElseIf FurnaceEnergyBalance_EnergyAndGasStreamsInputs.IsInCache(Furnace, True) Then
                EnergyBalance = FurnaceEnergyBalance_EnergyAndGasStreamsInputs.GetCachedValue(Furnace, True)
            Else
                EnergyBalance.FurnaceEnergyBalance_EnergyAndGasStreamsInputsCalcs(Furnace, Charge)
            End If


            Dim AddMaterialEnergyBalance As New FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial
            If FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.IsInCache(Furnace, False) Then
                AddMaterialEnergyBalance = FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.GetCachedValue(Furnace, False)
            ElseIf FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.IsInCache(Furnace, True) Then
                AddMaterialEnergyBalance = FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.GetCachedValue(Furnace, True)
            Else
                AddMaterialEnergyBalance.FurnaceEnergyMassBalance_ChargeMaterial_AdditionalMaterial_Product_Calcs(Furnace, Charge)
            End If


            Dim LossesEvaluation As New FurnaceLossesEvaluation
            ' From here on the stage objects are only read, and the same instances are passed to
            ' every helper.
            LossesEvaluation.Furnace_Losses_FlueGasLosses_Calcs(Furnace, Charge, Fluegas)

#End Region

            'General Performance
            Results.OverallEfficiency = CalculateDirectFurnaceOverallEfficiency(Furnace, AddMaterialEnergyBalance, EnergyBalance)

            ' The energy-loss total calls the seven share helpers again and sums them, so it
            ' matches the individual percentages assigned below.
            Results.PercentageEnergyLosses = CalculateDirectFurnaceEnergyLosses(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.PercentageDryGasLosses = CalculateDirectFurnaceDrygasLosses(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.PercentageWetGasLosses = CalculateDirectFurnaceWetgasLosses(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.PercentageCOLosses = CalculateDirectFurnaceCOLossesPercentage(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.PercentageH2Losses = CalculateDirectFurnaceH2LossesPercentage(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.PercentageCoolingCircuitLosses = CalculateDirectFurnaceTotalCoolingCircuitLosses(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.PercentageWallsLosses = CalculateDirectFurnaceWallsLosses(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.PercentageOpeningLosses = CalculateDirectFurnaceOpeningLossesPercentage(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)
            Results.OtherLosses = CalculateDirectFurnaceOtherLossesPercentage(Furnace, AddMaterialEnergyBalance, EnergyBalance, LossesEvaluation)

            'Energy consumption
            Results.OverallEnergyConsumption = CalculateDirectFurnaceOverallEnergyConsumption(Furnace, EnergyBalance)
            Results.FossilFuelConsumption = CalculateDirectFurnaceFossilFuelConsumption(Furnace, EnergyBalance)
            Results.ElectricityConsumption = CalculateDirectFurnaceElectricityConsumption(Furnace, EnergyBalance)
            Results.SteamConsumption = CalculateDirectFurnaceSteamConsumption(Furnace, EnergyBalance)
            Results.OtherFuelConsumption = CalculateDirectFurnaceOtherFuelConsumption(Furnace, EnergyBalance)

            Results.OverallAnnualFuelConsumption = CalculateDirectFurnaceOverallAnnualFuelConsumption(Furnace, EnergyBalance)
            Results.AnnualFossilFuelConsumption = CalculateDirectFurnaceAnnualFossilFuelConsumption(Furnace, EnergyBalance)
            Results.AnnualElectricityConsumption = CalculateDirectFurnaceAnnualElectricityConsumption(Furnace, EnergyBalance)
            Results.AnnualSteamConsumption = CalculateDirectFurnaceAnnualSteamConsumption(Furnace, EnergyBalance)
            Results.AnnualOtherFuelConsumption = CalculateDirectFurnaceAnnualOtherFuelConsumption(Furnace, EnergyBalance)

            'Fluegas stream
            Results.EnergyAvailableInFluegas = CalculateDirectFurnaceEnergyAvailableInFluegas(LossesEvaluation)
            ' Flue-gas mass flow is the molar flow times the humid molar mass, divided by 1000.
            ' With mol/s and g/mol this gives kg/s, the unit the helper returns.
            Results.FluegasFlow = CalculateDirectFurnaceFluegasFlow(Fluegas, LossesEvaluation)
            Results.FluegasPressure = CalculateDirectFurnaceFluegasPressure(Furnace)
            Results.FluegasTemperature = CalculateDirectFurnaceFluegasTemperature(Furnace)
            Results.FluegasAbsoluteHumidity = CalculateDirectFurnaceFluegasAbsoluteHumidity(Fluegas)
            Results.FluegasDewpoint = CalculateDirectFurnaceFluegasDewpoint(LossesEvaluation)

            'Load stream
            Results.ProductEnergy = CalculateDirectFurnaceEnergyAvailableInProduct(AddMaterialEnergyBalance)
            Results.ProductFlowrate = CalculateDirectFurnaceProductFlowrate(AddMaterialEnergyBalance)
            Results.ProductTemperature = CalculateDirectFurnaceProductTemperature(Furnace)

            'ByProduct stream
            Results.ByProductEnergy = CalculateDirectFurnaceEnergyAvailableInByProduct(AddMaterialEnergyBalance)
            ' By-product flow and temperature come straight from furnace inputs, not from the
            ' balances.
            Results.ByProductFlowrate = CalculateDirectFurnaceByProductFlowrate(Furnace)
            Results.ByProductTemperature = CalculateDirectFurnaceByProductTemperature(Furnace)

            'Costs
            Results.CostAnnualOperating = CalculateDirectFurnaceOperationCost(Furnace, EnergyBalance)
            Results.CostAnnualFossilFuel = CalculateDirectFurnaceFossilFuelCost(Furnace)
            Results.CostAnnualElectricity = CalculateDirectFurnaceElectricityCost(Furnace)
            Results.CostAnnualSteam = CalculateDirectFurnaceSteamCost(Furnace, EnergyBalance)
            Results.CostPerTonOfProduct = CalculateDirectFurnaceCostPerTonOfProduct(Furnace, EnergyBalance, AddMaterialEnergyBalance)


            'Emissions
            Results.EmissionCO2 = CalculateDirectFurnaceCO2Emission(Furnace, Fluegas)
            Results.EmissionCO2PerTonOfProduct = CalculateDirectFurnaceCo2EmissionPerTonOfProduct(Furnace, Fluegas, AddMaterialEnergyBalance)

            'Openings
            Results.OpeningLossesTotal = CalculateDirectFurnaceOpeningLosses(Furnace)
            Results.OpeningLosses = CalculateDirectFurnaceOpeningIndividualLosses(Furnace)

            Return Results

        End Function

#Region "General performance"

        ''' <summary>
        ''' Percentage of input energy absorbed by charge, additional material and product: absorbed
        ''' divided by (total consumption + exothermic energy), times 100. For example, 600 kW
        ''' absorbed with 1000 kW consumed and 200 kW exothermic gives 600 / 1200 * 100 = 50.
        ''' Invalid inputs, or a denominator that IsValidDenominator rejects, give -1.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceOverallEfficiency(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                       ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                       ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As Decimal
            Dim Result As Decimal = -1
            If Furnace Is Nothing Then Return Result

            Dim Temp As Decimal
            Temp = 0

            If UtilModule.AreValidNumbers(Charge.EnergyAbsorbed_Charge_AddMat_Prod_Total, Charge.Energy_Exo, EnergyAndGasStreamsInputs.Energy_TotalConsumption) AndAlso UtilModule.IsValidDenominator(EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) Then
                Result = (Charge.EnergyAbsorbed_Charge_AddMat_Prod_Total / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function


        ''' <summary>
        ''' Sum of the dry gas, wet gas, CO, H2, cooling circuit, wall and opening shares. Each is a
        ''' percentage of total consumption plus exothermic energy.
        ''' The first component that fails IsValidNumber makes the whole result -1.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceEnergyLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                   ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                   ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                   ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result, Temp As Decimal
            Temp = 0
            ' Unlike the other helpers, a missing furnace yields 0 here rather than -1.
            If Furnace Is Nothing Then
                Result = Temp
                Return Result
            End If

            'Dry gas losses
            Dim TempVal As Decimal = CalculateDirectFurnaceDrygasLosses(Furnace, Charge, EnergyAndGasStreamsInputs, LossesEvaluation)
            If IsValidNumber(TempVal) Then
                Temp += TempVal
            Else
                Result = -1
                Return Result
            End If

            'Wet gas losses
            TempVal = CalculateDirectFurnaceWetgasLosses(Furnace, Charge, EnergyAndGasStreamsInputs, LossesEvaluation)
            If UtilModule.IsValidNumber(TempVal) Then
                Temp += TempVal
            Else
                Result = -1
                Return Result
            End If

            'CO losses
            TempVal = CalculateDirectFurnaceCOLossesPercentage(Furnace, Charge, EnergyAndGasStreamsInputs, LossesEvaluation)
            If UtilModule.IsValidNumber(TempVal) Then
                Temp += TempVal
            Else
                Result = -1
                Return Result
            End If

            'H2 losses
            TempVal = CalculateDirectFurnaceH2LossesPercentage(Furnace, Charge, EnergyAndGasStreamsInputs, LossesEvaluation)
            If UtilModule.IsValidNumber(TempVal) Then
                Temp += TempVal
            Else
                Result = -1
                Return Result
            End If

            'Cooling circuit losses
            TempVal = CalculateDirectFurnaceTotalCoolingCircuitLosses(Furnace, Charge, EnergyAndGasStreamsInputs, LossesEvaluation)
            If UtilModule.IsValidNumber(TempVal) Then
                Temp += TempVal
            Else
                Result = -1
                Return Result
            End If

            'Walls losses
            TempVal = CalculateDirectFurnaceWallsLosses(Furnace, Charge, EnergyAndGasStreamsInputs, LossesEvaluation)
            If UtilModule.IsValidNumber(TempVal) Then
                Temp += TempVal
            Else
                Result = -1
                Return Result
            End If

            'Gap opening losses
            TempVal = CalculateDirectFurnaceOpeningLossesPercentage(Furnace, Charge, EnergyAndGasStreamsInputs, LossesEvaluation)
            If UtilModule.IsValidNumber(TempVal) Then
                Temp += TempVal
            Else
                Result = -1
                Return Result
            End If

            Result = Temp
            Return Result

        End Function


        ''' <summary>
        ''' Sensible heat of the dry flue gas over total consumption plus exothermic energy, as a
        ''' percentage. For example, 240 kW over 1200 kW gives 20. Every share helper returns -1 if
        ''' any of its four arguments is Nothing.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceDrygasLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                   ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                   ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                   ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            If UtilModule.AreValidNumbers(LossesEvaluation.FlueGases_SensibleHeat_Dry, EnergyAndGasStreamsInputs.Energy_TotalConsumption, Charge.Energy_Exo) AndAlso UtilModule.IsValidDenominator((EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) * 100) Then
                Result = (LossesEvaluation.FlueGases_SensibleHeat_Dry / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Only the latent part counts here: sensible-plus-latent heat minus the dry sensible heat,
        ''' over the same denominator. For example, (300 - 240) / 1200 * 100 = 5, so dry and wet
        ''' shares together cover the whole flue-gas heat.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceWetgasLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                   ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                   ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                   ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            If UtilModule.AreValidNumbers(Charge.Energy_Exo, LossesEvaluation.FlueGases_SensibleLatentHeat, EnergyAndGasStreamsInputs.Energy_TotalConsumption) AndAlso UtilModule.IsValidDenominator((EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) * 100) Then
                Result = ((LossesEvaluation.FlueGases_SensibleLatentHeat - LossesEvaluation.FlueGases_SensibleHeat_Dry) / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function

        ''' <summary>
        ''' CO loss from the losses evaluation as a share of consumption plus exothermic energy,
        ''' with the same -1 rules as the dry-gas share.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceCOLossesPercentage(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                         ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                         ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                         ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            If UtilModule.AreValidNumbers(LossesEvaluation.FlueGases_CO_Losses, EnergyAndGasStreamsInputs.Energy_TotalConsumption, Charge.Energy_Exo) AndAlso UtilModule.IsValidDenominator((EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) * 100) Then
                Result = (LossesEvaluation.FlueGases_CO_Losses / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Same pattern with the H2 loss of the losses evaluation.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceH2LossesPercentage(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                         ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                         ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                         ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            If UtilModule.AreValidNumbers(LossesEvaluation.FlueGases_H2_Losses, EnergyAndGasStreamsInputs.Energy_TotalConsumption, Charge.Energy_Exo) AndAlso UtilModule.IsValidDenominator((EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) * 100) Then
                Result = (LossesEvaluation.FlueGases_H2_Losses / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Cooling-water system total as a share of consumption plus exothermic energy. The
        ''' per-circuit powers are produced by the next helper.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceTotalCoolingCircuitLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                             ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                             ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                             ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            If UtilModule.AreValidNumbers(LossesEvaluation.Losses_WaterCoolingSystem_Total, EnergyAndGasStreamsInputs.Energy_TotalConsumption, Charge.Energy_Exo) AndAlso UtilModule.IsValidDenominator((EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) * 100) Then
                Result = (LossesEvaluation.Losses_WaterCoolingSystem_Total / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function

        ''' <summary>
        ''' One power per cooling circuit: that circuit's energy in kW. Circuits whose energy fails
        ''' IsValidNumber are left out, so the list can be shorter than Furnace.CoolingCircuits and
        ''' positions need not match.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceCoolingCircuitLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                          ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                          ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                          ByVal LossesEvaluation As FurnaceLossesEvaluation) As List(Of HeatLoad)
            Dim Result As New List(Of HeatLoad)
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            For Each CC As IDirectFurnaceCoolingCircuit In Furnace.CoolingCircuits
                ' Each circuit computes its own energy. The stage arguments only gate the loop by
                ' having to be non-Nothing; their values are not read.
                Dim LossesTempValue As Decimal = CC.CalculateEnergy.Value(HeatLoad.Unit.KiloWatt)
                If UtilModule.IsValidNumber(LossesTempValue) Then
                    Result.Add(New HeatLoad(LossesTempValue, HeatLoad.Unit.KiloWatt))
                End If
            Next

            Return Result

        End Function


        ''' <summary>
        ''' Wall losses of the evaluation as a share of consumption plus exothermic energy.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceWallsLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                  ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                  ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                  ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            If UtilModule.AreValidNumbers(LossesEvaluation.Losses_Walls, EnergyAndGasStreamsInputs.Energy_TotalConsumption, Charge.Energy_Exo) AndAlso UtilModule.IsValidDenominator((EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) * 100) Then
                Result = (LossesEvaluation.Losses_Walls / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Total opening losses of the evaluation as a share of consumption plus exothermic energy.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceOpeningLossesPercentage(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                              ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                              ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                              ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse Charge Is Nothing OrElse EnergyAndGasStreamsInputs Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            If UtilModule.AreValidNumbers(LossesEvaluation.Losses_Openings_Total, EnergyAndGasStreamsInputs.Energy_TotalConsumption, Charge.Energy_Exo) AndAlso UtilModule.IsValidDenominator((EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo) * 100) Then
                Result = (LossesEvaluation.Losses_Openings_Total / (EnergyAndGasStreamsInputs.Energy_TotalConsumption + Charge.Energy_Exo)) * 100
            Else
                Result = -1
            End If

            Return Result

        End Function

        Private Shared Function CalculateDirectFurnaceOtherLossesPercentage(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                            ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, _
                                                                            ByVal EnergyAndGasStreamsInputs As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, _
                                                                            ByVal LossesEvaluation As FurnaceLossesEvaluation) As Decimal

            Dim Result As Decimal = -1
            If Furnace Is Nothing OrElse LossesEvaluation Is Nothing Then Return Result

            Result = 0
            Return Result

        End Function

#End Region

#Region "Energy consumption"

        ''' <summary>
        ''' Returns the balance's total consumption in kW without a validity test, so whatever the
        ''' balance holds is passed through.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceOverallEnergyConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = EnergyBalance.Energy_TotalConsumption
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        ''' <summary>
        ''' Same pass-through pattern for fossil-fuel power. The electricity, steam and other-energy
        ''' versions below read ElectricActualPower, SteamPower and OtherEnergyPower.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceFossilFuelConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = EnergyBalance.FossilFuelPower_Sum
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        Public Shared Function CalculateDirectFurnaceElectricityConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = EnergyBalance.ElectricActualPower
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        Public Shared Function CalculateDirectFurnaceSteamConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = EnergyBalance.SteamPower
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        Public Shared Function CalculateDirectFurnaceOtherFuelConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = EnergyBalance.OtherEnergyPower
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        ''' <summary>
        ''' Energy per unit of product, built from overall consumption and product flow rate. When
        ''' either fails validation the result is 0 GJ/t, not -1, so callers cannot tell a failure
        ''' from zero by sign.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceSpecificEnergyConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal ChargeMaterial As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As HeatLoadPerMass


            If Furnace Is Nothing Then Return New HeatLoadPerMass(-1)

            Dim TempResult As Decimal
            TempResult = 0

            Dim Prod As MassFlow = CalculateDirectFurnaceProductFlowrate(ChargeMaterial)
            Dim Energy As HeatLoad = CalculateDirectFurnaceOverallEnergyConsumption(Furnace, EnergyBalance)
            If UnitUtil.AreValidNumbers(Prod, Energy) Then
                Return New HeatLoadPerMass(Energy, Prod)
            Else
                Return New HeatLoadPerMass(TempResult, HeatLoadPerMass.Unit.GJPerton)
            End If

        End Function

        ''' <summary>
        ''' Converts kW to MWh per year by dividing by 1000 and multiplying by operating hours. For
        ''' example, 2000 kW over 8000 h gives 16000 MWh. Invalid inputs leave -1 MWh.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceOverallAnnualFuelConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As FuelConsumption

            If Furnace Is Nothing Then Return New FuelConsumption(-1, FuelConsumption.Unit.MegaWattHours)

            Dim Result As Decimal = -1
            If UtilModule.AreValidNumbers(EnergyBalance.Energy_TotalConsumption, Furnace.OperatingHours) Then
                Result = (EnergyBalance.Energy_TotalConsumption / 1000) * Furnace.OperatingHours
            End If
            Return New FuelConsumption(Result, FuelConsumption.Unit.MegaWattHours)

        End Function

        ''' <summary>
        ''' Same MWh conversion applied to the summed fossil-fuel power.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceAnnualFossilFuelConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As FuelConsumption

            If Furnace Is Nothing Then Return New FuelConsumption(-1, FuelConsumption.Unit.MegaWattHours)

            Dim Result As Decimal = -1
            If UtilModule.AreValidNumbers(EnergyBalance.FossilFuelPower_Sum, Furnace.OperatingHours) Then
                Result = (EnergyBalance.FossilFuelPower_Sum / 1000) * Furnace.OperatingHours
            End If
            Return New FuelConsumption(Result, FuelConsumption.Unit.MegaWattHours)

        End Function

        Public Shared Function CalculateDirectFurnaceHeatRecoveredAirPreheating(ByVal Furnace As Direct_Furnace.IDirectFurnace) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1)

            Dim Result As Decimal = -1
            Return New HeatLoad(-1)
        End Function

        Public Shared Function CalculateDirectFurnaceHeatRecoveredLoadPreheating(ByVal Furnace As Direct_Furnace.IDirectFurnace) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1)

            Dim Result As Decimal = -1
            Return New HeatLoad(-1)
        End Function


        ''' <summary>
        ''' For example, 500 kW over 8000 h gives 500 / 1000000 * 3600 * 8000 = 14400 GJ. Invalid
        ''' power or hours leave -1 GJ.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceAnnualElectricityConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As FuelConsumption

            If Furnace Is Nothing Then Return New FuelConsumption(-1, FuelConsumption.Unit.Gigajoule)

            Dim Result As Decimal = -1
            If UtilModule.AreValidNumbers(EnergyBalance.ElectricActualPower, Furnace.OperatingHours) Then
                'kW * 3600 s/h * h/yr => kJ/yr, / 1000000 => GJ/yr
                Result = (EnergyBalance.ElectricActualPower / 1000000) * 3600 * Furnace.OperatingHours
            End If
            Return New FuelConsumption(Result, FuelConsumption.Unit.Gigajoule)

        End Function

        ''' <summary>
        ''' Same GJ conversion applied to steam power.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceAnnualSteamConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As FuelConsumption

            If Furnace Is Nothing Then Return New FuelConsumption(-1, FuelConsumption.Unit.Gigajoule)

            Dim Result As Decimal = -1
            If UtilModule.AreValidNumbers(EnergyBalance.SteamPower, Furnace.OperatingHours) Then
                'kW * 3600 s/h * h/yr => kJ/yr, / 1000000 => GJ/yr
                Result = (EnergyBalance.SteamPower / 1000000) * 3600 * Furnace.OperatingHours
            End If
            Return New FuelConsumption(Result, FuelConsumption.Unit.Gigajoule)

        End Function

        ''' <summary>
        ''' Same GJ conversion applied to other-energy power.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceAnnualOtherFuelConsumption(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As FuelConsumption

            If Furnace Is Nothing Then Return New FuelConsumption(-1, FuelConsumption.Unit.Gigajoule)

            Dim Result As Decimal = -1
            If UtilModule.AreValidNumbers(EnergyBalance.OtherEnergyPower, Furnace.OperatingHours) Then
                'kW * 3600 s/h * h/yr => kJ/yr, / 1000000 => GJ/yr
                Result = (EnergyBalance.OtherEnergyPower / 1000000) * 3600 * Furnace.OperatingHours
            End If
            Return New FuelConsumption(Result, FuelConsumption.Unit.Gigajoule)

        End Function

#End Region

#Region "Fluegas stream"

        ''' <summary>
        ''' Flue-gas recovery potential of the evaluation in kW. It is the same figure the losses
        ''' results report as the flue-gas total.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceEnergyAvailableInFluegas(ByVal LossesEvaluation As FurnaceLossesEvaluation) As HeatLoad

            If LossesEvaluation Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = LossesEvaluation.FlueGases_TotalRecoveryPotential
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        Private Shared Function CalculateDirectFurnaceFluegasFlow(ByVal FurnaceFlowrate As FurnaceFluegasFlowrate, ByVal LossesEvaluation As FurnaceLossesEvaluation) As MassFlow

            If FurnaceFlowrate Is Nothing Then Return New MassFlow(-1, MassFlow.Unit.KiloPerMinute)

            Dim Result As Decimal = -1
            Result = (FurnaceFlowrate.N_TotalHumidFlueGases_MolarFlowrate * LossesEvaluation.FlueGases_MolarMass_Humid) / 1000
            Return New MassFlow(Result, MassFlow.Unit.KiloPerSecond)

        End Function



        ''' <summary>
        ''' The furnace's own flue-gas pressure input, wrapped in a new pressure object.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceFluegasPressure(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Pressure

            If Furnace Is Nothing Then Return New Pressure(-1, Pressure.Unit.KiloPascal)
            Return New Pressure(Furnace.FluegasPressure)

        End Function

        ''' <summary>
        ''' The furnace's own flue-gas temperature input, wrapped in a new temperature object.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceFluegasTemperature(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Temperature

            If Furnace Is Nothing Then Return New Temperature(-1, Temperature.Unit.Celsius)
            Return New Temperature(Furnace.FluegasTemperature)

        End Function

        ''' <summary>
        ''' Dry-basis water fraction scaled to a percentage; for example, 0.18 gives 18. It is the
        ''' same figure as PercentageH2O in the losses results.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceFluegasAbsoluteHumidity(ByVal FurnaceFlowrate As FurnaceFluegasFlowrate) As Decimal

            If FurnaceFlowrate Is Nothing Then Return -1

            Return FurnaceFlowrate.X_H2O_FlueGases_Dry * 100

        End Function

        ''' <summary>
        ''' Dew point read from the losses evaluation, in Celsius.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceFluegasDewpoint(ByVal LossesEvaluation As FurnaceLossesEvaluation) As Temperature

            If LossesEvaluation Is Nothing Then Return New Temperature(-1, Temperature.Unit.Celsius)

            Dim Result As Decimal = -1
            Result = LossesEvaluation.FlueGases_DewPoint
            Return New Temperature(Result, Temperature.Unit.Celsius)

        End Function

#End Region

#Region "Total Energy Available Heat Recovery"

        Private Shared Function CalculateDirectFurnaceHeatLossesFluegas(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal LossesReport As Direct_Furnace.FurnaceLossesEvaluation) As HeatLoad
            Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' This helper and the next two wrap fields of the losses evaluation in kW without validity
        ''' tests. Callers reach them only after the evaluation has been computed.
        ''' </summary>
        Private Shared Function CalculatedirectfurnaceLossesFromCO(ByVal furnace As Direct_Furnace.IDirectFurnace, ByVal LossesReport As Direct_Furnace.FurnaceLossesEvaluation) As HeatLoad
            Return New HeatLoad(LossesReport.FlueGases_CO_Losses, HeatLoad.Unit.KiloWatt)
        End Function

        Private Shared Function CalculateDirectFurnaceLossesFromH2(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal LossesReport As Direct_Furnace.FurnaceLossesEvaluation) As HeatLoad
            Return New HeatLoad(LossesReport.FlueGases_H2_Losses, HeatLoad.Unit.KiloWatt)
        End Function

        Private Shared Function CalculateDirectFurnaceTotalLossesFromFluegases(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal LossesReport As Direct_Furnace.FurnaceLossesEvaluation) As HeatLoad
            Return New HeatLoad(LossesReport.FlueGases_TotalRecoveryPotential, HeatLoad.Unit.KiloWatt)
        End Function

        Private Shared Function CalculateDirectFurnaceTotalLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal LossesReport As Direct_Furnace.FurnaceLossesEvaluation) As HeatLoad
            ' Adds the flue-gas recovery potential and the wall, opening and cooling-water losses.
            ' For example, 400 + 50 + 30 + 120 = 600 kW.
            Dim TotLoss As Decimal = LossesReport.FlueGases_TotalRecoveryPotential
            TotLoss = TotLoss + LossesReport.Losses_Walls
            TotLoss = TotLoss + LossesReport.Losses_Openings_Total
            TotLoss = TotLoss + LossesReport.Losses_WaterCoolingSystem_Total
            Return New HeatLoad(TotLoss, HeatLoad.Unit.KiloWatt)
        End Function

#End Region

#Region "Tracking points"
        ''' <summary>
        ''' Wall losses are recomputed from the furnace by FurnaceLossesEvaluation's shared routine,
        ''' not read from an evaluated instance.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceRadiationTotalLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1)

            Return FurnaceLossesEvaluation.CalculateWallTotalLosses(Furnace)

        End Function
#End Region

#Region "Load stream"

        ''' <summary>
        ''' Energy potential of the product from the charge balance, in kW.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceEnergyAvailableInProduct(ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial) As HeatLoad

            If Charge Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = Charge.EnergyPotential_Product
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        ''' <summary>
        ''' Total product mass flow in kg/s. The per-ton helpers read it back in t/h.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceProductFlowrate(ByVal ChargeMaterial As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial) As MassFlow

            If ChargeMaterial Is Nothing Then Return New MassFlow(-1, MassFlow.Unit.KiloPerMinute)

            Dim Result As Decimal = -1
            Result = ChargeMaterial.Product_MassFlowrate_Total
            Return New MassFlow(Result, MassFlow.Unit.KiloPerSecond)

        End Function

        ''' <summary>
        ''' The product temperature reported is the furnace's outlet temperature input.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceProductTemperature(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Temperature

            If Furnace Is Nothing Then Return New Temperature(-1, Temperature.Unit.Celsius)
            Return New Temperature(Furnace.TemperatureOut)

        End Function

#End Region

#Region "ByProduct stream"

        ''' <summary>
        ''' By-product energy is taken from the slag energy potential of the charge balance.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceEnergyAvailableInByProduct(ByVal Charge As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial) As HeatLoad

            If Charge Is Nothing Then Return New HeatLoad(-1, HeatLoad.Unit.KiloWatt)

            Dim Result As Decimal = -1
            Result = Charge.EnergyPotential_Slag
            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        ''' <summary>
        ''' An invalid furnace gives -1 instead of its by-product flow input.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceByProductFlowrate(ByVal Furnace As Direct_Furnace.IDirectFurnace) As MassFlow

            If Furnace Is Nothing Then Return New MassFlow(-1, MassFlow.Unit.KiloPerMinute)
            If Not Furnace.IsValid Then Return New MassFlow(-1, MassFlow.Unit.KiloPerMinute)
            Return New MassFlow(Furnace.ByProductFlowrate)

        End Function

        Private Shared Function CalculateDirectFurnaceByProductTemperature(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Temperature

            If Furnace Is Nothing Then Return New Temperature(-1, Temperature.Unit.Celsius)
            If Not Furnace.IsValid Then Return New Temperature(-1, Temperature.Unit.Celsius)
            Return New Temperature(Furnace.ByProductTemperature)

        End Function

#End Region

        ''' <summary>
        ''' Energy lost through the cooling water of the furnace.
        ''' </summary>
        ''' <param name="LossesEvaluation">Losses, and their energy, related to the cooling water from the furnace computed from the audit tool</param>
        ''' <remarks></remarks>
        Public Shared Function CalculateDirectFurnaceEnergyAvailableInCoolingcircuit(ByVal LossesEvaluation As FurnaceLossesEvaluation) As HeatLoad
            ' Total cooling-water loss of the evaluation, in kW.
            Return New HeatLoad(LossesEvaluation.Losses_WaterCoolingSystem_Total, HeatLoad.Unit.KiloWatt)
        End Function

#End Region

#Region "Costs"
        ''' <summary>
        ''' Annual operating cost is fossil-fuel cost plus electricity cost plus steam cost. A
        ''' helper returns 0 for an energy the furnace does not use, so only a -1 from an energy in
        ''' use makes the whole result -1. For example, 144000 + 120000 + 0 = 264000.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Shared Function CalculateDirectFurnaceOperationCost(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                                   ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As Decimal


#Region "Validation "

            If Furnace Is Nothing Then Return -1
            If Not Furnace.IsValid Then Return -1

#End Region

            Dim Result As Decimal
            Result = 0

            Dim FossilFuel As Decimal = CalculateDirectFurnaceFossilFuelCost(Furnace)
            Dim Electricity As Decimal = CalculateDirectFurnaceElectricityCost(Furnace)
            Dim Steam As Decimal = CalculateDirectFurnaceSteamCost(Furnace, EnergyBalance)

            If Not UtilModule.AreValidNumbers(FossilFuel, Electricity, Steam) Then
                Result = -1
                Return Result
            End If

            Result = FossilFuel + Electricity + Steam

            Return Result

        End Function

        ''' <summary>
        ''' Sums over the burners: burner power divided by the fuel HHV in kJ/kg gives kg/s, times
        ''' 3600 gives kg/h, then times the price per kg and the operating hours. A 1000 kW burner
        ''' at 50% gives 500 kW. With an HHV of 50000 kJ/kg that is 0.01 kg/s or 36 kg/h; at 0.5 per
        ''' kg this costs 18 per hour, or 144000 over 8000 h.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Shared Function CalculateDirectFurnaceFossilFuelCost(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Decimal

#Region "Validation "

            If Furnace Is Nothing Then Return -1
            If Not Furnace.IsValid Then Return -1

#End Region

#Region "Declares "

            Dim Result As Decimal
            Result = 0

            Dim FurnacePower As Decimal = 0
            Dim FurnacePowerPercentage As Decimal = 0
            Dim BurnerPower As Decimal = 0
            Dim FuelCost As Decimal = 0

            Dim TempFuel As Fuel.FuelProperties = Fuel.FuelProperties.Reset
#End Region

            ' A furnace not using fossil fuels costs 0; a fossil furnace with no burners also sums
            ' to 0.
            If Furnace.IsUsingFossilFuels Then
                For Each burner As IBurnerInformation In Furnace.Burners
                    FurnacePower = burner.RatedPower.Value(HeatLoad.Unit.KiloWatt)
                    FurnacePowerPercentage = burner.RatedPowerPercentage
                    FuelCost = burner.Fuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerKilo)

#Region "Validation "
                    ' A burner with an invalid power, percentage or price aborts the whole sum
                    ' with -1 rather than being skipped.
                    If UtilModule.AreValidNumbers(FurnacePower, FurnacePowerPercentage, FuelCost) Then
                        BurnerPower = (FurnacePower * FurnacePowerPercentage) / 100

                        TempFuel = CType(burner.Fuel.Properties.Clone, Fuel.FuelProperties)

                        Result += ((((BurnerPower / burner.Fuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo)) * 3600) * FuelCost) * Furnace.OperatingHours)

                    Else
                        Return -1
                    End If
#End Region

                Next burner
            Else
                Result = 0
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Operating hours times rated electric power times its load percentage over 100, times the
        ''' price per kWh. For example, 8000 h with 200 kW at 75% gives 1,200,000 kWh, which costs
        ''' 120000 at 0.1 per kWh.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Shared Function CalculateDirectFurnaceElectricityCost(ByVal Furnace As Direct_Furnace.IDirectFurnace) As Decimal


#Region "Validation "

            If Furnace Is Nothing Then Return -1
            If Not Furnace.IsValid Then Return -1

#End Region

            Dim Result As Decimal
            Result = 0

            If Furnace.IsUsingElectricity Then

#Region "Validation "
                ' The price must also pass IsValidDenominator, so a price it rejects returns -1
                ' instead of being used.
                If Not UnitUtil.IsValidNumber(Furnace.ElectricRatedPower) Or Not UtilModule.IsValidNumber(Furnace.ElectricRatedPowerPercentage) Or Not UtilModule.IsValidDenominator(Fuel.Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)) Then
                    Return -1
                End If
#End Region

                Result = ((Furnace.OperatingHours * Furnace.ElectricRatedPower.Value(HeatLoad.Unit.KiloWatt)) * Furnace.ElectricRatedPowerPercentage) / 100 * Fuel.Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)
            Else
                Result = 0
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Steam is costed from the steam power of the energy balance, priced as natural gas burnt
        ''' at the furnace's steam efficiency. The steam flow rate is only checked for validity
        ''' here.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Shared Function CalculateDirectFurnaceSteamCost(ByVal Furnace As Direct_Furnace.IDirectFurnace, _
                                                               ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs) As Decimal

#Region "Validation "
            If Furnace Is Nothing Then Return -1
            If Not Furnace.IsValid Then Return -1
#End Region

#Region "Declares "
            Dim Result As Decimal
            Result = 0
#End Region

            If Furnace.IsUsingSteam Then
#Region "Validation "

                If Not UnitUtil.IsValidNumber(Furnace.SteamFlowRate) Or Not UtilModule.IsValidNumber(Furnace.SteamEfficiency) Then
                    Return -1
                End If

#End Region

                Dim SteamEnergyUsage As HeatLoad = CalculateDirectFurnaceSteamConsumption(Furnace, EnergyBalance)
                ' CalculateSteamAnnualCost divides by the efficiency percentage and prices the
                ' energy with the natural-gas cost per GJ.
                Result = CalculateSteamAnnualCost(SteamEnergyUsage, Fuel.Fuels.NaturalGas, Furnace.SteamEfficiency)
            Else
                Result = 0
            End If

            Return Result

        End Function

        ''' <summary>
        ''' Operating cost over annual production in tonnes. For example, 240000 over 5 t/h for 8000
        ''' h, which is 40000 t, gives 6 per tonne.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceCostPerTonOfProduct(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal EnergyBalance As FurnaceEnergyBalance_EnergyAndGasStreamsInputs, ByVal AddMaterialEnergyBalance As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial) As MassCost


            If Furnace Is Nothing Then Return New MassCost(-1, MassCost.Unit.DollarPerMetricTon)
            If Not Furnace.IsValid Then Return New MassCost(-1, MassCost.Unit.DollarPerMetricTon)


            Dim Result As Decimal
            Result = 0

            ' Operating hours are checked first because they scale the production in the
            ' denominator.
            If Not UtilModule.IsValidNumber(Furnace.OperatingHours) Then
                Return New MassCost(-1, MassCost.Unit.DollarPerMetricTon)
            End If

            Dim OperationCost As Decimal = CalculateDirectFurnaceOperationCost(Furnace, EnergyBalance)
            Dim Production As MassFlow = CalculateDirectFurnaceProductFlowrate(AddMaterialEnergyBalance)

            If Not UtilModule.IsValidNumber(OperationCost) Or Not UnitUtil.IsValidDenominator(Production, MassFlow.Unit.MetricTonPerHour) Then
                Return New MassCost(-1, MassCost.Unit.DollarPerMetricTon)

            End If

            Result = OperationCost / (Production.Value(MassFlow.Unit.MetricTonPerHour) * Furnace.OperatingHours)
            Return New MassCost(Result, MassCost.Unit.DollarPerMetricTon)

        End Function

#End Region

#Region "Impact on environment"

        ''' <summary>
        ''' Molar CO2 flow times 44.0098, the molar mass of CO2 in g/mol, gives g/s for a flow in
        ''' mol/s. Dividing by 1000000 gives t/s, times 3600 gives t/h, and times operating hours
        ''' gives t per year. For example, 10 mol/s over 8000 h gives about 12675 t.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceCO2Emission(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal FluegasFlowrate As FurnaceFluegasFlowrate) As MassFlow

            If FluegasFlowrate Is Nothing Then Return New MassFlow(-1, MassFlow.Unit.MetricTonPerYear)

            Dim Result As Decimal = -1
            If UtilModule.AreValidNumbers(FluegasFlowrate.N_CO2_MolarFlowrate_FlueGases, Furnace.OperatingHours) Then
                Result = ((FluegasFlowrate.N_CO2_MolarFlowrate_FlueGases * 44.0098D / 1000000) * 3600 * Furnace.OperatingHours)
            End If
            Return New MassFlow(Result, MassFlow.Unit.MetricTonPerYear)

        End Function

        ''' <summary>
        ''' Annual CO2 over annual product, where annual product is the flow in t/h times the
        ''' operating hours. For example, 12675 t over 5 t/h for 8000 h gives about 0.317 t of CO2
        ''' per tonne. Any invalid or zero part leaves -1.
        ''' </summary>
        Public Shared Function CalculateDirectFurnaceCo2EmissionPerTonOfProduct(ByVal Furnace As Direct_Furnace.IDirectFurnace, ByVal FluegasFlowrate As FurnaceFluegasFlowrate, ByVal ChargeMaterial As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial) As Decimal

            If Furnace Is Nothing Then Return -1

            Dim Result As Decimal = -1
            Dim CO2 As Decimal = CalculateDirectFurnaceCO2Emission(Furnace, FluegasFlowrate).Value(MassFlow.Unit.MetricTonPerYear)
            Dim Prod As Decimal = CalculateDirectFurnaceProductFlowrate(ChargeMaterial).Value(MassFlow.Unit.MetricTonPerHour)
            Dim ProdMass As Decimal = -1
            If UtilModule.AreValidNumbers(Prod, Furnace.OperatingHours) Then
                ProdMass = Prod * Furnace.OperatingHours
            End If
            If UtilModule.AreValidNumbers(CO2, ProdMass) And UtilModule.IsValidDenominator(ProdMass) Then Result = CO2 / ProdMass
            Return Result

        End Function

#End Region

#Region "Miscellaneous"

        ''' <summary>
        ''' Sums the per-opening list starting from 0 kW, so a furnace with no openings gives 0
        ''' rather than -1.
        ''' </summary>
        Private Shared Function CalculateDirectFurnaceOpeningLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace) As HeatLoad

            If Furnace Is Nothing Then Return New HeatLoad(-1)

            Dim Result As New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)
            For Each Loss As HeatLoad In CalculateDirectFurnaceOpeningIndividualLosses(Furnace)
                Result = Result.Add(Loss)
            Next

            Return Result
        End Function

        Private Shared Function CalculateDirectFurnaceOpeningIndividualLosses(ByVal Furnace As Direct_Furnace.IDirectFurnace) As List(Of HeatLoad)
            ' Openings are generated by FurnaceLossesEvaluation from the furnace alone; the total
            ' above and the report lists all come from here.
            Return FurnaceLossesEvaluation.GenerateFurnaceOpeningLosses(Furnace)
        End Function

        ''' <summary>
        ''' Adds the product flow of each direct furnace, taken from a table of charge balances
        ''' keyed by furnace name. Furnaces missing from the table are skipped, and the sum starts
        ''' at 0 t/h.
        ''' </summary>
        Public Function CalculateTotalProduction(ByVal HashTableCharge As Hashtable) As MassFlow

            Dim Result As MassFlow = New MassFlow(Decimal.Zero, MassFlow.Unit.MetricTonPerHour)
            Dim ChargeMaterial As Direct_Furnace.FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial

            ' The list is filtered with DirectFurnace.IsFilter and each result is used as an
            ' IDirectFurnace. Every room-wide total below walks the list the same way.
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableCharge.ContainsKey(Furnace.Name) Then
                    ChargeMaterial = HashTableCharge.Item(Furnace.Name)
                    Result = Result.Add(CalculateDirectFurnaceProductFlowrate(ChargeMaterial))
                End If
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Sums overall consumption over the direct furnaces, skipping names missing from the
        ''' table. The fossil-fuel, electricity, steam and other-fuel totals that follow do the same
        ''' with their own helper.
        ''' </summary>
        Public Function CalculateTotalConsumption(ByVal HashTableEnergyBalance As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    Result = Result.Add(CalculateDirectFurnaceOverallEnergyConsumption(Furnace, HashTableEnergyBalance.Item(Furnace.Name)))
                End If
            Next

            Return Result

        End Function

        Function CalculateTotalFossilFuelConsumption(ByVal HashTableEnergyBalance As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    Result = Result.Add(CalculateDirectFurnaceFossilFuelConsumption(Furnace, HashTableEnergyBalance.Item(Furnace.Name)))
                End If
            Next

            Return Result

        End Function

        Function CalculateTotalElectricityConsumption(ByVal HashTableEnergyBalance As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    Result = Result.Add(CalculateDirectFurnaceElectricityConsumption(Furnace, HashTableEnergyBalance.Item(Furnace.Name)))
                End If
            Next

            Return Result

        End Function

        Function CalculateTotalSteamConsumption(ByVal HashTableEnergyBalance As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    Result = Result.Add(CalculateDirectFurnaceSteamConsumption(Furnace, HashTableEnergyBalance.Item(Furnace.Name)))
                End If
            Next

            Return Result

        End Function

        Function CalculateTotalOtherFuelConsumption(ByVal HashTableEnergyBalance As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    Result = Result.Add(CalculateDirectFurnaceOtherFuelConsumption(Furnace, HashTableEnergyBalance.Item(Furnace.Name)))
                End If
            Next

            Return Result

        End Function

        Function CalculateTotalHeatRecoveredAirPreheating() As HeatLoad

            Dim Result As Decimal = 0

            Dim SubTotal As Decimal = -1
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                SubTotal = CalculateDirectFurnaceHeatRecoveredAirPreheating(Furnace).Value(HeatLoad.Unit.KiloWatt)
                If UtilModule.IsValidNumber(SubTotal) Then
                    Result += SubTotal
                Else
                    Return New HeatLoad(-1)
                End If
            Next

            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        ''' <summary>
        ''' Annual operating cost over all direct furnaces. A furnace missing from the table counts
        ''' as 0, but any furnace whose cost is -1 makes the total -1.
        ''' CalculateTotalAnnualenergyCost performs the same computation.
        ''' </summary>
        Function CalculateTotalAnnualCost(ByVal HashTableEnergyBalance As Hashtable) As Decimal

            Dim Result As Decimal = 0

            Dim SubTotal As Decimal = -1
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    SubTotal = CalculateDirectFurnaceOperationCost(Furnace, HashTableEnergyBalance.Item(Furnace.Name))
                Else
                    SubTotal = 0

                End If

                If UtilModule.IsValidNumber(SubTotal) Then
                    Result += SubTotal
                Else
                    Return -1
                End If
            Next

            Return Result

        End Function

        ''' <summary>
        ''' The fossil-fuel and electricity totals take no table because those costs depend only on
        ''' furnace inputs. The first -1 ends the sum.
        ''' </summary>
        Function CalculateTotalAnnualCostFossilFuel() As Decimal

            Dim Result As Decimal = 0

            Dim SubTotal As Decimal = -1
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                SubTotal = CalculateDirectFurnaceFossilFuelCost(Furnace)

                If UtilModule.IsValidNumber(SubTotal) Then
                    Result += SubTotal
                Else
                    Return -1
                End If
            Next

            Return Result

        End Function

        Function CalculateTotalAnnualCostElectricity() As Decimal

            Dim Result As Decimal = 0

            Dim SubTotal As Decimal = -1
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                SubTotal = CalculateDirectFurnaceElectricityCost(Furnace)

                If UtilModule.IsValidNumber(SubTotal) Then
                    Result += SubTotal
                Else
                    Return -1
                End If
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Steam needs the energy-balance table; a missing name counts as 0, as in the
        ''' operating-cost total.
        ''' </summary>
        Function CalculateTotalAnnualCostSteam(ByVal HashTableEnergyBalance As Hashtable) As Decimal

            Dim Result As Decimal = 0

            Dim SubTotal As Decimal = -1
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    SubTotal = CalculateDirectFurnaceSteamCost(Furnace, HashTableEnergyBalance.Item(Furnace.Name))
                Else
                    SubTotal = 0
                End If

                If UtilModule.IsValidNumber(SubTotal) Then
                    Result += SubTotal
                Else
                    Return -1
                End If
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Room efficiency weighted by input, not an average of furnace efficiencies. For example,
        ''' two furnaces absorbing 600 and 300 with denominators 1200 and 800 give 900 / 2000 * 100
        ''' = 45, not the 43.75 average of 50 and 37.5. Any furnace whose numbers fail validation
        ''' returns -1.
        ''' </summary>
        Function CalculateTotalEnergyUsageEfficiency(ByVal HashTableCharge As Hashtable, ByVal HashTableEnergy As Hashtable) As Decimal

            Dim EnergyConsumption As Decimal = 0
            Dim TotalMasterBalanceUsed As Decimal = 0

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If (UtilModule.AreValidNumbers(HashTableCharge(Furnace.Name).EnergyAbsorbed_Charge_AddMat_Prod_Total, HashTableCharge(Furnace.Name).Energy_Exo, HashTableEnergy(Furnace.Name).Energy_TotalConsumption) AndAlso UtilModule.IsValidDenominator(HashTableEnergy(Furnace.Name).Energy_TotalConsumption + HashTableCharge(Furnace.Name).Energy_Exo)) Then
                    EnergyConsumption = EnergyConsumption + HashTableCharge(Furnace.Name).EnergyAbsorbed_Charge_AddMat_Prod_Total
                    TotalMasterBalanceUsed = TotalMasterBalanceUsed + (HashTableEnergy(Furnace.Name).Energy_TotalConsumption + HashTableCharge(Furnace.Name).Energy_Exo)
                Else
                    Return -1
                End If
            Next

            Dim Result As Decimal
            ' With no direct furnaces the denominator stays 0 and the result keeps its default of
            ' 0.
            If UtilModule.IsValidDenominator(TotalMasterBalanceUsed) And UtilModule.IsValidNumber(EnergyConsumption) Then
                Result = (EnergyConsumption / TotalMasterBalanceUsed) * 100
            End If
            Return Result

        End Function

        ''' <summary>
        ''' Unlike the consumption totals, a furnace missing from the table, or one with an invalid
        ''' wall loss, makes the whole total -1.
        ''' </summary>
        Function CalculateTotalWallsLosses(ByVal HashTableLossesEvaluation As Hashtable) As HeatLoad

            Dim Result As Decimal = 0
            Dim SubTotal As Decimal = -1
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableLossesEvaluation.ContainsKey(Furnace.Name) Then
                    SubTotal = CType(HashTableLossesEvaluation(Furnace.Name), Direct_Furnace.FurnaceLossesEvaluation).Losses_Walls
                    If UtilModule.IsValidNumber(SubTotal) Then
                        Result = Result + SubTotal
                    Else
                        Return New HeatLoad(-1)
                    End If
                Else
                    Return New HeatLoad(-1)
                End If
            Next

            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        ''' <summary>
        ''' Same strict rule for CO2: any furnace missing from the table, or with an invalid
        ''' emission, gives -1.
        ''' </summary>
        Function CalculateTotalCO2Emissions(ByVal HashtableFluegases As Hashtable) As MassFlow

            Dim Result As MassFlow = New MassFlow(Decimal.Zero, MassFlow.Unit.MetricTonPerHour)
            Dim SubTotal As MassFlow

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashtableFluegases.ContainsKey(Furnace.Name) Then
                    SubTotal = CalculateDirectFurnaceCO2Emission(Furnace, HashtableFluegases(Furnace.Name))
                    If UnitUtil.IsValidNumber(SubTotal) Then
                        Result = Result.Add(SubTotal)
                    Else
                        Return New MassFlow(-1)
                    End If
                Else
                    Return New MassFlow(-1)
                End If
            Next

            Return Result

        End Function

        <CLSCompliant(False)> _
        Function CalculateTotalAnnualenergyCost(ByVal HashTableEnergyBalance As Hashtable) As Decimal

            Dim Result As Decimal = 0

            Dim SubTotal As Decimal = -1
            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashTableEnergyBalance.ContainsKey(Furnace.Name) Then
                    SubTotal = CalculateDirectFurnaceOperationCost(Furnace, HashTableEnergyBalance.Item(Furnace.Name))
                Else
                    SubTotal = 0
                End If

                If UtilModule.IsValidNumber(SubTotal) Then
                    Result += SubTotal
                Else
                    Return -1
                End If
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Furnaces missing from the table, or stored under another type, are skipped rather than
        ''' treated as errors. Values are added as plain kW figures.
        ''' </summary>
        Function CalculateTotalOpeningsLosses(ByVal HashtableLossesEvaluation As Hashtable) As HeatLoad

            Dim Result As Decimal = 0

            Dim TempLosses As FurnaceLossesEvaluation = Nothing

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                If HashtableLossesEvaluation.ContainsKey(Furnace.Name) AndAlso TypeOf (HashtableLossesEvaluation.Item(Furnace.Name)) Is Direct_Furnace.FurnaceLossesEvaluation Then
                    TempLosses = HashtableLossesEvaluation.Item(Furnace.Name)
                    Result += TempLosses.Losses_Openings_Total
                End If
            Next

            Return New HeatLoad(Result, HeatLoad.Unit.KiloWatt)

        End Function

        ''' <summary>
        ''' There is no key check here. A missing name looks up Nothing, which the helper turns into
        ''' a -1 kW load that is then added.
        ''' </summary>
        Function CalculateTotalEnergyAvailableInFluegas(ByVal HashtableLossesEvaluation As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                Result = Result.Add(CalculateDirectFurnaceEnergyAvailableInFluegas(HashtableLossesEvaluation(Furnace.Name)))
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Same pattern for product energy potential read from the charge-balance table.
        ''' </summary>
        Function CalculateTotalEnergyAvailableInProduct(ByVal HashtableCharge As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                Result = Result.Add(CalculateDirectFurnaceEnergyAvailableInProduct(HashtableCharge(Furnace.Name)))
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Same pattern for by-product (slag) energy potential read from the charge-balance table.
        ''' </summary>
        Function CalculateTotalenergyAvailableInByProduct(ByVal HashtableCharge As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                Result = Result.Add(CalculateDirectFurnaceEnergyAvailableInByProduct(HashtableCharge(Furnace.Name)))
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Sums each furnace's cooling-water loss from the losses-evaluation table.
        ''' </summary>
        Function CalculateTotalEnergyAvailableInCoolingCircuit(ByVal HashtableLossesEvaluation As Hashtable) As HeatLoad

            Dim Result As HeatLoad = New HeatLoad(Decimal.Zero, HeatLoad.Unit.KiloWatt)

            For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                Result = Result.Add(CalculateDirectFurnaceEnergyAvailableInCoolingcircuit(HashtableLossesEvaluation(Furnace.Name)))
            Next

            Return Result

        End Function

        ''' <summary>
        ''' Annual steam cost: steam kW times fuel price per GJ, divided by efficiency over 100,
        ''' times 3600 s and 8760 h, divided by 1000000 to turn kJ into GJ. A full 8760-hour year is
        ''' used regardless of OperatingHours. For example, 100 kW at 5 per GJ and 80% gives 100 * 5
        ''' * 1.25 * 31536000 / 1000000 = 19710.
        ''' </summary>
        Private Shared Function CalculateSteamAnnualCost(ByVal SteamEnergyUsage As HeatLoad, _
                                                         ByVal FuelType As Fuel.IFuel, _
                                                         ByVal Efficiency As Decimal) As Decimal

            Try
                Dim Result As Decimal = 0
                Dim FuelCost As Decimal = FuelType.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule)

                If Not UnitUtil.AreValidNumbers(SteamEnergyUsage) Then
                    Return -1
                End If

                If Not UtilModule.AreValidNumbers(Efficiency, FuelCost) Then
                    Return -1
                End If

                If Not UtilModule.IsValidDenominator(Efficiency) Then
                    Return -1
                End If


                Result = (SteamEnergyUsage.Value(HeatLoad.Unit.KiloWatt) * FuelCost * (1 / (Efficiency / 100)) * 3600 * 8760) / 1000000

                Return Result

            Catch ex As Exception
                ' Any exception, such as one raised while reading the fuel price, is recorded by
                ' ExceptionAppend and reported as -1.
                ExceptionAppend(ex)
                Return -1
            End Try

        End Function

        ''' <summary>
        ''' Names of direct furnaces whose EconomizerName equals the given name, compared with a
        ''' case-sensitive String.Equals. A Nothing list gives an empty result.
        ''' </summary>
        Function FurnaceEconomizerUsers(ByVal EconomizerName As String) As List(Of String)

            Dim NamesList As New List(Of String)
            If Me.mobjEquipmentList Is Nothing Then

            Else

                For Each Furnace As Direct_Furnace.IDirectFurnace In Me.mobjEquipmentList.Filter(AddressOf Direct_Furnace.DirectFurnace.IsFilter)
                    If Furnace.EconomizerName.Equals(EconomizerName) Then NamesList.Add(Furnace.Name)
                Next
            End If

            Return NamesList

        End Function

        ''' <summary>
        ''' Names of economizers whose NextEconomizer is the given name, using the same
        ''' case-sensitive match and the same empty result for a Nothing list.
        ''' </summary>
        Function CondensingEconomizerUsingEconomizer(ByVal EconomizerName As String) As List(Of String)

            Dim NamesList As New List(Of String)
            If Me.mobjEquipmentList Is Nothing Then

            Else

                For Each Econo As Economizer.IFurnaceEconomizer In Me.mobjEquipmentList.Filter(AddressOf Economizer.FurnaceEconomizer.IsFilter)
                    If Econo.NextEconomizer.Equals(EconomizerName) Then NamesList.Add(Econo.Name)
                Next
            End If

            Return NamesList

        End Function

#End Region

#End Region

#End Region

#Region "Properties"

        ''' <summary>
        ''' Exposes the list itself, not a copy, so a caller adding to it changes this room. The
        ''' setter swaps the whole list, and the copy constructor reads the source through this
        ''' property.
        ''' </summary>
        Public Overloads Overrides Property Equipments() As BaseEquipmentList
            Get
                Return Me.mobjEquipmentList
            End Get
            Set(ByVal value As BaseEquipmentList)
                Me.mobjEquipmentList = value
            End Set
        End Property

#End Region

    End Class

End Namespace
