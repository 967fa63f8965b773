' Makes a group header bold when its text equals the English resource string for the base case,
' and normal otherwise.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.NetworkWizard
    Public Class GroupHeaderFontWeightConverter
        Implements IValueConverter

        ''' <summary>
        ''' Resource identifier passed to ResourcesUtil.GetString.
        ''' </summary>
        Private Const STR_BASE_CASE As Int32 = 13309

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' The comparison always uses the English string, whatever the culture, and is
            ' case-sensitive. A Nothing value throws on ToString.
            If value.ToString().Equals(ResourcesUtil.GetString(STR_BASE_CASE, LanguageSelection.English)) Then
                Return FontWeights.Bold
            End If

            Return FontWeights.Normal
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
