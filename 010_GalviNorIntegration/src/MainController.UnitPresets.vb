' Resets the controller's default measurement units to one of two presets, and declares a
' structure shaped like the Win32 message record. RestoreSIUnitsSetting and
' RestoreImperialUnitsSetting override BaseMainController members, so code holding the controller
' as its base type reaches them as well. Each method builds one unit object per quantity from the
' matching preset under GalviNor.Units.Setting. The two methods share no state beyond the fields
' they overwrite. No call order is required: calling either method again replaces the objects the
' previous call created.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Printing
Imports GalviNor.Units
Imports GalviNor.Units.Setting
Partial Public Class MainController
  Inherits BaseMainController
  Implements IDisposable

#Region "Attributes"
#End Region


#Region "Public methods"

#Region "Define Units"
  ''' <summary>
  ''' Puts every default unit on the SI setting. Each field gets a new object, so any reference
  ''' taken earlier still points to the old unit and does not change.
  ''' </summary>
  Public Overrides Sub RestoreSIUnitsSetting()
      ' Temperature and temperature difference are kept as two separate defaults, and each takes
      ' its own member of the SI preset.
      mDefaultUnitTemperature = New GalviNor.Units.Temperature(Setting.SIUnits.TemperatureUnit)
      mDefaultUnitDeltaTemperature = New GalviNor.Units.DeltaTemperature(Setting.SIUnits.DeltaTemperatureUnit)
      mDefaultUnitPressure = New GalviNor.Units.Pressure(Setting.SIUnits.PressureUnit)
      mDefaultUnitPressureDrop = New GalviNor.Units.PressureDrop(Setting.SIUnits.PressureDropUnit)
      mDefaultUnitDensity = New GalviNor.Units.Density(Setting.SIUnits.DensityUnit)
      mDefaultUnitElectricPower = New GalviNor.Units.ElectricPower(Setting.SIUnits.ElectricPowerUnit)
      ' HeatTransferCoefficient is written without the GalviNor.Units prefix that the neighbouring
      ' lines use, so its type is resolved through the Imports at the top of the file.
      mDefaultHeatTransferCoefficient = New HeatTransferCoefficient(Setting.SIUnits.HeatTransferCoefficientUnit)
      mDefaultUnitEnergyCost = New GalviNor.Units.EnergyCost(Setting.SIUnits.EnergyCostUnit)
      mDefaultUnitCoolingLoad = New GalviNor.Units.CoolingLoad(Setting.SIUnits.CoolingLoadUnit)
      mDefaultUnitMass = New GalviNor.Units.Mass(Setting.SIUnits.MassUnit)
      mDefaultUnitMassFlow = New GalviNor.Units.MassFlow(Setting.SIUnits.MassFlowUnit)
      mDefaultUnitMolecularWeight = New GalviNor.Units.MolecularWeight(Setting.SIUnits.MolecularWeightUnit)
      mDefaultUnitHeatLoad = New GalviNor.Units.HeatLoad(Setting.SIUnits.HeatLoadUnit)
      mDefaultUnitSpecificHeat = New GalviNor.Units.SpecificHeat(Setting.SIUnits.SpecificHeatUnit)
      mDefaultUnitSteamProduction = New GalviNor.Units.SteamProduction(Setting.SIUnits.SteamProductionUnit)
      mDefaultUnitSpecificConsumptionCompressedAir = New GalviNor.Units.SpecificConsumptionCompressedAir(Setting.SIUnits.SpecificConsumptionCompressedAirUnit)
      mDefaultUnitSpecificConsumptionRefrigeration = New GalviNor.Units.SpecificConsumptionRefrigeration(Setting.SIUnits.SpecificConsumptionRefrigerationUnit)
      mDefaultUnitVolumeFlowLiquid = New GalviNor.Units.VolumeFlowLiquid(Setting.SIUnits.VolumeFlowLiquidUnit)
      mDefaultUnitVolumeFlowGas = New GalviNor.Units.VolumeFlowGas(Setting.SIUnits.VolumeFlowGasUnit)
      mDefaultUnitSurface = New GalviNor.Units.Surface(Setting.SIUnits.SurfaceUnit)
      ' Each constructor receives the preset's unit for that quantity. Changing what
      ' Setting.SIUnits holds therefore changes what this method installs, with no edit needed
      ' here.
      mDefaultUnitFuelConsumption = New GalviNor.Units.FuelConsumption(Setting.SIUnits.FuelConsumptionUnit)

      ' Each assignment stands alone, so the order of these lines does not matter.
      mDefaultUnitDryWet = New GalviNor.Units.DryWet(Setting.SIUnits.DryWetUnit)
      ' Humidity reads AirSteam's SI settings rather than GalviNor's Setting.SIUnits.
      mDefaultUnitHumidity = New AirSteam.Units.Humidity(AirSteam.Units.Setting.SIUnits.HumidityUnit)
      mDefaultUnitHeatLoadPerMass = New GalviNor.Units.HeatLoadPerMass(Setting.SIUnits.HeatLoadPerMassUnit)
      mDefaultUnitHeatCapacityFlowRate = New GalviNor.Units.HeatCapacityFlowRate(Setting.SIUnits.HeatCapacityFlowRateUnit)
      ' The SI preset names this member Length, without the Unit suffix used for most other
      ' quantities.
      mDefaultUnitLength = New GalviNor.Units.Length(Setting.SIUnits.Length)
  End Sub

  ''' <summary>
  ''' Imperial counterpart of RestoreSIUnitsSetting. A field added to one method should be added
  ''' to the other, or switching systems leaves that field on the previous setting.
  ''' </summary>
  Public Overrides Sub RestoreImperialUnitsSetting()
      ' Reads each quantity from Setting.ImperialUnits, which sits under the same Setting
      ' namespace the SI method reads from.
      mDefaultUnitTemperature = New GalviNor.Units.Temperature(Setting.ImperialUnits.TemperatureUnit)
      mDefaultUnitDeltaTemperature = New GalviNor.Units.DeltaTemperature(Setting.ImperialUnits.DeltaTemperatureUnit)
      mDefaultUnitPressure = New GalviNor.Units.Pressure(Setting.ImperialUnits.PressureUnit)
      mDefaultUnitPressureDrop = New GalviNor.Units.PressureDrop(Setting.ImperialUnits.PressureDropUnit)
      mDefaultUnitDensity = New GalviNor.Units.Density(Setting.ImperialUnits.DensityUnit)
      ' Heat transfer coefficient comes before electric power here, the reverse of the SI method.
      ' The assignments are independent, so the order has no effect.
      mDefaultHeatTransferCoefficient = New HeatTransferCoefficient(Setting.ImperialUnits.HeatTransferCoefficientUnit)
      mDefaultUnitElectricPower = New GalviNor.Units.ElectricPower(Setting.ImperialUnits.ElectricPowerUnit)
      mDefaultUnitEnergyCost = New GalviNor.Units.EnergyCost(Setting.ImperialUnits.EnergyCostUnit)
      mDefaultUnitCoolingLoad = New GalviNor.Units.CoolingLoad(Setting.ImperialUnits.CoolingLoadUnit)
      mDefaultUnitMass = New GalviNor.Units.Mass(Setting.ImperialUnits.MassUnit)
      mDefaultUnitMassFlow = New GalviNor.Units.MassFlow(Setting.ImperialUnits.MassFlowUnit)
      mDefaultUnitMolecularWeight = New GalviNor.Units.MolecularWeight(Setting.ImperialUnits.MolecularWeightUnit)
      mDefaultUnitHeatLoad = New GalviNor.Units.HeatLoad(Setting.ImperialUnits.HeatLoadUnit)
      mDefaultUnitSpecificHeat = New GalviNor.Units.SpecificHeat(Setting.ImperialUnits.SpecificHeatUnit)
      mDefaultUnitSteamProduction = New GalviNor.Units.SteamProduction(Setting.ImperialUnits.SteamProductionUnit)
      mDefaultUnitSpecificConsumptionCompressedAir = New GalviNor.Units.SpecificConsumptionCompressedAir(Setting.ImperialUnits.SpecificConsumptionCompressedAirUnit)
      mDefaultUnitSpecificConsumptionRefrigeration = New GalviNor.Units.SpecificConsumptionRefrigeration(Setting.ImperialUnits.SpecificConsumptionRefrigerationUnit)
      mDefaultUnitVolumeFlowLiquid = New GalviNor.Units.VolumeFlowLiquid(Setting.ImperialUnits.VolumeFlowLiquidUnit)
      mDefaultUnitVolumeFlowGas = New GalviNor.Units.VolumeFlowGas(Setting.ImperialUnits.VolumeFlowGasUnit)
      mDefaultUnitSurface = New GalviNor.Units.Surface(Setting.ImperialUnits.Surface)
      ' Length sits between surface and fuel consumption here, while the SI method sets it last.
      ' As with the other fields, its position does not change the result.
      mDefaultUnitLength = New GalviNor.Units.Length(Setting.ImperialUnits.Length)
      mDefaultUnitFuelConsumption = New GalviNor.Units.FuelConsumption(Setting.ImperialUnits.FuelConsumptionUnit)
      mDefaultUnitLatentHeat = New GalviNor.Units.LatentHeat(Setting.ImperialUnits.LatentHeatUnit)
      mDefaultUnitDryWet = New GalviNor.Units.DryWet(Setting.ImperialUnits.DryWetUnit)
      ' Like the SI version, humidity reads AirSteam's imperial settings.
      mDefaultUnitHumidity = New AirSteam.Units.Humidity(AirSteam.Units.Setting.ImperialUnits.HumidityUnit)
      mDefaultUnitHeatLoadPerMass = New GalviNor.Units.HeatLoadPerMass(Setting.ImperialUnits.HeatLoadPerMassUnit)
      mDefaultUnitHeatCapacityFlowRate = New GalviNor.Units.HeatCapacityFlowRate(Setting.ImperialUnits.HeatCapacityFlowRateUnit)
  End Sub
