' Adds helpers to the diagram viewer form. They mark boiler input boxes invalid, switch the
' editable controls on or off together, apply the excess-air calculation chosen in the unit
' selector to a boiler, and forward creation of deaerators and feed water to the form's
' controller.
Option Strict On
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports System.Reflection.MethodBase
Imports System.Windows.Forms
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.Diagram_Viewer
Partial Public Class frmDiagramViewer
    Inherits Form
    Implements IForm
    Implements IMultiLangualForm

    ''' <summary>
    ''' Only recolors the listed text boxes with the shared invalid fore color; nothing here
    ''' restores the normal color.
    ''' </summary>
    Private Sub InvalidTextBox()
        txtBaseBoilerCapacity.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseSteamProduced.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseOperatingPressure.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseExcessAir.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseBlowdownPercent.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseFlueGasFinalTemperature.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseCombustionAirInitialTemperature.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseCombustionAirHumidity.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtBaseOperatingHours.ForeColor = Util.Constants.INVALID_FORECOLOR
        txtProposedProcessSteamReduction.ForeColor = Util.Constants.INVALID_FORECOLOR
    End Sub

    Private Sub SetEnabledStatus(ByVal IsEnabled As Boolean)
        ' mboolIsLoading is held True while the Enabled flags change and is always set to False at
        ' the end, even if it was True on entry.
        mboolIsLoading = True
        chkBaseEconomizerInstalled.Enabled = IsEnabled
        txtBaseBoilerCapacity.Enabled = IsEnabled
        txtBaseOperatingPressure.Enabled = IsEnabled
        txtBaseSuperheat.Enabled = IsEnabled
        txtBaseSteamProduced.Enabled = IsEnabled
        txtBaseExcessAir.Enabled = IsEnabled
        txtBaseBlowdownPercent.Enabled = IsEnabled
        txtBaseFlueGasFinalTemperature.Enabled = IsEnabled
        txtBaseFlueGasTemperatureBeforeFeedwater.Enabled = IsEnabled
        txtBaseCO.Enabled = IsEnabled
        cboBaseFuelType.Enabled = IsEnabled
        txtBaseOperatingHours.Enabled = IsEnabled
        txtBaseCombustionAirInitialTemperature.Enabled = IsEnabled
        txtBaseCombustionAirHumidity.Enabled = IsEnabled
        cboBaseDeaeratorName.Enabled = IsEnabled
        cboBaseFeedWaterName.Enabled = IsEnabled
        cmdBaseShowDeaerator.Enabled = IsEnabled
        cmdBaseShowFeedWater.Enabled = IsEnabled
        cmdBaseShowGeneralInfo.Enabled = IsEnabled
        cmdBaseShowCombustionAirPreheating.Enabled = IsEnabled
        lblBaseSteamTemperature.Enabled = IsEnabled
        txtBaseFlueGasTemperatureBeforeAirHeater.Enabled = IsEnabled
        txtBaseMakeUpWaterInitialTemp.Enabled = IsEnabled
        txtBaseMakeupPercent.Enabled = IsEnabled
        txtBaseCondensateTemperature.Enabled = IsEnabled
        cmdBaseHeatRecoverySequence.Enabled = IsEnabled
        txtBaseDeaeratorOperatingTemperature.Enabled = IsEnabled
        txtBaseDeaeratorPressure.Enabled = IsEnabled
        ' Disabling the radio panel also disables every control it contains.
        PanelRadioBase.Enabled = IsEnabled
        ' The proposed load-variation box and the steam-reduction box follow the same flag as the
        ' base inputs.
        chkProposedLoadVariation.Enabled = IsEnabled
        txtProposedProcessSteamReduction.Enabled = IsEnabled
        mboolIsLoading = False
    End Sub

    Private Sub ConvertExcessAir(ByVal Boiler As Boiler)
        ' A Nothing boiler is ignored.
        If Boiler Is Nothing Then Exit Sub
        ' The unit selector's current item is read as text and parsed by CombustionUtil into a
        ' calculation kind. The boiler's Combustion then switches to that kind.
        Dim ExcessAirCalculation As Combustion.ExcessAirCalculation = Combustion.CombustionUtil.ParseExcessAirCalculation(CStr(ucCoolExcessAirUnit.ComboBox1.SelectedItem))
        Boiler.Combustion.ChangeExcessAirCalculation(ExcessAirCalculation)
    End Sub

    Private Function NewDeaerator(ByVal FeedwaterName As String) As CustomControl.StructInput
        ' Creation is delegated to the controller, and its StructInput is returned unchanged.
        Return mobjController.AddNewDeaerator(FeedwaterName)
    End Function

    Private Function NewFeedWater(ByVal BoilerName As String, BaseDeaeratorName As String, ProposedDeaeratorName As String) As CustomControl.StructInput
        ' Only the two deaerator names are passed to the controller.
        Return mobjController.AddNewFeedWater(BaseDeaeratorName, ProposedDeaeratorName)
    End Function

End Class
End Namespace
