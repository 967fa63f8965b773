' Wires context help for the boiler form and runs the combustion air preheating dialog for the
' base and proposed boilers. UpdateHelpInfo gives the HelpProvider the controller's help file,
' sets an F1 topic keyword on each input panel, and stores the same keyword in the Tag of the
' matching help icon or panel. ShowHelp reads that Tag back when a help icon or panel raises it,
' so it depends on the Tags UpdateHelpInfo sets. ShowCombustionAirPreheating copies each boiler's
' combustion data into frmCombustionAir. On OK it writes the edited combustion back, recomputes
' the derived ratios, raises BoilerUpdated and refreshes that side of the form.
Imports System.Resources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.UndoRedo
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Model
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.CustomControls
Imports GalviNor.Util

Namespace Boiler_Room.Boiler_System


    Partial Public Class frmBoiler
        Inherits System.Windows.Forms.Form

#Region "Interfaces Implementations"

#Region "Help"
#Region "IHelpForm Interface"
        ''' <summary>
        ''' Each entry follows one pattern: a Topic navigator and a keyword on the panel, so F1 on
        ''' it opens a topic, plus the same resource string in the help control's Tag, so clicking
        ''' the icon reaches that topic through ShowHelp. Each resource string is looked up twice
        ''' per entry.
        ''' </summary>
        Private Sub UpdateHelpInfo() Implements IHelpForm.UpdateHelpInfo


            ' The help file path is read from the controller each time this runs, so calling it
            ' again picks up a changed path for F1 help.
            HelpProvider1.HelpNamespace = mobjController.HelpFilePath
            '1.1Steam load variation
            HelpProvider1.SetHelpNavigator(PanelStreamLoadVariation, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelStreamLoadVariation, ResourcesUtil.GetString(STR_HELP_STEAM_LOAD_VARIATION))
            cmdHelpSteamLoadVariationAppliedToThisBoiler.Tag = ResourcesUtil.GetString(STR_HELP_STEAM_LOAD_VARIATION)
            '1.2Fuel type
            HelpProvider1.SetHelpNavigator(PanelFuelType, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelFuelType, ResourcesUtil.GetString(STR_HELP_FUEL_TYPE))
            cmdHelpFuelType.Tag = ResourcesUtil.GetString(STR_HELP_FUEL_TYPE)
            '1.3Boiler capacity
            HelpProvider1.SetHelpNavigator(PanelBoilerCapacity, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelBoilerCapacity, ResourcesUtil.GetString(STR_HELP_BOILER_CAPACITY))
            cmdHelpBoilerCapacity.Tag = ResourcesUtil.GetString(STR_HELP_BOILER_CAPACITY)
            '1.4.1.1.1Steam production
            HelpProvider1.SetHelpNavigator(PanelSteamProduction, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelSteamProduction, ResourcesUtil.GetString(STR_HELP_STEAM_PRODUCTION))
            cmdHelpSteamProduction.Tag = ResourcesUtil.GetString(STR_HELP_STEAM_PRODUCTION)
            '1.4.1.1.1Operating pressure
            HelpProvider1.SetHelpNavigator(PanelOperatingTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelOperatingTemperature, ResourcesUtil.GetString(STR_HELP_OPERATING_PRESSURE))
            cmdHelpOperatingPressure.Tag = ResourcesUtil.GetString(STR_HELP_OPERATING_PRESSURE)
            '1.4.1.1.1Superheat
            HelpProvider1.SetHelpNavigator(PanelSuperheat, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelSuperheat, ResourcesUtil.GetString(STR_HELP_SUPERHEAT))
            cmdHelpSuperHeat.Tag = ResourcesUtil.GetString(STR_HELP_SUPERHEAT)
            '1.4.1.1.1Steam temperature
            HelpProvider1.SetHelpNavigator(PanelSaturationTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelSaturationTemperature, ResourcesUtil.GetString(STR_HELP_STEAM_TEMP))
            cmdHelpSteamTemp.Tag = ResourcesUtil.GetString(STR_HELP_STEAM_TEMP)
            '1.4.1.1.1Blowdown rate
            HelpProvider1.SetHelpNavigator(PanelBlowdownRate, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelBlowdownRate, ResourcesUtil.GetString(STR_HELP_BLOWDOWN_RATE))
            cmdHelpBlowdownRate.Tag = ResourcesUtil.GetString(STR_HELP_BLOWDOWN_RATE)
            '1.4.1.1.1Operating hours
            HelpProvider1.SetHelpNavigator(PanelOperatingHours, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelOperatingHours, ResourcesUtil.GetString(STR_HELP_OPERATING_HOURS))
            cmdHelpOperatingHours.Tag = ResourcesUtil.GetString(STR_HELP_OPERATING_HOURS)
            '1.4.1.1.1.1.1Combustion air initial temperature
            HelpProvider1.SetHelpNavigator(PanelCombustionAirInitialTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelCombustionAirInitialTemperature, ResourcesUtil.GetString(STR_HELP_COMBUSTION_AIR_INIT_TEMP))
            cmdHelpCombustionAirInitialTemp.Tag = ResourcesUtil.GetString(STR_HELP_COMBUSTION_AIR_INIT_TEMP)
            '1.4.1.1.1.1.1.1Relative humidity at initial temperature
            HelpProvider1.SetHelpNavigator(PanelRelativeHumidityAtInitialTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelRelativeHumidityAtInitialTemperature, ResourcesUtil.GetString(STR_HELP_RELATIVE_HUMIDITY_INIT_TEMP))
            cmdHelpRelativeHumidityAtInitialTemp.Tag = ResourcesUtil.GetString(STR_HELP_RELATIVE_HUMIDITY_INIT_TEMP)
            '1.4.1.1.1.1.1.2Base excess air
            HelpProvider1.SetHelpNavigator(PanelFlueGasO2, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelFlueGasO2, ResourcesUtil.GetString(STR_HELP_FLUE_GAS_O2))
            cmdHelpBaseExcessAir.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_O2)
            '1.4.1.1.1.1.1.3Base CO
            HelpProvider1.SetHelpNavigator(PanelFlueGasCO, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelFlueGasCO, ResourcesUtil.GetString(STR_HELP_FLUE_GAS_CO))
            cmdHelpBaseCO.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_CO)
            '1.4.1.1.1.1.1.4Economizer for feedwater preheating
            HelpProvider1.SetHelpNavigator(PanelEcomonizerForFeedwaterPreheating, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelEcomonizerForFeedwaterPreheating, ResourcesUtil.GetString(STR_HELP_ECONOMIZER_FEEDWATER_PREHEAT))
            cmdHelpEconomizerForFeedwaterPreheating.Tag = ResourcesUtil.GetString(STR_HELP_ECONOMIZER_FEEDWATER_PREHEAT)
            '1.4.1.1.1.1.1.4.1Flue gas temperature before feedwater economizer
            HelpProvider1.SetHelpNavigator(PanelTemperatureBeforeFeedwaterEconomizer, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelTemperatureBeforeFeedwaterEconomizer, ResourcesUtil.GetString(STR_HELP_FLUE_GAS_TEMP_BEFORE_FEEDWATER_ECONOMIZER))
            cmdHelpTempBeforeFeedwaterEconomizer.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_TEMP_BEFORE_FEEDWATER_ECONOMIZER)
            '1.4.1.1.1.1.1.4.2Flue gas temperature before air heater
            HelpProvider1.SetHelpNavigator(PanelFlueGasTemperatureBeforeAirHeater, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelFlueGasTemperatureBeforeAirHeater, ResourcesUtil.GetString(STR_HELP_FLUE_GAS_TEMP_BEFORE_AIR_HEATER))
            cmdHelpFlueGasTempBeforeAirHeater.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_TEMP_BEFORE_AIR_HEATER)
            '1.4.1.1.1.1.1.4.3Flue gas final temperature
            HelpProvider1.SetHelpNavigator(PanelFlueGasFinalTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelFlueGasFinalTemperature, ResourcesUtil.GetString(STR_HELP_FLUE_GAS_FINAL_TEMP))
            cmdHelpFlueGasFinalTemp.Tag = ResourcesUtil.GetString(STR_HELP_FLUE_GAS_FINAL_TEMP)
            '1.4.1.1.1.1.1Deaerator name
            HelpProvider1.SetHelpNavigator(PanelDeaeratorName, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelDeaeratorName, ResourcesUtil.GetString(STR_HELP_DEAERATOR_NAME))
            cmdHelpDeaeratorName.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_NAME)
            '1.4.1.1.1.1.1.1 Deaerator operating temperature
            HelpProvider1.SetHelpNavigator(PanelDeaeratorOperatingTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelDeaeratorOperatingTemperature, ResourcesUtil.GetString(STR_HELP_DEAERATOR_OPERATING_TEMP))
            cmdHelpDeaeratorOperatingTemperature.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_OPERATING_TEMP)
            '1.4.1.1.1.1.1.1.1Deaerator operating pressure
            HelpProvider1.SetHelpNavigator(PanelDeaeratorOperatingPressure, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelDeaeratorOperatingPressure, ResourcesUtil.GetString(STR_HELP_DEAERATOR_OPERATING_PRESSURE))
            cmdHelpDeaeratorOperatingPressure.Tag = ResourcesUtil.GetString(STR_HELP_DEAERATOR_OPERATING_PRESSURE)
            '1.4.1.1.1.1.1.1.1.1Feedwater name
            HelpProvider1.SetHelpNavigator(PanelFeedwaterName, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelFeedwaterName, ResourcesUtil.GetString(STR_HELP_FEEDWATER_NAME))
            cmdHelpFeedwaterName.Tag = ResourcesUtil.GetString(STR_HELP_FEEDWATER_NAME)
            '1.4.1.1.1.1.1.1.1.1Make-up water initial temperature
            HelpProvider1.SetHelpNavigator(PanelMakeupWaterInitialTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelMakeupWaterInitialTemperature, ResourcesUtil.GetString(STR_HELP_MAKEUP_WATER_INIT_TEMP))
            cmdHelpMakeupWaterInitialTemp.Tag = ResourcesUtil.GetString(STR_HELP_MAKEUP_WATER_INIT_TEMP)
            '1.4.1.1.1.1.1.1.1.1.1Condensate return temperature
            HelpProvider1.SetHelpNavigator(PanelCondensateReturnTemperature, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelCondensateReturnTemperature, ResourcesUtil.GetString(STR_HELP_CONDENSATE_RETURN_TEMP))
            cmdHelpCondensateReturnTemp.Tag = ResourcesUtil.GetString(STR_HELP_CONDENSATE_RETURN_TEMP)
            '1.4.1.1.1.1.1.1.1.1.1.1Percentage of make-up water
            HelpProvider1.SetHelpNavigator(PanelPercentageOfMakeupWater, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(PanelPercentageOfMakeupWater, ResourcesUtil.GetString(STR_HELP_PERCENT_MAKEUP_WATER))
            cmdHelpPercentageOfMakeupWater.Tag = ResourcesUtil.GetString(STR_HELP_PERCENT_MAKEUP_WATER)
            '2.1.1.1View heat recovery sequence
            HelpProvider1.SetHelpNavigator(cmdHelpViewHeatRecoverySequence, HelpNavigator.Topic)
            HelpProvider1.SetHelpKeyword(cmdHelpViewHeatRecoverySequence, ResourcesUtil.GetString(STR_HELP_VIEW_HEAT_RECOVERY_SEQUENCE))
            cmdHelpViewHeatRecoverySequence.Tag = ResourcesUtil.GetString(STR_HELP_VIEW_HEAT_RECOVERY_SEQUENCE)

            '2.1Results
            UcCollapsiblePanel6.Tag = ResourcesUtil.GetString(STR_HELP_BOILER_RESULTS)

        End Sub

        ''' <summary>
        ''' Has the standard event handler signature and changes the form's own Cursor, not the
        ''' sender's, so the hand shows over the whole form until ShowDefaultCursor resets it.
        ''' </summary>
        Private Sub ShowHandCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.Cursor = Cursors.Hand
        End Sub

        Private Sub ShowDefaultCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Handles only PictureBox and ucCollapsiblePanel senders. For any other sender objTag
        ''' stays empty and the method leaves at the emptiness check without opening help.
        ''' </summary>
        Private Sub ShowHelp(ByVal sender As System.Object, ByVal e As System.EventArgs) Implements IHelpForm.ShowHelp
            Dim objTag As String = ""
            Dim strHelpFilePath As String = ""
            If TypeOf (sender) Is PictureBox Then
                Dim source As PictureBox = DirectCast(sender, PictureBox)
                ' A control with no Tag has no help topic assigned, so nothing is shown; calling
                ' ToString on Nothing would otherwise throw.
                If source.Tag Is Nothing Then
                    Exit Sub
                Else
                    objTag = source.Tag.ToString()
                End If

            ElseIf TypeOf (sender) Is ucCollapsiblePanel Then
                Dim source As ucCollapsiblePanel = DirectCast(sender, ucCollapsiblePanel)
                If source.Tag Is Nothing Then
                    Exit Sub
                Else
                    objTag = source.Tag.ToString()
                End If
            End If

            ' Also catches a Tag whose ToString is empty, as well as senders of other types.
            If UtilModule.IsNullOrEmptyString(objTag) Then
                Exit Sub
            Else
                ' The path comes from the controller at click time rather than from
                ' HelpProvider1.HelpNamespace, so clicks work even if UpdateHelpInfo has not
                ' refreshed the provider.
                strHelpFilePath = mobjController.HelpFilePath
                ' The Tag text is passed as the topic parameter with the Topic navigator, the same
                ' keyword the HelpProvider uses for F1 on the matching panel.
                Help.ShowHelp(Me, strHelpFilePath, HelpNavigator.Topic, objTag)
            End If

        End Sub
#End Region
#End Region

#Region "Combustion Air Preheating"
        ''' <summary>
        ''' The dialog works on copies. The boilers change only if the user confirms with OK, and
        ''' only for a side whose boiler exists, has a room index above -1 and uses combustion.
        ''' </summary>
        Private Sub ShowCombustionAirPreheating(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim frmCombustionAirProp As New frmCombustionAir(mobjController)

            ' A side with no boiler, or with a boiler that does not use combustion, is not loaded;
            ' RefreshBase is called on the dialog for it instead.
            If mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.IsUsingCombustion Then
                ' These three steps refresh the ratios on the boiler's own combustion object
                ' before the fuel flow and base values are handed to the dialog.
                mobjBaseBoiler.Combustion.RatioRayonnement = mobjBaseBoiler.CalculateRatioRayonnement()
                mobjBaseBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjBaseBoiler.PulverizationRatio
                mobjBaseBoiler.Combustion.CalculateFuelPropertiesRatios()
                ' The Boolean tells the controller which side is being computed: False here for
                ' the base boiler, True for the proposed one, matching the flag later passed in
                ' UpdateEquipmentArg.
                frmCombustionAirProp.BaseFuelFlow = mobjController.CalculateBoilerFuelFlow(mobjBaseBoiler, False)
                frmCombustionAirProp.BaseFuelProperties = mobjBaseBoiler.Fuel.Properties
                frmCombustionAirProp.BaseRatioRayonnement = mobjBaseBoiler.CalculateRatioRayonnement()
                frmCombustionAirProp.BaseAtomization = mobjBaseBoiler.PulverizationRatio
                ' The dialog receives the result of Clone, not the boiler's own Combustion
                ' reference. The boiler's Combustion is replaced only after OK.
                frmCombustionAirProp.Base = DirectCast(mobjBaseBoiler.Combustion.Clone(), IBoilerCombustion)
            Else : frmCombustionAirProp.RefreshBase()
            End If

            ' Same preparation as the base side, using the proposed boiler and RefreshProposed
            ' when it is missing or does not use combustion.
            If mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.IsUsingCombustion Then
                mobjProposedBoiler.Combustion.RatioRayonnement = mobjProposedBoiler.CalculateRatioRayonnement()
                mobjProposedBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjProposedBoiler.PulverizationRatio
                mobjProposedBoiler.Combustion.CalculateFuelPropertiesRatios()
                frmCombustionAirProp.ProposedFuelFlow = mobjController.CalculateBoilerFuelFlow(mobjProposedBoiler, True)
                frmCombustionAirProp.ProposedFuelProperties = mobjProposedBoiler.Fuel.Properties
                frmCombustionAirProp.ProposedRatioRayonnement = mobjProposedBoiler.CalculateRatioRayonnement()
                frmCombustionAirProp.ProposedAtomization = mobjProposedBoiler.PulverizationRatio
                frmCombustionAirProp.Proposed = DirectCast(mobjProposedBoiler.Combustion.Clone(), IBoilerCombustion)
            Else : frmCombustionAirProp.RefreshProposed()
            End If

            ' Any other result, such as Cancel, writes nothing back; the dialog is still disposed
            ' below.
            If frmCombustionAirProp.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The room index must be above -1 for a write-back. For example, a base boiler
                ' with index -1 is left unchanged even after OK. When the boiler is Nothing, the
                ' And still evaluates the index test, but AndAlso stops before IsUsingCombustion
                ' is read.
                If mobjBaseBoiler IsNot Nothing And mintBaseBoilerRoomIndex > -1 AndAlso mobjBaseBoiler.IsUsingCombustion Then
                    ' DirectCast requires the dialog's Base to be a BoilerCombustion instance; any
                    ' other IBoilerCombustion implementation would throw InvalidCastException
                    ' here.
                    mobjBaseBoiler.Combustion = DirectCast(frmCombustionAirProp.Base, BoilerCombustion)
                    ' The same three ratio steps used before opening the dialog are repeated on
                    ' the newly assigned combustion object.
                    mobjBaseBoiler.Combustion.RatioRayonnement = mobjBaseBoiler.CalculateRatioRayonnement()
                    mobjBaseBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjBaseBoiler.PulverizationRatio
                    mobjBaseBoiler.Combustion.CalculateFuelPropertiesRatios()
                    ' Listeners receive the room index, the boiler and False to mark the base
                    ' side, then the base side of the form is refreshed.
                    RaiseEvent BoilerUpdated(sender, New UpdateEquipmentArg(Of Boiler)(mintBaseBoilerRoomIndex, mobjBaseBoiler, False))
                    BaseCboEquipmentChanged(sender, e)
                End If

                ' Same guard and write-back for the proposed side, raised with True.
                If mobjProposedBoiler IsNot Nothing And mintProposedBoilerRoomIndex > -1 AndAlso mobjProposedBoiler.IsUsingCombustion Then
                    mobjProposedBoiler.Combustion = DirectCast(frmCombustionAirProp.Proposed, BoilerCombustion)
                    mobjProposedBoiler.Combustion.RatioRayonnement = mobjProposedBoiler.CalculateRatioRayonnement()
                    mobjProposedBoiler.Combustion.AtomizationRatioPerKgOfFuel = mobjProposedBoiler.PulverizationRatio
                    mobjProposedBoiler.Combustion.CalculateFuelPropertiesRatios()
                    RaiseEvent BoilerUpdated(sender, New UpdateEquipmentArg(Of Boiler)(mintProposedBoilerRoomIndex, mobjProposedBoiler, True))
                    ProposedCboEquipmentChanged(sender, e)
                End If

            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' on every path after the dialog returns.
            frmCombustionAirProp.Dispose()
        End Sub
#End Region

#Region "IBoilerForm(of Boiler) Interface"
        ''' <summary>
        ''' Raises BoilerUpdated for the proposed side only, using the current proposed boiler and
        ''' room index as they stand, without any of the index or Nothing checks used after the
        ''' combustion dialog.
        ''' </summary>
        Public Sub ProposedChanged(ByVal sender As Object)
            RaiseEvent BoilerUpdated(sender, New UpdateEquipmentArg(Of Boiler)(mintProposedBoilerRoomIndex, mobjProposedBoiler, True))
        End Sub
#End Region

#End Region

    End Class
End Namespace
