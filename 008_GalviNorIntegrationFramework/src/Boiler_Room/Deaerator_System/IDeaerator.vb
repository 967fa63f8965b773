' Declares the deaerator contract. It has an operating temperature and pressure, a flag for which
' of them is selected, a steam enthalpy, a calculation for each of the two and vent-flow settings.
Namespace Boiler_Room.Deaerator_System
<CLSCompliant(True)>
Public Interface IDeaerator
    Inherits BaseFramework.IEquipment, BaseFramework.IValidateEquipment
#Region "Properties"
    Property Temperature() As Units.Temperature
    Property Pressure() As Units.Pressure
    Property IsTemperatureSelected() As Boolean
    Property FeedWaterName() As String
#End Region

#Region "Functions"
    Function [ToString]() As String
    Function SteamEnthalpie() As Decimal
    Function CalculatePression() As Units.Pressure
    Function CalculateTemperature() As Units.Temperature
#End Region

    ''' <summary>
    ''' VentEstimationMethod is a VentFlowEstimation, and both diameters use the
    ''' DeaeratorOrificeDiametre sizes.
    ''' </summary>
    Property VentEstimationMethod() As VentFlowEstimation
    Property VentDiametre() As DeaeratorOrificeDiametre
    Property VentLength() As Units.Length
    Property OrificeDiametre() As DeaeratorOrificeDiametre
    Property SpecificValue() As Decimal

End Interface
End Namespace
