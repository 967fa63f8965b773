' A pinch stream built from an ordered list of segment streams, which keeps the group's end
' temperatures, MCp and Duty in step with those segments. Two handlers do the syncing: changes to
' the group's own properties are pushed onto the end segments or the single segment, and adds or
' removes in the segment collection relink neighbouring boundary temperatures and re-total MCp and
' Duty. A shared flag stops these handlers from reacting to the writes they make themselves. The
' handlers are bound to one collection instance, so each place that replaces the collection (copy
' constructor, CopyObjectProperties, ReadXml) must attach them again afterwards. XML output nests
' the base stream, the segment collection and the temperature flexibility inside a StreamGroup
' element.
Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Xml
Imports System.Xml.Serialization
Imports GalviNor.Util, GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange, GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Cannot be created directly; derived types build on PinchStream and add the segment list and
    ''' flexibility handled here.
    ''' </summary>
    Public MustInherit Class StreamGroup
        Inherits PinchStream
        Implements IConnector

#Region "Fields"

        ''' <summary>
        ''' True while the group is writing into its segments or reacting to a collection change.
        ''' HandleSegmentsChanged and the MCp/Duty branch of HandlePropertyChanged return at once
        ''' when it is set, so their own edits do not start another round of syncing.
        ''' </summary>
        Private _IsUpdatingSegments As Boolean = False

#End Region

#Region "Properties"

        ''' <summary>
        ''' Segment at index 0 carries the group's initial temperature and the last segment carries
        ''' its final temperature. The collection holds exactly one segment in the normal
        ''' single-stream case.
        ''' </summary>
        Private _Segments As CustomObservableCollection(Of Stream)
        ''' <summary>
        ''' Returns the live collection, so callers that add or remove items through it go through
        ''' HandleSegmentsChanged.
        ''' </summary>
        Public ReadOnly Property Segments As CustomObservableCollection(Of Stream)
            Get
                Return _Segments
            End Get

        End Property

        Private _TemperatureFlexibility As DeltaTemperature
        Public Property TemperatureFlexibility As DeltaTemperature
            Get
                Return _TemperatureFlexibility
            End Get
            Set(value As DeltaTemperature)
                ' Nothing is stored as DeltaTemperature.Null, and a clone is kept so the caller's
                ' instance is not held. Notification fires only when the value actually differs.
                If value Is Nothing Then value = DeltaTemperature.Null
                If Not value.Equals(_TemperatureFlexibility) Then
                    _TemperatureFlexibility = DirectCast(value.Clone, DeltaTemperature)
                    NotifyPropertyChanged(PROPERTY_TEMPERATURE_FLEXIBILITY)
                End If
            End Set
        End Property

#End Region

#Region "Constants"

        ''' <summary>
        ''' These names serve both as change-notification property names and as XML element names in
        ''' ReadXml and WriteXml.
        ''' </summary>
        Protected Const PROPERTY_STREAMGROUP As String = "StreamGroup"
        Private Const PROPERTY_SEGMENTS As String = "Segments"
        Protected Const PROPERTY_TEMPERATURE_FLEXIBILITY As String = "TemperatureFlexibility"
        Private Const PROPERTY_TEMPERATURE_FLEXIBILITY_WARNING As String = "TemperatureFlexibilityWarning"
        Private Const PROPERTY_TEMPERATURE_FLEXIBILITY_MESSAGE As String = "TemperatureFlexibilityMessage"
        Private Const PROPERTY_INITIAL_TEMPERATURE As String = "InitialTemperature"
        Private Const PROPERTY_FINAL_TEMPERATURE As String = "FinalTemperature"

#End Region

