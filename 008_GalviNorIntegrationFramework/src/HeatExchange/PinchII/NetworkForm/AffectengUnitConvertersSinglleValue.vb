' Multi-binding value converters for a heat-exchanger network grid, showing hot-stream inlet
' temperature, cross-pinch load, unit and stream names, and whether a grid cell is disabled. Each
' Convert sorts its inputs by runtime type rather than by position, resolves a unit from the
' network's NetworkItems by Guid, and then finds the related stream or unit property. The stateful
' converters keep the last network, Guid and unit in protected fields. Their ConvertBack methods
' have no other way to find the target stream, so they only work after Convert has run on the same
' instance. Measurement formatting is handed to a MeasureMultiConverter, which first receives this
' converter's precision, unit symbol and equipment settings.
#Region "Import Statements"
Imports System.Globalization
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units
Imports GalviNor.Util
#End Region

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Displays and edits the inlet temperature of the hot stream that belongs to a grid row's
    ''' unit. The fields below carry what Convert last resolved, and ConvertBack uses them to write
    ''' an edited value back.
    ''' </summary>
    Public Class HotStreamTInConverter
        Inherits AbstractMeasureConverter
        Implements IMultiValueConverter

#Region "Protected Member"
        ''' <summary>
        ''' Inner converter reused on every call; Convert overwrites its display settings from this
        ''' instance each time before using it.
        ''' </summary>
        Protected _MeasureConverter As New MeasureMultiConverter
        ''' <summary>
        ''' Last network seen by Convert; ConvertBack gets only the edited value, so it must rely on
        ''' this.
        ''' </summary>
        Protected _Network As ANetwork = Nothing
        ''' <summary>
        ''' Guid.Empty means no Guid arrived; in that case a directly bound IUnit in _Exchanger is
        ''' used as is.
        ''' </summary>
        Protected _ExchangerId As System.Guid = Guid.Empty
        Protected _Exchanger As IUnit = Nothing
        ''' <summary>
        ''' Temperature unit used both to format the displayed value and to interpret the number
        ''' typed in ConvertBack.
        ''' </summary>
        Protected _Unit As Temperature.Unit = Nothing
#End Region

        ''' <summary>
        ''' Creates a converter.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Inputs are matched by type, so their order in the MultiBinding does not matter and a
        ''' later value of the same type replaces an earlier one. Fields are never cleared, so an
        ''' input missing from this call keeps the value stored by an earlier call.
        ''' </summary>
        Public Function Convert(ByVal values() As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            'Fetch the data
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is Guid Then
                    _ExchangerId = CType(value, Guid)
                ElseIf TypeOf (value) Is IUnit Then
                    _Exchanger = CType(value, IUnit)
                ElseIf TypeOf (value) Is Temperature.Unit Then
                    _Unit = CType(value, Temperature.Unit)
                End If
            Next

            Dim item As INetworkItem = Nothing
            If _Network Is Nothing Then
                Return ""
            Else
                ' A supplied Guid takes priority over a bound IUnit. If NetworkItems holds an
                ' IUnit under that Guid it replaces _Exchanger; otherwise the previous _Exchanger
                ' stays in place.
                If Not _ExchangerId = Guid.Empty Then
                    _Network.NetworkItems.TryGetValue(_ExchangerId, item)
                    If TypeOf item Is IUnit Then
                        _Exchanger = CType(item, IUnit)
                    End If
                End If
                If _Exchanger Is Nothing OrElse _Unit Is Nothing Then Return ""

                Dim hotStream As PinchStream = Nothing
                ' Loss and environment connectors carry their stream's id and look it up directly.
                ' An EnergyGainConnector yields no hot stream, so its cell shows an empty string.
                ' Any other unit asks the network through FindIUnitHotStream.
                If TypeOf (_Exchanger) Is EnergyLossConnector Then
                    Dim pop As EnergyLossConnector = CType(_Exchanger, EnergyLossConnector)
                    _Network.NetworkItems.TryGetValue(pop.StreamId, hotStream)
                ElseIf TypeOf (_Exchanger) Is EnergyGainConnector Then
                    hotStream = Nothing
                ElseIf TypeOf (_Exchanger) Is EnvironmentConnector Then
                    Dim ep As EnvironmentConnector = CType(_Exchanger, EnvironmentConnector)
                    _Network.NetworkItems.TryGetValue(ep.StreamId, hotStream)
                Else
                    hotStream = _Network.FindIUnitHotStream(_Exchanger)
                End If

                If hotStream Is Nothing Then Return ""
                If TypeOf (hotStream) Is PinchStream Then
                    ' Settings are copied on every call, so the inner converter formats with this
                    ' converter's current precision, unit symbol, equipment type and GetUnitFor
                    ' lookup.
                    _MeasureConverter.DecimalPrecision = DecimalPrecision
                    _MeasureConverter.DisplayUnitSymbol = DisplayUnitSymbol
                    _MeasureConverter.EquipmentType = EquipmentType
                    _MeasureConverter.GetUnitFor = GetUnitFor
                    ' The inner converter gets the stream's InitialTemperature and the bound unit
                    ' as its own two multi-binding values.
                    Return _MeasureConverter.Convert(New Object() {hotStream.InitialTemperature, _Unit}, targetType, parameter, culture)
                Else
                    Return ""
                End If

            End If
        End Function

        ''' <summary>
        ''' Works only after a Convert on this instance has stored a network, an exchanger and a
        ''' unit; otherwise the edit is dropped with Binding.DoNothing. The text goes to
        ''' Decimal.TryParse under the current thread culture, not the culture argument.
        ''' </summary>
        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Dim number As Decimal
            Dim hotStream As PinchStream = Nothing
            If Not Decimal.TryParse(value, number) Then
                ' Unparseable input is not rejected. For example, typing "abc" with Celsius
                ' selected stores Decimal.MaxValue °C as the inlet temperature.
                number = Decimal.MaxValue
            End If
            'Find the hot stream associated with the exchanger/ heater / cooler
            If _Network Is Nothing Then Return New Object() {Binding.DoNothing}
            If _Exchanger Is Nothing Then Return New Object() {Binding.DoNothing}
            If _Unit Is Nothing Then Return New Object() {Binding.DoNothing}

            ' Same stream lookup as in Convert, run against the stored exchanger so that the
            ' stream that was displayed is the one edited.
            If TypeOf (_Exchanger) Is EnergyLossConnector Then
                Dim pop As EnergyLossConnector = CType(_Exchanger, EnergyLossConnector)
                _Network.NetworkItems.TryGetValue(pop.StreamId, hotStream)
            ElseIf TypeOf (_Exchanger) Is EnergyGainConnector Then
                hotStream = Nothing
            ElseIf TypeOf (_Exchanger) Is EnvironmentConnector Then
                Dim ep As EnvironmentConnector = CType(_Exchanger, EnvironmentConnector)
                _Network.NetworkItems.TryGetValue(ep.StreamId, hotStream)
            Else
                hotStream = _Network.FindIUnitHotStream(_Exchanger)
            End If
            If hotStream Is Nothing Then Return New Object() {Binding.DoNothing}
            ' Utility streams are left unchanged; only a process stream takes an edited inlet
            ' temperature.
            If TypeOf (hotStream) Is UtilityStream Then Return New Object() {Binding.DoNothing}

            'Assign the value to the stream
            'Update the stream's inlet temperature.
            hotStream.InitialTemperature = New Temperature(number, _Unit)
            ' The modified stream is handed back to the network with AddOrUpdateNetworkItem after
            ' its temperature is replaced.
            _Network.AddOrUpdateNetworkItem(hotStream)

            ' The original text, not the parsed number, is returned as the single source value.
            Return New Object() {value}
        End Function

    End Class

    ''' <summary>
    ''' Read-only display of a unit's CrossPinch heat load, shown only for networks whose analysis
    ''' type is HeatExchangers. Keeps no state between calls apart from the inner converter.
    ''' </summary>
    Public Class CrossPinchConverter
        Inherits AbstractMeasureConverter
        Implements System.Windows.Data.IMultiValueConverter

        Private measureConverter As New MeasureMultiConverter

        ''' <summary>
        ''' Creates a converter.
        ''' </summary>
        Public Sub New()
        End Sub


        Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim network As ANetwork = Nothing
            Dim exchangerId As System.Guid = Guid.Empty
            Dim measureUnit As HeatLoad.Unit = Nothing

            'Fetch the data
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is System.Guid Then
                    exchangerId = CType(value, Guid)
                ElseIf TypeOf (value) Is HeatLoad.Unit Then
                    measureUnit = CType(value, HeatLoad.Unit)
                End If
            Next
            ' All three inputs are required; if the network, the Guid or the HeatLoad unit is
            ' missing, the cell is blank.
            If network Is Nothing OrElse exchangerId = Guid.Empty OrElse measureUnit Is Nothing Then Return ""
            ' Units on the targeting tool's IgnoreList show Decimal.MaxValue formatted to one
            ' decimal place instead of a converted CrossPinch value.
            If network.TargetingTool.IgnoreList.Contains(exchangerId) Then Return UtilModule.FormatNumber(Decimal.MaxValue, 1, Nothing)

            'Convert the data
            measureConverter.DecimalPrecision = DecimalPrecision
            measureConverter.DisplayUnitSymbol = DisplayUnitSymbol
            measureConverter.EquipmentType = EquipmentType

            Dim item As INetworkItem = Nothing
            Dim pinchAble As IUnit = Nothing

            network.NetworkItems.TryGetValue(exchangerId, item)
            ' A Guid missing from NetworkItems leaves item as Nothing, and TypeOf on Nothing is
            ' False, so that case also returns an empty string.
            If TargetingTool.GetAnalysisType(network) = InputDataFormatUtil.InputDataFormat.HeatExchangers _
                And TypeOf item Is IUnit Then
                pinchAble = CType(item, IUnit)

                If pinchAble Is Nothing Then Return ""
                ' CrossPinch is formatted in the HeatLoad unit that came in with the binding
                ' values.
                Return measureConverter.Convert(New Object() {pinchAble.CrossPinch, measureUnit}, targetType, parameter, culture)
            Else
                Return ""
            End If
        End Function

        ''' <summary>
        ''' Not used.
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="targetTypes"></param>
        ''' <param name="parameter"></param>
        ''' <param name="culture"></param>
        ''' <returns></returns>
        ''' <remarks>Not used.</remarks>
        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            ' Binding.DoNothing makes WPF leave the source values unchanged.
            Return New Object() {Binding.DoNothing}
        End Function

    End Class

    ''' <summary>
    ''' Stateless display of a unit's Name, looked up by Guid, and only for networks analysed in
    ''' HeatExchangers format.
    ''' </summary>
    Public Class ExchangerNameConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Creates a converter.
        ''' </summary>
        Public Sub New()
        End Sub


        Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim network As ANetwork = Nothing
            Dim exchangerId As System.Guid = Guid.Empty

            'Fetch the data
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is System.Guid Then
                    exchangerId = CType(value, Guid)
                End If
            Next

            ' Without both a network and a non-empty Guid there is nothing to look up.
            If network Is Nothing OrElse exchangerId = Guid.Empty Then Return ""

            'Convert the data
            Dim item As INetworkItem = Nothing
            'Find the selected item
            network.NetworkItems.TryGetValue(exchangerId, item)
            If TargetingTool.GetAnalysisType(network) = InputDataFormatUtil.InputDataFormat.HeatExchangers _
                And TypeOf item Is IUnit Then
                ' The name is read directly from the IUnit. Other item types, or a Guid that is
                ' not found, fall through to an empty string.
                Return CType(item, IUnit).Name
            Else
                Return ""
            End If

        End Function

        Function ConvertBack(ByVal value As [Object], ByVal targetTypes() As System.Type, ByVal parameter As [Object], ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' Displays and renames the hot stream of a grid row's unit. Its fields play the same role as
    ''' in HotStreamTInConverter and feed ConvertBack.
    ''' </summary>
    Public Class HotStreamNameConverter
        Implements IMultiValueConverter

        Protected _Network As ANetwork = Nothing
        Protected _ExchangerID As System.Guid = Guid.Empty
        Protected _Exchanger As IUnit = Nothing

        ''' <summary>
        ''' Creates a converter.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Gets the specified hot stream name.
        ''' </summary>
        ''' <param name="values">An ordered list of arguments as follows:
        ''' 0. A network.
        ''' 1. A guid/System ID of a unit.</param>
        ''' <param name="targetType"></param>
        ''' <param name="parameter"></param>
        ''' <param name="culture"></param>
        ''' <returns></returns>
        Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            'Fetch the data
            Dim item As INetworkItem = Nothing

            ' Inputs are matched by type; fields keep earlier values when an input is absent from
            ' this call.
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is Guid Then
                    _ExchangerID = CType(value, Guid)
                ElseIf TypeOf (value) Is IUnit Then
                    _Exchanger = CType(value, IUnit)
                End If
            Next

            If _Network Is Nothing Then Return ""
            ' A Guid that resolves to an IUnit replaces a directly bound unit; an unresolved Guid
            ' keeps the previous _Exchanger.
            If Not _ExchangerID = Guid.Empty Then
                _Network.NetworkItems.TryGetValue(_ExchangerID, item)
                If TypeOf item Is IUnit Then
                    _Exchanger = CType(item, IUnit)
                End If
            End If
            If _Exchanger Is Nothing Then Return ""

            Dim hotStream As PinchStream = Nothing
            ' Here any EnergyConnector looks up its stream id. Only a stream classed Cold is
            ' rejected with an empty string, so a stream classed hot or undefined still shows its
            ' name.
            If TypeOf (_Exchanger) Is EnergyConnector Then
                Dim energy As EnergyConnector = CType(_Exchanger, EnergyConnector)
                _Network.NetworkItems.TryGetValue(energy.StreamId, hotStream)
                If hotStream IsNot Nothing Then
                    'Verify that the hot stream is "really" hot
                    If hotStream.IsHotColdOrUndefined = Stream.HotColdOrUndefined.Cold Then
                        Return "" 'Exit we have the wrong type of stream.
                    End If
                End If

            ElseIf TypeOf (_Exchanger) Is EnvironmentConnector Then
                Dim ep As EnvironmentConnector = CType(_Exchanger, EnvironmentConnector)
                _Network.NetworkItems.TryGetValue(ep.StreamId, hotStream)
            Else
                ' Units that are not connectors rely on the network to locate their hot stream.
                hotStream = _Network.FindIUnitHotStream(_Exchanger)
            End If

            If hotStream Is Nothing Then Return ""

            If TypeOf (hotStream) Is PinchStream Then
                Return hotStream.Name
            Else
                Return ""
            End If

        End Function

        ''' <summary>
        ''' Renames the stream found from the fields stored by the last Convert, and returns Nothing
        ''' when those fields are missing. Its lookup splits loss and gain connectors, so a gain
        ''' connector yields no stream and the edit is not applied.
        ''' </summary>
        Function ConvertBack(ByVal value As [Object], ByVal targetTypes() As System.Type, ByVal parameter As [Object], ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Dim hotStream As PinchStream = Nothing
            If Me._Network Is Nothing Then Return Nothing
            If Me._Exchanger Is Nothing Then Return Nothing
            If TypeOf (_Exchanger) Is EnergyLossConnector Then
                Dim pop As EnergyLossConnector = CType(_Exchanger, EnergyLossConnector)
                _Network.NetworkItems.TryGetValue(pop.StreamId, hotStream)
            ElseIf TypeOf (_Exchanger) Is EnergyGainConnector Then
                hotStream = Nothing
            ElseIf TypeOf (_Exchanger) Is EnvironmentConnector Then
                Dim ep As EnvironmentConnector = CType(_Exchanger, EnvironmentConnector)
                _Network.NetworkItems.TryGetValue(ep.StreamId, hotStream)
            Else
                hotStream = _Network.FindIUnitHotStream(_Exchanger)
            End If

            If hotStream Is Nothing Then Return Nothing

            ' The edited value is assigned to Name through an implicit conversion from Object.
            hotStream.Name = value
            ' The renamed stream is handed back to the network so the change is recorded there.
            _Network.AddOrUpdateNetworkItem(hotStream)
            Return New Object() {value}
        End Function
    End Class

    ''' <summary>
    ''' Handles the disabling of certain cells in the grid workspaces if applicable
    ''' </summary>
    ''' <remarks></remarks>
    Public Class IsGridCellDisabledConverter
        Implements IMultiValueConverter


        ''' <summary>
        ''' Must hold one of the PROPERTY_ names below before Convert runs. Convert calls
        ''' _Column.Equals in expressions joined by And/Or, which do not short-circuit, so a Nothing
        ''' column fails as soon as a network is present.
        ''' </summary>
        Protected _Column As String

        ''' <summary>
        ''' A Property Name of a word in the displayed grid
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Column() As String
            Get
                Return _Column
            End Get
            Set(ByVal value As String)
                _Column = value
            End Set
        End Property

        Protected _Network As ANetwork = Nothing
        Protected _ExchangerID As System.Guid = Guid.Empty
        Protected _Exchanger As IUnit = Nothing

        ''' <summary>
        ''' Matched with String.Equals, which is case-sensitive and exact, so "Hot stream name"
        ''' needs its spaces and capitals.
        ''' </summary>
        Private Const PROPERTY_HOT_STREAM_NAME As String = "Hot stream name"
        Private Const PROPERTY_COLD_STREAM_NAME As String = "Cold stream name"
        Private Const PROPERTY_HOT_T_IN As String = "HotTIn"
        Private Const PROPERTY_COLD_T_IN As String = "ColdTIn"
        Private Const PROPERTY_HOT_T_OUT As String = "HotTOut"
        Private Const PROPERTY_COLD_T_OUT As String = "ColdTOut"
        Private Const PROPERTY_HOT_STREAM_TYPE As String = "Hot stream type"
        Private Const PROPERTY_COLD_STREAM_TYPE As String = "Cold stream type"
        Private Const PROPERTY_DTHOT As String = "DTHot"
        Private Const PROPERTY_DTCOLD As String = "DTCold"
        Private Const PROPERTY_DUTY As String = "Duty"
        Private Const PROPERTY_EXCHANGER_NAME As String = "ExchangerName"

        ''' <summary>
        ''' Creates a converter.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Gets whether the specified grid cell is disabled.
        ''' </summary>
        ''' <param name="values">An ordered list of arguments as follows:
        ''' 0. A network.
        ''' 1. A guid/System ID of a unit.</param>
        ''' <param name="targetType"></param>
        ''' <param name="parameter"></param>
        ''' <param name="culture"></param>
        ''' <returns></returns>
        Function Convert(ByVal values() As Object, ByVal targetType As System.Type, _
            ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            'Fetch the data
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is Guid Then
                    _ExchangerID = CType(value, Guid)
                ElseIf TypeOf (value) Is IUnit Then
                    _Exchanger = CType(value, IUnit)
                End If
            Next

            ' The result is True when the cell is disabled; without a network every cell is
            ' disabled.
            If _Network Is Nothing Then Return True
            ' With GlobalContribution DTMin, DTHot and DTCold are enabled for every unit type.
            ' This check runs before the targeting-network and unit-type rules.
            If _Network.DTMinType = DTMinType.GlobalContribution _
                    And (_Column.Equals(PROPERTY_DTHOT) _
                    Or _Column.Equals(PROPERTY_DTCOLD)) Then Return False

            Dim targetNetwork As Boolean 'Flag showing that we have a targeting network
            targetNetwork = TypeOf (_Network) Is TargetingNetwork

            ' Only targeting networks get per-column rules; any other network type disables every
            ' cell.
            If targetNetwork Then
                'These columns in the grid will always be disabled
                If _Column.Equals(PROPERTY_EXCHANGER_NAME) _
                    Or _Column.Equals(PROPERTY_DUTY) Then
                    Return True
                End If

                Dim item As INetworkItem = Nothing

                ' Same Guid-to-IUnit resolution as in the other converters; a failed lookup keeps
                ' the previously stored unit.
                If Not _ExchangerID = Guid.Empty Then
                    _Network.NetworkItems.TryGetValue(_ExchangerID, item)
                    If TypeOf item Is IUnit Then
                        _Exchanger = CType(item, IUnit)
                    End If
                End If

                ' With no resolvable unit, every remaining column is left enabled.
                If _Exchanger Is Nothing Then Return False

                ' For exchangers and utility exchanger connectors, stream name and type cells on
                ' both sides are disabled. Temperature and DT columns fall through to the rules
                ' further down.
                If TypeOf (_Exchanger) Is UtilityExchangerConnector _
                    Or TypeOf (_Exchanger) Is Exchanger Then
                    If _Column.Equals(PROPERTY_COLD_STREAM_NAME) _
                            Or _Column.Equals(PROPERTY_COLD_STREAM_TYPE) Then
                        Return True
                    End If
                    If _Column.Equals(PROPERTY_HOT_STREAM_NAME) _
                        Or _Column.Equals(PROPERTY_HOT_STREAM_TYPE) Then
                        Return True
                    End If
                ElseIf TypeOf (_Exchanger) Is EnvironmentConnector _
                     Or TypeOf (_Exchanger) Is EnergyLossConnector Then
                    ' Environment and energy loss connectors allow editing of the cold name and
                    ' temperatures, and disable the hot side and both type columns. Their DT
                    ' columns fall through to the rules below.
                    If _Column.Equals(PROPERTY_COLD_STREAM_NAME) _
                        Or _Column.Equals(PROPERTY_COLD_T_IN) _
                        Or _Column.Equals(PROPERTY_COLD_T_OUT) Then
                        Return False
                    End If
                    If _Column.Equals(PROPERTY_HOT_STREAM_NAME) _
                        Or _Column.Equals(PROPERTY_HOT_T_IN) _
                        Or _Column.Equals(PROPERTY_HOT_T_OUT) _
                        Or _Column.Equals(PROPERTY_HOT_STREAM_TYPE) _
                        Or _Column.Equals(PROPERTY_COLD_STREAM_TYPE) Then
                        Return True
                    End If
                ElseIf TypeOf (_Exchanger) Is EnergyGainConnector Then
                    Dim coldstream As PinchStream = Nothing
                    _Network.NetworkItems.TryGetValue(CType(_Exchanger, EnergyGainConnector).StreamId, coldstream)
                    ' Energy gain connectors mirror the loss case: the whole cold side, DTCold
                    ' included, is disabled and the whole hot side is enabled.
                    If _Column.Equals(PROPERTY_COLD_STREAM_NAME) _
                        Or _Column.Equals(PROPERTY_COLD_T_IN) _
                        Or _Column.Equals(PROPERTY_COLD_T_OUT) _
                        Or _Column.Equals(PROPERTY_COLD_STREAM_TYPE) _
                        Or _Column.Equals(PROPERTY_DTCOLD) Then
                        Return True
                    End If
                    If _Column.Equals(PROPERTY_HOT_STREAM_NAME) _
                        Or _Column.Equals(PROPERTY_HOT_T_IN) _
                        Or _Column.Equals(PROPERTY_HOT_T_OUT) _
                        Or _Column.Equals(PROPERTY_HOT_STREAM_TYPE) _
                        Or _Column.Equals(PROPERTY_DTHOT) Then
                        Return False
                    End If
                End If

                ' Temperature and DT columns not decided above depend on the unit type. For
                ' example, ColdTIn on a Heater gives True (disabled), on a Cooler False, and on a
                ' type that is neither gives True; the hot side works the other way round.
                If _Column.Equals(PROPERTY_COLD_T_IN) _
                    Or _Column.Equals(PROPERTY_COLD_T_OUT) _
                    Or _Column.Equals(PROPERTY_DTCOLD) Then
                    If TypeOf (_Exchanger) Is Heater Then
                        Return True
                    ElseIf TypeOf (_Exchanger) Is Cooler Then
                        Return False
                    Else
                        Return True
                    End If

                ElseIf _Column.Equals(PROPERTY_HOT_T_IN) _
                    Or _Column.Equals(PROPERTY_HOT_T_OUT) _
                    Or _Column.Equals(PROPERTY_DTHOT) Then
                    If TypeOf (_Exchanger) Is Heater Then
                        Return False
                    ElseIf TypeOf (_Exchanger) Is Cooler Then
                        Return True
                    Else
                        Return True
                    End If
                End If
            Else
                Return True
            End If
            ' A column that no branch above claims ends up enabled.
            Return False
        End Function

        ''' <summary>
        ''' Sets the final temperature of the cold stream of the unit stored by the last Convert;
        ''' text that does not parse as Decimal is ignored by returning Nothing.
        ''' </summary>
        Function ConvertBack(ByVal value As [Object], ByVal targetTypes() As System.Type, ByVal parameter As [Object], ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Dim normalNumber As Decimal

            If Not Decimal.TryParse(value, normalNumber) Then
                Return Nothing
            End If

            If Me._Network Is Nothing Then Return Nothing
            If Me._Exchanger Is Nothing Then Return Nothing

            ' The cold stream is found through FindIUnitColdStream for every unit type, with no
            ' connector-specific lookup.
            Dim coldstream As PinchStream = _Network.FindIUnitColdStream(_Exchanger)

            If coldstream Is Nothing Then Return Nothing
            ' Utility streams and environment connectors are never changed from here.
            If TypeOf (coldstream) Is UtilityStream Then Return New Object() {Binding.DoNothing}
            If TypeOf (_Exchanger) Is EnvironmentConnector Then
                Return New Object() {Binding.DoNothing}
            End If

            ' The number is always taken as Celsius, whatever unit the grid shows, so typing 85
            ' stores 85 °C.
            coldstream.FinalTemperature = New Temperature(normalNumber, Temperature.Unit.Celsius)

            ' Nothing is returned after the assignment; the change exists only on the stream
            ' object.
            Return Nothing
        End Function

    End Class

End Namespace
