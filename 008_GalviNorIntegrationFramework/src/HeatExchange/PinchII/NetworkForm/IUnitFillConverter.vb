' Picks the fill resource for an exchanger drawing from a resource dictionary, according to what
' changed on the exchanger. The converter parameter is a base resource key, and several outcomes
' append a suffix to it. Convert checks its cases in a fixed priority order, and three private
' helpers compare the current and original duty or area rounded to one decimal.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm
    Public Class IUnitFillConverter : Implements System.Windows.Data.IValueConverter

#Region "Fields"

        Private Const PROPERTY_WAS_ADDED As String = "WasAddedSphereIcon"
        Private Const PROPERTY_WAS_MODIFIED As String = "WasModifiedSphereIcon"
        Private Const PROPERTY_WITH_SHADOW As String = "WithShadow"
        Private Const PROPERTY_WITH_DUTY_ZERO As String = "WithDutyZero"
        Private Const PROPERTY_WITH_DUTY_IMPROVED_SHADOW As String = "WithDutyImprovedShadow"
        Private Const PROPERTY_AREA_IMPROVED_MOVED As String = "ExchangerAreaImprovedAndMoved"

#End Region ''Fields

#Region "Properties"

        ''' <summary>
        ''' Must be set before the first conversion, because every resource lookup in Convert goes
        ''' through this dictionary.
        ''' </summary>
        Public Property ResourceDictionary As System.Windows.ResourceDictionary

#End Region ''Properties

#Region "Methods"

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim fillToUse As String = CStr(parameter)
            Dim iExch As IExchanger = TryCast(value, IExchanger)
            If iExch Is Nothing Then Return Nothing

            ' This is Nothing for any exchanger that is not a utility exchanger, and then the
            ' duty-improved case never applies.
            Dim uExch As IUtilityExchanger = TryCast(iExch, IUtilityExchanger)

            ' Cases are checked in this order: added, zero duty, improved utility duty, improved
            ' area with modification, improved area, modified, and finally the plain base key. An
            ' added exchanger uses a fixed key that ignores the parameter.
            If iExch.WasAdded Then Return ResourceDictionary.Item(PROPERTY_WAS_ADDED)

            If IsDutyZero(iExch) Then
                Return ResourceDictionary.Item(fillToUse & PROPERTY_WITH_DUTY_ZERO)
            End If

            If IsDutyImproved(uExch) Then
                Return ResourceDictionary.Item(fillToUse & PROPERTY_WITH_DUTY_IMPROVED_SHADOW)
            End If

            Dim areaImproved As Boolean = IsAreaImproved(iExch)
            ' The area-improved-and-modified and modified cases use fixed keys, while
            ' area-improved alone appends WithShadow. For example, parameter "HotFill" with an
            ' area going from 10.04 to 10.06 m² rounds to 10.0 and 10.1, which yields
            ' "HotFillWithShadow".
            If (areaImproved And iExch.WasModified) Then Return ResourceDictionary.Item(PROPERTY_AREA_IMPROVED_MOVED)
            If areaImproved Then Return ResourceDictionary.Item(fillToUse & PROPERTY_WITH_SHADOW)
            If iExch.WasModified Then Return ResourceDictionary.Item(PROPERTY_WAS_MODIFIED)

            Return ResourceDictionary.Item(fillToUse)
        End Function
        Private Function IsDutyImproved(ByVal utilityExchanger As Model.IUtilityExchanger)
            If utilityExchanger Is Nothing Then Return False
            ' Both duties must be valid numbers, and the comparison is on kilowatts rounded to one
            ' decimal, so a rise smaller than that rounding step is ignored.
            If UnitUtil.AreValidNumbers(utilityExchanger.OriginalDuty, utilityExchanger.Duty) AndAlso Math.Round(utilityExchanger.Duty.Value(HeatLoad.Unit.KiloWatt), 1) > Math.Round(utilityExchanger.OriginalDuty.Value(HeatLoad.Unit.KiloWatt), 1) Then Return True
            Return False
        End Function
        Private Function IsDutyZero(ByVal utilityExchanger As Model.IExchanger)
            If utilityExchanger Is Nothing Then Return False
            ' Duty counts as zero once rounded to one decimal in kilowatts, so 0.04 kW is treated
            ' as zero, while an invalid duty is never zero.
            If UnitUtil.IsValidNumber(utilityExchanger.Duty) AndAlso (Math.Round(utilityExchanger.Duty.Value(HeatLoad.Unit.KiloWatt), 1) = 0) Then Return True
            Return False
        End Function
        Private Function IsAreaImproved(ByVal exchanger As Model.IExchanger)
            If exchanger Is Nothing Then Return False
            If UnitUtil.AreValidNumbers(exchanger.OriginalArea, exchanger.Area) AndAlso Math.Round(exchanger.Area.Value(Surface.Unit.SquareMetre), 1) > Math.Round(exchanger.OriginalArea.Value(Surface.Unit.SquareMetre), 1) Then Return True
            Return False
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return System.Windows.DependencyProperty.UnsetValue
        End Function

#End Region ''Methods

    End Class
End Namespace
