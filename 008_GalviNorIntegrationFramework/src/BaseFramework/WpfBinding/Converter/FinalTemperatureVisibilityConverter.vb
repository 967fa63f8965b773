' Shows the final temperature only on the row of the last exchanger in a heat recovery stream. The
' stream and the exchanger are found among the bound values by type. A missing object, an empty
' exchanger list or any exception during evaluation gives Hidden. An exception is first passed to
' Util.UtilModule.ExceptionAppend.
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Class to determin the visibility of the final temperature.
''' </summary>
Public Class FinalTemperatureVisibilityConverter
    Implements IMultiValueConverter

    Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        Dim HRExchanger As AHRExchanger = Nothing
        Dim HRStream As HeatRecoveryStream = Nothing
        Try
            For Each obj As Object In values
                If (TypeOf (obj) Is AHRExchanger) Then
                    HRExchanger = obj
                ElseIf (TypeOf (obj) Is HeatRecoveryStream) Then
                    HRStream = obj
                End If
            Next
            ' Both objects are needed before the stream's list can be compared with the exchanger.
            If (HRExchanger Is Nothing Or HRStream Is Nothing) Then Return Windows.Visibility.Hidden
            'If the HR Stream does not contain any exchanger
            If (HRStream.Exchangers.Count = 0) Then Return Visibility.Hidden

            ' For a stream with exchangers A, B and C, only C's row gets Visible.
            If (HRStream.Exchangers.Last.Value.Equals(HRExchanger)) Then
                Return Visibility.Visible
            End If
            Return Windows.Visibility.Hidden
        Catch ex As Exception
            ' The exception is recorded rather than rethrown, and execution falls through to the
            ' Hidden return below.
            Call Util.UtilModule.ExceptionAppend(ex)
        End Try
        Return Windows.Visibility.Hidden
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        ' Nothing is written back, so this converter is for one-way bindings.
        Return Nothing
    End Function
End Class
End Namespace
