Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkWizard
    ''' <summary>
    ''' The header of a group of retrofit options: the base-case text (in English, as
    ''' GroupHeaderFontWeightConverter compares it) for options without a change, else the name of
    ''' the change.
    ''' </summary>
    Public Class GroupHeaderConverter
        Implements IValueConverter

        Private Const STR_BASE_CASE As Int32 = 13309

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing OrElse (TypeOf value Is RetrofitChanges AndAlso DirectCast(value, RetrofitChanges) = RetrofitChanges.None) Then
                Return ResourcesUtil.GetString(STR_BASE_CASE, LanguageSelection.English)
            End If
            Return value.ToString()
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class
End Namespace
