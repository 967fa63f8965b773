Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Globalization

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' Picks the hot or cold stream icon from the first bound value. Any further bound values are
    ''' ignored.
    ''' </summary>
    Public Class ColdHotStreamImageConverter
        Implements System.Windows.Data.IMultiValueConverter

#Region "Values"

        ''' <summary>
        '''   Converts a value. 
        ''' </summary>
        ''' <returns>
        '''   A converted value. If the method returns <c>null</c>, the valid null value is used.
        ''' </returns>
        ''' <param name="values">The value produced by the binding source.</param>
        ''' <param name="targetType">The type of the binding target property.</param>
        ''' <param name="parameter">The converter parameter to use.</param>
        ''' <param name="culture">The culture to use in the converter.</param>
        Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim Stream As UtilityStream = Nothing

            ' If the first value is missing or is not a UtilityStream, Stream stays Nothing and
            ' nothing is thrown.
            Try : Stream = CType(values(0), UtilityStream) : Catch ex As Exception : End Try

            ' With no stream, an empty string is returned in place of an image.
            If Stream Is Nothing Then Return ""
            Dim image As String
            image = ""
            ' Only Hot and Cold choose an icon. An undefined stream leaves the path empty.
            Select Case Stream.IsHotColdOrUndefined
                Case HeatExchange.Stream.HotColdOrUndefined.Cold
                    image = "../../../../../Images/PinchII/StreamCold.png"
                Case HeatExchange.Stream.HotColdOrUndefined.Hot
                    image = "../../../../../Images/PinchII/StreamHot.png"
            End Select

            If image = "" Then Return ""
            Return New System.Windows.Media.Imaging.BitmapImage(New System.Uri(image, System.UriKind.RelativeOrAbsolute))
        End Function

        Public Function ConvertBack(ByVal value As Object,
                    ByVal targetTypes() As System.Type,
                    ByVal parameter As Object,
                    ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            ' One-way converter: nothing is written back to the sources.
            Return Nothing
        End Function

#End Region

    End Class
End Namespace
