Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' Checks a radio button when the enum value is the member the parameter names, and sets that
    ''' member when it is checked.
    ''' </summary>
    Public Class EnumBooleanConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing OrElse parameter Is Nothing Then Return False
            Return value.ToString().Equals(parameter.ToString())
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            If parameter Is Nothing OrElse Not (TypeOf value Is Boolean AndAlso CBool(value)) Then Return Binding.DoNothing
            Return [Enum].Parse(targetType, parameter.ToString())
        End Function
    End Class

    ''' <summary>
    ''' The description of an enum member (its Description or LocalizedDescription attribute), or its
    ''' name when it has none.
    ''' </summary>
    Public Class EnumDescriptionConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing Then Return ""
            Dim field As Reflection.FieldInfo = value.GetType().GetField(value.ToString())
            If field Is Nothing Then Return value.ToString()
            Dim description As DescriptionAttribute = CType(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            If description Is Nothing Then Return value.ToString()
            Return description.Description
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return DependencyProperty.UnsetValue
        End Function
    End Class

End Namespace