#Region "Constructors"

        ''' <summary>
        ''' The group temperatures are set while _Segments is still Nothing and before handlers
        ''' exist, so HandleTemperatureChanged does not run against a missing collection. The first
        ''' blank segment is added before AddEventHandlers, so HandleSegmentsChanged does not
        ''' process it.
        ''' </summary>
        Protected Sub New()

            Me.InitialTemperature = Temperature.Null
            Me.FinalTemperature = Temperature.Null
            _Segments = New CustomObservableCollection(Of Stream)
            _TemperatureFlexibility = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
            Me.CanChangeState = False
            _Segments.Add(New Stream)
            Me.AddEventHandlers()

        End Sub

        ''' <summary>
        ''' The base constructor copies PinchStream state. Handlers are then attached to the cloned
        ''' collection rather than to the source group's collection.
        ''' </summary>
        Protected Sub New(copy As StreamGroup)
            MyBase.New(DirectCast(copy, PinchStream))
            _Segments = DirectCast(copy.Segments.Clone, CustomObservableCollection(Of Stream))
            _TemperatureFlexibility = DirectCast(copy.TemperatureFlexibility.Clone, DeltaTemperature)
            Me.AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Removing first makes repeated calls leave a single subscription per event, because
        ''' RemoveHandler on an absent handler does nothing.
        ''' </summary>
        Private Sub AddEventHandlers()

            Me.RemoveEventHandlers()
            AddHandler Me.PropertyChanged, AddressOf Me.HandlePropertyChanged
            If Not _Segments Is Nothing Then AddHandler _Segments.CollectionChanged, AddressOf Me.HandleSegmentsChanged

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns False for a missing collection or exactly one segment. Any other count,
        ''' including an empty collection, returns True, and UpdateMCpAndDuty and
        ''' HandlePropertyChanged then treat the group as a sum of segments rather than as one
        ''' stream.
        ''' </summary>
        Public Function ContainsSegments() As Boolean
            If _Segments Is Nothing Then
                Return False
            ElseIf _Segments.Count = 1 Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Returns False and changes nothing when the source is not a StreamGroup. Otherwise it
        ''' returns whatever the base copy returns.
        ''' </summary>
        Public Overrides Function CopyObjectProperties(otherObject As Object) As Boolean

            Dim stream_group As StreamGroup = TryCast(otherObject, StreamGroup)

            If stream_group Is Nothing Then
                Return False
            Else
                ' The handler is unhooked from the old collection before it is replaced, so the
                ' discarded collection no longer calls back into this group.
                Me.RemoveEventHandlers()
                _Segments = DirectCast(stream_group.Segments.Clone, CustomObservableCollection(Of Stream))
                Me.AddEventHandlers()
                'because of MVVM pattern, we have to update the original reference, I suspect it is because of binding
                Me.TemperatureFlexibility = DirectCast(stream_group.TemperatureFlexibility.Clone(), DeltaTemperature)
                Return MyBase.CopyObjectProperties(stream_group)
            End If

        End Function

        ''' <summary>
        ''' Compares the segment collections using the collection's own Equals, then GUID and
        ''' flexibility, and finally the base fields. The flexibility check is skipped when this
        ''' instance's flexibility is Nothing.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean

            If TypeOf other Is StreamGroup = False Then Return False
            Dim other_object As StreamGroup = DirectCast(other, StreamGroup)
            If Not _Segments.Equals(other_object._Segments) Then Return False
            If Not GUID.Equals(other_object.GUID) Then Return False
            If Not _TemperatureFlexibility Is Nothing AndAlso
                   Not _TemperatureFlexibility.Equals(other_object.TemperatureFlexibility) Then Return False

            Return MyBase.Equals(other)

        End Function

        ''' <summary>
        ''' Values are compared in Celsius after rounding to 3 decimals, and segments are scanned in
        ''' collection order. Segments with invalid temperatures are skipped, and an invalid query
        ''' returns Nothing. Hot groups match init &gt;= t &gt;= final; cold and undefined groups
        ''' match init &lt;= t &lt;= final. When searchUpIfEquals is set, non-last segments exclude
        ''' their final boundary. Example for hot segments 200→150 and 150→100 with t = 150: with
        ''' the flag the second segment is returned, and without it the first. For cold segments
        ''' 50→80 and 80→120 with t = 80, the same pattern holds.
        ''' </summary>
        Public Function FindSegmentByTemperature(temperature As Temperature, searchUpIfEquals As Boolean) As Stream

            If Not UnitUtil.IsValidNumber(temperature) Then Return Nothing

            Dim TEMP_UNIT As Temperature.Unit = Temperature.Unit.Celsius
            For Each seg In _Segments

                If Not UnitUtil.AreValidNumbers(seg.InitialTemperature, seg.FinalTemperature) Then Continue For
                'find (including equality of boundaries) the segment containing the temperature
                'giving preference to initial temperature for hot streams
                If Me.IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                    If searchUpIfEquals Then
                        'handle the last Segment differently (ins case temperature is the init and end temp of the same stream)
                        'Do not change without testing
                        If seg.Equals(_Segments.Last) Then
                            If Math.Round(seg.InitialTemperature.Value(TEMP_UNIT), 3) >= Math.Round(temperature.Value(TEMP_UNIT), 3) And
                               Math.Round(seg.FinalTemperature.Value(TEMP_UNIT), 3) <= Math.Round(temperature.Value(TEMP_UNIT), 3) Then
                                Return seg
                            End If
                        ElseIf Math.Round(seg.InitialTemperature.Value(TEMP_UNIT), 3) >= Math.Round(temperature.Value(TEMP_UNIT), 3) And
                               Math.Round(seg.FinalTemperature.Value(TEMP_UNIT), 3) < Math.Round(temperature.Value(TEMP_UNIT), 3) Then
                            Return seg
                        End If
                    Else
                        If Math.Round(seg.InitialTemperature.Value(TEMP_UNIT), 3) >= Math.Round(temperature.Value(TEMP_UNIT), 3) And
                          Math.Round(seg.FinalTemperature.Value(TEMP_UNIT), 3) <= Math.Round(temperature.Value(TEMP_UNIT), 3) Then
                            Return seg
                        End If
                    End If

                Else
                    If searchUpIfEquals Then
                        'handle the last Segment differently (ins case temperature is the init and end temp of the same stream)
                        'Do not change without testing
                        If seg.Equals(_Segments.Last) Then
                            If Math.Round(seg.InitialTemperature.Value(TEMP_UNIT), 3) <= Math.Round(temperature.Value(TEMP_UNIT), 3) And
                                Math.Round(seg.FinalTemperature.Value(TEMP_UNIT), 3) >= Math.Round(temperature.Value(TEMP_UNIT), 3) Then
                                Return seg
                            End If
                        ElseIf Math.Round(seg.InitialTemperature.Value(TEMP_UNIT), 3) <= Math.Round(temperature.Value(TEMP_UNIT), 3) And
                            Math.Round(seg.FinalTemperature.Value(TEMP_UNIT), 3) > Math.Round(temperature.Value(TEMP_UNIT), 3) Then
                            Return seg
                        End If
                    Else
                        If Math.Round(seg.InitialTemperature.Value(TEMP_UNIT), 3) <= Math.Round(temperature.Value(TEMP_UNIT), 3) And
                            Math.Round(seg.FinalTemperature.Value(TEMP_UNIT), 3) >= Math.Round(temperature.Value(TEMP_UNIT), 3) Then
                            Return seg
                        End If
                    End If
                End If


            Next 'seg

            ' Fallback compares the unrounded Celsius value with the last segment's final
            ' temperature and returns that segment on an exact match.
            If temperature.Value(TEMP_UNIT) = Segments.Last.FinalTemperature.Value(TEMP_UNIT) Then
                Return Segments.Last
            Else
                Return Nothing
            End If

        End Function
        ''' <summary>
        ''' Returns every segment that overlaps the span between the two temperatures, which may be
        ''' given in either order. Invalid input or an undefined hot/cold type yields an empty list,
        ''' not Nothing. For a hot group a segment is included when its final lies in [min, max),
        ''' its initial in (min, max], or it spans the whole range. So for segments 200→150 and
        ''' 150→100 with a range of 150..100, only the second is returned, because touching at 150
        ''' alone does not count.
        ''' </summary>
        Public Function FindSegmentsByTemperatures(temperature1 As Temperature, temperature2 As Temperature) As IEnumerable(Of Stream)

            Dim segments_within_range As New List(Of Stream)

            'if the temperatures are invalid, return nothing
            If Not UnitUtil.AreValidNumbers(temperature1, temperature2) Then Return segments_within_range

            'Temperatures are listed with high temp first. Hot stream flows from hi to lo, cold stream from lo to hi

            Dim min_temp As Decimal
            Dim max_temp As Decimal

            If Me.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                max_temp = Math.Max(temperature1.Value(Temperature.Unit.Celsius), temperature2.Value(Temperature.Unit.Celsius))
                min_temp = Math.Min(temperature1.Value(Temperature.Unit.Celsius), temperature2.Value(Temperature.Unit.Celsius))

                For Each seg As Stream In Me.Segments

                    Dim seg_init_temp As Decimal = seg.InitialTemperature.Value(Temperature.Unit.Celsius)
                    Dim seg_final_temp As Decimal = seg.FinalTemperature.Value(Temperature.Unit.Celsius)

                    'For a hot stream, initial temp > final temp.
                    ' Is the initial temp of the stream within the range
                    If (((max_temp > seg_final_temp) And (seg_final_temp >= min_temp)) OrElse
                        ((max_temp >= seg_init_temp) And (seg_init_temp > min_temp))) OrElse
                        ((seg_init_temp >= max_temp) And (min_temp >= seg_final_temp)) Then

                        segments_within_range.Add(seg)

                    End If

                Next 'seg

            ElseIf Me.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

                min_temp = Math.Min(temperature1.Value(Temperature.Unit.Celsius), temperature2.Value(Temperature.Unit.Celsius))
                max_temp = Math.Max(temperature1.Value(Temperature.Unit.Celsius), temperature2.Value(Temperature.Unit.Celsius))

                For Each seg As Stream In Me.Segments
                    'For a cold stream, initial temp < final temp.
                    Dim seg_init_temp As Decimal = seg.InitialTemperature.Value(Temperature.Unit.Celsius)
                    Dim seg_final_temp As Decimal = seg.FinalTemperature.Value(Temperature.Unit.Celsius)
                    ' The cold case mirrors the hot one with the roles swapped: final in (min,
                    ' max], initial in [min, max), or the segment enclosing the range.
                    If (((max_temp >= seg_final_temp) And (seg_final_temp > min_temp)) OrElse
                        ((max_temp > seg_init_temp) And (seg_init_temp >= min_temp))) OrElse
                        ((seg_final_temp >= max_temp) And (min_temp >= seg_init_temp)) Then
                        segments_within_range.Add(seg)

                    End If

                Next 'seg

            End If

            Return segments_within_range

        End Function

        ''' <summary>
        ''' XORs the base hash with the hashes of the segment collection and the flexibility,
        ''' skipping either one when it is Nothing.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hashcode As Integer = MyBase.GetHashCode
            If Not Me.Segments Is Nothing Then
                hashcode = hashcode Xor Segments.GetHashCode
            End If
            If Not _TemperatureFlexibility Is Nothing Then
                hashcode = hashcode Xor _TemperatureFlexibility.GetHashCode
            End If
            Return hashcode
        End Function

        ''' <summary>
        ''' Detaches only from the collection currently held in _Segments.
        ''' </summary>
        Private Sub RemoveEventHandlers()

            RemoveHandler Me.PropertyChanged, AddressOf Me.HandlePropertyChanged
            If Not _Segments Is Nothing Then RemoveHandler _Segments.CollectionChanged, AddressOf Me.HandleSegmentsChanged

        End Sub

        ''' <summary>
        ''' Shows the group by the Name kept in the base stream.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return MyBase.Name
        End Function
        Public Function GetSchema() As System.Xml.Schema.XmlSchema
            Return Nothing
        End Function

        ''' <summary>
        ''' The reader is expected on the group's start element, whose name is remembered. Child
        ''' elements are read until a node with that same name is reached, meaning the end tag, and
        ''' the reader is left just past it. Unrecognised nodes are skipped one Read at a time.
        ''' </summary>
        Public Overrides Sub ReadXml(reader As System.Xml.XmlReader)

            Dim node_name As String = reader.Name
            Dim manual_advance As Boolean = True 'flag to manage adavance of reader cursor
            Dim serializer As XmlSerializer 'bloc scope

            reader.Read() 'advance to the next XmlNode
            Do While Not reader.EOF

                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Select Case reader.Name
                            Case Is = PROPERTY_PINCH_STREAM
                                ' The base reader leaves the cursor on the next node itself, so
                                ' the manual advance is turned off for this pass.
                                MyBase.ReadXml(reader)
                                manual_advance = False

                            Case Is = PROPERTY_SEGMENTS
                                ' Steps inside the wrapper element so the serializer sees the
                                ' inner collection element. The following manual Read then moves
                                ' past the wrapper's end tag.
                                reader.Read()
                                serializer = New XmlSerializer(GetType(CustomObservableCollection(Of Stream)))
                                _Segments = DirectCast(serializer.Deserialize(reader), CustomObservableCollection(Of Stream))
                                manual_advance = True

                            Case Is = PROPERTY_TEMPERATURE_FLEXIBILITY
                                reader.Read()
                                serializer = New XmlSerializer(GetType(DeltaTemperature))
                                _TemperatureFlexibility = DirectCast(serializer.Deserialize(reader), DeltaTemperature)
                                manual_advance = True

                        End Select
                End Select
                If manual_advance = True Then reader.Read() 'if nothing was read, load next node
                If manual_advance = False Then manual_advance = True 'reset the flag
                ' The end tag of the element the reader started on ends the loop.
                If reader.Name = node_name Then
                    reader.Read()
                    Exit Do
                End If
            Loop

            ' _Segments may have been replaced by deserialization, so handlers are bound to
            ' whichever collection is now held.
            Me.AddEventHandlers()

        End Sub

        ''' <summary>
        ''' Writes a StreamGroup element holding the base content, then Segments and
        ''' TemperatureFlexibility wrappers around XmlSerializer output. This is the shape ReadXml
        ''' steps through.
        ''' </summary>
        Public Overrides Sub WriteXml(writer As System.Xml.XmlWriter)

            writer.WriteStartElement(PROPERTY_STREAMGROUP)
            MyBase.WriteXml(writer)
            writer.WriteStartElement(PROPERTY_SEGMENTS)

            Dim serializer As New XmlSerializer(GetType(CustomObservableCollection(Of Stream)))
            serializer.Serialize(writer, _Segments)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_TEMPERATURE_FLEXIBILITY)
            serializer = New XmlSerializer(GetType(DeltaTemperature))
            serializer.Serialize(writer, _TemperatureFlexibility)
            writer.WriteEndElement()

            writer.WriteEndElement() 'End of StreamGroup

        End Sub
        ''' <summary>
        ''' With several segments, each segment's unknowns are recalculated first and their MCp and
        ''' Duty are summed. For example, segments of 2 and 3 kW/°C and 100 and 150 kW give a group
        ''' of 5 kW/°C and 250 kW. An empty collection counts as "contains segments" and yields zero
        ''' totals. With one segment, its values are copied as they are.
        ''' </summary>
        Protected Sub UpdateMCpAndDuty()

            Dim ttlDuty As HeatLoad = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim ttlMCp As HeatCapacityFlowRate = New HeatCapacityFlowRate(0, HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

            If Me.ContainsSegments Then
                ' The group's unknown flags are cleared because its MCp and Duty are about to be
                ' set from the segment totals.
                Me.UnknownCalculator.Unknowns.Clear()
                For Each seg As Stream In Me.Segments
                    seg.UnknownCalculator.CalculateUnknowns()
                    ttlMCp = ttlMCp.Add(seg.MCp)
                    ttlDuty = ttlDuty.Add(seg.Duty)
                Next
            Else
                'single segment
                ttlMCp = DirectCast(Me.Segments(0).MCp.Clone, HeatCapacityFlowRate)
                ttlDuty = DirectCast(Me.Segments(0).Duty.Clone, HeatLoad)
            End If


            ' In single-segment mode, setting these also fires HandlePropertyChanged, which finds
            ' the segment already equal and changes nothing. During HandleSegmentsChanged the flag
            ' makes it return at once.
            Me.MCp = DirectCast(ttlMCp.Clone, HeatCapacityFlowRate)
            Me.Duty = DirectCast(ttlDuty.Clone, HeatLoad)
            'refresh the Segments Grid
            NotifyPropertyChanged(PROPERTY_SEGMENTS)

        End Sub

        ''' <summary>
        ''' Reacts only to the group's own PropertyChanged. Temperature changes are routed to the
        ''' end segments. MCp and Duty are pushed down only in single-segment mode, because with
        ''' several segments the group's values are totals derived from them.
        ''' </summary>
        Private Sub HandlePropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

            Dim seg As Stream
            Select Case e.PropertyName

                Case Is = PROPERTY_INITIAL_TEMPERATURE
                    Call HandleTemperatureChanged(sender, e)
                    Exit Sub

                Case Is = PROPERTY_FINAL_TEMPERATURE
                    Call HandleTemperatureChanged(sender, e)
                    Exit Sub

                Case Is = PROPERTY_MCP, PROPERTY_DUTY
                    If Me.ContainsSegments Then Exit Sub
                    If Me._IsUpdatingSegments Then Exit Sub
                    Me._IsUpdatingSegments = True
                    'bubble down MCp and Duty
                    seg = Me.Segments(0)
                    ' Each value is compared before assignment, so the segment is written and
                    ' notified only when something really differs. Clones keep the group and the
                    ' segment from sharing instances.
                    If Not seg.MCp.Equals(Me.MCp) Then seg.MCp = DirectCast(Me.MCp.Clone, HeatCapacityFlowRate)
                    If Not seg.Duty.Equals(Me.Duty) Then seg.Duty = DirectCast(Me.Duty.Clone, HeatLoad)
                    If Not seg.UnknownCalculator.Unknowns.Equals(Me.UnknownCalculator.Unknowns) Then _
                        seg.UnknownCalculator.Unknowns = DirectCast(Me.UnknownCalculator.Unknowns.Clone, Unknowns)
                    Me._IsUpdatingSegments = False

            End Select

        End Sub

        ''' <summary>
        ''' Add and Remove relink boundary temperatures between neighbours. Every action, except the
        ''' early exit for a removed segment without valid temperatures, then re-totals MCp and
        ''' Duty. Other actions such as Replace or Move only re-total.
        ''' </summary>
        Private Sub HandleSegmentsChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

            If Me._IsUpdatingSegments Then Exit Sub
            Me._IsUpdatingSegments = True

            Dim stream_index As Integer
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    ' Only the first new item is processed, and the group's hot/cold type is
                    ' pushed onto it.
                    Dim added_stream As Stream = TryCast(e.NewItems(0), Stream)
                    stream_index = _Segments.IndexOf(added_stream)
                    Dim prev As Stream = Nothing
                    Dim nxt As Stream = Nothing
                    If Not added_stream Is Nothing Then added_stream.IsHotColdOrUndefined = Me.IsHotColdOrUndefined
                    If stream_index > 0 Then prev = _Segments(stream_index - 1)
                    If stream_index < _Segments.Count - 1 Then nxt = _Segments(stream_index + 1)
                    'if the new stream is inserted between (rather than at the beginning or end), adjust the preceding stream
                    If Not UnitUtil.IsValidNumber(added_stream.FinalTemperature) And Not prev Is Nothing Then added_stream.FinalTemperature = DirectCast(prev.FinalTemperature.Clone, Temperature)
                    If UnitUtil.IsValidNumber(added_stream.FinalTemperature) And Not nxt Is Nothing Then nxt.InitialTemperature = DirectCast(added_stream.FinalTemperature.Clone, Temperature)
                    If UnitUtil.IsValidNumber(added_stream.InitialTemperature) And Not prev Is Nothing Then prev.FinalTemperature = DirectCast(added_stream.InitialTemperature.Clone, Temperature)
                    'because the initial and final temperatures are not bound to the segments by property changed handlers, they must be adjusted
                    Me.InitialTemperature = DirectCast(Me._Segments(0).InitialTemperature.Clone, Temperature)
                    Me.FinalTemperature = DirectCast(Me._Segments(Me._Segments.Count - 1).FinalTemperature.Clone, Temperature)

                Case NotifyCollectionChangedAction.Remove
                    'adjust the adjacent stream by ...
                    '... removing the segment to be deleted ...
                    If Me._Segments.Count = 0 Then
                        'recreate a new and empty stream as the lowest segment of Me
                        Dim seg As New Stream
                        seg.InitialTemperature = DirectCast(Me.InitialTemperature.Clone, Temperature)
                        seg.FinalTemperature = DirectCast(Me.FinalTemperature.Clone, Temperature)
                        seg.MCp = DirectCast(Me.MCp.Clone, HeatCapacityFlowRate)
                        seg.Duty = DirectCast(Me.Duty.Clone, HeatLoad)
                        Me._Segments.Add(seg)
                        'now that the last value of the end segment exists, calculate all unknowns 
                        '(the same as remove the one not calculated)
                        Me._Segments(0).UnknownCalculator.Unknowns.Clear()
                        Me._Segments(0).UnknownCalculator.Unknowns.SetOn(DirectCast(Me.UnknownCalculator.Unknowns, StreamUnknown).Value)
                    Else

                        Dim seg As Stream = TryCast(e.OldItems(0), Stream)
                        If seg IsNot Nothing Then
                            ' A removed segment without valid temperatures needs no relinking. The
                            ' flags are reset and a Segments notification is raised, and the
                            ' UpdateMCpAndDuty call at the end is skipped.
                            If Not (UnitUtil.IsValidNumber(seg.InitialTemperature) And
                                UnitUtil.IsValidNumber(seg.FinalTemperature)) Then
                                'unknown calculator will flag a constraint exception because of missing values
                                'in the new stream.  
                                Me._IsUpdatingSegments = False
                                Me.IsUpdating = False
                                'power update of union between streams by notifying the property changed
                                Me.NotifyPropertyChanged(PROPERTY_SEGMENTS)
                                Exit Sub
                            End If
                            '... and adjusting the temperature 
                            If seg.InitialTemperature.Equals(Me.InitialTemperature) Then
                                'segment was the segment at the top of the collection; find the next highest segment 
                                'and assign its initial temperature to Me 
                                Dim next_hot_seg As Stream = Nothing
                                For Each s As Stream In Me.Segments
                                    If s.InitialTemperature.Equals(seg.FinalTemperature) Then
                                        next_hot_seg = s
                                        Exit For
                                    End If
                                Next
                                If next_hot_seg Is Nothing Then Throw New NullReferenceException("A segment must be found")
                                Me.InitialTemperature = DirectCast(next_hot_seg.InitialTemperature.Clone, Temperature)
                            ElseIf seg.FinalTemperature.Equals(Me.FinalTemperature) Then
                                Dim next_cold_seg As Stream = Nothing
                                For Each s As Stream In Me.Segments
                                    If s.FinalTemperature.Equals(seg.InitialTemperature) Then
                                        next_cold_seg = s
                                        Exit For
                                    End If
                                Next
                                If next_cold_seg Is Nothing Then Throw New NullReferenceException("A segment must be found")
                                Me.FinalTemperature = DirectCast(next_cold_seg.FinalTemperature.Clone, Temperature)
                            Else 'the old stream is not at the top or the bottom of the collection
                                ' For a middle removal, the segment that ended at the removed
                                ' one's start is stretched to its end, closing the gap. For
                                ' example, removing 150→120 from [200→150, 150→120, 120→100] gives
                                ' [200→120, 120→100].
                                Dim next_seg As Stream = Nothing
                                For Each s As Stream In Me._Segments
                                    next_seg = s
                                    If s.FinalTemperature.Equals(seg.InitialTemperature) Then
                                        Exit For
                                    End If
                                Next
                                If Not next_seg Is Nothing Then
                                    next_seg.FinalTemperature = DirectCast(seg.FinalTemperature.Clone, Temperature)
                                End If

                            End If

                        End If
                    End If
            End Select

            ' The totals are recalculated while the flag is still set, so the MCp and Duty writes
            ' are not pushed back into the segments.
            Call UpdateMCpAndDuty()
            Me._IsUpdatingSegments = False
        End Sub


        ''' <summary>
        ''' Copies the group's initial temperature onto segment 0 and its final temperature onto the
        ''' last segment; for a single segment, both land on the same one. Inner boundaries are not
        ''' touched.
        ''' </summary>
        Private Sub HandleTemperatureChanged(sender As Object, e As PropertyChangedEventArgs)

            ' A segment is created if none exists, and the flag keeps HandleSegmentsChanged from
            ' treating it as a user insert.
            If Me.Segments.Count = 0 Then
                Me._IsUpdatingSegments = True
                _Segments.Add(New Stream)
                Me._IsUpdatingSegments = False
            End If


            Dim low_temp_seg As Stream = DirectCast(Me.Segments(0), Stream)
            Dim high_temp_seg As Stream = DirectCast(Me.Segments(Me.Segments.Count - 1), Stream)
            low_temp_seg.InitialTemperature = DirectCast(Me.InitialTemperature.Clone, Temperature)
            high_temp_seg.FinalTemperature = DirectCast(Me.FinalTemperature.Clone, Temperature)

        End Sub


        ''' <summary>
        ''' Handlers are removed first so that no change events reach the object while it is being
        ''' torn down.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)

            Me.RemoveEventHandlers()

            'dispose of base class objects
            MyBase.Dispose(disposing)

            If disposing Then
                If Not _Segments Is Nothing Then
                    For Each obj In _Segments
                        obj.Dispose()
                    Next
                    _Segments.Dispose()
                End If
                If Not _TemperatureFlexibility Is Nothing Then _TemperatureFlexibility.Dispose()

            End If

            ' Cleared even when not disposing, so ContainsSegments reports False and
            ' RemoveEventHandlers skips the collection afterwards.
            _Segments = Nothing

        End Sub

#End Region

    End Class

End Namespace
