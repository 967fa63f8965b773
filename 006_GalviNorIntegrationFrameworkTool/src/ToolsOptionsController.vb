' Keeps the options the user last applied and pushes new ones into the main controller. The
' constructor builds the first snapshot from the main controller's current default units, so the
' dialog opens with what is already in force. ShowOptionsForm builds new tab controls and a modal
' frmOptions on each call. The form is given this controller, the snapshot and the theme.
' ApplySettingOptions changes the main controller's language (only if it differs) and units. It
' then replaces the snapshot with a copy and raises the controller's change event. After Dispose
' both references are Nothing, so applying does nothing and ColorTheme falls back to its default.
Imports GalviNor.Util
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.BaseFramework

Public Class ToolsOptionsController
    Implements IToolsOptionsController

#Region "Members"

    ''' <summary>
    ''' Shared with the ucMainOption tab built in GenerateOptionTabs; it is not disposed here, only
    ''' released.
    ''' </summary>
    Private mobjMainController As BaseMainController

    ''' <summary>
    ''' Snapshot of the last applied options; ApplyMainSettingOptions compares against it to detect
    ''' a language change.
    ''' </summary>
    Private mobjOptions As OptionSettings

    Private mboolDisposed As Boolean = False

#End Region

#Region "Constructors"

#End Region

