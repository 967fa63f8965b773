' Supplies HotSideConverter with the hot side's initial temperature: Temperature.Null when the
' exchanger is Nothing, otherwise the result of HotSide.InitialTemperature.Clone().
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Util
Imports GalviNor.Units

Namespace BaseFramework.WpfBinding.Converter
Public Class HotSideTinConverter
    Inherits HotSideConverter

    Protected Overrides Function GetHotSideProperty(ByRef Exchanger As AHRExchanger) As AMeasure
        If (Exchanger Is Nothing) Then Return Temperature.Null
        Return Exchanger.HotSide.InitialTemperature.Clone()
    End Function

End Class
End Namespace
