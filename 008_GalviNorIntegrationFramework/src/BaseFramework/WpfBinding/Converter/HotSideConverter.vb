' Base class for converters that display one hot-side measure of an exchanger as text. A
' multi-binding supplies a String key and a HeatRecoveryStream. The key selects the exchanger from
' the stream's Exchangers, and the subclass picks the measure through GetHotSideProperty. The
' value is converted into the unit returned by mfctGetUnitFor and formatted with
' mintDecimalPrecision. A missing delegate, stream or key gives empty text.
Imports System.Windows.Data
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery

Namespace BaseFramework.WpfBinding.Converter
''' <summary>
''' Multi converter for hotside parameters.
''' </summary>
''' <remarks></remarks>
Public MustInherit Class HotSideConverter
    Inherits AbstractMeasureConverter
    Implements IMultiValueConverter

#Region " Methods "
    Public Overridable Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        ' Checked before the bound values are scanned, because no unit can be chosen without the
        ' delegate.
        If (mfctGetUnitFor Is Nothing) Then Return ""
        ' Stays empty when no String is bound. That empty key then has to pass the Contains check
        ' below.
        Dim strHRExchangerKey As String = ""
        Dim rec As HeatRecoveryStream = Nothing
        For Each obj As Object In values
            If (TypeOf (obj) Is String) Then
                strHRExchangerKey = CType(obj, String)
            ElseIf (TypeOf (obj) Is HeatRecoveryStream) Then
                rec = CType(obj, HeatRecoveryStream)
            End If
        Next
        'Evaluate the converter only if a stream is selected.
        If (rec Is Nothing) Then Return ""
        ' Only keys present in the stream reach Find. Any other key returns an empty string.
        If (rec.Exchangers.Contains(strHRExchangerKey) = False) Then Return ""
        Dim HRExchanger As AHRExchanger = rec.Exchangers.Find(strHRExchangerKey).Value

        Dim strUnit As String = ""
        ' The subclass decides which hot-side measure to show. The base class only converts and
        ' formats it.
        Dim objHSProperty As AMeasure = GetHotSideProperty(HRExchanger)
        Dim objUnitTo As AUnit = mfctGetUnitFor.Invoke(mobjEquipmentType, mintField)

        ' The symbol is separated from the number by one space.
        If (mboolDisplayUnitSymbol) Then strUnit = " " & objUnitTo.Symbol
        Return FormatNumber(objHSProperty.Value(objUnitTo), mintDecimalPrecision) & strUnit
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Return Nothing
    End Function

    ''' <summary>
    ''' Subclasses return the measure for the given exchanger, which is then converted to the target
    ''' unit.
    ''' </summary>
    Protected MustOverride Function GetHotSideProperty(ByRef Exchanger As AHRExchanger) As AMeasure
#End Region


End Class
End Namespace
