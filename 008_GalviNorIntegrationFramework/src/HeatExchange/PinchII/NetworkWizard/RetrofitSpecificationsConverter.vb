' Two-way converter between a RetrofitSpecifications flag mask and one Boolean check box.
' PropertyName picks the flag. Convert stores the incoming mask in _Mask and tests that flag.
' ConvertBack then sets or clears the same flag on the stored mask. So ConvertBack depends on an
' earlier Convert on the same instance, and each check box needs its own instance.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Xml.Serialization
Namespace HeatExchange.PinchII.NetworkWizard
    ''' <summary>
    ''' Sets the XML type name used when this class is serialized.
    ''' </summary>
    <XmlType("RetrofitSpecificationsConverterWizard")> _
    Public Class RetrofitSpecificationsConverter
        Implements IValueConverter

        ''' <summary>
        ''' Mask from the last Convert. ConvertBack builds its result from this state, so other
        ''' flags survive a toggle.
        ''' </summary>
        Private _Mask As RetrofitSpecifications
        ''' <summary>
        ''' PropertyName must equal one of these four strings. Otherwise Convert returns False and
        ''' ConvertBack returns the stored mask unchanged.
        ''' </summary>
        Private Const PROPERTY_MAXIMUM_INVESTMENT As String = "MaximumInvestments"
        Private Const PROPERTY_MAXIMUM_PAYBACK_PERIOD As String = "MaximumPaybackPeriod"
        Private Const PROPERTY_MINIMUM_HOT_UTILITY_SAVING As String = "MinimumHotUtilitySaving"
        Private Const PROPERTY_MINIMUM_COLD_UTILITY_SAVING As String = "MinimumColdUtilitySaving"

        ''' <summary>
        ''' Set per instance, usually in markup, to choose which flag this converter reads and
        ''' writes.
        ''' </summary>
        Public Property PropertyName As String


        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' DirectCast throws unless the value is a boxed RetrofitSpecifications.
            _Mask = DirectCast(value, RetrofitSpecifications)

            Select Case PropertyName
                Case PROPERTY_MAXIMUM_INVESTMENT
                    ' The And keeps only this bit. For example, a mask holding MaximumInvestment
                    ' and MinimumHotUtilitySaving gives MaximumInvestment after And, which
                    ' matches, so the result is True.
                    If (_Mask And RetrofitSpecifications.MaximumInvestment) = RetrofitSpecifications.MaximumInvestment Then Return True
                Case PROPERTY_MAXIMUM_PAYBACK_PERIOD
                    If (_Mask And RetrofitSpecifications.MaximumPaybackPeriod) = RetrofitSpecifications.MaximumPaybackPeriod Then Return True
                Case PROPERTY_MINIMUM_HOT_UTILITY_SAVING
                    If (_Mask And RetrofitSpecifications.MinimumHotUtilitySaving) = RetrofitSpecifications.MinimumHotUtilitySaving Then Return True
                Case PROPERTY_MINIMUM_COLD_UTILITY_SAVING
                    If (_Mask And RetrofitSpecifications.MinimumColdUtilitySaving) = RetrofitSpecifications.MinimumColdUtilitySaving Then Return True
            End Select

            Return False
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' CBool turns the check box value into True or False.
            Dim selected As Boolean = CBool(value)

            Select Case PropertyName
                ' Checked: Or adds the flag and keeps the others. Unchecked: And Not clears only
                ' this bit. For example, a mask of MaximumInvestment plus MaximumPaybackPeriod
                ' becomes just MaximumPaybackPeriod when this box is unchecked.
                Case PROPERTY_MAXIMUM_INVESTMENT : If selected Then Return _Mask Or RetrofitSpecifications.MaximumInvestment Else Return _Mask And Not RetrofitSpecifications.MaximumInvestment
                Case PROPERTY_MAXIMUM_PAYBACK_PERIOD : If selected Then Return _Mask Or RetrofitSpecifications.MaximumPaybackPeriod Else Return _Mask And Not RetrofitSpecifications.MaximumPaybackPeriod
                Case PROPERTY_MINIMUM_HOT_UTILITY_SAVING : If selected Then Return _Mask Or RetrofitSpecifications.MinimumHotUtilitySaving Else Return _Mask And Not RetrofitSpecifications.MinimumHotUtilitySaving
                Case PROPERTY_MINIMUM_COLD_UTILITY_SAVING : If selected Then Return _Mask Or RetrofitSpecifications.MinimumColdUtilitySaving Else Return _Mask And Not RetrofitSpecifications.MinimumColdUtilitySaving
            End Select

            ' An unrecognized PropertyName returns the stored mask unchanged.
            Return _Mask
        End Function
    End Class
End Namespace
