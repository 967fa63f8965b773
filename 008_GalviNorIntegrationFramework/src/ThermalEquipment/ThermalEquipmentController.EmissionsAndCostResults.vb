' Builds the comparison rows that a results view shows for a thermal equipment room in a base
' model and a proposed model: CO2 mass flow, CO2 per ton of product, annual energy cost per
' furnace, and annual energy cost split by energy source. Each public function returns one parent
' line node that holds room-level figures (or a fixed expand text) and has child rows beneath it.
' The per-furnace functions first walk the direct furnaces of the base room and match each one by
' name in the proposed model. They then add a row for each proposed furnace whose name is not in
' the base model's equipment. Per-furnace inputs come from hashtables keyed by equipment name,
' supplied by the caller, and every function reads both rooms through mobjModelBase and
' mobjModelProposed.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room

Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.BaseEquipmentModule

Namespace ThermalEquipment
Partial Public Class ThermalEquipmentController
    Inherits AComplexUtilityController
    Implements IHRToFurnaceTunnel

#Region "Constants"
    ''' <summary>
    ''' Resource string IDs for the titles of the three energy-source rows in the per-source cost
    ''' node. Each one is turned into display text through ResourcesUtil.GetString.
    ''' </summary>
    Private Const STR_FOSSIL_FUEL As Int32 = 10017
    Private Const STR_ELECTRICITY As Int32 = 10018
    Private Const STR_STEAM As Int32 = 10019

    ''' <summary>
    ''' Resource IDs for the parent node titles, for the expand text shown in place of
    ''' specific-emission totals, and for the cost-per-year unit label used by both cost functions.
    ''' </summary>
    Private Const STR_CO2_EMISSIONS As Int32 = 10041
    Private Const STR_CO2_SPECIFIC_EMISSIONS As Int32 = 11010
    Private Const STR_ANNUAL_ENERGY_COST As Int32 = 11011
    Private Const STR_ANNUAL_ENERGY_COST_PER_SOURCE As Int32 = 11012
    Private Const STR_EXPAND As Int32 = 904
    Private Const STR_COST_PER_YEAR As Int32 = 109
#End Region

