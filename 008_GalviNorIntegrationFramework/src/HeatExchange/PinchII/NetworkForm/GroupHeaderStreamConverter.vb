Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Display a HotColdOrUndefined value as a displayable string.
    ''' </summary>
    Public Class GroupHeaderStreamConverter
        Implements IValueConverter

#Region "Non-localized Constants"
        ''' <summary>
        ''' constant value for an undefined value.
        ''' </summary>
        Private Const STR_UNDEFINED As String = "Undefined"

#End Region

#Region " IValueConverter Members"

        ''' <summary>
        ''' Convert a <see cref="HotColdOrUndefined"/> value to a displayable string.
        ''' </summary>
        ''' <param name="value">The value to convert to a displayable string.</param>
        ''' <returns>The converted value.</returns>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' A null value gives UnsetValue, so the header falls back to the binding's
            ' FallbackValue or default rather than showing text.
            If value Is Nothing Then
                Return DependencyProperty.UnsetValue
            End If
            ' Hot and Cold read localized resource strings. Any other value, including Undefined,
            ' shows the fixed English text.
            Select Case CType(value, HotColdOrUndefined)
                Case HotColdOrUndefined.Hot
                    Return ResourcesUtil.GetString(13043, LanguageSelection.Default)
                Case HotColdOrUndefined.Cold
                    Return ResourcesUtil.GetString(13044, LanguageSelection.Default)
                Case Else
                    Return STR_UNDEFINED
            End Select
        End Function

        ''' <summary>
        ''' The conversion is not reverted.
        ''' </summary>
        ''' <param name="value">The displayed value.</param>
        ''' <returns>Binding.DoNothing.</returns>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Edits in the header never flow back to the source.
            Return System.Windows.Data.Binding.DoNothing
        End Function

#End Region

    End Class
End Namespace
