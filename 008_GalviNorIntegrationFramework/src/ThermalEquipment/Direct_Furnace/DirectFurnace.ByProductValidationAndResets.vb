' Validates the by-product and wall inputs of a direct furnace, and restores default values for
' its injection, by-product, wall, steam and other-energy groups. The two private validators check
' each input in a fixed order. For every input that fails, they push one ValidationItem onto the
' caller's stack, tagged with severity Errors and the form field it belongs to, and set IsValid to
' False. They only ever set IsValid to False, so a pass leaves it True only if it was True
' beforehand. Each public Reset method overwrites one group of fields with fixed defaults, and the
' by-product and wall defaults fall inside the ranges the validators enforce.
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment.StackEquipment.AirHeater
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Physics
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule

Namespace ThermalEquipment.Direct_Furnace

    Partial Public Class DirectFurnace
        Inherits BaseEquipment
        Implements IDirectFurnace

#Region "Validation messages"
#Region "By products validation"

#End Region

#Region "Walls validation"

#End Region
#End Region

#Region "Members"
        'Steam injection (Water injection)

        'Injecting air

        'Injecting O2

        'Metal, glass or cement are heated to a fusing Temperature (changing from a solid to a liquid state)

        'By-Products

        'Only when metal, glass or cement are used

        'Walls

        'Does this furnace have walls  (or air cooling instead)

#End Region

