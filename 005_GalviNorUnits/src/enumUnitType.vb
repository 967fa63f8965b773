''' <summary>
''' Members after None are numbered by position: CoolingLoad is 1, VolumeFlowGas 16, Mass 27.
''' Inserting or reordering a member shifts every later number.
''' </summary>
<Serializable()> Public Enum enumUnitType
    [None] = 0

    [CoolingLoad] 'energy per time (kW)
    [DeltaTemperature] 'temperature difference (K)
    [Density]
    [ElectricPower]
    [HeatingValue]
    [HeatLoad] 'energy per time (kW)
    [MassFlow]
    [MolecularWeight] 'kg/mol
    [Pressure]
    [PressureDrop]
    [SpecificConsumptionCompressedAir] 'kW / (m3/min)
    [SpecificConsumptionRefrigeration] 'kW / ton refrigeration
    [SpecificHeat] 'J / kg K, directly translated from kJ / kg K
    [SteamProduction] 'kg/s steam
    [Temperature]
    [VolumeFlowGas]
    [VolumeFlowLiquid]

    'Cost analysis
    [MassCost]
    [MassCostTime]

    [FuelConsumption]
    [Surface]
    [LatentHeat]
    [Humidity]
    [DryWet]
    [HeatCapacityFlowRate]
    [Length]
    [Mass]
End Enum
