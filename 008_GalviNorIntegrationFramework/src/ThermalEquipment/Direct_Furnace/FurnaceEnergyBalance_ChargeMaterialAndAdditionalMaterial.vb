Imports GalviNor.Util
Imports GalviNor.Units

Namespace ThermalEquipment.Direct_Furnace
''' <summary>
''' This class holds the charge, additional material, product, summary and energy potential results
''' of one furnace. All of them are filled by
''' FurnaceEnergyMassBalance_ChargeMaterial_AdditionalMaterial_Product_Calcs. Energies are in kW and
''' flows in kg/sec, and Decimal.MaxValue marks an uncomputed result.
''' </summary>
<CLSCompliant(True)> _
Public Class FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial

#Region "Properties"
    ' All properties can be set public
    '----------------------------------------------------------
    ' ChargeMaterial -----------
    Private mdecChargeMaterial_DryChargeInInput_MassFlowrate As Decimal = 0 ' Dry charge in input - Mass flowrate [kg/sec]
    Public Property ChargeMaterial_DryChargeInInput_MassFlowrate() As Decimal
        Get
            Return mdecChargeMaterial_DryChargeInInput_MassFlowrate
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_DryChargeInInput_MassFlowrate = Value
        End Set
    End Property

    Private mdecChargeMaterial_MoistureInInput_MassFlowrate As Decimal = 0 ' Moisture in input - Mass flowrate [kg/sec]
    Public Property ChargeMaterial_MoistureInInput_MassFlowrate() As Decimal
        Get
            Return mdecChargeMaterial_MoistureInInput_MassFlowrate
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_MoistureInInput_MassFlowrate = Value
        End Set
    End Property

    Private mdecChargeMaterial_WaterEvaporated_MassFlowrate As Decimal = 0 ' Water evaporated - Mass flowrate [kg/sec]
    Public Property ChargeMaterial_WaterEvaporated_MassFlowrate() As Decimal
        Get
            Return mdecChargeMaterial_WaterEvaporated_MassFlowrate
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_WaterEvaporated_MassFlowrate = Value
        End Set
    End Property

    Private mdecChargeMaterial_EvaporationEnergy As Decimal = 0 ' Evaporation energy "h ('2' or '4', listed in Table 'Thermodynamics - Table I - Saturated Water Vapor Pressure')
    Public Property ChargeMaterial_EvaporationEnergy() As Decimal
        Get
            Return mdecChargeMaterial_EvaporationEnergy
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_EvaporationEnergy = Value
        End Set
    End Property

    ''' <summary>
    ''' The exothermic share is kept as a positive magnitude. It is zero when the reaction energy is
    ''' positive.
    ''' </summary>
    Private mdecChargeMaterial_ReactionEnergy_Exo As Decimal = 0 ' Reaction energy (Exo)
    Public Property ChargeMaterial_ReactionEnergy_Exo() As Decimal
        Get
            Return mdecChargeMaterial_ReactionEnergy_Exo
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_ReactionEnergy_Exo = Value
        End Set
    End Property

    Private mdecChargeMaterial_ReactionEnergy_Endo As Decimal = 0 ' Reaction energy (Endo)
    Public Property ChargeMaterial_ReactionEnergy_Endo() As Decimal
        Get
            Return mdecChargeMaterial_ReactionEnergy_Endo
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_ReactionEnergy_Endo = Value
        End Set
    End Property

    ''' <summary>
    ''' The sign is kept: positive is endothermic, negative is exothermic.
    ''' </summary>
    Private mdecChargeMaterial_ReactionEnergy As Decimal = 0 ' Reaction energy [kW/(kg/sec)]
    Public Property ChargeMaterial_ReactionEnergy() As Decimal
        Get
            Return mdecChargeMaterial_ReactionEnergy
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_ReactionEnergy = Value
        End Set
    End Property

    Private mdecChargeMaterial_SensibleFusionEnergy As Decimal = 0 ' Sensible and fusion energy [kW/(kg/sec)]
    Public Property ChargeMaterial_SensibleFusionEnergy() As Decimal
        Get
            Return mdecChargeMaterial_SensibleFusionEnergy
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_SensibleFusionEnergy = Value
        End Set
    End Property

    Private mdecChargeMaterial_EnergyAbsorbed As Decimal = 0 ' Energy absorbed [kW/(kg/sec)]
    Public Property ChargeMaterial_EnergyAbsorbed() As Decimal
        Get
            Return mdecChargeMaterial_EnergyAbsorbed
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_EnergyAbsorbed = Value
        End Set
    End Property

    Private mdecChargeMaterial_EnergyExchanged_Total As Decimal = 0 ' Energy exchanged - Total [kW/(kg/sec)]
    Public Property ChargeMaterial_EnergyExchanged_Total() As Decimal
        Get
            Return mdecChargeMaterial_EnergyExchanged_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecChargeMaterial_EnergyExchanged_Total = Value
        End Set
    End Property

    ' Product -----------
    Private mdecProduct_DryChargeInProduct_MassFlowrate As Decimal = 0 ' Dry charge in product - Mass flowrate [kg/sec]
    Public Property Product_DryChargeInProduct_MassFlowrate() As Decimal
        Get
            Return mdecProduct_DryChargeInProduct_MassFlowrate
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_DryChargeInProduct_MassFlowrate = Value
        End Set
    End Property

    Private mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total As Decimal = 0 ' Additional material in product - Total - Mass flowrate [kg/sec]
    Public Property Product_AdditionalMaterialInProduct_MassFlowrate_Total() As Decimal
        Get
            Return mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total = Value
        End Set
    End Property

    Private mdecProduct_Dry_MassFlowrate As Decimal = 0 ' Dry - Mass flowrate [kg/sec]
    Public Property Product_Dry_MassFlowrate() As Decimal
        Get
            Return mdecProduct_Dry_MassFlowrate
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_Dry_MassFlowrate = Value
        End Set
    End Property

    Private mdecProduct_Moisture_MassFlowrate As Decimal = 0 ' Moisture - Mass flowrate [kg/sec]
    Public Property Product_Moisture_MassFlowrate() As Decimal
        Get
            Return mdecProduct_Moisture_MassFlowrate
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_Moisture_MassFlowrate = Value
        End Set
    End Property

    Private mdecProduct_MassFlowrate_Total As Decimal = 0 ' Total - Mass flowrate [kg/sec]
    Public Property Product_MassFlowrate_Total() As Decimal
        Get
            Return mdecProduct_MassFlowrate_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_MassFlowrate_Total = Value
        End Set
    End Property

    Private mdecProduct_MoistureEnergy As Decimal = 0 ' Moisture - Energy [kW/(kg/sec)]
    Public Property Product_MoistureEnergy_Total() As Decimal
        Get
            Return mdecProduct_MoistureEnergy
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_MoistureEnergy = Value
        End Set
    End Property

    Private mdecProduct_DryFraction_Energy As Decimal = 0 ' Dry fraction - Energy [kW/(kg/sec)]
    Public Property Product_DryFraction_Energy() As Decimal
        Get
            Return mdecProduct_DryFraction_Energy
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_DryFraction_Energy = Value
        End Set
    End Property

    Private mdecProduct_Energy_Total As Decimal = 0 ' Total - Energy [kW/(kg/sec)]
    Public Property Product_Energy_Total() As Decimal
        Get
            Return mdecProduct_Energy_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecProduct_Energy_Total = Value
        End Set
    End Property

    ' Additional Material -----------
    Private mdecAdditionalMaterial_MoistureEvaporation_MassFlowrate_Total As Decimal = 0 ' Moisture evaporation - Total - Mass flowrate [kg/sec]
    Public Property AdditionalMaterial_MoistureEvaporation_MassFlowrate_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_MoistureEvaporation_MassFlowrate_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_MoistureEvaporation_MassFlowrate_Total = Value
        End Set
    End Property

    Private mdecAdditionalMaterial_Dry_MassFlowrate_Total As Decimal = 0 ' Dry - Total - Mass flowrate [kg/sec]
    Public Property AdditionalMaterial_Dry_MassFlowrate_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_Dry_MassFlowrate_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_Dry_MassFlowrate_Total = Value
        End Set
    End Property

    Private mdecAdditionalMaterial_MoistureEvaporation_Energy_Total As Decimal = 0 ' Moisture evaporation - Total - Energy [kW/(kg/sec)]
    Public Property AdditionalMaterial_MoistureEvaporation_Energy_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_MoistureEvaporation_Energy_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_MoistureEvaporation_Energy_Total = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the sum of positive magnitudes of the exothermic reactions over all additional
    ''' materials.
    ''' </summary>
    Private mdecAdditionalMaterial_ReactionEnergy_Exo_Total As Decimal = 0 ' Reaction energy (Exo)
    Public Property AdditionalMaterial_ReactionEnergy_Exo_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_ReactionEnergy_Exo_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_ReactionEnergy_Exo_Total = Value
        End Set
    End Property

    Private mdecAdditionalMaterial_ReactionEnergy_Endo_Total As Decimal = 0 ' Reaction energy (Endo)
    Public Property AdditionalMaterial_ReactionEnergy_Endo_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_ReactionEnergy_Endo_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_ReactionEnergy_Endo_Total = Value
        End Set
    End Property

    Private mdecAdditionalMaterial_ReactionEnergy_Total As Decimal = 0 ' Reaction energy - Total [kW/(kg/sec)]
    Public Property AdditionalMaterial_ReactionEnergy_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_ReactionEnergy_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_ReactionEnergy_Total = Value
        End Set
    End Property

    Private mdecAdditionalMaterial_SensibleFusionEnergy_Total As Decimal = 0 ' Sensible and fusion energy - Total [kW/(kg/sec)]
    Public Property AdditionalMaterial_SensibleFusionEnergy_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_SensibleFusionEnergy_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_SensibleFusionEnergy_Total = Value
        End Set
    End Property

    Private mdecAdditionalMaterial_TotalEnergyExchanged_Total As Decimal ' Total energy exchanged - Total [kW/(kg/sec)]
    Public Property AdditionalMaterial_TotalEnergyExchanged_Total() As Decimal
        Get
            Return mdecAdditionalMaterial_TotalEnergyExchanged_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecAdditionalMaterial_TotalEnergyExchanged_Total = Value
        End Set
    End Property

    ' Energy Summary -----------
    Private mdecEnergy_Exo As Decimal = 0 ' Exo
    Public Property Energy_Exo() As Decimal
        Get
            Return mdecEnergy_Exo
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergy_Exo = Value
        End Set
    End Property

    Private mdecEnergy_Endo As Decimal = 0 ' Endo
    Public Property Energy_Endo() As Decimal
        Get
            Return mdecEnergy_Endo
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergy_Endo = Value
        End Set
    End Property

    Private mdecEnergy_Reaction As Decimal = 0 ' Reaction
    Public Property Energy_Reaction() As Decimal
        Get
            Return mdecEnergy_Reaction
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergy_Reaction = Value
        End Set
    End Property

    Private mdecEnergy_Evaporation As Decimal = 0 ' Evaporation
    Public Property Energy_Evaporation() As Decimal
        Get
            Return mdecEnergy_Evaporation
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergy_Evaporation = Value
        End Set
    End Property

    Private mdecEnergy_SensibleFusion As Decimal = 0 ' Sensible and fusion
    Public Property Energy_SensibleFusion() As Decimal
        Get
            Return mdecEnergy_SensibleFusion
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergy_SensibleFusion = Value
        End Set
    End Property

    ' Summary -----------
    Private mdecEnergyAbsorbed_Charge_AddMat_Prod_Total As Decimal = 0 ' Energy absorbed - Charge + Add. Mat. + Prod - Total [kW/(kg/sec)]
    Public Property EnergyAbsorbed_Charge_AddMat_Prod_Total() As Decimal
        Get
            Return mdecEnergyAbsorbed_Charge_AddMat_Prod_Total
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergyAbsorbed_Charge_AddMat_Prod_Total = Value
        End Set
    End Property

    ''' <summary>
    ''' The potentials below are measured from a 298.15 K reference.
    ''' </summary>
    Private mdecEnergyPotential_Latent_Product As Decimal = 0 ' Latent (Product)
    Public Property EnergyPotential_Latent_Product() As Decimal
        Get
            Return mdecEnergyPotential_Latent_Product
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergyPotential_Latent_Product = Value
        End Set
    End Property

    Private mdecEnergyPotential_Sensible_Product As Decimal = 0 ' Sensible (Product)
    Public Property EnergyPotential_Sensible_Product() As Decimal
        Get
            Return mdecEnergyPotential_Sensible_Product
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergyPotential_Sensible_Product = Value
        End Set
    End Property

    Private mdecEnergyPotential_Product As Decimal = 0 ' Product
    Public Property EnergyPotential_Product() As Decimal
        Get
            Return mdecEnergyPotential_Product
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergyPotential_Product = Value
        End Set
    End Property

    Private mdecEnergyPotential_Latent_Slag As Decimal = 0 ' Latent (Slag)
    Public Property EnergyPotential_Latent_Slag() As Decimal
        Get
            Return mdecEnergyPotential_Latent_Slag
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergyPotential_Latent_Slag = Value
        End Set
    End Property

    Private mdecEnergyPotential_Sensible_Slag As Decimal = 0 ' Sensible (Slag)
    Public Property EnergyPotential_Sensible_Slag() As Decimal
        Get
            Return mdecEnergyPotential_Sensible_Slag
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergyPotential_Sensible_Slag = Value
        End Set
    End Property

    Private mdecEnergyPotential_Slag As Decimal = 0 ' Slag
    Public Property EnergyPotential_Slag() As Decimal
        Get
            Return mdecEnergyPotential_Slag
        End Get
        Set(ByVal Value As Decimal)
            mdecEnergyPotential_Slag = Value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Performs the calculations for furnace energy mass balance information (Charge, additional material, product.
    ''' </summary>
    ''' <param name="Furnace"></param>
    ''' <param name="FurnaceMassBalance"></param>
    ''' <remarks></remarks>
    Public Sub FurnaceEnergyMassBalance_ChargeMaterial_AdditionalMaterial_Product_Calcs(ByVal Furnace As IDirectFurnace, ByVal FurnaceMassBalance As FurnaceMassBalance)
        ' Inputs are read into locals in fixed units: kg/sec, K, kJ/(kg·°C), kJ/kg and percent on
        ' the wet basis. Each result is computed only when its inputs are valid. Otherwise it is
        ' set to Decimal.MaxValue and later steps carry that forward.
        Dim decTemperatureFlueGas_K As Decimal = 0 ' Temperature: Flue gas [K]
        Dim decTemperatureOutputFlueGas_K As Decimal = 0 ' Temperature: Output flue gas [K]
        Dim decPressureFluegas_bar As Decimal = 0 ' Pressure: Flue gas [bar]

        'Local Fusion Variables ------ 
        Dim decChargeMaterial_Fusing_LatentHeat As Decimal = 0 ' Fusing latent heat
        Dim decChargeMaterial_Fusing_FusingTemperature_K As Decimal = 0 ' Fusing temperature [K]

        ' Steam Table Lookup function object
        Dim SteamProperties As New AirSteam.SteamProperties

        'Local Fusion Variables ------ 
        Dim decAdditionalMaterial_Fusing_LatentHeat As Decimal = 0 ' Fusing latent heat
        Dim decAdditionalMaterial_Fusing_FusingTemperature_K As Decimal = 0 ' Fusing temperature [K]

        Dim decChargeMaterial_CpIn As Decimal = 0 ' Cp - IN
        Dim decChargeMaterial_CpOut As Decimal = 0 ' Cp - OUT

        Dim decChargeMaterial_FlowrateIn_KgPerSec As Decimal = 0 ' Flowrate - IN [Kg/sec]
        Dim decChargeMaterial_FlowrateOut_KgPerSec As Decimal = 0 ' Flowrate - OUT [Kg/sec]

        Dim decChargeMaterial_TemperatureIn_K As Decimal = 0 ' Temperature - IN [K]
        Dim decChargeMaterial_TemperatureOut_K As Decimal = 0 ' Temperature - OUT [K]

        Dim decChargeMaterial_HumidityIn As Decimal = 0 ' Humidity - IN 
        Dim decProduct_HumidityOut As Decimal = 0 ' Humidity - OUT

        Dim decMaterial_ReactingPercentage As Decimal = 0 ' Reacting percentage 
        Dim decMaterial_EnergyReleased As Decimal = 0 ' Energy released

        Dim decAdditionalMaterial_DryFlowrate As Decimal = 0 ' Additional material flowrate
        ' Holds the value of moisture in an add. material.
        Dim decAdditionalMaterial_MoistureInFlowrate As Decimal

        ' Additional material moisture evaporation energy.
        Dim decAdditionalMaterial_MoistureEvaporationEnergy As Decimal
        ' Additional material cp for a material.
        Dim decAdditionalMaterial_Cp As Decimal

        ' Holds the values for current reaction energy calculation.
        Dim decAdditionalMaterial_ReactionEnergy As Decimal
        Dim decAdditionalMaterial_DryMaterialPercentReacting As Decimal
        Dim decAdditionalMaterial_DryMaterialReacting As Decimal
        Dim decAdditionalMaterial_ReactionEnergyEachMaterial As Decimal

        ' Additional material sensible fusion energy.
        Dim decAdditionalMaterial_SensibleFusionEnergy As Decimal
        ' Temperature in for an additional material [K].
        Dim decAdditionalMaterial_TemperatureIn_K As Decimal

        Dim decProduct_DryFlowrate As Decimal = 0 ' Dry flowrate

        Dim decWaterEvaporated_CpWater As Decimal = 0 ' Water cp
        Dim decEnergyPotential_Sensible_2 As Decimal = 0

        Dim vTemp_PercentageFoundInProduct As Decimal = 0
        Dim vTemp_MaterialBurn_ReactionEnergyScaling As Decimal = 0
        Dim vTemp_MaterialBurn_ReactionEnergy As Decimal = 0
        Dim vTemp_ByProductTemperature_K As Decimal = 0
        Dim vTemp_ByProductFlowrate As Decimal = 0
        Dim vTemp_ByProduct_FusingLatentHeat As Decimal = 0
        Dim vTemp_ByProductFusionTemperature_K As Decimal = 0
        Dim vTemp_ByProductHeatCapacitySolid As Decimal = 0
        Dim vTemp_ByProductHeatCapacityOutlet As Decimal = 0
        ' Flow load OUT and Temperature OUT serve both the product and the additional material
        ' sensible energy, so they are read before the additional material loop.
        decChargeMaterial_FlowrateIn_KgPerSec = CType(Furnace.FlowLoadIn, AMeasure).Value(MassFlow.Unit.KiloPerSecond)
        decChargeMaterial_FlowrateOut_KgPerSec = CType(Furnace.FlowLoadOut, AMeasure).Value(MassFlow.Unit.KiloPerSecond)
        decChargeMaterial_TemperatureIn_K = CType(Furnace.TemperatureIn, AMeasure).Value(Temperature.Unit.Kelvin)
        decChargeMaterial_TemperatureOut_K = CType(Furnace.TemperatureOut, AMeasure).Value(Temperature.Unit.Kelvin)
        decProduct_HumidityOut = CType(Furnace.HumidityOut, AMeasure).Value(DryWet.Unit.Wet)

        ' Begin of calculations -------------------------------------
        decTemperatureFlueGas_K = CType(Furnace.FurnaceTemperature, AMeasure).Value(Temperature.Unit.Kelvin)
        decTemperatureOutputFlueGas_K = CType(Furnace.FluegasTemperature, AMeasure).Value(Temperature.Unit.Kelvin)
        decPressureFluegas_bar = CType(Furnace.FluegasPressure, AMeasure).Value(Pressure.Unit.bar)

        decChargeMaterial_CpIn = CType(Furnace.CpIn, AMeasure).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        decChargeMaterial_CpOut = CType(Furnace.CpOut, AMeasure).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

        decChargeMaterial_HumidityIn = CType(Furnace.HumidityIn, AMeasure).Value(DryWet.Unit.Wet)

        decMaterial_ReactingPercentage = Furnace.MaterialPercentageReacting
        decMaterial_EnergyReleased = CType(Furnace.MaterialEnergyReleased, AMeasure).Value(LatentHeat.Unit.KiloJouleKilo)

        ' Charge Material --------- 
        ' Dry charge in input - Mass flowrate [kg/sec] {Dry charge in input - Mass flowrate = Flow load IN * (1 - Humidity IN/100)} & Moisture in input - Mass flowrate = (Flow load IN * Humidity IN) / 100
        If UtilModule.AreValidNumbers(New Decimal() {decChargeMaterial_FlowrateIn_KgPerSec, decChargeMaterial_HumidityIn}) Then
            ' Example: 2 kg/sec at 10 % wet humidity gives 1.8 kg/sec dry and 0.2 kg/sec moisture.
            ' Humidity above 100 makes the dry flow negative.
            mdecChargeMaterial_DryChargeInInput_MassFlowrate = decChargeMaterial_FlowrateIn_KgPerSec * (1 - decChargeMaterial_HumidityIn / 100)
            mdecChargeMaterial_MoistureInInput_MassFlowrate = (decChargeMaterial_FlowrateIn_KgPerSec * decChargeMaterial_HumidityIn) / 100
        Else
            ' Decimal.MaxValue marks a value that could not be computed. Every later step lists
            ' its inputs in AreValidNumbers before using them, so the mark carries forward.
            mdecChargeMaterial_DryChargeInInput_MassFlowrate = Decimal.MaxValue
            mdecChargeMaterial_MoistureInInput_MassFlowrate = Decimal.MaxValue
        End If

        ' Reaction energy - [kW/(kg/sec)] { Reaction energy = Dry Charge in Input * (% Reacting / 100) * Energy released }
        If UtilModule.AreValidNumbers(New Decimal() {decMaterial_ReactingPercentage, mdecChargeMaterial_DryChargeInInput_MassFlowrate, decMaterial_EnergyReleased}) Then
            ' Sign rule: a positive result is endothermic (absorbed) and a negative one is
            ' exothermic. kg/sec × kJ/kg gives kW. Example: 50 % reacting × 1.8 kg/sec × −2000
            ' kJ/kg = −1800, so Exo = 1800 and Endo = 0.
            mdecChargeMaterial_ReactionEnergy = (decMaterial_ReactingPercentage / 100) * mdecChargeMaterial_DryChargeInInput_MassFlowrate * decMaterial_EnergyReleased
            If (mdecChargeMaterial_ReactionEnergy > 0) Then
                mdecChargeMaterial_ReactionEnergy_Endo = Me.ChargeMaterial_ReactionEnergy
                mdecChargeMaterial_ReactionEnergy_Exo = 0.0
            Else
                mdecChargeMaterial_ReactionEnergy_Endo = 0.0
                ' Exo is stored as a positive magnitude, so later steps subtract it rather than
                ' add it. A reaction energy of exactly zero lands here, leaving both parts at
                ' zero.
                mdecChargeMaterial_ReactionEnergy_Exo = -mdecChargeMaterial_ReactionEnergy
            End If
        Else
            mdecChargeMaterial_ReactionEnergy = Decimal.MaxValue
            mdecChargeMaterial_ReactionEnergy_Endo = Decimal.MaxValue
            mdecChargeMaterial_ReactionEnergy_Exo = Decimal.MaxValue
        End If

        ' Calculate the addition material values. If the system contains addtional materials a 
        ' simpler calculation is performed for flows and energy.
        If Furnace.HasAdditionalMaterials Then
            ' Each material's dry flow in decProduct_DryFlowrate is reused by the remaining steps
            ' of the same iteration, so those steps must stay inside the loop.
            For Each AdditionalInformation As IDirectFurnaceAdditionalMaterialInformation In Furnace.AdditionalMaterialInformations
                decAdditionalMaterial_Cp = CType(AdditionalInformation.Cp, AMeasure).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                ' Flowrate - IN [Kg/sec]
                decAdditionalMaterial_DryFlowrate = CType(AdditionalInformation.Flowrate, AMeasure).Value(MassFlow.Unit.KiloPerSecond)
                decAdditionalMaterial_MoistureInFlowrate = CType(AdditionalInformation.Humidity, AMeasure).Value(DryWet.Unit.Wet)

                ' Calculate the moisture and dry flow rates for additional materials.
                ' Retrieve the flow rate for the material.
                If UtilModule.AreValidNumbers(New Decimal() {decAdditionalMaterial_DryFlowrate, decAdditionalMaterial_MoistureInFlowrate}) Then
                    ' Humidity is a percentage on the wet basis, from 0 to 100. Example: 0.5
                    ' kg/sec at 20 % gives 0.4 kg/sec dry.
                    decProduct_DryFlowrate = decAdditionalMaterial_DryFlowrate * (1 - decAdditionalMaterial_MoistureInFlowrate / 100)
                Else
                    decProduct_DryFlowrate = Decimal.MaxValue
                End If

                ' Subtract the dry flowrate of the material retrieved from the entire flow rate to get the moisture value.
                If UtilModule.AreValidNumbers(New Decimal() {decAdditionalMaterial_DryFlowrate, decProduct_DryFlowrate}) Then
                    ' The moisture is the wet flow minus the dry flow. Example: 0.5 − 0.4 = 0.1
                    ' kg/sec. This value feeds the evaporation energy and the moisture total.
                    decWaterEvaporated_CpWater = decAdditionalMaterial_DryFlowrate - decProduct_DryFlowrate
                Else
                    decWaterEvaporated_CpWater = Decimal.MaxValue
                End If

                ' Sum the moisture evaporation totals.
                If UtilModule.AreValidNumbers(New Decimal() {mdecAdditionalMaterial_MoistureEvaporation_MassFlowrate_Total, decWaterEvaporated_CpWater, mdecAdditionalMaterial_Dry_MassFlowrate_Total, decProduct_DryFlowrate}) Then
                    mdecAdditionalMaterial_MoistureEvaporation_MassFlowrate_Total += decWaterEvaporated_CpWater
                    mdecAdditionalMaterial_Dry_MassFlowrate_Total += decProduct_DryFlowrate
                Else
                    mdecAdditionalMaterial_MoistureEvaporation_MassFlowrate_Total = Decimal.MaxValue
                    mdecAdditionalMaterial_Dry_MassFlowrate_Total = Decimal.MaxValue
                End If

                ' Temperature - IN [K]
                decAdditionalMaterial_TemperatureIn_K = CType(AdditionalInformation.TemperatureIn, AMeasure).Value(Temperature.Unit.Kelvin)

                ' Calculate the material evaporation energy for the current material 'H2O %.
                If UtilModule.AreValidNumbers(New Decimal() {decWaterEvaporated_CpWater, Convert.ToDecimal(AirSteam.ThermodynamicProperties.Enthalpy_H2O(decTemperatureOutputFlueGas_K)), decAdditionalMaterial_TemperatureIn_K, mdecAdditionalMaterial_MoistureEvaporation_Energy_Total}) Then
                    ' Per kilogram, the water is heated as liquid from its inlet temperature to
                    ' 100 °C (4.18 kJ/(kg·K) × (373.15 − T in)), and the Enthalpy_H2O difference
                    ' between the output flue gas temperature and 373.15 K is added. That
                    ' difference is divided by 1000 so it matches the kJ/kg of the liquid term.
                    ' For T in = 298.15 K the liquid term alone is 4.18 × 75 = 313.5 kJ/kg. An
                    ' inlet above 373.15 K makes the liquid term negative.
                    decAdditionalMaterial_MoistureEvaporationEnergy = decWaterEvaporated_CpWater * (((AirSteam.ThermodynamicProperties.Enthalpy_H2O(decTemperatureOutputFlueGas_K) - AirSteam.ThermodynamicProperties.Enthalpy_H2O(373.15D)) / 1000) + (4.18D * ((100 + 273.15D) - decAdditionalMaterial_TemperatureIn_K)))
                    mdecAdditionalMaterial_MoistureEvaporation_Energy_Total += decAdditionalMaterial_MoistureEvaporationEnergy
                Else
                    decAdditionalMaterial_MoistureEvaporationEnergy = Decimal.MaxValue
                    mdecAdditionalMaterial_MoistureEvaporation_Energy_Total = Decimal.MaxValue
                End If

                ' Product in percentage of material.
                vTemp_PercentageFoundInProduct = AdditionalInformation.PercentageFoundInFinalProduct

                ' Get the percentage for the material that reacts in this system.
                decAdditionalMaterial_DryMaterialPercentReacting = AdditionalInformation.ReactingPercentage

                ' Get the reaction energy value for this material.
                decAdditionalMaterial_ReactionEnergyEachMaterial = CType(AdditionalInformation.EnergyReleased, AMeasure).Value(LatentHeat.Unit.KiloJouleKilo)

                ' Calculate the energy additional material product factor.
                ' This is the leftover material in product.
                If UtilModule.AreValidNumbers(New Decimal() {decProduct_DryFlowrate, vTemp_PercentageFoundInProduct, mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total}) Then
                    ' This is the share of this material's dry flow that remains in the product.
                    ' Example: 0.4 × 25 / 100 = 0.1 kg/sec. The total is later subtracted from the
                    ' product dry flow to get the charge part of the product.
                    vTemp_MaterialBurn_ReactionEnergyScaling = decProduct_DryFlowrate * vTemp_PercentageFoundInProduct / 100
                    ' Sum the leftover in the total.
                    mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total += vTemp_MaterialBurn_ReactionEnergyScaling
                Else
                    vTemp_MaterialBurn_ReactionEnergyScaling = Decimal.MaxValue
                    mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total = Decimal.MaxValue
                End If

                ' Calculate the reaction energy for the material.
                If UtilModule.AreValidNumbers(New Decimal() {decProduct_DryFlowrate, decAdditionalMaterial_DryMaterialPercentReacting, decAdditionalMaterial_ReactionEnergyEachMaterial,
                                                   mdecAdditionalMaterial_ReactionEnergy_Total, mdecAdditionalMaterial_ReactionEnergy_Endo_Total, mdecAdditionalMaterial_ReactionEnergy_Exo_Total}) Then
                    ' Get the percentage for the material that reacts.
                    decAdditionalMaterial_DryMaterialReacting = decProduct_DryFlowrate * decAdditionalMaterial_DryMaterialPercentReacting / 100
                    decAdditionalMaterial_ReactionEnergy = decAdditionalMaterial_DryMaterialReacting * decAdditionalMaterial_ReactionEnergyEachMaterial
                    ' Sum the reaction enery values together.  
                    mdecAdditionalMaterial_ReactionEnergy_Total += decAdditionalMaterial_ReactionEnergy
                    ' Sum the reaction energy that is endo
                    If (decAdditionalMaterial_ReactionEnergy >= 0) Then
                        mdecAdditionalMaterial_ReactionEnergy_Endo_Total += decAdditionalMaterial_ReactionEnergy
                    Else
                        ' Sum the reaction exo energy if there is exo energy.
                        mdecAdditionalMaterial_ReactionEnergy_Exo_Total += -decAdditionalMaterial_ReactionEnergy
                    End If

                Else
                    decAdditionalMaterial_DryMaterialReacting = Decimal.MaxValue
                    decAdditionalMaterial_ReactionEnergy = Decimal.MaxValue
                    mdecAdditionalMaterial_ReactionEnergy_Total = Decimal.MaxValue
                    mdecAdditionalMaterial_ReactionEnergy_Endo_Total = Decimal.MaxValue
                    mdecAdditionalMaterial_ReactionEnergy_Exo_Total = Decimal.MaxValue
                End If

                ' Set the sensile energy for the current material.
                ' Fusion calculation is performed with dry material calculations.
                If AdditionalInformation.IsFusing Then
                    ' Set the fusing latent heat value.
                    decAdditionalMaterial_Fusing_LatentHeat = CType(AdditionalInformation.FusingLatentHeat, AMeasure).Value(LatentHeat.Unit.KiloJouleKilo)

                    'Set the fusing temperature.
                    decAdditionalMaterial_Fusing_FusingTemperature_K = CType(AdditionalInformation.FusingTemperature, AMeasure).Value(Temperature.Unit.Kelvin)

                    ' Perform the sensile fusion calculation.
                    If UtilModule.AreValidNumbers(New Decimal() {decProduct_DryFlowrate, decAdditionalMaterial_Fusing_LatentHeat, decAdditionalMaterial_Cp, decAdditionalMaterial_Fusing_FusingTemperature_K, decAdditionalMaterial_TemperatureIn_K}) Then
                        ' A fusing additional material is heated only to its own fusing
                        ' temperature and then fused. Example: 0.4 × (200 + 1.0 × (1273.15 −
                        ' 298.15)) = 0.4 × 1175 = 470 kW.
                        decAdditionalMaterial_SensibleFusionEnergy = decProduct_DryFlowrate * (decAdditionalMaterial_Fusing_LatentHeat + (decAdditionalMaterial_Cp * (decAdditionalMaterial_Fusing_FusingTemperature_K - decAdditionalMaterial_TemperatureIn_K)))
                    Else
                        decAdditionalMaterial_SensibleFusionEnergy = Decimal.MaxValue
                    End If
                Else
                    ' Calculate the sensile energy for the material.
                    If UtilModule.AreValidNumbers(New Decimal() {decProduct_DryFlowrate, decAdditionalMaterial_Cp, decChargeMaterial_TemperatureOut_K, decAdditionalMaterial_TemperatureIn_K}) Then
                        ' A non-fusing additional material is heated to the charge outlet
                        ' temperature, not to a temperature of its own.
                        decAdditionalMaterial_SensibleFusionEnergy = decProduct_DryFlowrate * decAdditionalMaterial_Cp * (decChargeMaterial_TemperatureOut_K - decAdditionalMaterial_TemperatureIn_K)
                    Else
                        decAdditionalMaterial_SensibleFusionEnergy = Decimal.MaxValue
                    End If
                End If

                ' A single failed material sets the sensible and fusion total to Decimal.MaxValue.
                If UtilModule.IsValidNumber(decAdditionalMaterial_SensibleFusionEnergy) Then
                    mdecAdditionalMaterial_SensibleFusionEnergy_Total += decAdditionalMaterial_SensibleFusionEnergy
                Else
                    mdecAdditionalMaterial_SensibleFusionEnergy_Total = Decimal.MaxValue
                End If
            Next
        Else
            ' Initialize the totals if there is no additional material.
            mdecAdditionalMaterial_MoistureEvaporation_MassFlowrate_Total = 0
            mdecAdditionalMaterial_Dry_MassFlowrate_Total = 0
            mdecAdditionalMaterial_MoistureEvaporation_Energy_Total = 0
            mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total = 0
            mdecAdditionalMaterial_ReactionEnergy_Total = 0
            mdecAdditionalMaterial_SensibleFusionEnergy_Total = 0
        End If

        ' Add the energy exchange values together.
        If UtilModule.AreValidNumbers(New Decimal() {mdecAdditionalMaterial_ReactionEnergy_Total, mdecAdditionalMaterial_SensibleFusionEnergy_Total}) Then
            ' The additional material total is reaction plus sensible/fusion plus moisture
            ' evaporation. Because reaction keeps its sign, exothermic material lowers this total.
            mdecAdditionalMaterial_TotalEnergyExchanged_Total = mdecAdditionalMaterial_ReactionEnergy_Total + mdecAdditionalMaterial_SensibleFusionEnergy_Total + mdecAdditionalMaterial_MoistureEvaporation_Energy_Total
        Else
            mdecAdditionalMaterial_TotalEnergyExchanged_Total = Decimal.MaxValue
        End If

        ' Product ----------
        ' Dry - Mass flowrate [kg/sec] { Dry - Mass flowrate = Flow load OUT * (1 - Humidity OUT / 100)} & Moisture - Mass flowrate = (Humidity OUT * Flow load OUT) / 100
        If UtilModule.AreValidNumbers(New Decimal() {decChargeMaterial_FlowrateOut_KgPerSec, decProduct_HumidityOut}) Then
            mdecProduct_Dry_MassFlowrate = decChargeMaterial_FlowrateOut_KgPerSec * (1 - decProduct_HumidityOut / 100)
            mdecProduct_Moisture_MassFlowrate = (decProduct_HumidityOut * decChargeMaterial_FlowrateOut_KgPerSec) / 100
        Else
            mdecProduct_Dry_MassFlowrate = Decimal.MaxValue
            mdecProduct_Moisture_MassFlowrate = Decimal.MaxValue
        End If

        ' Total - Mass flowrate [kg/sec] { Total - Mass flowrate = Dry - Mass flowrate + Moisture - Mass flowrate }
        If UtilModule.AreValidNumbers(New Decimal() {Product_Dry_MassFlowrate, Product_Moisture_MassFlowrate}) Then
            ' When both parts are valid this equals Flow load OUT, since the dry and moisture
            ' shares add back to 100 %.
            mdecProduct_MassFlowrate_Total = Product_Dry_MassFlowrate + Product_Moisture_MassFlowrate
        Else
            mdecProduct_MassFlowrate_Total = Decimal.MaxValue
        End If

        ' Dry charge in product - Mass flowrate [kg/sec] { Dry charge in product - Mass flowrate = Dry - Mass flowrate - Additional material in product - Mass flowrate }
        If UtilModule.AreValidNumbers(New Decimal() {mdecProduct_Dry_MassFlowrate, mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total}) Then
            ' This goes negative when additional material left in the product exceeds the product
            ' dry flow. No bound is applied.
            mdecProduct_DryChargeInProduct_MassFlowrate = mdecProduct_Dry_MassFlowrate - mdecProduct_AdditionalMaterialInProduct_MassFlowrate_Total
        Else
            mdecProduct_DryChargeInProduct_MassFlowrate = Decimal.MaxValue
        End If

        ' Dry charge consumed [%] { 100 * (Dry charge in input - Dry charge in product) / Dry charge in input }
        If UtilModule.IsValidNumber(mdecProduct_DryChargeInProduct_MassFlowrate) Then
            If UtilModule.IsValidDenominator(mdecChargeMaterial_DryChargeInInput_MassFlowrate) Then
                ' This is the percent of input dry charge not found in the product. Example: (1.8
                ' − 1.2) / 1.8 × 100 = 33.33 %. A zero or invalid input dry flow gives 0 instead
                ' of a division.
                vTemp_MaterialBurn_ReactionEnergy = (100 * (mdecChargeMaterial_DryChargeInInput_MassFlowrate - mdecProduct_DryChargeInProduct_MassFlowrate)) / mdecChargeMaterial_DryChargeInInput_MassFlowrate
            Else
                vTemp_MaterialBurn_ReactionEnergy = 0
            End If
        Else
            vTemp_MaterialBurn_ReactionEnergy = Decimal.MaxValue
        End If

        ' Water evaporated - Mass flowrate [kg/sec] { Water evaporated - Mass flowrate = Moisture in input - Mass flowrate - Moisture OUT }
        If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_MoistureInInput_MassFlowrate, mdecProduct_Moisture_MassFlowrate}) Then
            ' This is negative when the product leaves with more moisture than the charge brought
            ' in. The evaporation energy then comes out negative too. Example: 0.2 − 0.05 = 0.15
            ' kg/sec.
            mdecChargeMaterial_WaterEvaporated_MassFlowrate = mdecChargeMaterial_MoistureInInput_MassFlowrate - mdecProduct_Moisture_MassFlowrate
        Else
            mdecChargeMaterial_WaterEvaporated_MassFlowrate = Decimal.MaxValue
        End If

        ' Calculate chargeMaterial Evaporation Energy
        ' Evaporation energy [kW/(kg/sec)].
        If UtilModule.AreValidNumbers(New Decimal() {ChargeMaterial_WaterEvaporated_MassFlowrate, Convert.ToDecimal(AirSteam.ThermodynamicProperties.Enthalpy_H2O(decTemperatureOutputFlueGas_K)), decChargeMaterial_TemperatureIn_K}) Then
            ' This is the same evaporation formula used for each additional material, applied here
            ' to the charge. Both use the output flue gas temperature, not the furnace
            ' temperature, so change them together.
            mdecChargeMaterial_EvaporationEnergy = mdecChargeMaterial_WaterEvaporated_MassFlowrate * (((AirSteam.ThermodynamicProperties.Enthalpy_H2O(decTemperatureOutputFlueGas_K) - AirSteam.ThermodynamicProperties.Enthalpy_H2O(373.15D)) / 1000) + (4.18D * ((273.15D + 100) - decChargeMaterial_TemperatureIn_K)))
        Else
            mdecChargeMaterial_EvaporationEnergy = Decimal.MaxValue
        End If

        ' Solid --------

        ' section START : Solid_1 & Solid_2
        ' Check if the material is solid
        ' Solid code is applied to Fusion and Non_Fusion combination
        If Furnace.MaterialType = enumFurnaceMaterialType.Solid Then
            ' Check if the material is fusing (Fusing - Type = FusionEnergy or Low_Melting)
            If Furnace.IsFusing = True Then
                ' Fusing Variables -----------

                decChargeMaterial_Fusing_LatentHeat = CType(Furnace.FusingLatentHeat, AMeasure).Value(LatentHeat.Unit.KiloJouleKilo)
                decChargeMaterial_Fusing_FusingTemperature_K = CType(Furnace.FusingTemperature, AMeasure).Value(Temperature.Unit.Kelvin)

                ' Solid_2 Sensible - Energy [kW/(fraction of kg/sec)] { Dry charge in input - Mass flowrate * Cp IN * (Temperature fusing - Temperature IN) }
                If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_DryChargeInInput_MassFlowrate, decChargeMaterial_CpIn, decChargeMaterial_Fusing_FusingTemperature_K, decChargeMaterial_TemperatureIn_K}) Then
                    decEnergyPotential_Sensible_2 = mdecChargeMaterial_DryChargeInInput_MassFlowrate * decChargeMaterial_CpIn * (decChargeMaterial_Fusing_FusingTemperature_K - decChargeMaterial_TemperatureIn_K)
                Else
                    decEnergyPotential_Sensible_2 = Decimal.MaxValue
                End If

                ' Solid_1 Sensible and fusion - Energy [kW/(fraction of kg/sec)] { Sensible - Energy + Latent heat of fusion * Dry charge in input - Mass flowrate } 
                If UtilModule.AreValidNumbers(New Decimal() {decEnergyPotential_Sensible_2, ChargeMaterial_DryChargeInInput_MassFlowrate, decChargeMaterial_Fusing_LatentHeat}) Then
                    ' Example: 1.8 kg/sec × 0.8 × (1473.15 − 298.15) = 1692 kW, plus 1.8 × 250 =
                    ' 450 kW of fusion, gives 2142 kW.
                    mdecChargeMaterial_SensibleFusionEnergy = decEnergyPotential_Sensible_2 + (ChargeMaterial_DryChargeInInput_MassFlowrate * decChargeMaterial_Fusing_LatentHeat)
                Else
                    mdecChargeMaterial_SensibleFusionEnergy = Decimal.MaxValue
                End If

                ' Solid_3
                ' Dry - Energy [kW/(fraction of kg/sec)] {Dry - Mass flowrate * Cp OUT * (Temperature OUT - Temperature fusing) }
                ' Moisture, Dry Fraction = Dry - Energy
                If UtilModule.AreValidNumbers(New Decimal() {mdecProduct_Dry_MassFlowrate, decChargeMaterial_CpOut, decChargeMaterial_TemperatureOut_K, decChargeMaterial_Fusing_FusingTemperature_K}) Then
                    ' Moisture energy is 0 for dry system
                    mdecProduct_MoistureEnergy = 0.0
                    ' Energy calculation for the fraction of product that is dry.
                    mdecProduct_DryFraction_Energy = (mdecProduct_Dry_MassFlowrate * decChargeMaterial_CpOut * (decChargeMaterial_TemperatureOut_K - decChargeMaterial_Fusing_FusingTemperature_K))
                    ' Total product fraction energy is the sum of the dry fraction of the product and the moisture fraction energy.
                    mdecProduct_Energy_Total = mdecProduct_MoistureEnergy + mdecProduct_DryFraction_Energy
                Else
                    mdecProduct_MoistureEnergy = Decimal.MaxValue
                    mdecProduct_DryFraction_Energy = Decimal.MaxValue
                    mdecProduct_Energy_Total = Decimal.MaxValue
                End If

            Else
                ' Sensible energy to be calculated with moisture inlet and outlet
                ' Solid_2 Sensible - Energy [kW/(fraction of kg/sec)] { Dry charge in input - Mass flowrate * Cp IN * (Temperature out - Temperature IN) + Moisture - Mass flowrate * 4.18 * (Temperature out - Temperature IN) }
                ' for non fusing
                If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_DryChargeInInput_MassFlowrate, decChargeMaterial_CpIn, mdecProduct_Moisture_MassFlowrate, decChargeMaterial_TemperatureOut_K, decChargeMaterial_TemperatureIn_K}) Then
                    ' Both terms span T in to T out. The dry part uses the input dry flow with Cp
                    ' IN, and the moisture part uses the product moisture flow with 4.18
                    ' kJ/(kg·K). Example: 1.8 × 0.8 × 200 + 0.05 × 4.18 × 200 = 288 + 41.8 =
                    ' 329.8.
                    decEnergyPotential_Sensible_2 = (mdecChargeMaterial_DryChargeInInput_MassFlowrate * decChargeMaterial_CpIn * (decChargeMaterial_TemperatureOut_K - decChargeMaterial_TemperatureIn_K)) +
                                 (mdecProduct_Moisture_MassFlowrate * 4.18D * (decChargeMaterial_TemperatureOut_K - decChargeMaterial_TemperatureIn_K))
                Else
                    decEnergyPotential_Sensible_2 = Decimal.MaxValue
                End If
                ' filling the value of Sensible_2 for solid_non fusing sensile energy 
                mdecChargeMaterial_SensibleFusionEnergy = decEnergyPotential_Sensible_2

                ' ChargeMaterial_SensibleFusionEnergy
                mdecProduct_MoistureEnergy = 0.0
                mdecProduct_DryFraction_Energy = 0.0
                mdecProduct_Energy_Total = mdecProduct_MoistureEnergy + mdecProduct_DryFraction_Energy

            End If
        Else
            ' Gas - liquid - fume

            ' Solid _3 :  check if temp out is higher than reference temp of 373.15
            ' Liquid Non-Fusing
            ' Moisture energy = 0
            ' Dry - Energy [kW/(fraction of kg/sec)] { Flow load OUT * Cp OUT * (Temperature OUT - 373.15) }
            If UtilModule.AreValidNumbers(New Decimal() {decChargeMaterial_CpOut, decChargeMaterial_CpIn, decChargeMaterial_FlowrateIn_KgPerSec, decChargeMaterial_TemperatureOut_K, decChargeMaterial_TemperatureIn_K}) Then
                ' The outlet temperature is higher than the maximum that can be retrieved from the data table.
                ' Therefore in this case a fomula is given to determine the latent heat.
                If decChargeMaterial_TemperatureOut_K >= 373.15D Then

                    ' The charge sensible energy of a non-solid stops at 373.15 K. Any heating
                    ' above that is carried by the product dry-fraction energy below. Between them
                    ' the two cover T in to T out with a split at 100 °C. This uses the full inlet
                    ' flow, moisture included.
                    decEnergyPotential_Sensible_2 = (decChargeMaterial_FlowrateIn_KgPerSec * decChargeMaterial_CpIn * (100 + 273.15D - decChargeMaterial_TemperatureIn_K))

                Else
                    decEnergyPotential_Sensible_2 = (decChargeMaterial_FlowrateIn_KgPerSec * decChargeMaterial_CpIn * (decChargeMaterial_TemperatureOut_K - decChargeMaterial_TemperatureIn_K))
                End If
            Else
                decEnergyPotential_Sensible_2 = Decimal.MaxValue
            End If
            mdecChargeMaterial_SensibleFusionEnergy = decEnergyPotential_Sensible_2

            ' if Product temperature is 100 C (373.15 K) and above
            If UtilModule.AreValidNumbers(New Decimal() {decChargeMaterial_FlowrateOut_KgPerSec, decChargeMaterial_CpOut, decChargeMaterial_TemperatureOut_K}) Then
                If decChargeMaterial_TemperatureOut_K >= 373.15D Then

                    mdecProduct_MoistureEnergy = 0
                    ' Example: 0.9 kg/sec × 2.0 × (473.15 − 373.15) = 180 kW. Combined with a
                    ' charge term of 1 × 4.0 × (373.15 − 293.15) = 320 kW, the total is 500 kW.
                    mdecProduct_DryFraction_Energy = (decChargeMaterial_FlowrateOut_KgPerSec * decChargeMaterial_CpOut * (decChargeMaterial_TemperatureOut_K - 373.15D))
                    mdecProduct_Energy_Total = mdecProduct_MoistureEnergy + mdecProduct_DryFraction_Energy

                Else
                    ' If the outlet is below 373.15 K, the charge term already reaches T out, so
                    ' the product adds nothing.
                    mdecProduct_MoistureEnergy = 0
                    mdecProduct_DryFraction_Energy = 0
                    mdecProduct_Energy_Total = (mdecProduct_MoistureEnergy + mdecProduct_DryFraction_Energy)

                End If
            Else
                mdecProduct_MoistureEnergy = Decimal.MaxValue
                mdecProduct_DryFraction_Energy = Decimal.MaxValue
                mdecProduct_Energy_Total = Decimal.MaxValue
            End If
        End If

        ' Energy Exchanged -----
        ' Energy absorbed [kW/(kg/sec)] { Energy absorbed = Energy evaporation + Energy sensible and fusion + Energy reaction endo }
        If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_EvaporationEnergy, mdecChargeMaterial_SensibleFusionEnergy, mdecChargeMaterial_ReactionEnergy_Endo}) Then
            ' Only the endothermic part is added here. The exothermic part is taken off in the
            ' next step, so a strongly exothermic charge can give a negative total exchange.
            mdecChargeMaterial_EnergyAbsorbed = mdecChargeMaterial_EvaporationEnergy + mdecChargeMaterial_SensibleFusionEnergy + mdecChargeMaterial_ReactionEnergy_Endo
        Else
            mdecChargeMaterial_EnergyAbsorbed = Decimal.MaxValue
        End If

        ' Energy exchanged - Total [kW/(kg/sec)]  {Energy exchanged - Total = Energy absorbed - Reaction energy exo}
        If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_EnergyAbsorbed, mdecChargeMaterial_ReactionEnergy_Exo}) Then
            mdecChargeMaterial_EnergyExchanged_Total = mdecChargeMaterial_EnergyAbsorbed - mdecChargeMaterial_ReactionEnergy_Exo
        Else
            mdecChargeMaterial_EnergyExchanged_Total = Decimal.MaxValue
        End If

        ' Summary -----
        ' [Exo]
        If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_ReactionEnergy_Exo, mdecAdditionalMaterial_ReactionEnergy_Exo_Total}) Then
            mdecEnergy_Exo = mdecChargeMaterial_ReactionEnergy_Exo + mdecAdditionalMaterial_ReactionEnergy_Exo_Total
        Else
            mdecEnergy_Exo = Decimal.MaxValue
        End If

        ' [Endo]
        If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_ReactionEnergy_Endo, mdecAdditionalMaterial_ReactionEnergy_Endo_Total}) Then
            mdecEnergy_Endo = mdecChargeMaterial_ReactionEnergy_Endo + mdecAdditionalMaterial_ReactionEnergy_Endo_Total
        Else
            mdecEnergy_Endo = Decimal.MaxValue
        End If

        ' [Reaction] = Energy Endo - Energy Exo
        If UtilModule.AreValidNumbers(New Decimal() {mdecEnergy_Endo, mdecEnergy_Exo}) Then
            ' A positive result means net endothermic. Exo and Endo are both positive magnitudes,
            ' so the difference restores the sign.
            mdecEnergy_Reaction = mdecEnergy_Endo - mdecEnergy_Exo
        Else
            mdecEnergy_Reaction = Decimal.MaxValue
        End If

        ' [Evaporation] = Charge Material Evaporation Energy + Additional Material Moisture Evaporation Energy
        If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_EvaporationEnergy, mdecAdditionalMaterial_MoistureEvaporation_Energy_Total}) Then
            mdecEnergy_Evaporation = mdecChargeMaterial_EvaporationEnergy + mdecAdditionalMaterial_MoistureEvaporation_Energy_Total
        Else
            mdecEnergy_Evaporation = Decimal.MaxValue
        End If

        ' [Sensible and fusion]
        If UtilModule.AreValidNumbers(New Decimal() {mdecChargeMaterial_SensibleFusionEnergy, mdecAdditionalMaterial_SensibleFusionEnergy_Total, mdecProduct_Energy_Total}) Then
            ' The product energy is part of the sensible and fusion sum. This is why the branches
            ' above set it to zero wherever the charge term already covers the heating.
            mdecEnergy_SensibleFusion = mdecChargeMaterial_SensibleFusionEnergy + Me.AdditionalMaterial_SensibleFusionEnergy_Total + mdecProduct_Energy_Total
        Else
            mdecEnergy_SensibleFusion = Decimal.MaxValue
        End If

        ' Energy absorbed [kW/(kg/sec)]
        If UtilModule.AreValidNumbers(New Decimal() {mdecEnergy_Endo, mdecEnergy_Evaporation, mdecEnergy_SensibleFusion}) Then
            ' Exo is not subtracted here. This total counts energy absorbed only, whereas
            ' Energy_Reaction carries the net.
            mdecEnergyAbsorbed_Charge_AddMat_Prod_Total = mdecEnergy_Endo + mdecEnergy_Evaporation + mdecEnergy_SensibleFusion
        Else
            mdecEnergyAbsorbed_Charge_AddMat_Prod_Total = Decimal.MaxValue
        End If

        ' Energy potential calculations as base case.


        If Furnace.MaterialType = enumFurnaceMaterialType.Solid Then
            ' Check if the material is fusing
            If Furnace.IsFusing = True Then
                ' Latent (Product) = Dry - Mass flowrate * Latent heat of fusion
                If UtilModule.AreValidNumbers(New Decimal() {mdecProduct_Dry_MassFlowrate, decChargeMaterial_Fusing_LatentHeat}) Then
                    ' This uses the fusing latent heat read in the first Solid/IsFusing block. The
                    ' conditions match, so the value is always set when this runs.
                    mdecEnergyPotential_Latent_Product = mdecProduct_Dry_MassFlowrate * decChargeMaterial_Fusing_LatentHeat
                Else
                    mdecEnergyPotential_Latent_Product = Decimal.MaxValue
                End If

                ' Sensible (Product) = Dry - Mass flowrate * (Cp OUT * (Temperature OUT - Temperature fusing) + Cp IN * (Temperature fusing -  298.15))
                ' This represents the energy from the start to reference then to fusing and then finally to output temperature
                If UtilModule.AreValidNumbers(New Decimal() {mdecProduct_Dry_MassFlowrate, decChargeMaterial_CpOut, decChargeMaterial_TemperatureOut_K, decChargeMaterial_Fusing_FusingTemperature_K, decChargeMaterial_CpIn,
                                                    decChargeMaterial_Fusing_FusingTemperature_K}) Then
                    ' The energy potential is taken from the 298.15 K reference. CpIn covers the
                    ' range up to the fusing temperature and CpOut covers the range above it.
                    ' Example: 1.2 kg/sec × (1.0 × (1573.15 − 1473.15) + 0.8 × (1473.15 − 298.15))
                    ' = 1.2 × (100 + 940) = 1248.
                    mdecEnergyPotential_Sensible_Product = mdecProduct_Dry_MassFlowrate * ((decChargeMaterial_CpOut * (decChargeMaterial_TemperatureOut_K - decChargeMaterial_Fusing_FusingTemperature_K)) + (decChargeMaterial_CpIn * (decChargeMaterial_Fusing_FusingTemperature_K - 298.15D)))
                Else
                    mdecEnergyPotential_Sensible_Product = Decimal.MaxValue
                End If

            Else
                'Since non-fusing solid are always enter the system as slurry, the slurry shouldn't go into negative energy, because 
                'when calculating the system's energy and the calculation is happening at higher temperature like 500 degrees, then our material suddenly
                'go into ejecting a huge amount of energy which is not correct, so the formula for non-fusing solid needs to be fixed for those entering
                'at lower temperature and slide to higher temperature for negative and positive energy changes

                ' Solid - Non fusing
                mdecEnergyPotential_Latent_Product = 0.0

                ' Sensible (Product) = Dry - Mass flowrate * Cp OUT * (Temperature OUT - 298.15) + Moisture - Mass flowrate * 4.18 * (Temperature OUT - 298.15)
                If UtilModule.AreValidNumbers(New Decimal() {mdecProduct_Dry_MassFlowrate, decChargeMaterial_CpOut, decChargeMaterial_TemperatureOut_K, mdecProduct_Moisture_MassFlowrate, decChargeMaterial_TemperatureOut_K}) Then
                    ' The reference is 298.15 K. An outlet below it gives a negative sensible
                    ' potential for both dry and moisture flow.
                    mdecEnergyPotential_Sensible_Product = (mdecProduct_Dry_MassFlowrate * decChargeMaterial_CpOut * (decChargeMaterial_TemperatureOut_K - 298.15D)) + (mdecProduct_Moisture_MassFlowrate * 4.18D * (decChargeMaterial_TemperatureOut_K - 298.15D))
                Else
                    mdecEnergyPotential_Sensible_Product = Decimal.MaxValue
                End If
            End If
        Else
            ' Non-solid

            ' Latent (Product)
            mdecEnergyPotential_Latent_Product = 0.0

            ' Sensible (Product) = Total - Mass flowrate * Cp OUT * (Temperature OUT - 298.15)
            If UtilModule.AreValidNumbers(New Decimal() {mdecProduct_MassFlowrate_Total, decChargeMaterial_CpOut, decChargeMaterial_TemperatureOut_K}) Then
                ' For non-solids the total outlet flow, moisture included, uses one Cp OUT from
                ' 298.15 K.
                mdecEnergyPotential_Sensible_Product = mdecProduct_MassFlowrate_Total * decChargeMaterial_CpOut * (decChargeMaterial_TemperatureOut_K - 298.15D)
            Else
                mdecEnergyPotential_Sensible_Product = Decimal.MaxValue
            End If

        End If

        ' Product
        ' Product = Latent + Sensible
        If UtilModule.AreValidNumbers(New Decimal() {mdecEnergyPotential_Latent_Product, mdecEnergyPotential_Sensible_Product}) Then
            mdecEnergyPotential_Product = mdecEnergyPotential_Latent_Product + mdecEnergyPotential_Sensible_Product
        Else
            mdecEnergyPotential_Product = Decimal.MaxValue
        End If

        ' Slag
        ' Latent (Slag)  = Mass flowrate OUT of a Page * Latent Energy of fusing of next lower page.
        ' Sensible (Slag) = Mass flowrate OUT of a Page * ( (Specific heat for the FUSING TEMPERATURE) * (Temp OUT - FUSING TEMP) + (specific heat capacity for a solid * ( FUSING TEMP - standard Temp) )
        '                 This represent the energy from the fusing temperature to the output temperature plus the energy from the start of the fusing temperature to the reference temperature.
        If Furnace.HasByProduct Then
            ' Calculate the energy that must be transfered off the system. Note if it is not energy that 
            ' must transfer, the flowrate should be 0.
            vTemp_ByProductTemperature_K = CType(Furnace.ByProductTemperature, AMeasure).Value(Temperature.Unit.Kelvin)
            ' Flowrate and temperature are read for both by-product categories. The heat
            ' capacities and fusion values are read only where each branch uses them.
            vTemp_ByProductFlowrate = CType(Furnace.ByProductFlowrate, AMeasure).Value(MassFlow.Unit.KiloPerSecond)
            ' Calculate the energy sensible energy for solids, fusing solids, or gases.
            If Furnace.ByProductCategory = enumFurnaceMaterialFusionType.Fusion Then
                ' The byproduct is fusing.
                vTemp_ByProductHeatCapacityOutlet = CType(Furnace.ByProductHeatCapacityOutlet, AMeasure).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                vTemp_ByProductFusionTemperature_K = CType(Furnace.ByProductFusionTemperature, AMeasure).Value(Temperature.Unit.Kelvin)
                vTemp_ByProduct_FusingLatentHeat = CType(Furnace.ByProductFusingLatentHeat, AMeasure).Value(LatentHeat.Unit.KiloJouleKilo)
                vTemp_ByProductHeatCapacitySolid = CType(Furnace.ByProductHeatCapacitySolid, AMeasure).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                ' Latent (Slag)  = Mass flowrate OUT * Latent energy of fusing
                If UtilModule.AreValidNumbers(New Decimal() {vTemp_ByProductFlowrate, vTemp_ByProduct_FusingLatentHeat}) Then
                    mdecEnergyPotential_Latent_Slag = vTemp_ByProductFlowrate * vTemp_ByProduct_FusingLatentHeat
                Else
                    mdecEnergyPotential_Latent_Slag = Decimal.MaxValue
                End If

                ' Sensible (Slag) = Mass flowrate OUT * ( (Specific heat for the FUSING TEMPERATURE) * (Temp OUT - FUSING TEMP) + (specific heat capacity for a solid * ( FUSING TEMP - standard Temp) )
                If UtilModule.AreValidNumbers(New Decimal() {vTemp_ByProductFlowrate, vTemp_ByProductHeatCapacityOutlet, vTemp_ByProductTemperature_K, vTemp_ByProductFusionTemperature_K, vTemp_ByProductHeatCapacitySolid, vTemp_ByProductFusionTemperature_K}) Then
                    ' Example: 0.2 kg/sec × (1.2 × (1773.15 − 1573.15) + 0.9 × (1573.15 − 298.15))
                    ' = 0.2 × (240 + 1147.5) = 277.5 kW.
                    mdecEnergyPotential_Sensible_Slag = vTemp_ByProductFlowrate * ((vTemp_ByProductHeatCapacityOutlet * (vTemp_ByProductTemperature_K - vTemp_ByProductFusionTemperature_K)) + vTemp_ByProductHeatCapacitySolid * ((vTemp_ByProductFusionTemperature_K) - 298.15D))
                Else
                    mdecEnergyPotential_Sensible_Slag = Decimal.MaxValue
                End If
            Else
                ' The byproduct is not fusing.
                vTemp_ByProductHeatCapacityOutlet = CType(Furnace.ByProductHeatCapacityOutlet, AMeasure).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)

                ' Latent (Slag)
                mdecEnergyPotential_Latent_Slag = 0.0
                ' Sensible (Slag) = Byproduct flowrate * Byproduct heat capacity gas * (Byproduct Temperature - 298.15)
                If UtilModule.AreValidNumbers(New Decimal() {vTemp_ByProductFlowrate, vTemp_ByProductHeatCapacityOutlet, vTemp_ByProductTemperature_K}) Then
                    ' A non-fusing by-product uses the outlet heat capacity over the whole range
                    ' from 298.15 K, with no latent part.
                    mdecEnergyPotential_Sensible_Slag = vTemp_ByProductFlowrate * vTemp_ByProductHeatCapacityOutlet * (vTemp_ByProductTemperature_K - 298.15D)
                Else
                    mdecEnergyPotential_Sensible_Slag = Decimal.MaxValue
                End If
            End If
        Else
            'If there is no by product, then set the slag quantities to 0
            mdecEnergyPotential_Latent_Slag = 0.0
            mdecEnergyPotential_Sensible_Slag = 0.0
        End If

        ' Slag
        ' Slag = Latent + Sensible
        If UtilModule.AreValidNumbers(New Decimal() {mdecEnergyPotential_Latent_Slag, mdecEnergyPotential_Sensible_Slag}) Then
            mdecEnergyPotential_Slag = mdecEnergyPotential_Latent_Slag + mdecEnergyPotential_Sensible_Slag
        Else
            mdecEnergyPotential_Slag = Decimal.MaxValue
        End If
    End Sub
