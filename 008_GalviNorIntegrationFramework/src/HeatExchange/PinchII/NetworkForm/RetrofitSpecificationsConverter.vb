' Exposes single bits of a RetrofitSpecifications bit mask as Booleans, so that one converter
' instance, configured through PropertyName, can drive a two-way toggle for one specification.
' Convert stores the incoming mask and reports whether the chosen bit is set. ConvertBack sets or
' clears that bit in the stored mask and returns the whole mask. ConvertBack therefore depends on
' Convert having run first on the same instance.
Imports System.Windows.Data
Imports System.Globalization

Namespace HeatExchange.PinchII.NetworkForm
Public Class RetrofitSpecificationsConverter : Implements IValueConverter
    ''' <summary>
    ''' This must equal one of the four constants below; any other name reads as False and writes
    ''' back the stored mask unchanged.
    ''' </summary>
    Public Property PropertyName As String
    Private Const PROPERTY_MAXIMUM_INVESTMENT As String = "MaximumInvestments"
    Private Const PROPERTY_MAXIMUM_PAYBACK_PERIOD As String = "MaximumPaybackPeriod"
    Private Const PROPERTY_MINIMUM_HOT_UTILITY_SAVING As String = "MinimumHotUtilitySaving"
    Private Const PROPERTY_MINIMUM_COLD_UTILITY_SAVING As String = "MinimumColdUtilitySaving"

    ''' <summary>
    ''' Holds the mask seen by the last Convert call; ConvertBack edits this value so that the other
    ''' bits survive a toggle.
    ''' </summary>
    Private _Mask As RetrofitSpecifications
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        _Mask = CType(value, RetrofitSpecifications)
        Select Case PropertyName
            Case PROPERTY_MAXIMUM_INVESTMENT
                ' Example: with MaximumInvestment and MinimumHotUtilitySaving set, this case
                ' returns True, while the payback-period case returns False.
                Return (_Mask And RetrofitSpecifications.MaximumInvestment) = RetrofitSpecifications.MaximumInvestment
            Case PROPERTY_MAXIMUM_PAYBACK_PERIOD
                Return (_Mask And RetrofitSpecifications.MaximumPaybackPeriod) = RetrofitSpecifications.MaximumPaybackPeriod
            Case PROPERTY_MINIMUM_HOT_UTILITY_SAVING
                Return (_Mask And RetrofitSpecifications.MinimumHotUtilitySaving) = RetrofitSpecifications.MinimumHotUtilitySaving
            Case PROPERTY_MINIMUM_COLD_UTILITY_SAVING
                Return (_Mask And RetrofitSpecifications.MinimumColdUtilitySaving) = RetrofitSpecifications.MinimumColdUtilitySaving
            Case Else
                Return False
        End Select
    End Function

    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Dim val As Boolean = CType(value, Boolean)
        Select Case PropertyName
            Case PROPERTY_MAXIMUM_INVESTMENT
                If val Then
                    ' Or sets the bit and And Not clears it, leaving the other bits as stored; for
                    ' example, clearing MaximumInvestment from the mask above leaves only
                    ' MinimumHotUtilitySaving.
                    Return _Mask Or RetrofitSpecifications.MaximumInvestment
                Else
                    Return _Mask And (Not (RetrofitSpecifications.MaximumInvestment))
                End If
            Case PROPERTY_MAXIMUM_PAYBACK_PERIOD
                If val Then
                    Return _Mask Or RetrofitSpecifications.MaximumPaybackPeriod
                Else
                    Return _Mask And (Not (RetrofitSpecifications.MaximumPaybackPeriod))
                End If
            Case PROPERTY_MINIMUM_HOT_UTILITY_SAVING
                If val Then
                    Return _Mask Or RetrofitSpecifications.MinimumHotUtilitySaving
                Else
                    Return _Mask And (Not (RetrofitSpecifications.MinimumHotUtilitySaving))
                End If
            Case PROPERTY_MINIMUM_COLD_UTILITY_SAVING
                If val Then
                    Return _Mask Or RetrofitSpecifications.MinimumColdUtilitySaving
                Else
                    Return _Mask And (Not (RetrofitSpecifications.MinimumColdUtilitySaving))
                End If
            Case Else
                Return _Mask
        End Select
    End Function
End Class
End Namespace
