Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Display a UnitType value or a group title as the image of its group.
    ''' </summary>
    Public Class GroupHeaderImageConverter
        Implements IValueConverter


#Region "Non-localized Constants"
        ''' <summary>
        ''' constant value for process exchanger groupbox title.
        ''' </summary>
        Private Const STR_PROCESS_EXCHANGER As String = "Process Exchangers"

        ''' <summary>
        ''' constant value for cooler groupbox title.
        ''' </summary>
        Private Const STR_COOLERS As String = "Coolers"

        ''' <summary>
        ''' constant value for heater groupbox title.
        ''' </summary>
        Private Const STR_HEATERS As String = "Heaters"

        ''' <summary>
        ''' constant value for energy gain groupbox title.
        ''' </summary>
        Private Const STR_ENERGY_GAIN As String = "Energy Gain"

        ''' <summary>
        ''' constant value for a Environment (no codes=waste heat).
        ''' </summary>
        Private Const STR_ENVIRONMENT As String = "Environments"

        ''' <summary>
        ''' constant value for energy loss connector.
        ''' </summary>
        Private Const STR_ENERGY_LOSS As String = "Energy Loss"

#End Region

#Region " IValueConverter Members"

        ''' <summary>
        ''' Convert a <see cref="UnitType"/> or a group title to the image of its group.
        ''' </summary>
        ''' <param name="value">The value to convert to an image.</param>
        ''' <returns>The converted value.</returns>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' A null value gives an empty string rather than an image.
            If value Is Nothing Then Return ""
            Dim tmp As String = CStr(value)
            ' Both the English group titles and the UnitType names map to the same icon, so a
            ' header bound to either form shows the same image.
            If TypeOf value Is UnitType Then tmp = value.ToString

            ' Text matching no case leaves the path empty, and the result is UnsetValue.
            Dim unitPath As String = ""
            Select Case tmp
                Case STR_PROCESS_EXCHANGER, UnitType.ProcessExchanger.ToString
                    ' These relative paths climb six folders. Moving the image folder or the XAML
                    ' that uses this converter changes where they resolve.
                    unitPath = "../../../../../../Images/PinchII/AddExchanger.png"
                Case STR_COOLERS, UnitType.Cooler.ToString
                    unitPath = "../../../../../../Images/PinchII/AddCooler.png"
                Case STR_HEATERS, UnitType.Heater.ToString
                    unitPath = "../../../../../../Images/PinchII/AddHeater.png"
                ' Energy gain groups use the process unit icon.
                Case STR_ENERGY_GAIN, UnitType.EnergyGain.ToString
                    unitPath = "../../../../../../Images/PinchII/AddProcessUnit.png"
                Case STR_ENVIRONMENT, UnitType.Environment.ToString
                    unitPath = "../../../../../../Images/PinchII/AddEnvironment.png"
                Case STR_ENERGY_LOSS, UnitType.EnergyLoss.ToString
                    unitPath = "../../../../../../Images/PinchII/AddEnergyLoss.png"
            End Select
            ' A new BitmapImage is created on every conversion.
            If Not String.IsNullOrWhiteSpace(unitPath) Then Return New System.Windows.Media.Imaging.BitmapImage(New Uri(unitPath, UriKind.RelativeOrAbsolute))
            Return DependencyProperty.UnsetValue
        End Function

        ''' <summary>
        ''' The conversion is not reverted.
        ''' </summary>
        ''' <param name="value">The displayed value.</param>
        ''' <returns>Binding.DoNothing.</returns>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' The icon never flows back to the source.
            Return System.Windows.Data.Binding.DoNothing
        End Function

#End Region

    End Class
End Namespace
