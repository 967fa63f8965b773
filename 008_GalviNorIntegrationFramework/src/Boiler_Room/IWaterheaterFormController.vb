' Declares the water heater form controller: general information access, a per-case result
' calculation, and report line generators for fuel, CO2, annual fuel cost and condensate.
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Namespace Boiler_Room
Public Interface IWaterheaterFormController
    Inherits IGenericFormController
    ReadOnly Property GeneralInformations() As GeneralInformations
    Sub ShowGeneralInformation(ByVal TabIndex As Integer)

    Sub ResetBoilerResultCache()

    ''' <summary>
    ''' Results are computed for one case at a time, chosen by IsProposed.
    ''' </summary>
    Function WaterheaterCalculateActualResults(ByVal Heater As WaterHeater_System.IWaterHeater, ByVal IsProposed As Boolean) As structWaterHeaterActualResults

    ''' <summary>
    ''' Unlike WaterheaterCalculateActualResults, the generators take no heater or case argument and
    ''' return line nodes of differing types.
    ''' </summary>
    Function GenerateWaterheaterFuelConsumption() As MeasureLineNode
    Function GenerateWaterheaterCO2Emission() As MeasureLineNode
    Function GenerateWaterheaterAnnualFuelCost() As StringLineNode
    Function GenerateWaterCondensate() As AbstractLineNode
End Interface
End Namespace
