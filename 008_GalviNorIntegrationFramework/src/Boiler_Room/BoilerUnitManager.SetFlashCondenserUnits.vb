' Records the default unit of measure for each flash condenser field by storing a zero-valued
' measure of that field's quantity type in marrFlashCondenserDefaultUnits. It then raises
' DefaultValueChanged so listeners learn that the flash condenser defaults changed.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Model.BoilerRoom
Imports GalviNor.Integration.Framework.Presentation
Imports GalviNor.Integration.Framework.Presentation.Tabs
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.Presentation.Dialogs

Namespace Boiler_Room
Partial Public Class BoilerUnitManager
    Inherits AUnitManager

#Region " Class Variables "

    ''' <summary>
    ''' Handler signature for the default-unit notification, carrying the equipment type whose
    ''' defaults were changed.
    ''' </summary>
    Public Delegate Sub DefaultValueChangedEventHandler(EquipmentType As BaseEquipmentType)

    ''' <summary>
    ''' Unit must be of the quantity type that Field maps to. Otherwise the CType cast throws
    ''' InvalidCastException before anything is stored or raised.
    ''' </summary>
    Public Sub SetFlashCondenserUnits(Field As FlashCondenser_System.enumFlashCondenser, Unit As AMeasure.Unit)
        Select Case Field
            Case FlashCondenser_System.enumFlashCondenser.EnergyAvailableInFlashSteam,
                 FlashCondenser_System.enumFlashCondenser.HeatRecovered,
                 FlashCondenser_System.enumFlashCondenser.RemainingEnergyAvailable
                marrFlashCondenserDefaultUnits(Field) = New HeatLoad(0, CType(Unit, HeatLoad.Unit))
            Case FlashCondenser_System.enumFlashCondenser.Steamflowrate
                ' The steam flow measure is built with the fixed 2257 argument next to its zero
                ' amount.
                marrFlashCondenserDefaultUnits(Field) = New SteamProduction(0, 2257, CType(Unit, SteamProduction.Unit))
            Case FlashCondenser_System.enumFlashCondenser.LiquidTemperatureBeforeFlash,
                 FlashCondenser_System.enumFlashCondenser.ProcessStreamInitialTemperature,
                 FlashCondenser_System.enumFlashCondenser.ProcessSteamFinalTemperature
                marrFlashCondenserDefaultUnits(Field) = New Temperature(0, CType(Unit, Temperature.Unit))
            Case FlashCondenser_System.enumFlashCondenser.ProcessStreamFlowrate,
                 FlashCondenser_System.enumFlashCondenser.LiquidFlowRate
                marrFlashCondenserDefaultUnits(Field) = New MassFlow(0, CType(Unit, MassFlow.Unit))
            Case FlashCondenser_System.enumFlashCondenser.Flow
                ' A liquid volume flow needs a density, so a zero density in the base unit is
                ' supplied.
                marrFlashCondenserDefaultUnits(Field) = New VolumeFlowLiquid(0, New Density(0, Density.Unit.BaseUnit), CType(Unit, AbstractVolumeFlow.Unit))
        End Select
        ' Raised even when Field matches no case and nothing was stored.
        RaiseEvent DefaultValueChanged(BaseEquipmentType.FLASHCONDENSER)
    End Sub

#End Region

End Class
End Namespace
