' Formats a heat-recovery exchanger's LMTD as text in a unit chosen by the host. The first
' AHRExchanger among the bound values is used. The target unit comes from the inherited
' mfctGetUnitFor delegate, called with mobjEquipmentType and mintField, so that delegate must be
' set before conversion or the text is empty. An exchanger wrapping a Desuperheater reports the
' desuperheater's own LMTD; every other exchanger uses its Lmtd(). ConvertBack leaves all sources
' unchanged.
Imports System.Windows.Data
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Conversion of LMTD value
''' </summary>
''' <remarks></remarks>
Public Class ExchangerLMTDConverter
    Inherits AbstractMeasureConverter
    Implements IMultiValueConverter


    Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        Dim HRExchanger As AHRExchanger = Nothing
        For Each obj As Object In values
            If (TypeOf (obj) Is AHRExchanger) Then
                HRExchanger = obj
                ' Only the first exchanger found counts, so any later AHRExchanger values are
                ' ignored.
                Exit For
            End If
        Next
        'If we do not have an exchanger, it won't display a -1.0 like normal
        If (HRExchanger Is Nothing) Then Return FormatNumber(Decimal.MaxValue, 1)
        ' This check comes after the exchanger check. A missing exchanger therefore gives the
        ' Decimal.MaxValue text, while a missing delegate gives an empty string.
        If (mfctGetUnitFor Is Nothing) Then Return ""
        Dim strUnit As String = ""

        ' The unit is resolved again on every call, so a change in the host's unit choice shows on
        ' the next refresh.
        Dim objUnitTo As AUnit = mfctGetUnitFor.Invoke(mobjEquipmentType, mintField)

        ' The symbol is separated from the number by one space.
        If (mboolDisplayUnitSymbol) Then strUnit = " " & objUnitTo.Symbol
        If (TypeOf (HRExchanger) Is EquipmentExchanger) Then
            Dim HRExchangerEq As EquipmentExchanger = HRExchanger
            Dim heatRecoveryEq As Integration.Framework.HeatExchange.HeatRecovery.IHeatRecoveryEquipment = HRExchangerEq.Equipment
            ' Only an EquipmentExchanger's Equipment is tested. Other exchanger kinds go straight
            ' to the general Lmtd() path below.
            If (TypeOf (heatRecoveryEq) Is Refrigeration.Desuperheater) Then
                Dim objDesuperheater As Refrigeration.Desuperheater = heatRecoveryEq
                Return FormatNumber(objDesuperheater.LMTD.Value(objUnitTo), mintDecimalPrecision) & strUnit
            End If
        End If

        Return FormatNumber(HRExchanger.Lmtd().Value(objUnitTo), mintDecimalPrecision) & strUnit
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        ' The array has one entry per target type, and each entry is Binding.DoNothing, so WPF
        ' leaves every source untouched.
        Dim arrValues(targetTypes.Length - 1) As Object
        For i As Integer = 0 To arrValues.Length - 1
            arrValues(i) = System.Windows.Data.Binding.DoNothing
        Next
        Return arrValues
    End Function

End Class
End Namespace