#Region "Public functions"
    ''\brief This function generates and returns all thermal equipment CO2 Emissions Results linenodes.
    Public Function GenerateCO2EmissionsResults(ByVal HashtableFluegasesBase As System.Collections.Hashtable, ByVal HashTableFluegasesProposed As System.Collections.Hashtable) As BaseFramework.CustomControl.AbstractLineNode
        '---------------General--------------
        Dim precision As Int32 = 1
        Dim measureLineNode1 As MeasureLineNode
        ' Parent node for CO2 mass flow. Its Base and Proposed hold the room totals, and each
        ' child node holds one furnace's MassFlow for both models.
        Dim measureLineNodeEquipmentCO2Emission = New MeasureLineNode("Mass flow")
        Dim thermalEquipmentBase As IDirectFurnace = Nothing
        Dim thermalEquipmentProposed As IDirectFurnace = Nothing
        Dim baseTotalCO2Emissions, proposedTotalCO2Emissions, baseEquipCO2Emission, proposedEquipCO2Emission As MassFlow
        baseTotalCO2Emissions = New MassFlow(Decimal.MaxValue)
        proposedTotalCO2Emissions = New MassFlow(Decimal.MaxValue)

        Dim BaseThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelBase.Room
        Dim ProposedThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelProposed.Room

        '----------Adding Mass flow of Co2---------- 
        measureLineNodeEquipmentCO2Emission.Topic = LanguageResources.ResourcesUtil.GetString(STR_CO2_EMISSIONS)
        ' The unit comes from the results-unit helper, and the selectable units come from grouping
        ' 1 of the MassFlow base unit. Every child row repeats both settings, so all rows offer
        ' the same units.
        measureLineNodeEquipmentCO2Emission.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.CO2Emissions)
        measureLineNodeEquipmentCO2Emission.UnitsList = MassFlow.Unit.BaseUnit.Grouping(1)
        measureLineNodeEquipmentCO2Emission.Tag = enumThermalEquipmentResults.CO2Emissions

        '---------calculate basetotalCO2emission and proposedCO2emission
        baseTotalCO2Emissions = BaseThermalEquipmentRoom.CalculateTotalCO2Emissions(HashtableFluegasesBase)
        proposedTotalCO2Emissions = ProposedThermalEquipmentRoom.CalculateTotalCO2Emissions(HashTableFluegasesProposed)

        measureLineNodeEquipmentCO2Emission.Base = baseTotalCO2Emissions
        measureLineNodeEquipmentCO2Emission.Proposed = proposedTotalCO2Emissions

        '----------To initialize the value of Co2 emission of Equipment of Base  model-------------
        For Each thermalEquipmentBase In BaseThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            '---To initialize the value of equipment Co2 emission of base model
            measureLineNode1 = New MeasureLineNode("Mass flow")
            ' The node is added to the parent before its fields are filled. This works because the
            ' parent keeps a reference to the same node object, so the later assignments show up
            ' in the tree.
            measureLineNodeEquipmentCO2Emission.Nodes.Add(measureLineNode1)
            measureLineNode1.Topic = thermalEquipmentBase.Name
            measureLineNode1.TopicLinked = True
            measureLineNode1.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.CO2Emissions)
            measureLineNode1.UnitsList = MassFlow.Unit.BaseUnit.Grouping(1)
            ' A base furnace without a flue-gas entry reports 0 t/h instead of failing. When the
            ' entry exists, the hashtable value is passed untyped to the room's per-furnace
            ' calculation.
            If HashtableFluegasesBase.ContainsKey(thermalEquipmentBase.Name) = True Then
                baseEquipCO2Emission = ThermalEquipmentRoom.CalculateDirectFurnaceCO2Emission(thermalEquipmentBase, HashtableFluegasesBase(thermalEquipmentBase.Name))
            Else
                baseEquipCO2Emission = New MassFlow(0, MassFlow.Unit.MetricTonPerHour)
            End If
            measureLineNode1.Base = baseEquipCO2Emission
            measureLineNode1.DecimalPrecision = precision
            '----To initialize the value of each  thermalequipment CO2 emission
            thermalEquipmentProposed = ProposedThermalEquipmentRoom.Equipments.Find(thermalEquipmentBase.Name)
            If thermalEquipmentProposed Is Nothing Then
                proposedEquipCO2Emission = New MassFlow(0, MassFlow.Unit.MetricTonPerHour)
            Else
                ' The furnace exists in the proposed room, but without a proposed flue-gas entry
                ' it also reports 0 t/h. The missing-data cases therefore all end at zero rather
                ' than at a marker value.
                If HashTableFluegasesProposed.ContainsKey(thermalEquipmentProposed.Name) Then
                    proposedEquipCO2Emission = ThermalEquipmentRoom.CalculateDirectFurnaceCO2Emission(thermalEquipmentProposed, HashTableFluegasesProposed(thermalEquipmentProposed.Name))
                Else
                    proposedEquipCO2Emission = New MassFlow(0, MassFlow.Unit.MetricTonPerHour)
                End If
            End If
            measureLineNode1.Proposed = proposedEquipCO2Emission
        Next
        '---------To add the thermalequipments to the Proposed Model----------
        For Each thermalEquipment As IDirectFurnace In ProposedThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            ' Proposed-only furnaces are found by checking names against the base model's
            ' Equipments collection. These rows get a fixed base value of 0 t/h, so a new furnace
            ' shows as added emission.
            If Not Me.mobjModelBase.Equipments.Contains(thermalEquipment.Name) Then
                measureLineNode1 = New MeasureLineNode("Mass flow")
                measureLineNodeEquipmentCO2Emission.Nodes.Add(measureLineNode1)
                measureLineNode1.Topic = thermalEquipment.Name
                measureLineNode1.TopicLinked = True
                measureLineNode1.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.CO2Emissions)
                measureLineNode1.UnitsList = MassFlow.Unit.BaseUnit.Grouping(1)
                measureLineNode1.Base = New MassFlow(0, MassFlow.Unit.MetricTonPerHour)
                measureLineNode1.Tag = enumThermalEquipmentResults.CO2Emissions
                If HashTableFluegasesProposed.ContainsKey(thermalEquipment.Name) Then
                    proposedEquipCO2Emission = ThermalEquipmentRoom.CalculateDirectFurnaceCO2Emission(thermalEquipment, HashTableFluegasesProposed(thermalEquipment.Name))
                Else
                    proposedEquipCO2Emission = New MassFlow(0, MassFlow.Unit.MetricTonPerHour)
                End If
                measureLineNode1.Proposed = proposedEquipCO2Emission
            End If
        Next
        Return measureLineNodeEquipmentCO2Emission
    End Function
    ''' <summary>
    ''' Builds the CO2-per-ton-of-product rows as text formatted to one decimal place, with the
    ''' difference column hidden. A furnace gets a computed value only when both its flue-gas entry
    ''' and its charge entry exist under its name.
    ''' </summary>
    Public Function GenerateSpecificCO2EmissionsResults(ByVal HashtableFluegasesBase As System.Collections.Hashtable, ByVal HashtableFluegasesProposed As System.Collections.Hashtable, ByVal HashtableChargeBase As System.Collections.Hashtable, ByVal HashtableChargeProposed As System.Collections.Hashtable) As BaseFramework.CustomControl.AbstractLineNode
        Dim precision As Int32 = 1
        Dim stringLineNode1 As StringLineNode
        Dim stringLIneNodeEquipmentSpecificCO2Emission = New StringLineNode
        Dim thermalEquipmentBase As IDirectFurnace = Nothing
        Dim thermalEquipmentProposed As IDirectFurnace = Nothing
        Dim baseEmissionResults, proposedemissionResults As Decimal
        baseEmissionResults = Nothing
        proposedemissionResults = Nothing
        Dim BaseThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelBase.Room
        Dim ProposedThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelProposed.Room


        ' The parent shows the expand text in both columns instead of a room total, and its unit
        ' is hidden. Only the child rows carry t/t figures.
        stringLIneNodeEquipmentSpecificCO2Emission = New StringLineNode
        stringLIneNodeEquipmentSpecificCO2Emission.Topic = LanguageResources.ResourcesUtil.GetString(STR_CO2_SPECIFIC_EMISSIONS)
        stringLIneNodeEquipmentSpecificCO2Emission.Unit = "t/t"
        stringLIneNodeEquipmentSpecificCO2Emission.UnitVisible = False
        stringLIneNodeEquipmentSpecificCO2Emission.Base = LanguageResources.ResourcesUtil.GetString(STR_EXPAND)
        stringLIneNodeEquipmentSpecificCO2Emission.Proposed = LanguageResources.ResourcesUtil.GetString(STR_EXPAND)
        stringLIneNodeEquipmentSpecificCO2Emission.DifferenceVisible = False
        stringLIneNodeEquipmentSpecificCO2Emission.DecimalPrecision = precision

        For Each thermalEquipmentBase In BaseThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            stringLineNode1 = New StringLineNode
            stringLineNode1.Topic = thermalEquipmentBase.Name
            stringLineNode1.TopicLinked = True
            stringLineNode1.Unit = "t/t"
            stringLineNode1.DifferenceVisible = False
            ' Both hashtables must hold the furnace name. If either one lacks it, the value
            ' becomes Decimal.MaxValue, which marks a missing result. That value is passed to
            ' FormatNumber like any other number, so its displayed form depends on that helper.
            If HashtableFluegasesBase.ContainsKey(thermalEquipmentBase.Name) = True And HashtableChargeBase.ContainsKey(thermalEquipmentBase.Name) = True Then
                baseEmissionResults = ThermalEquipmentRoom.CalculateDirectFurnaceCo2EmissionPerTonOfProduct(thermalEquipmentBase, HashtableFluegasesBase(thermalEquipmentBase.Name), HashtableChargeBase(thermalEquipmentBase.Name))
            Else
                baseEmissionResults = Decimal.MaxValue
            End If
            stringLineNode1.Base = UtilModule.FormatNumber(baseEmissionResults, precision)
            '----To initialize the value of each  thermalequipment specific CO2 emission
            thermalEquipmentProposed = Me.mobjModelProposed.GetEquipment(thermalEquipmentBase.Name)
            ' When no proposed furnace matches, the proposed side gets Decimal.MaxValue. This
            ' differs from the mass-flow rows, where the same case gives 0 t/h.
            If thermalEquipmentProposed Is Nothing Then
                proposedemissionResults = Decimal.MaxValue
            Else
                If HashtableFluegasesProposed.ContainsKey(thermalEquipmentBase.Name) = True And HashtableChargeProposed.ContainsKey(thermalEquipmentBase.Name) = True Then
                    proposedemissionResults = ThermalEquipmentRoom.CalculateDirectFurnaceCo2EmissionPerTonOfProduct(thermalEquipmentProposed, HashtableFluegasesProposed(thermalEquipmentBase.Name), HashtableChargeProposed(thermalEquipmentBase.Name))
                Else
                    proposedemissionResults = Decimal.MaxValue
                End If
            End If
            stringLineNode1.Proposed = UtilModule.FormatNumber(proposedemissionResults, precision)
            ' Unlike the mass-flow function, each row is added to the parent only after its Base
            ' and Proposed strings are set.
            stringLIneNodeEquipmentSpecificCO2Emission.Nodes.Add(stringLineNode1)
        Next

        '---------To add the thermalequipments to the Proposed Model----------
        For Each thermalEquipment As IDirectFurnace In ProposedThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            If Not Me.mobjModelBase.Equipments.Contains(thermalEquipment.Name) Then
                stringLineNode1 = New StringLineNode
                stringLineNode1.Topic = thermalEquipment.Name
                stringLineNode1.Unit = "t/t"
                stringLineNode1.TopicLinked = True
                stringLineNode1.DifferenceVisible = False
                ' A proposed-only furnace has no base value, so its Base is Decimal.MaxValue. For
                ' example, a new furnace "F9" with flue-gas and charge entries shows the
                ' missing-result text for Base and a computed t/t figure for Proposed.
                baseEmissionResults = Decimal.MaxValue
                If HashtableFluegasesProposed.ContainsKey(thermalEquipment.Name) = True And HashtableChargeProposed.ContainsKey(thermalEquipment.Name) = True Then
                    proposedemissionResults = ThermalEquipmentRoom.CalculateDirectFurnaceCo2EmissionPerTonOfProduct(thermalEquipment, HashtableFluegasesProposed(thermalEquipment.Name), HashtableChargeProposed(thermalEquipment.Name))
                Else
                    proposedemissionResults = Decimal.MaxValue
                End If
                stringLineNode1.Base = UtilModule.FormatNumber(baseEmissionResults, precision)
                stringLineNode1.Proposed = UtilModule.FormatNumber(proposedemissionResults, precision)
                stringLIneNodeEquipmentSpecificCO2Emission.Nodes.Add(stringLineNode1)
            End If
        Next
        Return stringLIneNodeEquipmentSpecificCO2Emission
    End Function
    ''\brief This function generates and returns all thermal equipment Annual Energy cost Results linenodes.
    ''       This is where we have to define which major categories of Annual Energy cost outputs for report.
    ''       Category node is defined as a Non Measurable node (string node only).
    ''       The appplication will automatically expand the lines under category nodes.
    Public Function GenerateEnergyAnnualCostResults(ByVal BaseHashTableEnergyBalance As System.Collections.Hashtable, ByVal ProposedHashTableEnergyBalance As System.Collections.Hashtable) As BaseFramework.CustomControl.AbstractLineNode
        '---------------General--------------
        Dim precision As Int32 = 0
        Dim stringLineNode1 As StringLineNode
        Dim stringLIneNodeEquipmentAnnualEnergyCost = New StringLineNode
        Dim thermalEquipmentBase As IDirectFurnace = Nothing
        Dim thermalEquipmentProposed As IDirectFurnace = Nothing
        Dim baseAnnualenergycost, ProposedAnnualenergycost As Decimal
        baseAnnualenergycost = Nothing
        ProposedAnnualenergycost = Nothing
        Dim BaseThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelBase.Room
        Dim ProposedThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelProposed.Room

        stringLIneNodeEquipmentAnnualEnergyCost = New StringLineNode
        stringLIneNodeEquipmentAnnualEnergyCost.Topic = LanguageResources.ResourcesUtil.GetString(STR_ANNUAL_ENERGY_COST)
        stringLIneNodeEquipmentAnnualEnergyCost.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YEAR)
        stringLIneNodeEquipmentAnnualEnergyCost.DecimalPrecision = precision

        ' The room totals come from CalculateTotalAnnualenergyCost over the whole energy-balance
        ' hashtable. Difference is built by FormatDifferenceResults from the raw decimals, not
        ' from the formatted strings.
        baseAnnualenergycost = BaseThermalEquipmentRoom.CalculateTotalAnnualenergyCost(BaseHashTableEnergyBalance)
        ProposedAnnualenergycost = ProposedThermalEquipmentRoom.CalculateTotalAnnualenergyCost(ProposedHashTableEnergyBalance)
        stringLIneNodeEquipmentAnnualEnergyCost.Base = UtilModule.FormatNumber(baseAnnualenergycost, precision)
        stringLIneNodeEquipmentAnnualEnergyCost.Proposed = UtilModule.FormatNumber(ProposedAnnualenergycost, precision)
        stringLIneNodeEquipmentAnnualEnergyCost.Difference = UtilModule.FormatDifferenceResults(baseAnnualenergycost, ProposedAnnualenergycost, precision)

        ' The variables baseAnnualenergycost and ProposedAnnualenergycost are reused for each
        ' furnace after holding the room totals. This is safe only because the parent's three
        ' strings are already set.
        For Each thermalEquipmentBase In BaseThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            stringLineNode1 = New StringLineNode
            stringLineNode1.Topic = thermalEquipmentBase.Name
            stringLineNode1.TopicLinked = True
            stringLineNode1.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YEAR)
            stringLineNode1.DecimalPrecision = precision
            ' A missing base energy-balance entry gives Decimal.MaxValue, and that value also goes
            ' into FormatDifferenceResults. How the difference reads in that case is decided by
            ' that helper.
            If BaseHashTableEnergyBalance.ContainsKey(thermalEquipmentBase.Name) = True Then
                baseAnnualenergycost = ThermalEquipmentRoom.CalculateDirectFurnaceOperationCost(thermalEquipmentBase, BaseHashTableEnergyBalance(thermalEquipmentBase.Name))
            Else
                baseAnnualenergycost = Decimal.MaxValue
            End If

            '---To initialize the value of each  thermalequipment operation Cost
            thermalEquipmentProposed = ProposedThermalEquipmentRoom.Equipments.Find(thermalEquipmentBase.Name)
            ' Both a missing proposed furnace and a proposed hashtable of Nothing give
            ' Decimal.MaxValue. The Nothing check keeps ContainsKey from being called on a null
            ' table in this loop.
            If thermalEquipmentProposed Is Nothing Or ProposedHashTableEnergyBalance Is Nothing Then
                ProposedAnnualenergycost = Decimal.MaxValue
            Else
                If ProposedHashTableEnergyBalance.ContainsKey(thermalEquipmentProposed.Name) Then
                    ProposedAnnualenergycost = ThermalEquipmentRoom.CalculateDirectFurnaceOperationCost(thermalEquipmentProposed, ProposedHashTableEnergyBalance(thermalEquipmentProposed.Name))
                Else
                    ProposedAnnualenergycost = Decimal.MaxValue
                End If
            End If

            stringLineNode1.Base = UtilModule.FormatNumber(baseAnnualenergycost, precision)
            stringLineNode1.Proposed = UtilModule.FormatNumber(ProposedAnnualenergycost, precision)
            stringLineNode1.Difference = UtilModule.FormatDifferenceResults(baseAnnualenergycost, ProposedAnnualenergycost, precision)
            stringLIneNodeEquipmentAnnualEnergyCost.Nodes.Add(stringLineNode1)
        Next
        '---------To add the thermalequipments to the Proposed Model----------
        For Each thermalEquipment As IDirectFurnace In ProposedThermalEquipmentRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
            ' Proposed-only furnaces are detected against the base model's Equipments by name.
            ' Their base cost is fixed at Decimal.MaxValue, and the proposed cost is computed when
            ' an energy-balance entry exists.
            If Not Me.mobjModelBase.Equipments.Contains(thermalEquipment.Name) Then
                stringLineNode1 = New StringLineNode
                stringLineNode1.Topic = thermalEquipment.Name
                stringLineNode1.TopicLinked = True
                stringLineNode1.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YEAR)
                stringLineNode1.DecimalPrecision = precision
                baseAnnualenergycost = Decimal.MaxValue
                If ProposedHashTableEnergyBalance.ContainsKey(thermalEquipment.Name) = True Then
                    ProposedAnnualenergycost = ThermalEquipmentRoom.CalculateDirectFurnaceOperationCost(thermalEquipment, ProposedHashTableEnergyBalance(thermalEquipment.Name))
                Else
                    ProposedAnnualenergycost = Decimal.MaxValue
                End If
                stringLineNode1.Base = UtilModule.FormatNumber(baseAnnualenergycost, precision)
                stringLineNode1.Proposed = UtilModule.FormatNumber(ProposedAnnualenergycost, precision)
                ' The difference for a proposed-only furnace is computed against the
                ' Decimal.MaxValue base, just as in the base-furnace loop when data is missing.
                stringLineNode1.Difference = UtilModule.FormatDifferenceResults(baseAnnualenergycost, ProposedAnnualenergycost, precision)
                stringLIneNodeEquipmentAnnualEnergyCost.Nodes.Add(stringLineNode1)
            End If
        Next
        Return stringLIneNodeEquipmentAnnualEnergyCost
    End Function

    ''\brief This function generates and returns all thermal Annual Energy cost per source Results linenodes.
    ''       This is where we have to define which major categories of Annual Energy cost outputs for report.
    ''       Category node is defined as a Non Measurable node (string node only).
    ''       The appplication will automatically expand the lines under category nodes.
    Public Function GenerateEnergyAnnualCostPerSourceResults(ByVal BaseHashTableEnergyBalance As System.Collections.Hashtable, ByVal ProposedHashTableEnergyBalance As System.Collections.Hashtable) As BaseFramework.CustomControl.AbstractLineNode
        '---------------General--------------
        Dim precision As Int32 = 0
        Dim stringLineNode1 As StringLineNode
        Dim stringLIneNodeEnergyAnnualcostPerSource = New StringLineNode
        Dim thermalEquipmentBase As IDirectFurnace = Nothing
        Dim thermalEquipmentProposed As IDirectFurnace = Nothing
        Dim baseAnnualenergycost, ProposedAnnualenergycost As Decimal
        Dim BaseThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelBase.Room
        Dim ProposedThermalEquipmentRoom As ThermalEquipmentRoom = Me.mobjModelProposed.Room
        stringLIneNodeEnergyAnnualcostPerSource.Topic = LanguageResources.ResourcesUtil.GetString(STR_ANNUAL_ENERGY_COST_PER_SOURCE)
        stringLIneNodeEnergyAnnualcostPerSource.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YEAR)
        ' The parent total uses CalculateTotalAnnualCost. This is a different room method from
        ' CalculateTotalAnnualenergyCost, which GenerateEnergyAnnualCostResults uses, so the two
        ' cost nodes can show different totals.
        baseAnnualenergycost = BaseThermalEquipmentRoom.CalculateTotalAnnualCost(BaseHashTableEnergyBalance)
        ProposedAnnualenergycost = ProposedThermalEquipmentRoom.CalculateTotalAnnualCost(ProposedHashTableEnergyBalance)
        stringLIneNodeEnergyAnnualcostPerSource.Base = UtilModule.FormatNumber(baseAnnualenergycost, precision)
        stringLIneNodeEnergyAnnualcostPerSource.Proposed = UtilModule.FormatNumber(ProposedAnnualenergycost, precision)
        stringLIneNodeEnergyAnnualcostPerSource.Difference = UtilModule.FormatDifferenceResults(baseAnnualenergycost, ProposedAnnualenergycost, precision)

        '------------Add Fossil fuel cost-----------
        stringLineNode1 = New StringLineNode
        stringLineNode1.Topic = LanguageResources.ResourcesUtil.GetString(STR_FOSSIL_FUEL)
        stringLineNode1.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YEAR)
        ' Fossil fuel and electricity costs are computed by the rooms without the energy-balance
        ' hashtable, while steam and the total take it. Any per-furnace data these rows need must
        ' already be held by the rooms.
        baseAnnualenergycost = BaseThermalEquipmentRoom.CalculateTotalAnnualCostFossilFuel()
        ProposedAnnualenergycost = ProposedThermalEquipmentRoom.CalculateTotalAnnualCostFossilFuel()
        stringLineNode1.Base = UtilModule.FormatNumber(baseAnnualenergycost, precision)
        stringLineNode1.Proposed = UtilModule.FormatNumber(ProposedAnnualenergycost, precision)
        stringLineNode1.Difference = UtilModule.FormatDifferenceResults(baseAnnualenergycost, ProposedAnnualenergycost, precision)
        stringLIneNodeEnergyAnnualcostPerSource.Nodes.Add(stringLineNode1)

        '------------Add electricty cost-----------
        stringLineNode1 = New StringLineNode
        stringLineNode1.Topic = LanguageResources.ResourcesUtil.GetString(STR_ELECTRICITY)
        stringLineNode1.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YEAR)
        baseAnnualenergycost = BaseThermalEquipmentRoom.CalculateTotalAnnualCostElectricity()
        ProposedAnnualenergycost = ProposedThermalEquipmentRoom.CalculateTotalAnnualCostElectricity()
        stringLineNode1.Base = UtilModule.FormatNumber(baseAnnualenergycost, precision)
        stringLineNode1.Proposed = UtilModule.FormatNumber(ProposedAnnualenergycost, precision)
        stringLineNode1.Difference = UtilModule.FormatDifferenceResults(baseAnnualenergycost, ProposedAnnualenergycost, precision)
        stringLIneNodeEnergyAnnualcostPerSource.Nodes.Add(stringLineNode1)

        '------------Add steam cost-----------
        stringLineNode1 = New StringLineNode
        stringLineNode1.Topic = LanguageResources.ResourcesUtil.GetString(STR_STEAM)
        stringLineNode1.Unit = LanguageResources.ResourcesUtil.GetString(STR_COST_PER_YEAR)
        ' The steam cost is the only source row that receives the energy-balance hashtable. Each
        ' model's hashtable goes to its own room.
        baseAnnualenergycost = BaseThermalEquipmentRoom.CalculateTotalAnnualCostSteam(BaseHashTableEnergyBalance)
        ProposedAnnualenergycost = ProposedThermalEquipmentRoom.CalculateTotalAnnualCostSteam(ProposedHashTableEnergyBalance)
        stringLineNode1.Base = UtilModule.FormatNumber(baseAnnualenergycost, precision)
        stringLineNode1.Proposed = UtilModule.FormatNumber(ProposedAnnualenergycost, precision)
        stringLineNode1.Difference = UtilModule.FormatDifferenceResults(baseAnnualenergycost, ProposedAnnualenergycost, precision)
        stringLIneNodeEnergyAnnualcostPerSource.Nodes.Add(stringLineNode1)

        ' No DecimalPrecision is set on any node in this function. Zero-decimal precision reaches
        ' the output only through the FormatNumber and FormatDifferenceResults calls.
        Return stringLIneNodeEnergyAnnualcostPerSource
    End Function
#End Region

End Class
End Namespace