#End Region

#Region "Cached values"
    ''' <summary>
    ''' This store is shared by every instance. It is keyed by scenario ("Base" or "Proposed") and
    ''' furnace name, and each call also passes Furnace.GetHashCode().
    ''' </summary>
    Protected Shared CachedValues As New BaseFramework.CachedValue(Of FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial)

    Public Shared Sub ResetCache()
        ' This replaces the whole store, dropping every furnace in both scenarios.
        CachedValues = New BaseFramework.CachedValue(Of FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial)
    End Sub

    Public Shared Sub ResetCache(ByVal Name As String)
        ' Both scenarios are dropped for the name, so base and proposed results of that furnace
        ' are recomputed together.
        CachedValues.Remove("Proposed", Name)
        CachedValues.Remove("Base", Name)
    End Sub

    Public Shared Function IsInCache(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean)
        If IsProposed Then
            ' This is true when GetValue returns an object for this scenario, name and hash code.
            Return (CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode()) IsNot Nothing)
        Else
            Return (CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode()) IsNot Nothing)
        End If
    End Function

    Public Shared Function GetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean) As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial
        If IsProposed Then
            Return CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode())
        Else
            Return CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode())
        End If
    End Function

    ''' <summary>
    ''' Value is stored under the scenario picked by IsProposed. The base and proposed results of
    ''' one furnace are held apart.
    ''' </summary>
    Public Shared Sub SetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean, ByVal Value As FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial)
        If IsProposed Then
            CachedValues.SetValue("Proposed", Furnace.Name, Furnace.GetHashCode(), Value)
        Else
            CachedValues.SetValue("Base", Furnace.Name, Furnace.GetHashCode(), Value)
        End If
    End Sub
#End Region

End Class
End Namespace
