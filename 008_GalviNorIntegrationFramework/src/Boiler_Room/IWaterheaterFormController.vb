Imports GalviNor.Integration.Framework.GeneralInfo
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

End Interface
End Namespace
