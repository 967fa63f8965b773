' Formats the match penalty of one heat exchanger for a WPF multi-binding. It picks the network,
' exchanger id and display unit out of the bound values by their type. It then passes the
' exchanger's MatchPenalty and the unit to an inner MeasureMultiConverter that carries this
' converter's own display settings. Exchangers on the targeting tool's ignore list show -1
' instead.
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units.HeatLoad
Imports GalviNor.Util

Namespace HeatExchange.PinchII.NetworkForm

    Public Class MatchPenaltyConverter
        Inherits AbstractMeasureConverter
        Implements System.Windows.Data.IMultiValueConverter

        Private measureConverter As MeasureMultiConverter

        Sub New()
            measureConverter = New MeasureMultiConverter
        End Sub

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim network As ANetwork = Nothing
            Dim exchangerId As Guid = Guid.Empty
            Dim unit As Unit = Nothing
            Dim networkItem As INetworkItem = Nothing
            Dim heatExchanger As IUnit = Nothing

            ' Values are matched by runtime type, not by position, so binding order does not
            ' matter; if two values share a type, the last one wins.
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is Guid Then
                    exchangerId = CType(value, Guid)
                ElseIf TypeOf (value) Is Unit Then
                    unit = CType(value, Unit)
                End If
            Next

            ' An empty string is returned until all three parts are present, for example while the
            ' bindings are still resolving.
            If network Is Nothing OrElse exchangerId = Guid.Empty OrElse unit Is Nothing Then Return ""

            If network.TargetingTool.IgnoreList.Contains(exchangerId) Then
                Return UtilModule.FormatNumber(-1, 1, Nothing)
            End If

            ' The settings are copied on every call, so changes to this converter's properties
            ' also reach the inner converter.
            measureConverter.DecimalPrecision = Me.DecimalPrecision
            measureConverter.DisplayUnitSymbol = Me.DisplayUnitSymbol
            measureConverter.EquipmentType = Me.EquipmentType
            networkItem = Nothing
            heatExchanger = Nothing
            ' When the id is not in the network, TryGetValue leaves networkItem as Nothing, the
            ' TypeOf test below fails, and an empty string is returned.
            network.NetworkItems.TryGetValue(exchangerId, networkItem)
            ' A penalty is shown only when the network is analysed as heat exchangers; both
            ' operands of And are evaluated.
            If TargetingTool.GetAnalysisType(network) = InputDataFormatUtil.InputDataFormat.HeatExchangers And TypeOf (networkItem) Is IUnit Then
                heatExchanger = CType(networkItem, IUnit)
                If heatExchanger Is Nothing Then Return ""
                Return measureConverter.Convert(New Object() {heatExchanger.MatchPenalty, unit}, targetType, parameter, culture)
            Else
                Return ""
            End If
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            ' The conversion is one-way, so nothing is written back to the sources.
            Return {System.Windows.Data.Binding.DoNothing}
        End Function
    End Class

End Namespace
