Imports System.Globalization
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter

Namespace HeatExchange.PinchII.ErrorViews

    ''' <summary>
    ''' The error bar's background: light red while the validation tool has an error, light green
    ''' otherwise.
    ''' </summary>
    Public Class ErrorStateToBackgroundConverter
        Inherits AOneWayConverter

        Public Shared ReadOnly Property Instance As New ErrorStateToBackgroundConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            If TypeOf value Is Boolean AndAlso CBool(value) Then Return Brushes.MistyRose
            Return Brushes.Honeydew
        End Function
    End Class

    ''' <summary>
    ''' The error bar's icon: the error image while the validation tool has an error, the check
    ''' image otherwise.
    ''' </summary>
    Public Class ErrorStateToImageConverter
        Inherits AOneWayConverter

        Private Const IMAGE_ERROR As String = "pack://application:,,,/GalviNor.Integration.Framework;component/Images/Icons/Error_16x16px.png"
        Private Const IMAGE_CHECK As String = "pack://application:,,,/GalviNor.Integration.Framework;component/Images/Icons/Check_16x16px.png"

        Public Shared ReadOnly Property Instance As New ErrorStateToImageConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            If TypeOf value Is Boolean AndAlso CBool(value) Then Return New BitmapImage(New Uri(IMAGE_ERROR))
            Return New BitmapImage(New Uri(IMAGE_CHECK))
        End Function
    End Class

    ''' <summary>
    ''' The message of the validation tool's last error.
    ''' </summary>
    Public Class ErrorReasonToMessageConverter
        Inherits AOneWayConverter

        Public Shared ReadOnly Property Instance As New ErrorReasonToMessageConverter

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object
            If Not TypeOf value Is ValidationItem Then Return ""
            Return DirectCast(value, ValidationItem).Comment
        End Function
    End Class

End Namespace
