' Binding converters for a WPF heat-exchange network view. They turn streams, stream groups,
' networks, targeting tools and units into line dash patterns, column numbers, margins, formatted
' text, labels and booleans. Several converters also write edits back to the model. The
' multi-value converters scan their input array by runtime type, so the order of the bindings does
' not matter, values of other types are ignored, and a later value of the same type replaces an
' earlier one. The editable converters keep the network, stream and unit from their latest Convert
' in fields, and ConvertBack reads only those fields before storing the change through
' AddOrUpdateNetworkItem.
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media
Imports GalviNor.Integration.Framework.BaseFramework.WpfBinding.Converter
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

Namespace HeatExchange.PinchII.NetworkForm

    ''' <summary>
    ''' Chooses a solid or dashed stroke for a stream. A stream is dashed when its inputs are
    ''' incomplete, when its group is not in the network, or when its label connects to an exchanger
    ''' connector that has no exchanger while the stream still changes temperature.
    ''' </summary>
    Public Class StreamDashLineConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' WPF dash arrays give dash and gap lengths in stroke-thickness units. {2, 0} has no gap,
        ''' so it draws a continuous line. {2, 2} draws equal dashes and gaps.
        ''' </summary>
        Private SolidLine As New DoubleCollection(New List(Of Double) From {2, 0})
        Private DashLine As New DoubleCollection(New List(Of Double) From {2, 2})

        ''' <summary>
        ''' The checks run from most to least basic. A connector of any other type, or no connector
        ''' at all, falls through to the final branch and gives a solid line.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim stream As Model.Stream = Nothing
            Dim network As ADesignNetwork = Nothing
            For Each value As Object In values
                If TypeOf value Is Model.Stream Then
                    stream = CType(value, Model.Stream)
                ElseIf TypeOf value Is ADesignNetwork Then
                    network = CType(value, ADesignNetwork)
                End If
            Next

            ' `Or` evaluates both sides, which is harmless here because both are plain null
            ' checks. A missing stream or network gives a dashed line.
            If stream Is Nothing Or network Is Nothing Then
                Return DashLine
            End If
            Dim parentstreamgroup As StreamGroup = Nothing
            ' The parent group is found through the network's item dictionary, keyed by the
            ' stream's StreamGroupId. If that id has no entry, the stream is dashed.
            Call network.NetworkItems.TryGetValue(stream.StreamGroupId, parentstreamgroup)
            If parentstreamgroup Is Nothing Then
                Return DashLine
            End If

            ' Utility exchanger and energy connectors always count as connected, so they get a
            ' solid line.
            Dim c As INetworkItem = network.FindStreamLabelConnectorByStream(stream.GUID)
            If TypeOf c Is UtilityExchangerConnector Or TypeOf c Is EnergyConnector Then
                Return SolidLine
            ElseIf TypeOf c Is ExchangerConnector Then
                ' The exchanger connector has no exchanger attached. Invalid temperatures give a
                ' dash, and so do temperatures that differ. Equal temperatures give a solid line,
                ' since such a stream needs no exchanger.
                If network.FindExchangerByExchangerConnector(c.GUID) Is Nothing Then
                    If Not UnitUtil.AreValidNumbers(stream.InitialTemperature, stream.FinalTemperature) Then
                        Return DashLine
                    ElseIf Not Math.Round(stream.InitialTemperature.Value(Temperature.Unit.Celsius), 4).Equals(Math.Round(stream.FinalTemperature.Value(Temperature.Unit.Celsius), 4)) Then
                        Return DashLine
                    Else
                        Return SolidLine
                    End If
                Else
                    Return SolidLine
                End If
            Else
                Return SolidLine
            End If
        End Function

        ''' <summary>
        ''' The stroke is display-only, so nothing is written back.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Returns 1 for a cold stream group and 3 for anything else, including a missing group.
    ''' TinColumnConverter returns the opposite, so the two positions swap for cold groups.
    ''' </summary>
    Public Class ToutColumnConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim sg As StreamGroup = Nothing
            For Each value As Object In values
                If TypeOf value Is StreamGroup Then
                    sg = CType(value, StreamGroup)
                End If
            Next
            If (sg Is Nothing) Then
                Return 3
            End If
            If (sg.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold) Then
                Return 1
            End If
            Return 3
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Mirror of ToutColumnConverter. It returns 3 for a cold group and 1 otherwise, so the inlet
    ''' and outlet never share the same number.
    ''' </summary>
    Public Class TinColumnConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            Dim sg As StreamGroup = Nothing
            For Each value As Object In values
                If TypeOf value Is StreamGroup Then
                    sg = CType(value, StreamGroup)
                End If
            Next
            If (sg Is Nothing) Then
                Return 1
            End If
            If (sg.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold) Then
                Return 3
            End If
            Return 1
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' One-way converter that turns a Double into a Thickness with only a left margin, offset by
    ''' 10. For example, 25 becomes Left 35 with the other sides 0.
    ''' </summary>
    Public Class ExchangerMarginConverter
        Inherits AOneWayConverter

        Public Overrides Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object
            ' The value must already be a Double or convertible to one. Otherwise CType throws.
            Dim tmp As Double = CType(value, Double)
            Dim formattedDT As New Thickness()
            formattedDT.Left = tmp + 10
            formattedDT.Bottom = 0
            formattedDT.Right = 0
            formattedDT.Top = 0
            Return formattedDT
        End Function
    End Class

    ''' <summary>
    ''' Shows a pinch stream's ΔTmin as formatted text and parses edits back into it. Utility
    ''' streams are shown blank and are not editable.
    ''' </summary>
    Public Class StreamDTConverter
        Inherits AbstractMeasureConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' The inner converter does the actual unit conversion and formatting. Convert copies this
        ''' converter's formatting settings onto it on every call.
        ''' </summary>
        Protected _MeasureConverter As New MeasureMultiConverter

        ''' <summary>
        ''' These fields persist between calls. A value missing from a later Convert leaves the
        ''' earlier one in place, and ConvertBack works only on what they hold.
        ''' </summary>
        Protected _Network As ANetwork = Nothing
        Protected _StreamID As Guid = Guid.Empty
        Protected _Stream As PinchStream = Nothing
        Protected _Unit As DeltaTemperature.Unit = Nothing


        ''' <summary>
        ''' Accepts a network, a stream id as a Guid, a PinchStream and an AUnit, in any order. The
        ''' unit is cast to DeltaTemperature.Unit.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is Guid Then
                    _StreamID = CType(value, Guid)
                Else
                    If TypeOf (value) Is PinchStream Then
                        _Stream = CType(value, PinchStream)
                    ElseIf TypeOf value Is AUnit Then
                        _Unit = CType(value, DeltaTemperature.Unit)
                    End If
                End If
            Next
            ' The network and unit are required. When a non-empty Guid was given, the stream is
            ' looked up in the network's items by that id, which replaces any stream passed
            ' directly.
            If _Network Is Nothing Or _Unit Is Nothing Then
                Return String.Empty
            ElseIf (_StreamID <> Guid.Empty) Then
                Call _Network.NetworkItems.TryGetValue(_StreamID, _Stream)
            End If
            If _Stream Is Nothing Then
                Return String.Empty
            ElseIf TypeOf (_Stream) Is UtilityStream Then
                Return String.Empty
            ElseIf TypeOf (_Stream) Is PinchStream Then
                Dim stream As PinchStream = _Stream
                ' The settings are pushed down just before each conversion, so later changes to
                ' this converter's settings also reach the output. The inner converter receives
                ' the ΔTmin value and the unit as a two-element array.
                _MeasureConverter.DecimalPrecision = DecimalPrecision
                _MeasureConverter.DisplayUnitSymbol = DisplayUnitSymbol
                _MeasureConverter.EquipmentType = EquipmentType
                _MeasureConverter.GetUnitFor = GetUnitFor
                Return _MeasureConverter.Convert(New Object() {stream.DTMin, _Unit}, targetType, parameter, culture)
            Else
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' Rebuilds ΔTmin from the edited text using the unit cached by the last Convert. It then
        ''' saves the stream back into the network and returns the text unchanged as the single
        ''' source value.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Dim num As Decimal
            ' Text that does not parse is not rejected. It becomes Decimal.MaxValue and is stored
            ' as ΔTmin.
            If (Not (Decimal.TryParse(value, num))) Then
                num = Decimal.MaxValue
            End If

            ' Without the cached network, stream or unit, or for a utility stream,
            ' Binding.DoNothing leaves the source untouched.
            If (_Network Is Nothing) Then
                Return New Object() {Binding.DoNothing}
            End If
            If _Stream Is Nothing Then
                Return New Object() {Binding.DoNothing}
            End If
            If _Unit Is Nothing Then
                Return New Object() {Binding.DoNothing}
            End If
            If TypeOf _Stream Is UtilityStream Then
                Return New Object() {Binding.DoNothing}
            End If
            ' The cached stream object itself is changed, and AddOrUpdateNetworkItem then
            ' registers that change with the network.
            Dim pstream As PinchStream = _Stream
            pstream.DTMin = New DeltaTemperature(num, _Unit)
            _Network.AddOrUpdateNetworkItem(CType(pstream, INetworkItem))
            Return New Object() {value}

        End Function

    End Class

    ''' <summary>
    ''' Shows a pinch stream's name and writes edits back through the network. It works only while
    ''' both a network and a stream have been supplied.
    ''' </summary>
    Public Class StreamNameConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Cached by Convert so that ConvertBack knows which stream to rename and which network to
        ''' update.
        ''' </summary>
        Protected _Network As ANetwork = Nothing
        Protected _Stream As PinchStream = Nothing

        ''' <summary>
        ''' The name is returned only when a network is also present. Otherwise the result is an
        ''' empty string, even if the stream alone is known.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    _Network = CType(value, ANetwork)
                Else
                    If TypeOf (value) Is PinchStream Then
                        _Stream = CType(value, PinchStream)
                    End If
                End If
            Next
            If (_Network Is Nothing) Then
                Return String.Empty
            End If
            If _Stream Is Nothing Then
                Return String.Empty
            End If
            Return _Stream.Name
        End Function

        ''' <summary>
        ''' The edited value is cast straight to String and assigned as the name. The stream is then
        ''' saved through AddOrUpdateNetworkItem.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            If (_Network Is Nothing) Then
                Return New Object() {Binding.DoNothing}
            End If
            If _Stream Is Nothing Then
                Return New Object() {Binding.DoNothing}
            End If

            _Stream.Name = CType(value, String)
            _Network.AddOrUpdateNetworkItem(CType(_Stream, INetworkItem))
            Return New Object() {value}
        End Function

    End Class

    ''' <summary>
    ''' True when a targeting tool and a stream are both given, the stream has a non-empty GUID, and
    ''' the tool's IgnoreList does not contain that GUID. Any missing input gives false.
    ''' </summary>
    Public Class StreamSelectionConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim tt As TargetingTool = Nothing
            Dim ps As PinchStream = Nothing
            For Each value As Object In values
                If TypeOf (value) Is TargetingTool Then
                    tt = CType(value, TargetingTool)
                ElseIf TypeOf (value) Is PinchStream Then
                    ps = CType(value, PinchStream)
                End If
            Next
            If tt Is Nothing Then
                Return False
            End If
            If ps Is Nothing Then
                Return False
            End If
            ' A stream with an empty GUID is treated as unselected whatever the ignore list holds.
            If ps.GUID = Guid.Empty Then
                Return False
            End If
            Return Not tt.IgnoreList.Contains(ps.GUID)

        End Function

        ''' <summary>
        ''' Returns DependencyProperty.UnsetValue, so no value is produced for the source. Changes
        ''' to the ignore list must therefore happen elsewhere.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack

            Return New Object() {DependencyProperty.UnsetValue}

        End Function

    End Class

    ''' <summary>
    ''' Shows and edits a pinch stream's inlet temperature (InitialTemperature), using the same
    ''' caching and write-back pattern as StreamDTConverter.
    ''' </summary>
    Public Class StreamTInConverter
        Inherits AbstractMeasureConverter
        Implements IMultiValueConverter

        Protected _MeasureConverter As New MeasureMultiConverter
        Protected _Network As ANetwork = Nothing
        Protected _Stream As PinchStream = Nothing
        Protected _Unit As Temperature.Unit = Nothing

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf value Is Guid Then
                    Continue For
                Else
                    If TypeOf value Is PinchStream Then
                        _Stream = CType(value, PinchStream)
                    ElseIf TypeOf value Is AUnit Then
                        _Unit = CType(value, Temperature.Unit)
                    End If
                End If
            Next
            ' `OrElse` short-circuits. A missing network, unit or stream, or a utility stream,
            ' gives an empty string.
            If _Network Is Nothing OrElse _Unit Is Nothing Then
                Return String.Empty
            End If
            If _Stream Is Nothing Then
                Return String.Empty
            End If
            If TypeOf (_Stream) Is UtilityStream Then
                Return String.Empty
            ElseIf TypeOf (_Stream) Is PinchStream Then
                _MeasureConverter.DecimalPrecision = DecimalPrecision
                _MeasureConverter.DisplayUnitSymbol = DisplayUnitSymbol
                _MeasureConverter.EquipmentType = EquipmentType
                _MeasureConverter.GetUnitFor = GetUnitFor
                Return _MeasureConverter.Convert(New Object() {_Stream.InitialTemperature, _Unit}, targetType, parameter, culture)
            Else
                Return String.Empty
            End If
        End Function


        ''' <summary>
        ''' Parses the edit into a Temperature in the cached unit and stores it as
        ''' InitialTemperature. Unparseable text becomes Decimal.MaxValue, just as in
        ''' StreamDTConverter.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack

            Dim num As Decimal
            If (Not (Decimal.TryParse(value, num))) Then
                num = Decimal.MaxValue
            End If

            If (_Network Is Nothing) Then
                Return New Object() {Binding.DoNothing}
            End If
            If _Stream Is Nothing Then
                Return New Object() {Binding.DoNothing}
            End If
            If _Unit Is Nothing Then
                Return New Object() {Binding.DoNothing}
            End If
            If TypeOf _Stream Is UtilityStream Then
                Return New Object() {Binding.DoNothing}
            End If
            Dim p As PinchStream = _Stream
            p.InitialTemperature = New Temperature(num, _Unit)
            _Network.AddOrUpdateNetworkItem(CType(p, INetworkItem))
            Return New Object() {value}

        End Function

    End Class

    ''' <summary>
    ''' Shows and edits a pinch stream's outlet temperature (FinalTemperature). It follows the same
    ''' pattern as StreamTInConverter.
    ''' </summary>
    Public Class StreamTOutConverter
        Inherits AbstractMeasureConverter
        Implements IMultiValueConverter

        Protected _MeasureConverter As New MeasureMultiConverter
        Protected _Network As ANetwork = Nothing
        Protected _Stream As PinchStream = Nothing
        ''' <summary>
        ''' The unit is kept as a plain AUnit. It is cast to Temperature.Unit only when writing
        ''' back, so ConvertBack fails if a different unit type was supplied.
        ''' </summary>
        Protected _Unit As AUnit = Nothing

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    _Network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is PinchStream Then
                    _Stream = CType(value, PinchStream)
                ElseIf TypeOf value Is AUnit Then
                    _Unit = CType(value, AUnit)
                End If
            Next
            If _Network Is Nothing OrElse _Unit Is Nothing Then
                Return String.Empty
            End If
            If _Stream Is Nothing Then
                Return String.Empty
            End If
            If TypeOf (_Stream) Is UtilityStream Then
                Return String.Empty
            ElseIf TypeOf (_Stream) Is PinchStream Then
                _MeasureConverter.DecimalPrecision = DecimalPrecision
                _MeasureConverter.DisplayUnitSymbol = DisplayUnitSymbol
                _MeasureConverter.EquipmentType = EquipmentType
                _MeasureConverter.GetUnitFor = GetUnitFor
                Return _MeasureConverter.Convert(New Object() {_Stream.FinalTemperature, _Unit}, targetType, parameter, culture)
            Else
                Return String.Empty
            End If
        End Function


        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack

            Dim num As Decimal
            If (Not (Decimal.TryParse(value, num))) Then
                num = Decimal.MaxValue
            End If

            If (_Network Is Nothing) Then
                Return New Object() {Binding.DoNothing}
            End If
            If _Stream Is Nothing Then
                Return New Object() {Binding.DoNothing}
            End If
            If _Unit Is Nothing Then
                Return New Object() {Binding.DoNothing}
            End If
            If TypeOf _Stream Is UtilityStream Then
                Return New Object() {Binding.DoNothing}
            End If
            Dim p As PinchStream = _Stream
            ' The parsed number, or Decimal.MaxValue if parsing failed, becomes the new outlet
            ' temperature in the cached unit before the stream is saved.
            p.FinalTemperature = New Temperature(num, CType(_Unit, Temperature.Unit))
            _Network.AddOrUpdateNetworkItem(CType(p, INetworkItem))
            Return New Object() {value}
        End Function

    End Class

    ''' <summary>
    ''' Returns a localized label for a stream's category, or an empty string. The network must be
    ''' present even though it is not otherwise used.
    ''' </summary>
    Public Class StreamTypeConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim network As ANetwork = Nothing
            Dim stream As PinchStream = Nothing
            For Each value As Object In values
                If TypeOf (value) Is ANetwork Then
                    network = CType(value, ANetwork)
                ElseIf TypeOf (value) Is PinchStream Then
                    stream = CType(value, PinchStream)
                End If
            Next
            If network Is Nothing Then
                Return String.Empty
            End If
            If stream Is Nothing Then
                Return String.Empty
            End If
            ' The group types are checked first and the StreamType classification second. Each
            ' category reads the same resource id on both paths: 7233 for effluent and 13042 for
            ' process.
            If TypeOf stream Is EffluentStreamGroup Then
                Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(7233, GalviNor.Integration.LanguageResources.LanguageSelection.Default)
            ElseIf TypeOf stream Is ProcessStreamGroup Then
                Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(13042, GalviNor.Integration.LanguageResources.LanguageSelection.Default)
            ElseIf HeatExchange.Stream.StreamType.IsStreamTypeProcess(stream.StreamType) Then
                Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(13042, GalviNor.Integration.LanguageResources.LanguageSelection.Default)
            ElseIf HeatExchange.Stream.StreamType.IsStreamTypeEffluent(stream.StreamType) Then
                Return GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(7233, GalviNor.Integration.LanguageResources.LanguageSelection.Default)
            Else
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' The label is read-only, so Binding.DoNothing leaves the source untouched.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return New Object() {Binding.DoNothing}
        End Function

    End Class

End Namespace
