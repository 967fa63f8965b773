Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Markup

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Visible when True, collapsed otherwise.
    ''' </summary>
    Public Class BoolToVisibilityConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If TypeOf value Is Boolean AndAlso CBool(value) Then Return Visibility.Visible
            Return Visibility.Collapsed
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return TypeOf value Is Visibility AndAlso DirectCast(value, Visibility) = Visibility.Visible
        End Function
    End Class

    ''' <summary>
    ''' How a temperature given to the unit converter is read: Delta for a temperature difference.
    ''' </summary>
    Public Enum TemperatureIncrementMode
        Delta
    End Enum

    ''' <summary>
    ''' The kinds of column label LabelBinding gives.
    ''' </summary>
    Public Enum LabelType
        UnitAwareLabel
    End Enum

    ''' <summary>
    ''' A column header naming the kind of measure its column shows (UnitCategory).
    ''' </summary>
    Public Class LabelBinding
        Inherits MarkupExtension

        Public Property Type As LabelType
        Public Property UnitCategory As String

        Public Overrides Function ProvideValue(ByVal serviceProvider As IServiceProvider) As Object
            Return UnitCategory
        End Function
    End Class

    ''' <summary>
    ''' The commands of the stream tables' context menus: copy the selected cells, delete the stream.
    ''' </summary>
    Public NotInheritable Class ToolBarDataGrid

        Public Shared ReadOnly Property CopyToClipboardCommand As RoutedUICommand = ApplicationCommands.Copy
        Public Shared ReadOnly Property DeleteStreamCommand As New RoutedUICommand("Delete", "DeleteStream", GetType(ToolBarDataGrid))

    End Class

End Namespace

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Shows a measure (or, in a multi-binding, the first measure of the values) as its value and
    ''' unit.
    ''' </summary>
    Public Class UnitValueConverter
        Implements IValueConverter, IMultiValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing Then Return ""
            Return value.ToString()
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function

        Public Function ConvertValues(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
            If values Is Nothing OrElse values.Length = 0 Then Return ""
            Return Convert(values(0), targetType, parameter, culture)
        End Function

        Public Function ConvertValuesBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Whether a fixed temperature of a unit can be entered: when the unit names its type.
    ''' </summary>
    Public Class FixTemperatureIsEnableConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            Return value IsNot Nothing
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class

End Namespace
