Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Markup
Imports System.Windows.Media
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchII

    ''' <summary>
    ''' Base of the converters the editors name as markup extensions ({fw:FontWeightConverter}):
    ''' the extension is the converter.
    ''' </summary>
    Public MustInherit Class MarkupConverter
        Inherits MarkupExtension
        Implements IValueConverter

        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            Return Me
        End Function

        Public MustOverride Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert

        Public Overridable Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class

    ''' <summary>
    ''' Bold when True.
    ''' </summary>
    Public Class FontWeightConverter
        Inherits MarkupConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            If TypeOf value Is Boolean AndAlso CBool(value) Then Return FontWeights.Bold
            Return FontWeights.Normal
        End Function
    End Class

    ''' <summary>
    ''' Red for a hot stream, blue for a cold one, black when undefined.
    ''' </summary>
    Public Class HotColdOrUndefinedToBrushColorConverter
        Inherits MarkupConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            If Not TypeOf value Is HotColdOrUndefined Then Return Brushes.Black
            Select Case DirectCast(value, HotColdOrUndefined)
                Case HotColdOrUndefined.Hot
                    Return Brushes.Red
                Case HotColdOrUndefined.Cold
                    Return Brushes.Blue
            End Select
            Return Brushes.Black
        End Function
    End Class

    ''' <summary>
    ''' A number shown with the two decimals of the editors' text boxes, in the user's culture, and
    ''' read back as a Decimal. The parameter names the rounding (display or edit); both use two.
    ''' </summary>
    Public Class FormatedLocalizedValueConverter
        Inherits MarkupConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            If value Is Nothing OrElse Not IsNumeric(value) Then Return ""
            Return CDec(value).ToString("N2", culture)
        End Function

        Public Overrides Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            Dim result As Decimal
            If value IsNot Nothing AndAlso Decimal.TryParse(value.ToString(), NumberStyles.Number, culture, result) Then Return result
            Return DependencyProperty.UnsetValue
        End Function
    End Class

    ''' <summary>
    ''' The background of a value that fails its validation: light red; otherwise none.
    ''' </summary>
    Public Class BoolToRequiredFieldBorderConverter
        Inherits MarkupConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            If TypeOf value Is Boolean AndAlso CBool(value) Then Return Brushes.MistyRose
            Return Brushes.Transparent
        End Function
    End Class

    ''' <summary>
    ''' Base of the inlet / outlet editing boxes' visibility (values: the temperature, and whether
    ''' the box holds an invalid entry). The box shows in both cases, so a missing temperature can
    ''' be entered and an invalid one corrected.
    ''' </summary>
    Public MustInherit Class TemperatureEditVisibilityConverter
        Inherits MarkupExtension
        Implements IMultiValueConverter

        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            Return Me
        End Function

        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            Return Visibility.Visible
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    Public Class TinVisibilityConverter
        Inherits TemperatureEditVisibilityConverter
    End Class

    Public Class ToutVisibilityConverter
        Inherits TemperatureEditVisibilityConverter
    End Class

End Namespace