#Region "Methods"
        ''' <summary>
        ''' Checks temperature, outlet heat capacity and flow rate for every by-product, then checks
        ''' latent heat, melting point and solid heat capacity only when the category is Fusion.
        ''' Each input yields at most one message: an "invalid" message when the value is not a
        ''' usable number, or a range message when it is out of bounds.
        ''' </summary>
        Private Sub ValidateByProductInformation(ByVal NameSuffix As String, ByVal ErrorStack As Stack(Of ValidationItem))
            ' These locals are reused by every check below, and objOldUnit is looked up again for
            ' each field so that messages quote limits in that field's own unit.
            Dim objTemp As Units.AMeasure = Nothing, objMaxValue As Units.AMeasure = Nothing, objOldUnit As Units.AUnit = Nothing

            '#1 ' By Products Temperature
            If UnitUtil.IsValidNumber(mobjByProductTemperature) Then
                ' The accepted by-product temperature range is 25 °C to 2000 °C inclusive, since
                ' only strictly greater or strictly smaller values are rejected.
                objTemp = New Temperature(25, Temperature.Unit.Celsius)
                objMaxValue = New Temperature(2000, Temperature.Unit.Celsius)
                If mobjByProductTemperature > objMaxValue Or mobjByProductTemperature < objTemp Then
                    ' The limits are reported in the unit the value currently uses; if its symbol
                    ' cannot be resolved, Celsius is used so the message still has a unit.
                    objOldUnit = UnitUtil.SymbolToUnit(mobjByProductTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If objOldUnit Is Nothing Then objOldUnit = Temperature.Unit.Celsius
                    ' Limits are converted into the user's unit and rounded to whole numbers; for
                    ' a field held in °F the message reads 77 to 3632 °F.
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_TEMPERATURE_BETWEEN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), FormatNumber(objMaxValue.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.ByProductTemperature_Form, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ' A non-numeric or missing temperature gets its own message instead of a range
                ' check, so no comparison is attempted on it.
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_TEMPERATURE_INVALID), enumSeverity.Errors, enumDirectFurnace.ByProductTemperature_Form, BaseEquipmentType.NONE))
                IsValid = False
            End If

            '#2 ' By Products Heat Capacities 
            If UnitUtil.IsValidNumber(mobjByProductHeatCapacityOutlet) Then
                ' The outlet heat capacity is checked whatever the category; zero passes and only
                ' negative values are rejected.
                objTemp = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                If mobjByProductHeatCapacityOutlet < objTemp Then
                    objOldUnit = UnitUtil.SymbolToUnit(mobjByProductHeatCapacityOutlet.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FUSION_SPECIFICHEAT_GREATER_THAN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.ByProductSpecificHeatOutlet, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FUSION_SPECIFICHEAT_INVALID), enumSeverity.Errors, enumDirectFurnace.ByProductSpecificHeatOutlet, BaseEquipmentType.NONE))
                IsValid = False
            End If

            '#3 ' By Products Flow rate 
            If UnitUtil.IsValidNumber(mobjByProductFlowrate) Then
                ' Zero flow is accepted, which the reset defaults rely on, because
                ' ResetByProductsValues sets the flow rate to 0 t/h.
                objTemp = New MassFlow(0, MassFlow.Unit.KiloPerMinute)
                If mobjByProductFlowrate < objTemp Then
                    objOldUnit = UnitUtil.SymbolToUnit(mobjByProductFlowrate.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FLOWRATE_GREATER_THAN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.ByProductFlowrate_Form, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FLOWRATE_INVALID), enumSeverity.Errors, enumDirectFurnace.ByProductFlowrate_Form, BaseEquipmentType.NONE))
                IsValid = False
            End If

            '#4 ' By Products Type Metal - Glass (Liquids)
            If menumByProductCategory = enumFurnaceMaterialFusionType.Fusion Then

                'Fusing latent heat of metal, glass or cement used
                If UnitUtil.IsValidNumber(mobjByProductFusingLatentHeat) Then
                    ' Reached only for the Fusion category; with the default SolidLiquid category
                    ' set by ResetByProductsValues, this check and the two after it are skipped
                    ' entirely.
                    objTemp = New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
                    If mobjByProductFusingLatentHeat < objTemp Then
                        objOldUnit = UnitUtil.SymbolToUnit(mobjByProductFusingLatentHeat.CurrentUnitSymbol, LatentHeat.Unit.BaseUnit)
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FUSION_LATENTHEAT_GREATER_THAN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.ByProductFusingLatentHeat, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FUSION_LATENTHEAT_INVALID), enumSeverity.Errors, enumDirectFurnace.ByProductFusingLatentHeat, BaseEquipmentType.NONE))
                    IsValid = False
                End If

                '#5 ' By Products Melting point
                If UnitUtil.IsValidNumber(mobjByProductFusionTemperature) Then
                    ' The melting point uses the same 25 °C to 2000 °C window as the by-product
                    ' temperature; the default of 1480 °C lies inside it.
                    objTemp = New Temperature(25, Temperature.Unit.Celsius)
                    objMaxValue = New Temperature(2000, Temperature.Unit.Celsius)
                    If mobjByProductFusionTemperature > objMaxValue Or mobjByProductFusionTemperature < objTemp Then
                        objOldUnit = UnitUtil.SymbolToUnit(mobjByProductFusionTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        If objOldUnit Is Nothing Then objOldUnit = Temperature.Unit.Celsius
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FUSION_MELTINGPOINT_BETWEEN, FormatNumber(objTemp.Value(objOldUnit, 0), 1, Nothing), FormatNumber(objMaxValue.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.ByProductMeltingPoint, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_FUSION_MELTINGPOINT_INVALID), enumSeverity.Errors, enumDirectFurnace.ByProductMeltingPoint, BaseEquipmentType.NONE))
                    IsValid = False
                End If

                '#6 ' By Products Heat Capacities - Fusing
                If UnitUtil.IsValidNumber(mobjByProductHeatCapacitySolid) Then
                    ' The solid heat capacity is validated only in the Fusion branch, even though
                    ' ResetByProductsValues always gives it a value of 0.49 kJ/kg°C.
                    objTemp = New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    If mobjByProductHeatCapacitySolid < objTemp Then
                        objOldUnit = UnitUtil.SymbolToUnit(mobjByProductHeatCapacitySolid.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_SPECIFICHEAT_GREATER_THAN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.ByProductSpecificHeatSolid, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_BYPRODUCT_SPECIFICHEAT_INVALID), enumSeverity.Errors, enumDirectFurnace.ByProductSpecificHeatSolid, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Checks the wall inputs used when the furnace has walls: covering surface, average
        ''' surface temperature, ambient temperature, emissivity and convection coefficient. Each
        ''' failure pushes one message and clears IsValid, in the same pattern as the by-product
        ''' checks.
        ''' </summary>
        Private Sub ValidateSurface(ByVal NameSuffix As String, ByVal ErrorStack As Stack(Of ValidationItem))
            Dim objTemp As Units.AMeasure = Nothing, objMaxValue As Units.AMeasure = Nothing, MinDecNbr As Decimal = Nothing, MaxDecNbr As Decimal = Nothing, objOldUnit As AUnit = Nothing

            ' When the furnace has no walls, every wall field is ignored and no messages are
            ' produced, whatever the stored values are.
            If mboolHasWalls Then
                '#1 'Walls Covering Surface
                If UnitUtil.IsValidNumber(mobjWallsCoveringSurface) Then
                    ' Only negative surfaces are rejected; because the limit is zero, the message
                    ' reads 0 in whatever area unit the field uses.
                    objTemp = New Surface(0, Surface.Unit.SquareMetre)
                    If mobjWallsCoveringSurface < objTemp Then
                        objOldUnit = UnitUtil.SymbolToUnit(mobjWallsCoveringSurface.CurrentUnitSymbol, Surface.Unit.Baseunit)
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_SURFACE_HIGHER_THAN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.WallsCoveringSurface, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_SURFACE_INVALID), enumSeverity.Errors, enumDirectFurnace.WallsCoveringSurface, BaseEquipmentType.NONE))
                    IsValid = False
                End If

                '#2 'Walls Average Temperature Surface
                If UnitUtil.IsValidNumber(mobjWallsAverageTemperatureSurface) Then
                    ' The average surface temperature must be at least 0 °C; for a field held in
                    ' °F the message quotes 32.
                    objTemp = New Temperature(0, Temperature.Unit.Celsius)
                    If mobjWallsAverageTemperatureSurface < objTemp Then
                        objOldUnit = UnitUtil.SymbolToUnit(mobjWallsAverageTemperatureSurface.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_AVERAGE_TEMPERATURE_SURFACE_GREATER_THAN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.WallsAverageTemperatureSurface, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_AVERAGE_TEMPERATURE_SURFACE_INVALID), enumSeverity.Errors, enumDirectFurnace.WallsAverageTemperatureSurface, BaseEquipmentType.NONE))
                    IsValid = False
                End If

                '#3 ' Walls Ambient Temperature
                If UnitUtil.IsValidNumber(mobjWallsAmbientTemperature) Then
                    ' Ambient temperatures down to -20 °C are allowed, which a °F field would
                    ' report as -4.
                    objTemp = New Temperature(-20, Temperature.Unit.Celsius)
                    If mobjWallsAmbientTemperature < objTemp Then
                        objOldUnit = UnitUtil.SymbolToUnit(mobjWallsAmbientTemperature.CurrentUnitSymbol, Temperature.Unit.Celsius)
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_AMBIENT_TEMPERATURE_GREATER_THAN, FormatNumber(objTemp.Value(objOldUnit), 0, Nothing), objOldUnit.Symbol), enumSeverity.Errors, enumDirectFurnace.WallsAmbientTemperature, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_AMBIENT_TEMPERATURE_INVALID), enumSeverity.Errors, enumDirectFurnace.WallsAmbientTemperature, BaseEquipmentType.NONE))
                    IsValid = False
                End If

                '#4 ' Walls Emissivity
                If IsValidNumber(mdecWallsEmissivity) Then
                    ' Emissivity is a plain decimal with no unit, so the message carries only the
                    ' bounds 0 and 1, both inclusive; the default of 0.95 passes.
                    MinDecNbr = 0
                    MaxDecNbr = 1
                    If mdecWallsEmissivity > MaxDecNbr Or mdecWallsEmissivity < MinDecNbr Then
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_EMISSIVITY_BETWEEN, FormatNumber(MinDecNbr, 0, Nothing), FormatNumber(MaxDecNbr, 0, Nothing)), enumSeverity.Errors, enumDirectFurnace.WallsEmissivity, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_EMISSIVITY_INVALID), enumSeverity.Errors, enumDirectFurnace.WallsEmissivity, BaseEquipmentType.NONE))
                    IsValid = False
                End If

                '#5 'Walls Convection coefficient
                If IsValidNumber(mdecWallsConvectionCoefficient) Then
                    ' The convection coefficient must lie between 1 and 50 inclusive; the default
                    ' of 7.44 from ResetWallsValues falls inside this range.
                    MinDecNbr = 1
                    MaxDecNbr = 50
                    If mdecWallsConvectionCoefficient > MaxDecNbr Or mdecWallsConvectionCoefficient < MinDecNbr Then
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_CONVECTION_COEFFICIENT_BETWEEN, FormatNumber(MinDecNbr, 0, Nothing), FormatNumber(MaxDecNbr, 0, Nothing)), enumSeverity.Errors, enumDirectFurnace.WallsConvectionCoefficient, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_WALLS_CONVECTION_COEFFICIENT_INVALID), enumSeverity.Errors, enumDirectFurnace.WallsConvectionCoefficient, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            End If
        End Sub

        'Sub for default values  from TCS_USER_DEFINED.VB
        Public Sub ResetFusingValues() Implements IDirectFurnace.ResetFusingValues
            'Default value glass
            mobjFusingLatentHeat = New LatentHeat(270, LatentHeat.Unit.KiloJouleKilo)
            ' These fields are separate from the by-product fusing fields, which
            ' ResetByProductsValues and ResetByProductsFusingValues set to the same 270 kJ/kg and
            ' 1480 °C.
            mobjFusingTemperature = New Temperature(1480, Temperature.Unit.Celsius)
        End Sub

        Public Sub ResetInjectingAirValues() Implements IDirectFurnace.ResetInjectingAirValues
            ' Air injection defaults to 25 °C, with a humidity of 0.02 g per g of dry air also
            ' referenced to 25 °C.
            mobjAirInjectionTemperature = New Temperature(25, Temperature.Unit.Celsius)
            mobjAirInjectionAbsoluteHumidity = New AirSteam.Units.Humidity(0.02, AirSteam.Units.Humidity.Unit.GramPerGramDry, New Temperature(25, Temperature.Unit.Celsius))
            ' Injection flow starts at zero, so no air mass is added until a flow is entered.
            mobjAirInjectionFlowrate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
        End Sub

        Public Sub ResetInjectingO2Values() Implements IDirectFurnace.ResetInjectingO2Values
            ' O2 purity is stored as a plain number on a 0 to 100 scale, starting at 100.
            mdecO2InjectionPurity = 100
            mobjO2InjectionTemperature = New Temperature(25, Temperature.Unit.Celsius)
            mobjO2InjectionFlowrate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
        End Sub

        Public Sub ResetByProductsValues() Implements IDirectFurnace.ResetByProductsValues
            ' 1100 °C lies inside the 25 °C to 2000 °C range checked by
            ' ValidateByProductInformation, so a freshly reset furnace passes that check.
            mobjByProductTemperature = New Temperature(1100, Temperature.Unit.Celsius)
            mobjByProductHeatCapacitySolid = New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            ' The flow is reset in metric tonnes per hour, unlike the kg/s flows of the injection
            ' groups; a value of 0 passes validation in any unit.
            mobjByProductFlowrate = New MassFlow(0, MassFlow.Unit.MetricTonPerHour)

            'Default Byproduct material = glass'
            mobjByProductFusingLatentHeat = New LatentHeat(270, LatentHeat.Unit.KiloJouleKilo)
            ' These defaults for melting point, latent heat and outlet heat capacity are set even
            ' though the SolidLiquid category chosen below causes the fusion-only checks to be
            ' skipped.
            mobjByProductFusionTemperature = New Temperature(1480, Temperature.Unit.Celsius)
            mobjByProductHeatCapacityOutlet = New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            ' Setting SolidLiquid here means ValidateByProductInformation skips the latent heat,
            ' melting point and solid heat capacity checks until the category is changed to
            ' Fusion.
            menumByProductCategory = enumFurnaceMaterialFusionType.SolidLiquid
        End Sub

        Public Sub ResetByProductsFusingValues() Implements IDirectFurnace.ResetByProductsFusingValues
            ' Resets only the three fusion-related fields, leaving temperature, flow rate, outlet
            ' heat capacity and category unchanged, so it can be used when switching categories
            ' without losing other entries.
            mobjByProductFusingLatentHeat = New LatentHeat(270, LatentHeat.Unit.KiloJouleKilo)
            mobjByProductFusionTemperature = New Temperature(1480, Temperature.Unit.Celsius)
            mobjByProductHeatCapacitySolid = New SpecificHeat(0.49, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        End Sub

        Public Sub ResetWallsValues() Implements IDirectFurnace.ResetWallsValues
            ' Every wall default here satisfies ValidateSurface: 40 °C ambient is above -20 °C, 70
            ' °C average is above 0 °C, and the surface is positive.
            mobjWallsAmbientTemperature = New Temperature(40, Temperature.Unit.Celsius)
            mobjWallsAverageTemperatureSurface = New Temperature(70, Temperature.Unit.Celsius)
            ' The surface is stored in square feet; the validator compares it against 0 m² and
            ' reports limits in the field's own unit.
            mobjWallsCoveringSurface = New Surface(8000, Surface.Unit.SquareFeet)
            ' The material choice and the emissivity number are set together, but ValidateSurface
            ' checks only the numeric emissivity.
            menumWallsMaterialEmissivity = enumEmissivity.Material1
            mdecWallsEmissivity = 0.95
            mdecWallsConvectionCoefficient = 7.44
        End Sub

        Public Sub ResetSteamValues() Implements IDirectFurnace.ResetSteamValues
            ' Steam flow starts at zero, with 100 kPa pressure and 10 °C superheat, expressed as a
            ' temperature difference rather than an absolute temperature.
            mobjSteamFlowRate = New MassFlow(0, MassFlow.Unit.KiloPerSecond)
            mobjSteamPressure = New Pressure(100, Pressure.Unit.KiloPascal)
            mobjSteamSuperheat = New DeltaTemperature(10, DeltaTemperature.Unit.Celsius)
            ' Efficiency is stored as a plain number on a 0 to 100 scale, starting at 90.
            mdecSteamEfficiency = 90
        End Sub

        Public Sub ResetOtherEnergySourceValues() Implements IDirectFurnace.ResetOtherEnergySourceValues
            ' Other energy sources default to a zero heat load in kW.
            mobjOtherEnergySources = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        End Sub
#End Region

    End Class
End Namespace
