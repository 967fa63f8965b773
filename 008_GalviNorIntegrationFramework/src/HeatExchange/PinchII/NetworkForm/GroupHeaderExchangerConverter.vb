' Maps a UnitType value to a localized group header for the exchanger list. Each known type has an
' English key that is passed to ResourcesUtil.GetString, and any other value falls back to the key
' for undefined. The header is one-way, because ConvertBack always returns Binding.DoNothing.
Imports GalviNor.Integration.LanguageResources
Imports System.Globalization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
Public Class GroupHeaderExchangerConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' These strings are passed to ResourcesUtil.GetString rather than shown directly, so editing
    ''' one changes the lookup and not only the wording.
    ''' </summary>
    Private Const STR_PROCESS_EXCHANGER As String = "Process Exchangers"
    Private Const STR_COOLERS As String = "Coolers"
    Private Const STR_HEATERS As String = "Heaters"
    Private Const STR_ENERGY_GAIN As String = "Energy Gain"
    Private Const STR_ENVIRONMENT As String = "Environments"
    Private Const STR_ENERGY_LOSS As String = "Energy Loss"
    Private Const STR_UNDEFINED As String = "Undefined"

    Public Function Convert(value As Object, ByVal targetType As Type,
                               ByVal parameter As Object,
                               ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        ' UnsetValue tells the binding that no value was produced, so any fallback or default
        ' value applies instead.
        If (value Is Nothing) Then Return System.Windows.DependencyProperty.UnsetValue
        ' CType accepts the enum or a value convertible to it. A number with no matching case
        ' drops through to the undefined label, and a value that cannot be converted throws.
        Select Case CType(value, UnitType)
            Case UnitType.ProcessExchanger : Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(GroupHeaderExchangerConverter.STR_PROCESS_EXCHANGER)
            Case UnitType.Cooler : Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(GroupHeaderExchangerConverter.STR_COOLERS)
            Case UnitType.Heater : Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(GroupHeaderExchangerConverter.STR_HEATERS)
            Case UnitType.EnergyGain : Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(GroupHeaderExchangerConverter.STR_ENERGY_GAIN)
            Case UnitType.Environment : Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(GroupHeaderExchangerConverter.STR_ENVIRONMENT)
            Case UnitType.EnergyLoss : Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(GroupHeaderExchangerConverter.STR_ENERGY_LOSS)
        End Select
        Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(GroupHeaderExchangerConverter.STR_UNDEFINED)
    End Function

    Public Function ConvertBack(ByVal value As Object,
                               ByVal targetType As Type,
                               ByVal parameter As Object,
                               ByVal culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' Group headers are display-only, so nothing is ever written back to the source.
        Return System.Windows.Data.Binding.DoNothing
    End Function
End Class
End Namespace
