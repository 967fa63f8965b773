' Validates a direct furnace's load data and its child collections by pushing a ValidationItem
' onto the caller's stack for each problem found and setting IsValid to False for errors.
' ValidateFurnaceLoadInformation first checks that each input is a valid number and then tests it
' against bounds built in fixed units. The bound it reports is converted into the unit the input
' currently uses. The three collection validators pass the same NameSuffix and stack to each
' child's own ValidateEquipment. Nothing here sets IsValid back to True, so its value builds up
' over every check that runs.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.UtilModule
Imports GalviNor.Units
Imports GalviNor.Units.UnitUtil
Imports GalviNor.Integration.Framework.BaseFramework

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class DirectFurnace
        Inherits BaseEquipment
        Implements IDirectFurnace

#Region " Constants "
#End Region

#Region " Variables "

        'reaction information

        'additional materials

#End Region

#Region " Methods "
        ''' <summary>
        ''' Each field is handled the same way: an unusable number pushes the field's "invalid"
        ''' message, and a number outside its bounds pushes a "higher than" or "between" message
        ''' that quotes the bounds. Both messages for a field share one numeric code (31 for latent
        ''' heat up to 47 for O2), so a consumer can link either message to the same input. Items
        ''' are pushed in the order the checks run, so popping the stack returns the last check's
        ''' item first.
        ''' </summary>
        Private Sub ValidateFurnaceLoadInformation(ByVal NameSuffix As String, ByVal ErrorStack As Stack(Of ValidationItem))
            ' These three locals are reused by every check. objMaxValue is only read directly
            ' after the same block has reassigned it, so a value left over from an earlier field
            ' never reaches a later comparison.
            Dim objMinValue As AMeasure = Nothing
            Dim objMaxValue As AMeasure = Nothing
            Dim objUnit As AUnit = Nothing
            'fusing
            If mboolIsFusing Then
                'latent heat
                If UnitUtil.IsValidNumber(mobjFusingLatentHeat) Then
                    ' Latent heat only needs to be at least 0 kJ/kg. The test is a strict
                    ' less-than, so a value of exactly zero passes.
                    objMinValue = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
                    If mobjFusingLatentHeat < objMinValue Then
                        ' The message shows the bound in the unit the entered value is held in,
                        ' found from its current symbol. When the symbol cannot be matched, kJ/kg
                        ' is used instead so that Value and Symbol are never called on Nothing.
                        objUnit = SymbolToUnit(mobjFusingLatentHeat.CurrentUnitSymbol, LatentHeat.Unit.BaseUnit)
                        If objUnit Is Nothing Then objUnit = LatentHeat.Unit.KiloJouleKilo
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUSING_LATENT_HEAT_HIGHER_THAN, _
                                                                                    GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 31, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUSING_LATENT_HEAT_INVALID), enumSeverity.Errors, 31, BaseEquipmentType.NONE))
                    IsValid = False
                End If
                If UnitUtil.IsValidNumber(mobjFusingTemperature) Then
                    objMinValue = New Temperature(25, Temperature.Unit.Celsius)
                    objMaxValue = New Temperature(2000, Temperature.Unit.Celsius)
                    ' Both bounds are inclusive, so 25 °C and 2000 °C both pass. If the value is
                    ' held in Fahrenheit, the message converts the bounds and reads 77 to 3632
                    ' instead of 25 to 2000.
                    If mobjFusingTemperature > objMaxValue Or mobjFusingTemperature < objMinValue Then
                        objUnit = SymbolToUnit(mobjFusingTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                        If objUnit Is Nothing Then objUnit = Temperature.Unit.Celsius
                        ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUSING_TEMPERATURE_BETWEEN, _
                                                                                    GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), GalviNor.Util.UtilModule.FormatNumber(objMaxValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 32, BaseEquipmentType.NONE))
                        IsValid = False
                    End If
                Else
                    ' An unusable fusing temperature and an out-of-range one both report code 32.
                    ' Only the message text tells the two cases apart.
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FUSING_TEMPERATURE_INVALID), enumSeverity.Errors, 32, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            End If

            'flow load in
            If UnitUtil.IsValidNumber(mobjFlowLoadIn) Then
                ' A mass flow may be zero but not negative, so a flow of -0.1 kg/s pushes the
                ' "higher than" message with a bound of 0.
                objMinValue = New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
                If mobjFlowLoadIn < objMinValue Then
                    objUnit = SymbolToUnit(mobjFlowLoadIn.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = MassFlow.Unit.KiloPerSecond
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLOW_LOAD_IN_HIGHER_THAN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 33, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLOW_LOAD_IN_INVALID), enumSeverity.Errors, 33, BaseEquipmentType.NONE))
                IsValid = False
            End If
            'flow load out
            If UnitUtil.IsValidNumber(mobjFlowLoadOut) Then
                ' This uses the same rule as the inlet flow: zero or more, with no upper bound. It
                ' reports code 34 instead of 33.
                objMinValue = New MassFlow(0D, MassFlow.Unit.KiloPerSecond)
                If mobjFlowLoadOut < objMinValue Then
                    objUnit = SymbolToUnit(mobjFlowLoadOut.CurrentUnitSymbol, MassFlow.Unit.KiloPerSecond)
                    If objUnit Is Nothing Then objUnit = MassFlow.Unit.KiloPerSecond
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLOW_LOAD_OUT_HIGHER_THAN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 34, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_FLOW_LOAD_OUT_INVALID), enumSeverity.Errors, 34, BaseEquipmentType.NONE))
                IsValid = False
            End If
            'temp in
            If UnitUtil.IsValidNumber(mobjTemperatureIn) Then
                ' The inlet temperature has only a lower bound of -20 °C, unlike the outlet and
                ' fusing temperatures, which are also capped. An inlet of -25 °C fails, and an
                ' inlet of 3000 °C passes this check.
                objMinValue = New Temperature(-20, Temperature.Unit.Celsius)
                If mobjTemperatureIn < objMinValue Then
                    objUnit = SymbolToUnit(mobjTemperatureIn.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = Temperature.Unit.Celsius
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_TEMPERATURE_IN_HIGHER_THAN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 35, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_TEMPERATURE_IN_INVALID), enumSeverity.Errors, 35, BaseEquipmentType.NONE))
                IsValid = False
            End If
            'temp out
            If UnitUtil.IsValidNumber(mobjTemperatureOut) Then
                ' The outlet temperature uses the same inclusive 25 to 2000 °C window as the
                ' fusing temperature, but it reports code 37.
                objMinValue = New Temperature(25, Temperature.Unit.Celsius)
                objMaxValue = New Temperature(2000, Temperature.Unit.Celsius)
                If mobjTemperatureOut > objMaxValue Or mobjTemperatureOut < objMinValue Then
                    objUnit = SymbolToUnit(mobjTemperatureOut.CurrentUnitSymbol, Temperature.Unit.Celsius)
                    If objUnit Is Nothing Then objUnit = Temperature.Unit.Celsius
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_TEMPERATURE_OUT_BETWEEN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), GalviNor.Util.UtilModule.FormatNumber(objMaxValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 37, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_TEMPERATURE_OUT_INVALID), enumSeverity.Errors, 37, BaseEquipmentType.NONE))
                IsValid = False
            End If
            'humidity in
            If UnitUtil.IsValidNumber(mobjHumidityIn) Then
                ' Humidity is bounded from 0 to 100 in the Wet unit, both inclusive. Unlike the
                ' other checks, its bounds are formatted with 1 as the second FormatNumber
                ' argument instead of 0.
                objMinValue = New DryWet(0D, DryWet.Unit.Wet)
                objMaxValue = New DryWet(100, DryWet.Unit.Wet)
                If mobjHumidityIn > objMaxValue Or mobjHumidityIn < objMinValue Then
                    objUnit = SymbolToUnit(mobjHumidityIn.CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = DryWet.Unit.Wet
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_HUMIDITY_IN_BETWEEN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 1), GalviNor.Util.UtilModule.FormatNumber(objMaxValue.Value(objUnit), 1), objUnit.Symbol), enumSeverity.Errors, 38, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_HUMIDITY_IN_INVALID), enumSeverity.Errors, 38, BaseEquipmentType.NONE))
                IsValid = False
            End If
            'humidity out
            If UnitUtil.IsValidNumber(mobjHumidityOut) Then
                objMinValue = New DryWet(0D, DryWet.Unit.Wet)
                objMaxValue = New DryWet(100, DryWet.Unit.Wet)
                If mobjHumidityOut > objMaxValue Or mobjHumidityOut < objMinValue Then
                    objUnit = SymbolToUnit(mobjHumidityOut.CurrentUnitSymbol, DryWet.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = DryWet.Unit.Wet
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_HUMIDITY_OUT_BETWEEN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 1), GalviNor.Util.UtilModule.FormatNumber(objMaxValue.Value(objUnit), 1), objUnit.Symbol), enumSeverity.Errors, 39, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_HUMIDITY_OUT_INVALID), enumSeverity.Errors, 39, BaseEquipmentType.NONE))
                IsValid = False
            End If
            'relations between humidity in and humidityout
            If UnitUtil.AreValidNumbers(mobjHumidityIn, mobjHumidityOut) Then
                If mobjHumidityIn < mobjHumidityOut Then
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_HUMIDITY_OUT_GREATER_THAN_IN), enumSeverity.Warning, 39, BaseEquipmentType.NONE))
                End If
            End If

            'cp in
            If UnitUtil.IsValidNumber(mobjCpIn) Then
                ' The inlet specific heat must not be negative, checked against 0 kJ/(kg·°C), and
                ' zero is accepted.
                objMinValue = New SpecificHeat(0D, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                If mobjCpIn < objMinValue Then
                    objUnit = SymbolToUnit(mobjCpIn.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = SpecificHeat.Unit.KiloJoulePerKilogramCelsius
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_CP_IN_HIGHER_THAN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 40, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_CP_IN_INVALID), enumSeverity.Errors, 40, BaseEquipmentType.NONE))
                IsValid = False
            End If

            'cp out 
            If UnitUtil.IsValidNumber(mobjCpOut) Then
                ' The outlet specific heat uses the same non-negative rule and reports code 41.
                objMinValue = New SpecificHeat(0D, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                If mobjCpOut < objMinValue Then
                    objUnit = SymbolToUnit(mobjCpOut.CurrentUnitSymbol, SpecificHeat.Unit.BaseUnit)
                    If objUnit Is Nothing Then objUnit = SpecificHeat.Unit.KiloJoulePerKilogramCelsius
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_CP_OUT_HIGHER_THAN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(objMinValue.Value(objUnit), 0), objUnit.Symbol), enumSeverity.Errors, 41, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_CP_OUT_INVALID), enumSeverity.Errors, 41, BaseEquipmentType.NONE))
                IsValid = False
            End If

            'material reacting percentage
            If GalviNor.Util.UtilModule.IsValidNumber(mdecMaterialPercentageReacting) Then
                Dim decMin As Decimal = 0D
                Dim decMax As Decimal = 100D
                If mdecMaterialPercentageReacting > decMax Or mdecMaterialPercentageReacting < decMin Then
                    ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_MATERIAL_REACTING_PERCENTAGE_BETWEEN, _
                                                                                GalviNor.Util.UtilModule.FormatNumber(decMin, 0), GalviNor.Util.UtilModule.FormatNumber(decMax, 0)), enumSeverity.Errors, 42, BaseEquipmentType.NONE))
                    IsValid = False
                End If
            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_MATERIAL_REACTING_PERCENTAGE_INVALID), enumSeverity.Errors, 42, BaseEquipmentType.NONE))
                IsValid = False
            End If
            'material energy released
            If UnitUtil.IsValidNumber(mobjMaterialEnergyReleased) Then

            Else
                ' Energy released is only checked for being a usable number. Any usable value,
                ' whether negative, zero or positive, adds nothing to the stack.
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_MATERIAL_ENERGY_RELEASED_INVALID), enumSeverity.Errors, 43, BaseEquipmentType.NONE))
                IsValid = False
            End If

            ' The CO, CO2 and O2 amounts are plain Decimals, each checked only for being a usable
            ' number. They report codes 45, 46 and 47 respectively, with no range limit.
            If GalviNor.Util.UtilModule.IsValidNumber(mdecCOReleased) Then

            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_CO_INVALID), enumSeverity.Errors, 45, BaseEquipmentType.NONE))
                IsValid = False
            End If
            If GalviNor.Util.UtilModule.IsValidNumber(mdecCO2Released) Then

            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_CO2_INVALID), enumSeverity.Errors, 46, BaseEquipmentType.NONE))
                IsValid = False
            End If
            If GalviNor.Util.UtilModule.IsValidNumber(mdecO2Released) Then

            Else
                ErrorStack.Push(New ValidationItem(NameSuffix, ResourcesUtil.GetString(STR_O2_INVALID), enumSeverity.Errors, 47, BaseEquipmentType.NONE))
                IsValid = False
            End If

        End Sub
        ''' <summary>
        ''' A list that is Nothing is skipped without pushing any item. Otherwise each entry
        ''' validates itself in list order and pushes its findings onto the same stack under the
        ''' same NameSuffix. Any effect on validity comes from the entry's own ValidateEquipment.
        ''' </summary>
        Private Sub ValidateAdditionalMaterialInformation(ByVal NameSuffix As String, ByVal ErrorStack As Stack(Of ValidationItem))
            If marrAdditionalMaterialInformations Is Nothing Then Return
            For Each objItem As IDirectFurnaceAdditionalMaterialInformation In marrAdditionalMaterialInformations
                objItem.ValidateEquipment(NameSuffix, ErrorStack)
            Next
        End Sub
        Private Sub ValidateOpeningInformation(ByVal NameSuffix As String, ByVal ErrorStack As Stack(Of ValidationItem))
            ' Openings are validated only when the list exists and HasOpenings is True. Checking
            ' for Nothing first means the loop never runs over a missing list, while a False
            ' HasOpenings skips even a list that holds entries.
            If marrOpenings Is Nothing Then Return
            If HasOpenings Then
                For Each objItem As IDirectFurnaceOpening In marrOpenings
                    objItem.ValidateEquipment(NameSuffix, ErrorStack)
                Next
            End If
        End Sub
        ''' <summary>
        ''' Cooling circuits follow the same gating as openings: a missing list returns at once, and
        ''' entries are validated only when HasCoolingSystems is True.
        ''' </summary>
        Private Sub ValidateCoolingCircuitInformation(ByVal NameSuffix As String, ByVal ErrorStack As Stack(Of ValidationItem))
            If marrCoolingCircuits Is Nothing Then Return
            If HasCoolingSystems Then
                For Each objItem As IDirectFurnaceCoolingCircuit In marrCoolingCircuits
                    objItem.ValidateEquipment(NameSuffix, ErrorStack)
                Next
            End If
        End Sub
#End Region


    End Class
End Namespace
