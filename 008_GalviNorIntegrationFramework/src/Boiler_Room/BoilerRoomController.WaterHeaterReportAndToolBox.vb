' Builds the water heater section of a MigraDoc report and manages the boiler room controller's
' toolbox. The report method looks up the named heater in both the base and the proposed boiler
' room. It fills lists of InputLine rows that hold the two values side by side, passes each list
' to ReportUtil.BuildTable_Input, then computes actual results for both heaters and renders them
' through ReportUtil.BuildTable_Results. The toolbox methods share the mobjControllerToolBox
' field: CreateControllerToolBox builds it and wires its ItemClick event, RefreshControllerToolBox
' updates which items are enabled depending on whether a boiler exists, and ToolBoxItem_Click
' dispatches on the clicked item's localized text.
Imports MigraDocCore.DocumentObjectModel

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Reporting

Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.ucToolBox
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits AUtilityController
        Implements IHRToBoilerTunnel
        Implements IDeaeratorFormController
        Implements IEconomizerFormController
        Implements IBoilerFormController
        Implements IWaterheaterFormController
        Implements IFlashCondenserFormController

#Region "Waterheater"

#Region "Reporting"
        ''' <summary>
        ''' Appends one water heater's inputs and results to Document and returns it. Because
        ''' Document is ByRef and every table builder's return value is assigned back to it, the
        ''' caller's variable ends up pointing to the same returned document.
        ''' </summary>
        Private Function WaterheaterGenerateReport(ByRef Document As Document, WaterheaterName As String, ReportType As enumReportType) As Document

            ' Reused for every heading paragraph so that a line break can be appended after each
            ' one.
            Dim currentParagraph As Paragraph = Nothing

            Dim baseWaterheater As Boiler_Room.WaterHeater_System.IWaterHeater = Nothing
            Dim PropWaterheater As Boiler_Room.WaterHeater_System.IWaterHeater = Nothing

            ' The heater is looked up by name in each boiler room separately, so it can exist in
            ' only the base room, only the proposed room, or both; each column below handles a
            ' missing heater on its own.
            baseWaterheater = mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Find(WaterheaterName)
            PropWaterheater = mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters.Find(WaterheaterName)

            ' With neither heater present there is nothing to report, so the document is returned
            ' untouched. Past this point at least one heater is non-Nothing, which is what lets
            ' the later If(baseWaterheater, PropWaterheater) expressions be dereferenced.
            If baseWaterheater Is Nothing And PropWaterheater Is Nothing Then Return Document

            ' cell contents
            Dim textContent As String

            'EQUIPMENT NAME
            textContent = String.Format("{0} - {1} {2}",
                                        ResourcesUtil.GetString(STR_BOILER_SYSTEM),
                                        ResourcesUtil.GetString(1904),
                                        WaterheaterName)

            ' Headings go into the document's last section, so the caller must have added a
            ' section first; the style names passed here must match styles defined in the
            ' document.
            currentParagraph = Document.LastSection.AddParagraph(textContent, "Equipments")
            currentParagraph.AddLineBreak()
            currentParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1200), "Equipment sub section")
            currentParagraph.AddLineBreak()
            '========================================================
            ' SYSTEM OPERATION
            '========================================================
            ' Setting the table for inputs
            Dim SystemsInputLines As New List(Of InputLine)
            Dim WaterheaterInputLine As InputLine

            ' "---" is the placeholder shown in a column whose heater does not exist in that
            ' boiler room.
            Dim BaseParam As String = "---"
            Dim PropParam As String = "---"


            ' Heating type is derived from two flags: Direct with LoopWithExchanger gives
            ' DirectContactLoop, Direct without it gives DirectContactNoLoop, and not Direct gives
            ' Indirect whatever LoopWithExchanger holds.
            If baseWaterheater IsNot Nothing Then
                If baseWaterheater.Direct Then
                    If baseWaterheater.LoopWithExchanger Then
                        BaseParam = Boiler_Room.WaterHeater_System.WaterHeater.HeatingTypeToString(WaterHeater_System.enumWaterheaterHeatingType.DirectContactLoop)
                    Else
                        BaseParam = Boiler_Room.WaterHeater_System.WaterHeater.HeatingTypeToString(WaterHeater_System.enumWaterheaterHeatingType.DirectContactNoLoop)
                    End If
                Else
                    BaseParam = Boiler_Room.WaterHeater_System.WaterHeater.HeatingTypeToString(WaterHeater_System.enumWaterheaterHeatingType.Indirect)
                End If
            End If

            ' Same mapping as for the base heater, applied to the proposed heater's flags to fill
            ' the second column.
            If PropWaterheater IsNot Nothing Then
                If PropWaterheater.Direct Then
                    If PropWaterheater.LoopWithExchanger Then
                        PropParam = Boiler_Room.WaterHeater_System.WaterHeater.HeatingTypeToString(WaterHeater_System.enumWaterheaterHeatingType.DirectContactLoop)
                    Else
                        PropParam = Boiler_Room.WaterHeater_System.WaterHeater.HeatingTypeToString(WaterHeater_System.enumWaterheaterHeatingType.DirectContactNoLoop)
                    End If
                Else
                    PropParam = Boiler_Room.WaterHeater_System.WaterHeater.HeatingTypeToString(WaterHeater_System.enumWaterheaterHeatingType.Indirect)
                End If
            End If

            ' Each InputLine takes a label, a unit symbol (empty when there is none), then the
            ' base and proposed values, in that order.
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1943), "", BaseParam, PropParam)
            SystemsInputLines.Add(WaterheaterInputLine)


            ' Fuel is cast to INameID only to read its display name; a missing heater keeps the
            ' "---" placeholder.
            BaseParam = If(baseWaterheater Is Nothing, "---", CType(baseWaterheater.Fuel, INameID).Name)
            PropParam = If(PropWaterheater Is Nothing, "---", CType(PropWaterheater.Fuel, INameID).Name)

            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1205), "", BaseParam, PropParam)
            SystemsInputLines.Add(WaterheaterInputLine)

            ' The unit manager may return Nothing for a quantity; falling back to the quantity's
            ' base unit keeps unt.Symbol and the Value(unt) conversions from failing, so the
            ' symbol and the converted numbers always agree.
            Dim unt As AMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 25)
            If unt Is Nothing Then unt = MassFlow.Unit.BaseUnit
            ' For a missing heater Decimal.MaxValue is passed to FormatNumber in place of a
            ' measured value; the final argument is the number of decimals to display.
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1306), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.Flow.Value(unt)), 1), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.Flow.Value(unt)), 1))
            SystemsInputLines.Add(WaterheaterInputLine)

            unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 3)
            If unt Is Nothing Then unt = Temperature.Unit.BaseUnit
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1936), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.FlowTemperatureReturn.Value(unt)), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.FlowTemperatureReturn.Value(unt)), 0))
            SystemsInputLines.Add(WaterheaterInputLine)

            unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 4)
            If unt Is Nothing Then unt = Temperature.Unit.BaseUnit
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1937), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.FlowTemperatureOut.Value(unt)), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.FlowTemperatureOut.Value(unt)), 0))
            SystemsInputLines.Add(WaterheaterInputLine)

            ' Return percentage is printed with a literal "%" and is read directly, with no unit
            ' conversion.
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1935), "%", UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.ReturnPercentage), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.ReturnPercentage), 2))
            SystemsInputLines.Add(WaterheaterInputLine)

            unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 24)
            If unt Is Nothing Then unt = Temperature.Unit.BaseUnit
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1934), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.MakeupWaterTemperature.Value(unt)), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.MakeupWaterTemperature.Value(unt)), 0))
            SystemsInputLines.Add(WaterheaterInputLine)

            ' Operating hours are also unconverted and labelled with a literal "h".
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1212), "h", UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.OperatingHours), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.OperatingHours), 0))
            SystemsInputLines.Add(WaterheaterInputLine)


            'Create Table for equipment operation
            Document = ReportUtil.BuildTable_Input(Document, SystemsInputLines)

            '========================================================
            ' Combustion operation
            '========================================================
            'Create a new list of inputLine for each new table
            SystemsInputLines = New List(Of InputLine)
            currentParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1946), "Equipment sub section")
            currentParagraph.AddLineBreak()

            unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 27)
            ' Unlike the other temperature rows, this one falls back to Celsius rather than to the
            ' temperature base unit.
            If unt Is Nothing Then unt = Temperature.Unit.Celsius
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1214), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.CombustionairTemperature.Value(unt)), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.CombustionairTemperature.Value(unt)), 0))
            SystemsInputLines.Add(WaterheaterInputLine)

            ' combustion air humidity
            unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 9)
            If unt Is Nothing Then unt = AirSteam.Units.Humidity.Unit.BaseUnit
            ' Humidity precision is derived from the unit itself: DecimalPrecisionBonus minus one
            ' decimals, applied to both columns.
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1215), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.CombustionAirHumidity.Value(unt)), unt.DecimalPrecisionBonus - 1), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.CombustionAirHumidity.Value(unt)), unt.DecimalPrecisionBonus - 1))
            SystemsInputLines.Add(WaterheaterInputLine)

            ' Both columns follow the base heater's excess-air method, including the row label (the
            ' proposed heater's when there is no base heater). Method 0 reports excess air directly;
            ' any other method reports the flue-gas O2 percentage for both heaters.
            If If(baseWaterheater, PropWaterheater).Combustion.ExcessAirCalculation = CType(0, ExcessAirCalculation) Then
                ' Row label comes from the method value 0 and both columns show
                ' Combustion.ExcessAir to two decimals.
                WaterheaterInputLine = New InputLine(ExcessAirCalculationToString(CType(0, ExcessAirCalculation)), "%", UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.Combustion.ExcessAir), 2), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.Combustion.ExcessAir), 2))
            Else
                ' Row label is the selected heater's method name and both columns show
                ' Combustion.FlueGasO2Percentage instead, even if the other heater uses a
                ' different method.
                WaterheaterInputLine = New InputLine(ExcessAirCalculationToString(If(baseWaterheater, PropWaterheater).Combustion.ExcessAirCalculation), "%", UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.Combustion.FlueGasO2Percentage), 2), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.Combustion.FlueGasO2Percentage), 2))
            End If

            SystemsInputLines.Add(WaterheaterInputLine)

            unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 10)
            If unt Is Nothing Then unt = Temperature.Unit.BaseUnit
            ' Final flue gas temperature is converted to the chosen unit and shown without
            ' decimals.
            WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(STR_FLUE_GAS_TEMP), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.FlueGasFinalTemperature.Value(unt)), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.FlueGasFinalTemperature.Value(unt)), 0))
            SystemsInputLines.Add(WaterheaterInputLine)

            '========================================================
            ' Waterheater optional radiation informations
            '========================================================
            If If(baseWaterheater, PropWaterheater).IsUsingOptionalRadiationInformation Then
                'Create Table for Combustion operation
                Document = ReportUtil.BuildTable_Input(Document, SystemsInputLines)

                ' The combustion rows are written out here before the list is replaced. Without
                ' this call they would be lost, because only the radiation rows reach the final
                ' table below. When the base heater (or, with no base heater, the proposed one) does
                ' not use radiation data, the combustion rows stay in the list and that final table
                ' renders them instead.
                SystemsInputLines = New List(Of InputLine)
                ' The radiation heading is added only on this branch, after the combustion table,
                ' so it sits directly above the radiation rows.
                currentParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1951), "Equipment sub section")
                currentParagraph.AddLineBreak()

                unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 11)
                ' Radiation surface falls back to the surface base unit and is shown with one
                ' decimal.
                If unt Is Nothing Then unt = Surface.Unit.Baseunit
                WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1948), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.RadiationSurface.Value(unt)), 1), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.RadiationSurface.Value(unt)), 1))
                SystemsInputLines.Add(WaterheaterInputLine)

                unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 12)
                If unt Is Nothing Then unt = Temperature.Unit.BaseUnit
                WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1949), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.RadiationTemperature.Value(unt)), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.RadiationTemperature.Value(unt)), 0))
                SystemsInputLines.Add(WaterheaterInputLine)

                unt = mobjUnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 26)
                If unt Is Nothing Then unt = Temperature.Unit.BaseUnit
                WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1958), unt.Symbol, UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.AmbiantTemperature.Value(unt)), 0), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.AmbiantTemperature.Value(unt)), 0))
                SystemsInputLines.Add(WaterheaterInputLine)

                ' Emissivity factor has no unit, so the symbol column is left empty.
                WaterheaterInputLine = New InputLine(ResourcesUtil.GetString(1950), "", UtilModule.FormatNumber(If(baseWaterheater Is Nothing, Decimal.MaxValue, baseWaterheater.EmissivityFactor), 2), UtilModule.FormatNumber(If(PropWaterheater Is Nothing, Decimal.MaxValue, PropWaterheater.EmissivityFactor), 2))
                SystemsInputLines.Add(WaterheaterInputLine)

            End If

            '========================================================
            'Create Table for the last input section
            Document = ReportUtil.BuildTable_Input(Document, SystemsInputLines)

            ' Results are calculated on demand here rather than read from stored values, once per
            ' heater.
            Dim baseWHActualResults As structWaterHeaterActualResults
            Dim propWHActualResults As structWaterHeaterActualResults
            Dim waterheaterstructWaterHeaterLineNodes As structWaterHeaterLineNodes

            ' The second argument is False for the base heater and True for the proposed one; a
            ' heater that was not found is still passed in as Nothing.
            baseWHActualResults = WaterheaterCalculateActualResults(baseWaterheater, False)
            propWHActualResults = WaterheaterCalculateActualResults(PropWaterheater, True)
            ' Line nodes are built from both result sets plus this controller, so each node holds
            ' the base and proposed figures for one result row.
            waterheaterstructWaterHeaterLineNodes = New structWaterHeaterLineNodes(baseWHActualResults, propWHActualResults, Me)

            ' List of LineNode object
            Dim listLineNode As List(Of AbstractLineNode)

            ' Rows of the results table follow the order in which nodes are added to this list:
            ' efficiency, fuel use, energy available, CO2 emission and annual cost.
            listLineNode = New List(Of AbstractLineNode)

            listLineNode.Add(waterheaterstructWaterHeaterLineNodes.Efficiency)
            listLineNode.Add(waterheaterstructWaterHeaterLineNodes.FuelConsumption)
            listLineNode.Add(waterheaterstructWaterHeaterLineNodes.TotalEnergyAvailable)
            listLineNode.Add(waterheaterstructWaterHeaterLineNodes.CO2Emission)
            listLineNode.Add(waterheaterstructWaterHeaterLineNodes.AnnualCost)

            ' The results heading is written before the results table so that it appears above it.
            currentParagraph = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_RESULTS), "Equipment sub section")
            currentParagraph.AddLineBreak()

            'Create Table for results
            Document = ReportUtil.BuildTable_Results(Document, listLineNode)

            Return Document
        End Function
#End Region

#End Region

#Region "Toolbox"
        ''' <summary>
        ''' Returns the controller's toolbox, creating it when needed. With Reinitialize set, the
        ''' existing toolbox is torn down first so that a new one is built from scratch.
        ''' </summary>
        Public Overrides Function CreateControllerToolBox(Optional Reinitialize As Boolean = False) As CustomControl.ucToolBox
            If Reinitialize Then
                If mobjControllerToolBox IsNot Nothing Then
                    ' The handler is removed before Dispose so that the disposed control no longer
                    ' holds a reference to this controller. A new delegate built from the same
                    ' method and target matches the one added earlier.
                    RemoveHandler mobjControllerToolBox.ItemClick, New ucToolBox.ItemClickEventHandler(AddressOf ToolBoxItem_Click)
                    mobjControllerToolBox.Dispose()
                End If
                ' Clearing the field forces the creation branch below to run.
                mobjControllerToolBox = Nothing
            End If

            ' An existing toolbox is reused; only its enabled states are brought up to date before
            ' it is returned.
            If mobjControllerToolBox IsNot Nothing Then
                RefreshControllerToolBox()
                Return mobjControllerToolBox
            Else
                ' The new toolbox takes the main controller's colour theme.
                mobjControllerToolBox = New ucToolBox(_MainController.ColorTheme)
                ' Items are keyed by their localized display text, which is the same text
                ' RefreshControllerToolBox and ToolBoxItem_Click look up, so all three methods
                ' must use the same resource strings.
                Dim boilerRoomToolBoxItem As Dictionary(Of String, ucToolBox.ToolBoxItem)
                Dim IsSignalByBoilerExist As Boolean

                boilerRoomToolBoxItem = New Dictionary(Of String, ucToolBox.ToolBoxItem)

                ' Every item except the boiler item depends on at least one boiler existing; the
                ' boiler item is always enabled so that a first boiler can be added.
                IsSignalByBoilerExist = ContainAtLeastOneBoiler()

                ' Each ToolBoxItem pairs a 32x32 equipment image with its initial enabled state.
                boilerRoomToolBoxItem.Add(ResourcesUtil.GetString(STR_BOILER), New ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.BOILER, enumImageSize._32x32pixel), True))
                boilerRoomToolBoxItem.Add(ResourcesUtil.GetString(STR_BLOWDOWN_RECOVERY), New ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.BLOWDOWN, enumImageSize._32x32pixel), IsSignalByBoilerExist))
                boilerRoomToolBoxItem.Add(ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER), New ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.ECONOMIZER, enumImageSize._32x32pixel), IsSignalByBoilerExist))
                boilerRoomToolBoxItem.Add(ResourcesUtil.GetString(STR_FLASH_RECOVERY), New ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FLASHCONDENSER, enumImageSize._32x32pixel), IsSignalByBoilerExist))
                boilerRoomToolBoxItem.Add(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL), New ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.STREAM, enumImageSize._32x32pixel), IsSignalByBoilerExist))

                boilerRoomToolBoxItem.Add(ResourcesUtil.GetString(STR_RESULTS_SUMMARY), New ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._32x32pixel), IsSignalByBoilerExist))
                ' The whole dictionary is assigned at once, after all items have been added.
                mobjControllerToolBox.Items = boilerRoomToolBoxItem

                ' The click handler is attached only when a new toolbox is created, so reusing an
                ' existing toolbox never subscribes twice.
                AddHandler mobjControllerToolBox.ItemClick, New ucToolBox.ItemClickEventHandler(AddressOf ToolBoxItem_Click)
                Return mobjControllerToolBox
            End If
        End Function

        ''' <summary>
        ''' Re-evaluates which items are enabled. When no toolbox exists yet, it builds one instead,
        ''' and creation already sets the enabled states.
        ''' </summary>
        Public Overrides Sub RefreshControllerToolBox()
            If mobjControllerToolBox Is Nothing Then
                ' The returned toolbox is ignored because CreateControllerToolBox stores it in
                ' mobjControllerToolBox.
                CreateControllerToolBox(False)
            Else
                Dim IsSignalByBoilerExist As Boolean
                ' Checked once and applied to every dependent item, so they all switch on or off
                ' together when the first boiler is added or the last one is removed.
                IsSignalByBoilerExist = ContainAtLeastOneBoiler()

                ' Each item is updated only if its key is present, so a missing item is skipped
                ' instead of raising KeyNotFoundException from the dictionary indexer.
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_BOILER)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_BOILER)).Enabled = True
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_BLOWDOWN_RECOVERY)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_BLOWDOWN_RECOVERY)).Enabled = IsSignalByBoilerExist
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER)).Enabled = IsSignalByBoilerExist
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_FLASH_RECOVERY)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_FLASH_RECOVERY)).Enabled = IsSignalByBoilerExist
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)).Enabled = IsSignalByBoilerExist
                If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(STR_RESULTS_SUMMARY)) Then mobjControllerToolBox.Items(ResourcesUtil.GetString(STR_RESULTS_SUMMARY)).Enabled = IsSignalByBoilerExist
                ' Redraws the control so that the changed Enabled flags become visible.
                mobjControllerToolBox.Refresh()
            End If
        End Sub

        ''' <summary>
        ''' Dispatches a toolbox click by comparing the item name with the same localized strings
        ''' used as dictionary keys. The first matching Case wins, and a name that matches none does
        ''' nothing.
        ''' </summary>
        Public Overrides Sub ToolBoxItem_Click(ByVal ItemName As String)
            Select Case ItemName
                Case ResourcesUtil.GetString(STR_BOILER)
                    ' The boiler item is used to add either a boiler or a water heater.
                    AddNewBoilerOrWaterHeater()

                Case ResourcesUtil.GetString(STR_BLOWDOWN_RECOVERY)
                    AddNewBlowdown()

                Case ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER)
                    AddNewEconomizer()

                Case ResourcesUtil.GetString(STR_FLASH_RECOVERY)
                    AddNewFlashCondenser()

                Case ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)
                    NewStream()

                Case ResourcesUtil.GetString(STR_RESULTS_SUMMARY)
                    ' False is passed to AddBoilerResults for a click from the toolbox.
                    AddBoilerResults(False)

            End Select
        End Sub
#End Region

    End Class

End Namespace