#End Region

#End Region

#Region "Native methods"
  ''' <summary>
  ''' Fields follow the Win32 MSG layout in order: window handle, message, wParam, lParam, time,
  ''' point. VB structures are laid out sequentially by default, so reordering or retyping a field
  ''' breaks marshalling.
  ''' </summary>
  Private Structure NativeMessage
      ''' <summary>
      ''' IntPtr is 4 bytes in a 32-bit process and 8 bytes in a 64-bit one. The handle, wParam and
      ''' lParam fields therefore follow the pointer-sized Win32 types without a separate
      ''' declaration for each platform.
      ''' </summary>
      Private ReadOnly handle As IntPtr
      ''' <summary>
      ''' UInteger matches the unsigned 32-bit message identifier. A signed Integer would have the
      ''' same size but would read high values as negative.
      ''' </summary>
      Private ReadOnly msg As UInteger
      Private ReadOnly wParam As IntPtr
      Private ReadOnly lParam As IntPtr
      ''' <summary>
      ''' The time stamp is also an unsigned 32-bit value, so it keeps the same width on every
      ''' platform.
      ''' </summary>
      Private ReadOnly time As UInteger
      ''' <summary>
      ''' System.Drawing.Point holds two 32-bit integers, the same layout as the Win32 POINT. The
      ''' fields are ReadOnly and no constructor is declared, so values arrive only through
      ''' marshalling or stay at their zero defaults.
      ''' </summary>
      Private ReadOnly p As System.Drawing.Point
  End Structure
#End Region

End Class