#Region "Methods"
    ''' <summary>
    ''' Language comes from the units library rather than from the main controller, and the HRA
    ''' extension flag always starts False. Each unit is wrapped in a new instance built from the
    ''' controller's value, so the snapshot holds its own objects.
    ''' </summary>
    Public Sub New(ByRef MainController As BaseMainController)
        mobjMainController = MainController
        mobjOptions = New OptionSettings()
        mobjOptions.Language = GalviNor.Units.Language.GetLanguage()
        mobjOptions.AttributeHraExentension = False
        mobjOptions.DefaultUnitTemperature = New GalviNor.Units.Temperature(mobjMainController.DefaultUnitTemperature)
        mobjOptions.DefaultUnitDeltaTemperature = New GalviNor.Units.DeltaTemperature(mobjMainController.DefaultUnitDeltaTemperature)
        mobjOptions.DefaultUnitPressure = New GalviNor.Units.Pressure(mobjMainController.DefaultUnitPressure)
        mobjOptions.DefaultUnitPressureDrop = New GalviNor.Units.PressureDrop(mobjMainController.DefaultUnitPressureDrop)
        mobjOptions.DefaultUnitDensity = New GalviNor.Units.Density(mobjMainController.DefaultUnitDensity)
        mobjOptions.DefaultUnitElectricPower = New GalviNor.Units.ElectricPower(mobjMainController.DefaultUnitElectricPower)
        mobjOptions.DefaultUnitCoolingLoad = New GalviNor.Units.CoolingLoad(mobjMainController.DefaultUnitCoolingLoad)
        mobjOptions.DefaultUnitMassFlow = New GalviNor.Units.MassFlow(mobjMainController.DefaultUnitMassFlow)
        mobjOptions.DefaultUnitMolecularWeight = New GalviNor.Units.MolecularWeight(mobjMainController.DefaultUnitMolecularWeight)
        mobjOptions.DefaultUnitHeatLoad = New GalviNor.Units.HeatLoad(mobjMainController.DefaultUnitHeatLoad)
        mobjOptions.DefaultUnitSpecificHeat = New GalviNor.Units.SpecificHeat(mobjMainController.DefaultUnitSpecificHeat)
        mobjOptions.DefaultUnitSteamProduction = New GalviNor.Units.SteamProduction(mobjMainController.DefaultUnitSteamProduction)
        mobjOptions.DefaultUnitSpecificConsumptionCompressedAir = New GalviNor.Units.SpecificConsumptionCompressedAir(mobjMainController.DefaultUnitSpecificConsumptionCompressedAir)
        mobjOptions.DefaultUnitSpecificConsumptionRefrigeration = New GalviNor.Units.SpecificConsumptionRefrigeration(mobjMainController.DefaultUnitSpecificConsumptionRefrigeration)
        mobjOptions.DefaultUnitVolumeFlowLiquid = New GalviNor.Units.VolumeFlowLiquid(mobjMainController.DefaultUnitVolumeFlowLiquid)
        mobjOptions.DefaultUnitVolumeFlowGas = New GalviNor.Units.VolumeFlowGas(mobjMainController.DefaultUnitVolumeFlowGas)
        mobjOptions.DefaultUnitMassCost = New GalviNor.Units.MassCost(mobjMainController.DefaultUnitMassCost)
        mobjOptions.DefaultUnitMassCostTime = New GalviNor.Units.MassCostTime(mobjMainController.DefaultUnitMassCostTime)
    End Sub

    Public Sub RemoveControllerEventHandlers() Implements IToolsOptionsController.RemoveControllerEventHandlers
        ' Nothing to do here
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The flag makes repeated calls harmless; the second call finds it set and returns.
        If Not mboolDisposed Then

            ' Release any objects instantiated by this class here
            ' these objects should have been instantiated with a "NEW"
            ' keyword within THIS class
            ' Release any object references passed to this class here
            ' these were fully instantiated outside this class.
            mobjMainController = Nothing
            mobjOptions = Nothing

            mboolDisposed = True
        End If
    End Sub

    Public Sub ApplySettingOptions(ByVal Options As OptionSettings) Implements IToolsOptionsController.ApplySettingOptions
        ' Once disposed, the controller reference is Nothing and the whole call is skipped, so no
        ' event is raised.
        If Not mobjMainController Is Nothing Then
            ' This must run before the snapshot is replaced on the next lines, because the
            ' language comparison reads the old snapshot.
            ApplyMainSettingOptions(Options)
            ApplyUnitsSettingOptions(Options)
            ' The copy is taken after ApplyMainSettingOptions has cleared the HRA flag, so the
            ' stored snapshot always has it False.
            mobjOptions = New OptionSettings(Options)
            mobjMainController.RaiseSettingOptionsChanged()
        End If
    End Sub

    Private Sub ApplyMainSettingOptions(ByVal Options As OptionSettings)
        ' For example, if the snapshot holds one language and Options holds the same one, the
        ' controller's Language setter is not called at all.
        If mobjOptions.Language <> Options.Language Then
            ' The options hold the units' language enum; the main controller keeps the
            ' resources' one, with the same values.
            mobjMainController.Language = CType(Options.Language, GalviNor.Integration.LanguageResources.LanguageSelection)
        End If
        ' Options is a reference type, so this reset also changes the caller's object even though
        ' it was passed ByVal.
        Options.AttributeHraExentension = False
    End Sub

    ''' <summary>
    ''' Every unit is assigned unconditionally, changed or not, and each gets a new instance so the
    ''' controller does not share objects with Options.
    ''' </summary>
    Private Sub ApplyUnitsSettingOptions(ByVal Options As OptionSettings)
        mobjMainController.DefaultUnitTemperature = New GalviNor.Units.Temperature(Options.DefaultUnitTemperature)
        mobjMainController.DefaultUnitDeltaTemperature = New GalviNor.Units.DeltaTemperature(Options.DefaultUnitDeltaTemperature)
        mobjMainController.DefaultUnitPressure = New GalviNor.Units.Pressure(Options.DefaultUnitPressure)
        mobjMainController.DefaultUnitPressureDrop = New GalviNor.Units.PressureDrop(Options.DefaultUnitPressureDrop)
        mobjMainController.DefaultUnitDensity = New GalviNor.Units.Density(Options.DefaultUnitDensity)
        mobjMainController.DefaultUnitElectricPower = New GalviNor.Units.ElectricPower(Options.DefaultUnitElectricPower)
        mobjMainController.DefaultUnitCoolingLoad = New GalviNor.Units.CoolingLoad(Options.DefaultUnitCoolingLoad)
        mobjMainController.DefaultUnitMassFlow = New GalviNor.Units.MassFlow(Options.DefaultUnitMassFlow)
        mobjMainController.DefaultUnitMolecularWeight = New GalviNor.Units.MolecularWeight(Options.DefaultUnitMolecularWeight)
        mobjMainController.DefaultUnitHeatLoad = New GalviNor.Units.HeatLoad(Options.DefaultUnitHeatLoad)
        mobjMainController.DefaultUnitSpecificHeat = New GalviNor.Units.SpecificHeat(Options.DefaultUnitSpecificHeat)
        mobjMainController.DefaultUnitSteamProduction = New GalviNor.Units.SteamProduction(Options.DefaultUnitSteamProduction)
        mobjMainController.DefaultUnitSpecificConsumptionCompressedAir = New GalviNor.Units.SpecificConsumptionCompressedAir(Options.DefaultUnitSpecificConsumptionCompressedAir)
        mobjMainController.DefaultUnitSpecificConsumptionRefrigeration = New GalviNor.Units.SpecificConsumptionRefrigeration(Options.DefaultUnitSpecificConsumptionRefrigeration)
        mobjMainController.DefaultUnitVolumeFlowLiquid = New GalviNor.Units.VolumeFlowLiquid(Options.DefaultUnitVolumeFlowLiquid)
        mobjMainController.DefaultUnitVolumeFlowGas = New GalviNor.Units.VolumeFlowGas(Options.DefaultUnitVolumeFlowGas)
        mobjMainController.DefaultUnitMassCost = New GalviNor.Units.MassCost(Options.DefaultUnitMassCost)
        mobjMainController.DefaultUnitMassCostTime = New GalviNor.Units.MassCostTime(Options.DefaultUnitMassCostTime)
    End Sub

    Public Function ColorTheme() As ColorThemeType Implements IToolsOptionsController.ColorTheme
        If mobjMainController Is Nothing Then
            ' Used when no main controller is held, for example after Dispose.
            Return ColorThemeType.Office2007Theme
        Else
            Return mobjMainController.ColorTheme
        End If
    End Function

    ''' <summary>
    ''' The integer keys give the tab order: main options at 0, units at 1. New controls are created
    ''' on every call, so each dialog gets its own.
    ''' </summary>
    Private Function GenerateOptionTabs() As Dictionary(Of Integer, ATabOption)
        Dim list As Dictionary(Of Integer, ATabOption)
        list = New Dictionary(Of Integer, ATabOption) From {
            {0, New ucMainOption(mobjMainController)},
            {1, New ucUnitsSetting()}
        }
        Return list
    End Function

    Public Sub ShowOptionsForm() Implements IToolsOptionsController.ShowOptionsForm
        Dim objErrorForm As frmOptions
        ' The form receives this controller, the stored snapshot, freshly built tabs and the
        ' current theme.
        objErrorForm = New frmOptions(Me, mobjOptions, GenerateOptionTabs(), ColorTheme())
        objErrorForm.ShowDialog()
        ' ShowDialog blocks until the form closes. A modal form is not disposed on close, so it is
        ' disposed here explicitly.
        objErrorForm.Dispose()
    End Sub

#End Region

End Class
