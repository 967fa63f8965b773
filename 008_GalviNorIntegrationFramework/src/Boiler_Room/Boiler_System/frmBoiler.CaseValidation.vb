' Validates the base and proposed boiler cases of this form and refreshes the form when it loads
' or gains focus. Each Validate method adds items to one shared stack, which it creates if the
' caller passes none. It runs the combustion-only checks (water heater target temperature, steam
' usage) when the boiler uses combustion, then the equipment checks. It then marks invalid
' textboxes and raises ValidationError with the whole stack. The proposed path also validates the
' combustion object's own equipment before the other checks.
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System.View
Imports GalviNor.Integration.Framework.BaseFramework.View

Namespace Boiler_Room.Boiler_System
    Partial Public Class frmBoiler
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm
        Implements IBoilerForm(Of Boiler)
        Implements IBoilerForm(Of BoilerCombustion)
        Implements IForm
        Implements IMultiLangualForm
        Implements IHelpForm

#Region " Definitions "

#End Region

#Region " Validation "

        Public Function ValidateBase(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements IBoilerForm.ValidateBase
            If ValidationItems Is Nothing Then ValidationItems = New Stack(Of BaseFramework.ValidationItem)
            ' With no base boiler the stack comes back unchanged, and no textbox update or
            ' ValidationError event happens.
            If mobjBaseBoiler Is Nothing Then Return ValidationItems
            Dim objTemperature As Units.Temperature = Nothing
            Dim objSaturationSteamTemperature As Units.Temperature = Nothing

            If mobjBaseBoiler IsNot Nothing AndAlso mobjBaseBoiler.IsUsingCombustion Then

                If mobjBaseBoiler.HasWaterHeater Then
                    ' The operator is And, not AndAlso, so both names are always evaluated. Only
                    ' when both are empty (for example FeedWaterName "" and DeaeratorName "") is 0
                    ' °C used; otherwise the controller supplies the feed water temperature, with
                    ' False selecting the base case.
                    If IsNullOrEmptyString(mobjBaseBoiler.FeedWaterName) And IsNullOrEmptyString(mobjBaseBoiler.DeaeratorName) Then
                        objTemperature = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                    Else
                        objTemperature = mobjController.BoilerFeedWaterTemperatureFromDeaeratorIfPresent(mobjBaseBoiler, False)
                    End If
                    objSaturationSteamTemperature = mobjBaseBoiler.SaturationSteamTemperature()
                    ' Each validator returns the stack, so the result is reassigned to carry its
                    ' items forward; the localized base label tags the items it adds.
                    ValidationItems = mobjBaseBoiler.ValidateWaterHeaterTargetTemperature(objTemperature, objSaturationSteamTemperature, ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Base), ValidationItems)
                End If

                ValidationItems = mobjBaseBoiler.ValidateSteamUsage(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Base), ValidationItems)
            End If

            ' Equipment checks run whether or not combustion is used.
            ValidationItems = mobjBaseBoiler.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Base), ValidationItems)
            ' False marks this as the base case; ValidateProposed passes True for the same call.
            UpdateInvalidTextbox(ValidationItems, False)
            ' The event is raised even when the stack is empty, so listeners always receive the
            ' current result.
            RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
            Return ValidationItems
        End Function

        Public Function ValidateProposed(Optional ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem) Implements IBoilerForm.ValidateProposed
            If ValidationItems Is Nothing Then ValidationItems = New Stack(Of BaseFramework.ValidationItem)
            If mobjProposedBoiler Is Nothing Then Return ValidationItems
            Dim objTemperature As Units.Temperature = Nothing
            Dim objSaturationSteamTemperature As Units.Temperature = Nothing
            If mobjProposedBoiler IsNot Nothing AndAlso mobjProposedBoiler.IsUsingCombustion Then
                ' Because the container is a stack, these combustion equipment items end up
                ' beneath everything pushed later and are popped last.
                ValidationItems = mobjProposedBoiler.Combustion.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Base), ValidationItems)

                If mobjProposedBoiler.HasWaterHeater Then
                    If IsNullOrEmptyString(mobjProposedBoiler.FeedWaterName) And IsNullOrEmptyString(mobjProposedBoiler.DeaeratorName) Then
                        objTemperature = New Units.Temperature(0D, Units.Temperature.Unit.Celsius)
                    Else
                        ' True selects the proposed case in the controller's temperature lookup,
                        ' mirroring False in ValidateBase.
                        objTemperature = mobjController.BoilerFeedWaterTemperatureFromDeaeratorIfPresent(mobjProposedBoiler, True)
                    End If
                    objSaturationSteamTemperature = mobjProposedBoiler.SaturationSteamTemperature()
                    ValidationItems = mobjProposedBoiler.ValidateWaterHeaterTargetTemperature(objTemperature, objSaturationSteamTemperature, ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Base), ValidationItems)
                End If

                ValidationItems = mobjProposedBoiler.ValidateSteamUsage(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Base), ValidationItems)
            End If

            ValidationItems = mobjProposedBoiler.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Base), ValidationItems)
            UpdateInvalidTextbox(ValidationItems, True)
            RaiseEvent ValidationError(Me, New ValidationArgs(ValidationItems))
            Return ValidationItems
        End Function

#End Region

        Private Sub frmBoiler_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
            ' Entering the form does nothing unless the controller reports its tabbed document as
            ' visible.
            If Not mobjController.IsTabbedDocumentVisible(Me.Name) Then
                Exit Sub
            End If

            Me.ResumeLayout()
            RefreshForm()
        End Sub

        Private Sub frmBoiler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            InitializerForm()
            ' The loading flag is set only while event handlers are attached, so code that checks
            ' mboolIsLoading sees it true during wiring.
            mboolIsLoading = True
            AddEventHandlers()
            mboolIsLoading = False
            ' The refresh happens after the flag is cleared, so it runs as a normal update.
            RefreshForm()
        End Sub

    End Class
End Namespace
