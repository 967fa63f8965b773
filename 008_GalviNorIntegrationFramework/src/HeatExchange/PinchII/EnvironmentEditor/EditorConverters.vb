Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter

Namespace HeatExchange.PinchII.EnvironmentEditor

    ''' <summary>
    ''' The shared instance of BooleanInverterConverter the editors bind through x:Static.
    ''' </summary>
    Public Class BoolInvertConverter
        Inherits BooleanInverterConverter

        Public Shared ReadOnly Property Instance As New BoolInvertConverter
    End Class

    ''' <summary>
    ''' Shows a label with its first letter in capital and the rest in small letters.
    ''' </summary>
    Public Class SentenceCaseConverter
        Inherits AOneWayConverter

        Public Shared ReadOnly Property Instance As New SentenceCaseConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            Dim text As String = If(value Is Nothing, "", value.ToString())
            If text.Length = 0 Then Return text
            Return text.Substring(0, 1).ToUpper(culture) & text.Substring(1).ToLower(culture)
        End Function
    End Class

    ''' <summary>
    ''' Shows a value as text and reads the text back into the type of the source.
    ''' </summary>
    Public Class ToStringConverter
        Implements IValueConverter

        Public Shared ReadOnly Property Instance As New ToStringConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            If value Is Nothing Then Return ""
            Return System.Convert.ToString(value, culture)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Text that does not read as the source's type leaves the source unchanged.
            Try
                Dim sourceType As Type = If(Nullable.GetUnderlyingType(targetType), targetType)
                Return System.Convert.ChangeType(value, sourceType, culture)
            Catch ex As Exception
                Return DependencyProperty.UnsetValue
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Between a measure's unit and the item of the unit lists (EnergyRateUnitsResource,
    ''' TemperatureUnitsResource) that shows it.
    ''' </summary>
    Public Class UnitRessourceConverter
        Implements IValueConverter

        Public Shared ReadOnly Property Instance As New UnitRessourceConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim unit As AUnit = TryCast(value, AUnit)
            If unit Is Nothing Then Return Nothing
            Return UnitResource.ForUnit(unit)
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Dim item As UnitResource = TryCast(value, UnitResource)
            If item Is Nothing Then Return DependencyProperty.UnsetValue
            Return item.Unit
        End Function
    End Class

End Namespace
