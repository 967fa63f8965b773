' Supplies the direct-furnace form's localized captions, its report hooks, a pass over validation
' errors and the reload of its data objects. UpdateFormLabels reads each caption from
' ResourcesUtil by string key and writes it to the tab pages, collapsible-panel headers, labels
' and buttons of the three tabs. It also overwrites the form's Name with the localized title.
' UpdateInvalidTextbox compares validation item names against strings built from that Name, so its
' matches depend on whatever Name holds at call time. ReloadObject refreshes the base object first
' and then the proposed one.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.AbstractException
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.Reporting
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Controls
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.ControlRoom
Imports GalviNor.Integration.LanguageResources
Imports GAMS

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form

#Region "IForm"
        ''' <summary>
        ''' Update the labels of the form 
        ''' </summary>
        ''' <remarks>All the UpdateFormLabels of the form and usercontrol should be called</remarks>
        Public Sub UpdateFormLabels() Implements IMultiLangualForm.UpdateFormLabels

            ' This sets Name, not the caption shown in the title bar. UpdateInvalidTextbox builds
            ' its match strings from Me.Name, so after this call those strings follow the current
            ' language's title.
            Me.Name = ResourcesUtil.GetString(STR_TITLE)
            ' Tab pages are addressed by position, so the tab control needs at least three pages
            ' or this throws ArgumentOutOfRangeException. Reordering pages in the designer would
            ' put these captions on the wrong tabs.
            TabControl1.TabPages(0).Text = ResourcesUtil.GetString(STR_TAB_GENERAL_DESCRIPTION)
            TabControl1.TabPages(1).Text = ResourcesUtil.GetString(STR_TAB_MATERIAL)
            TabControl1.TabPages(2).Text = ResourcesUtil.GetString(STR_LOSSES)
            'Tab 1
            'General description 
            UcCollapsiblePanelGeneralDescription.HeaderTitle = ResourcesUtil.GetString(STR_DESCRIPTION)
            ' Each collapsible panel gets the same three column headers: unit, then base case,
            ' then proposed case. The General Description, Fossil Fuel, Other, Injection,
            ' Materials, Fluegas, Walls and Cooling Circuit panels all repeat this pattern.
            UcCollapsiblePanelGeneralDescription.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanelGeneralDescription.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanelGeneralDescription.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
            lblXDescription.Text = ResourcesUtil.GetString(STR_DESCRIPTION)
            lblXFurnaceTemperature.Text = ResourcesUtil.GetString(STR_FURNACE_TEMPERATURE)
            lblXOperatingHours.Text = ResourcesUtil.GetString(STR_OPERATING_HOURS)
            lblXNbFossilFuels.Text = ResourcesUtil.GetString(STR_NB_FOSSIL_FUELS)

            'Fossil fuel
            UcCollapsiblePanelFossilFuel1.HeaderTitle = ResourcesUtil.GetString(STR_FOSSIL_FUEL)
            ' The fossil fuel panel uses the same unit, base and proposed column layout as the
            ' general description panel.
            UcCollapsiblePanelFossilFuel1.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanelFossilFuel1.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanelFossilFuel1.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

            'Results
            UcCollapsiblePanelResults.HeaderTitle = ResourcesUtil.GetString(STR_RESULTS)
            'Other
            UcCollapsiblePanelOther.HeaderTitle = ResourcesUtil.GetString(STR_OTHER_SOURCE_OF_ENERGY)
            ' The Other panel's title and its "other energy" label both use
            ' STR_OTHER_SOURCE_OF_ENERGY, so they show identical text.
            UcCollapsiblePanelOther.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanelOther.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanelOther.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
            ' Electric rows: power, rated power and rated-power percentage.
            lblXElectricPower.Text = ResourcesUtil.GetString(STR_ELECTRIC_POWER)
            lblXElectricRatedPower.Text = ResourcesUtil.GetString(STR_ELECTRIC_RATED_POWER)
            lblXElectricRatedPowerPercentage.Text = ResourcesUtil.GetString(STR_ELECTRIC_RATED_POWER_PERCENTAGE)
            ' Steam rows: power, flowrate, pressure, superheat and production efficiency, each
            ' with its own key.
            lblXSteamPower.Text = ResourcesUtil.GetString(STR_STEAM_POWER)
            lblXSteamFlowrate.Text = ResourcesUtil.GetString(STR_STEAM_FLOWRATE)
            lblXSteamPressure.Text = ResourcesUtil.GetString(STR_STEAM_PRESSURE)
            lblXSteamSuperheat.Text = ResourcesUtil.GetString(STR_STEAM_SUPERHEAT)
            lblXSteamProductionEfficiency.Text = ResourcesUtil.GetString(STR_STEAM_PRODUCTION_EFFICIENCY)

            lblXOtherEnergy.Text = ResourcesUtil.GetString(STR_OTHER_SOURCE_OF_ENERGY)
            lblXOtherEnergyConsumed.Text = ResourcesUtil.GetString(STR_OTHER_ENERGY_CONSUMED)

            'Gas injection
            UcCollapsiblePanelInjection.HeaderTitle = ResourcesUtil.GetString(STR_PANEL_GAS_INJECTION)
            ' The injection panel holds the air, oxygen and humidity rows labelled below.
            UcCollapsiblePanelInjection.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanelInjection.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanelInjection.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
            'Air
            lblXIsAirInjected.Text = ResourcesUtil.GetString(STR_IS_AIR_INJECTED)
            ' Air injection rows: temperature, preheating and flowrate.
            lblXAirInjectionTemperature.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_TEMPERATURE)
            lblXAirInjectionPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)
            lblXAirInjectionFlowrate.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_FLOWRATE)

            'Oxygen
            lblXIsO2Injected.Text = ResourcesUtil.GetString(STR_IS_O2_INJECTED)
            lblXO2InjectionPurity.Text = ResourcesUtil.GetString(STR_O2_INJECTION_PURITY)
            ' The oxygen temperature and flowrate labels use the air-injection keys, so their text
            ' always matches the air rows' text.
            lblXO2InjectionTemperature.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_TEMPERATURE)
            lblXO2InjectionFlowrate.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_FLOWRATE)
            'Humidity
            lblXAirInjectionHumidity.Text = ResourcesUtil.GetString(STR_HUMIDITY)

            'Tab input material 
            cmdBaseFurnaceLoadPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)
            ' The preheating buttons for the furnace load and other air, in both the base and
            ' proposed columns, share the air-injection preheating string.
            cmdBaseOtherAirPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)
            cmdProposedFurnaceLoadPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)
            cmdProposedOtherAirPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)

            'Materials Panel
            UcCollapsibleMaterial.HeaderTitle = ResourcesUtil.GetString(STR_TAB_MATERIAL)
            ' The materials panel uses the same unit, base and proposed column headers as the
            ' other panels.
            UcCollapsibleMaterial.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsibleMaterial.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsibleMaterial.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)


            'Main Material Description
            lblXMaterialDescription.Text = ResourcesUtil.GetString(STR_MATERIAL_DESCRIPTION)

            ' Both material description labels read the same key, so they always show identical
            ' text.
            lblXXMaterialDescription.Text = ResourcesUtil.GetString(STR_MATERIAL_DESCRIPTION)
            lblXMaterialType.Text = ResourcesUtil.GetString(STR_MATERIAL_TYPE)
            lblXIsFusing.Text = ResourcesUtil.GetString(STR_MATERIAL_IS_FUSING)
            lblXFusingLatentHeat.Text = ResourcesUtil.GetString(STR_MATERIAL_FUSING_LATENT_HEAT)
            lblXFusingTemperature.Text = ResourcesUtil.GetString(STR_MATERIAL_FUSING_TEMPERATURE)
            lblXLoadFlowrateIn.Text = ResourcesUtil.GetString(STR_MATERIAL_LOAD_FLOW_IN)
            lblXLoadFlowrateOut.Text = ResourcesUtil.GetString(STR_MATERIAL_LOAD_FLOW_OUT)
            lblXTemperatureIn.Text = ResourcesUtil.GetString(STR_MATERIAL_TEMPERATURE_IN)
            'Preheating
            lblXPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)
            lblXTemperatureOut.Text = ResourcesUtil.GetString(STR_MATERIAL_TEMPERATURE_OUT)
            lblXHumidityIn.Text = ResourcesUtil.GetString(STR_MATERIAL_HUMIDITY_IN)
            lblXHumidityOut.Text = ResourcesUtil.GetString(STR_MATERIAL_HUMIDITY_OUT)
            lblXCpIn.Text = ResourcesUtil.GetString(STR_MATERIAL_CP_IN)
            lblXCpOut.Text = ResourcesUtil.GetString(STR_MATERIAL_CP_OUT)
            'Material reacting

            lblXMaterialReactingPercentage.Text = ResourcesUtil.GetString(STR_MATERIAL_REACTING_PERCENTAGE)
            ' Reacting-material rows: energy released and the CO, CO2 and O2 released, each read
            ' from its own key.
            lblXMaterialEnergyReleased.Text = ResourcesUtil.GetString(STR_MATERIAL_ENERGY_RELEASED)
            lblXCOReleased.Text = ResourcesUtil.GetString(STR_MATERIAL_CO_RELEASED)
            lblXCO2Released.Text = ResourcesUtil.GetString(STR_MATERIAL_CO2_RELEASED)
            lblXO2Released.Text = ResourcesUtil.GetString(STR_MATERIAL_O2_RELEASED)

            'Additional material
            cmdBaseAdditionalMaterial.Text = ResourcesUtil.GetString(STR_ADDITIONAL_MATERIAL)
            ' The additional-material button exists once per column, base and proposed, and both
            ' get the same text.
            cmdProposedAdditionalMaterial.Text = ResourcesUtil.GetString(STR_ADDITIONAL_MATERIAL)

            'Byproduct
            cmdBaseByProducts.Text = ResourcesUtil.GetString(STR_BYPRODUCTS)
            ' The byproducts buttons follow the same base and proposed pairing.
            cmdProposedByProducts.Text = ResourcesUtil.GetString(STR_BYPRODUCTS)

            ' These two buttons already received this same string earlier in the method, so their
            ' final text is unchanged.
            cmdBaseFurnaceLoadPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)
            cmdProposedFurnaceLoadPreheating.Text = ResourcesUtil.GetString(STR_AIR_INJECTION_PREHEATING)


            'Form Tab 3
            lblXHasWalls.Text = ResourcesUtil.GetString(STR_PANEL_WALL)
            ' The cooling circuit and opening counts sit on the losses tab next to the walls flag.
            lblXNbCoolingCircuits.Text = ResourcesUtil.GetString(STR_NB_COOLING_CIRCUIT)
            lblXNbOpening.Text = ResourcesUtil.GetString(STR_NB_OPENINGS)

            'Fluegas
            UcCollapsiblePanelFluegas.HeaderTitle = ResourcesUtil.GetString(STR_PANEL_FLUEGAS)
            ' The fluegas panel has the same three column headers as the other panels.
            UcCollapsiblePanelFluegas.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanelFluegas.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanelFluegas.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)
            lblXFluegasTemperature.Text = ResourcesUtil.GetString(STR_FLUEGAS_TEMPERATURE)
            ' This header sits above the O2, CO, H2, CO2 and H2O composition rows that follow.
            lblXFlueGasCompositionHeader.Text = ResourcesUtil.GetString(STR_FLUEGAS_COMPOSITION)

            lblXFluegasO2.Text = ResourcesUtil.GetString(STR_FLUEGAS_O2)
            lblXFluegasCO.Text = ResourcesUtil.GetString(STR_FLUEGAS_CO)
            lblXFluegasH2.Text = ResourcesUtil.GetString(STR_FLUEGAS_H2)
            lblXFluegasCO2.Text = ResourcesUtil.GetString(STR_FLUEGAS_CO2)
            lblXFluegasH2O.Text = ResourcesUtil.GetString(STR_FLUEGAS_H2O)
            lblXFluegasesHeatLosses.Text = ResourcesUtil.GetString(STR_HEATLOSSES)

            ' Loss labels: total, general, CO and H2.
            lblXLossesTotal.Text = ResourcesUtil.GetString(STR_LOSSES_TOTAL)
            lblXLosses.Text = ResourcesUtil.GetString(STR_LOSSES)
            lblXLossesCO.Text = ResourcesUtil.GetString(STR_LOSSES_CO)
            lblXLossesH2.Text = ResourcesUtil.GetString(STR_LOSSES_H2)


            'Walls
            UcCollapsiblePanelWalls.HeaderTitle = ResourcesUtil.GetString(STR_PANEL_WALL)
            UcCollapsiblePanelWalls.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanelWalls.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanelWalls.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

            ' Wall rows: covering surface, average surface temperature and ambient temperature.
            lblXWallsCoveringSurface.Text = ResourcesUtil.GetString(STR_WALL_TOTAL_AVERAGE_SURFACE)
            lblXWallsAverageTemperatureSurface.Text = ResourcesUtil.GetString(STR_WALL_AVERAGE_TEMPERATURE_SURFACE)
            lblXWallsAmbientTemperature.Text = ResourcesUtil.GetString(STR_WALL_AMBIENT_TEMPERATURE)

            'Cooling Circuits
            UcCollapsiblePanelCoolingCircuit.HeaderTitle = ResourcesUtil.GetString(STR_TOPIC_COOLING_SYSTEM_LOSSES)
            ' The cooling circuit panel's title comes from a topic key
            ' (STR_TOPIC_COOLING_SYSTEM_LOSSES), while its columns use the same three headers as
            ' the other panels.
            UcCollapsiblePanelCoolingCircuit.HeaderCol1 = ResourcesUtil.GetString(STR_UNIT)
            UcCollapsiblePanelCoolingCircuit.HeaderCol2 = ResourcesUtil.GetString(STR_BASE_CASE)
            UcCollapsiblePanelCoolingCircuit.HeaderCol3 = ResourcesUtil.GetString(STR_PROPOSED_CASE)

        End Sub

        ''' <summary>
        ''' Print the pdf.
        ''' </summary>
        ''' <remarks>This is the default printing method for the form. If the report class has a specific print method, this method should overridden.</remarks>
        Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
        End Sub

        ''' <summary>
        ''' Shows the pdf.
        ''' </summary>
        ''' <remarks>This is the default pdf visualization method for the form. If the report class has a specific pdf visualization method, this method should overridden.</remarks>
        Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
        End Sub

        ''' <summary>
        ''' Update the ui label which are on error, so that they can blink on the screen.
        ''' This generic function should be put in a parent form/interface to be accessed by all form
        ''' </summary>
        ''' <param name="ErrorStack">Stack containing ValidationItem having error to be displayed on ui</param>
        ''' <param name="IsProposed">Specify the ui to update. </param>
        Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem), ByVal IsProposed As Boolean)
            ' data is assigned only inside the drain loop. When the stack is empty it stays
            ' Nothing, and no item is examined.
            Dim data As ValidationItem = Nothing

            ' This temporary stack holds the items while the caller's stack is being drained.
            ' Without it, popping would permanently remove the items, because the Stack object
            ' passed ByVal is still the caller's own instance.
            Dim tempErrorStack As New Stack(Of ValidationItem)


            ' Only the base case walks the stack. When IsProposed is True, ErrorStack is left
            ' exactly as it was passed in.
            If Not IsProposed Then
                ' This loop drains the caller's stack; the loop after it refills it in the original order.
                ' tempErrorStack ends up with the same items in reverse order: popping C, B, A (C
                ' on top) pushes them so that A is on top.
                While ErrorStack.Count > 0
                    ' Each item is pushed onto the temporary stack before it is examined. This
                    ' keeps the item in the restore set even when it does not match.
                    data = ErrorStack.Pop
                    tempErrorStack.Push(data)
                    ' Or evaluates both comparisons for every item. Each compared name is Me.Name
                    ' followed by resource string 900, optionally preceded by resource string 906,
                    ' so matches follow the current language. A Nothing item in the stack would
                    ' raise NullReferenceException here.
                    If data.Name = Me.Name & ResourcesUtil.GetString(900) Or data.Name = ResourcesUtil.GetString(906) & Me.Name & ResourcesUtil.GetString(900) Then 'General Info

                    End If
                End While
                ' The temporary stack holds A on top, then B, then C. Popping pushes A first and C
                ' last, so C is back on top as it was on entry.
                While tempErrorStack.Count > 0
                    ' After this loop, ErrorStack has the same count and order it had on entry.
                    ' Callers can therefore reuse the stack after this method returns.
                    ErrorStack.Push(tempErrorStack.Pop)
                End While
            Else

            End If
        End Sub

        ''' <summary>
        ''' Reload the object from the GUI
        ''' </summary>
        ''' <remarks>the IsProposed value of the form should be set before calling this method</remarks>
        Public Sub ReloadObject(ByVal IsProposed As Boolean) Implements Boiler_Room.Boilerroom_System.IBoilerForm.ReloadObject
            'Refresh the base object
            RefreshBase()
            'Refresh the proposed object
            RefreshProposed()
        End Sub

#End Region
    End Class
End Namespace
