' Supplies the localized caption for each addition kind listed in the grid toolbar. Convert maps
' an AdditionType to a numeric resource key and reads that key's text for the current language
' through ResourcesUtil. Only the forward direction is implemented in this class.
Imports System.Windows
Imports System.Globalization.CultureInfo
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports GalviNor.Integration.LanguageResources
Namespace HeatExchange.PinchII.NetworkForm
    Public Class ToolBarItemTextConverter : Inherits AOneWayConverter
#Region "Constants"
        ''' <summary>
        ''' Numeric keys passed to ResourcesUtil.GetString, one per addition kind.
        ''' </summary>
        Private Const PROPERTY_PROCESS_EXCHANGER = 13100
        Private Const PROPERTY_HEATER = 13110
        Private Const PROPERTY_COOLER = 13120
        Private Const PROPERTY_SPLIT = 13144
        Private Const PROPERTY_ENERGY_GAIN = 13130
        Private Const PROPERTY_ENERGY_LOSS = 13137
#End Region
        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object
            ' A value that is not an AdditionType makes DirectCast throw rather than yield empty
            ' text.
            Select Case DirectCast(value, AdditionType)
                Case AdditionType.ProcessExchanger
                    ' Every case reads LanguageSelection.Current at call time, so captions follow
                    ' the language active when the binding is evaluated.
                    Return ResourcesUtil.GetString(PROPERTY_PROCESS_EXCHANGER, LanguageSelection.Current)
                Case AdditionType.Heater
                    Return ResourcesUtil.GetString(PROPERTY_HEATER, LanguageSelection.Current)
                Case AdditionType.Cooler
                    Return ResourcesUtil.GetString(PROPERTY_COOLER, LanguageSelection.Current)
                Case AdditionType.Split
                    Return ResourcesUtil.GetString(PROPERTY_SPLIT, LanguageSelection.Current)
                Case AdditionType.EnergyGain
                    Return ResourcesUtil.GetString(PROPERTY_ENERGY_GAIN, LanguageSelection.Current)
                Case AdditionType.EnergyLoss
                    Return ResourcesUtil.GetString(PROPERTY_ENERGY_LOSS, LanguageSelection.Current)
                ' Any other AdditionType value gets an empty caption, so a kind added to the
                ' toolbar list shows blank text until a case is added here.
                Case Else
                    Return ""
            End Select
        End Function

    End Class
End Namespace
