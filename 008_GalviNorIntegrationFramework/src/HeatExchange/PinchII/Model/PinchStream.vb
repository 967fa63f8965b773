' PinchStream extends AStream with the data pinch analysis needs: a minimum temperature approach,
' duty, heat transfer coefficient, heat capacity flow rate, a comment and a creation time. It also
' keeps a StreamPropertyCalculator, which points back at this stream and recalculates unknowns
' whenever the inlet or outlet temperature changes and the calculator is active. Setters replace
' null with the unit's Null() sentinel, store clones, and raise a change notification only when
' the value differs. The same string constants serve as change-notification names, as validation
' keys for the Item indexer, and as element names for WriteXml and ReadXml, so the read and write
' sides must keep them in step.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports System.ComponentModel
Imports GalviNor.Units
Imports System.Xml.Serialization
Imports System.Xml




Namespace HeatExchange.PinchII.Model
''' <summary>
    '''  PinchStream class: An extension of regular Strem.  
    ''' </summary>
    ''' <remarks></remarks>
    <XmlInclude(GetType(UtilityStream)), XmlInclude(GetType(Stream))>
    Partial Public Class PinchStream
        Inherits HeatExchange.Stream.AStream


#Region "Attributes"

        ''' <summary>
        ''' These four measures start non-null, because each constructor fills them. Dispose sets
        ''' them back to Nothing, which is why Equals, GetHashCode and Dispose check for Nothing
        ''' before use.
        ''' </summary>
        Private _DTMin As DeltaTemperature
        Private _Duty As HeatLoad
        Private _Htc As HeatTransferCoefficient
        Private _MCp As HeatCapacityFlowRate

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _Comment As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _CreationTime As Date
        ''' <summary>
        ''' Decides whether HandlePropertyChanged runs the calculator. Both constructors set it
        ''' before the handler is attached, and the flag survives copying and XML round trips.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _IsUnknownCalculatorActive As Boolean
        ''' <summary>
        ''' Holds a back-reference to its owning stream through its Stream property. Every path that
        ''' creates or loads it here (constructors and ReadXml) points it at Me.
        ''' </summary>
        Private _UnknownCalculator As StreamPropertyCalculator

#End Region

#Region "Const"
        ''' <summary>
        ''' These names are used for change notifications and as XML element names, so renaming one
        ''' breaks reading of files written with the old name.
        ''' </summary>
        Protected Const PROPERTY_COMMENT As String = "Comment"
        Protected Const PROPERTY_PINCH_STREAM = "PinchStream"

        Protected Const PROPERTY_DTMIN As String = "DTMin"
        Protected Const PROPERTY_DUTY As String = "Duty"
        Protected Const PROPERTY_HTC As String = "Htc"
        Protected Const PROPERTY_MCP As String = "MCp"
        Protected Const PROPERTY_CREATIONTIME As String = "CreationTime"
        Protected Const PROPERTY_UNKNOWNCALCULATOR As String = "UnknownCalculator"

        ''' <summary>
        ''' Keys the Item indexer accepts. An Xxx key returns the error text, XxxWarning returns the
        ''' warning and XxxMessage returns the message from the same rule. The DTMin warning and
        ''' message keys are written inline in Item instead.
        ''' </summary>
        Protected Const PROPERTY_TOUT As String = "Tout"
        Protected Const PROPERTY_TIN As String = "Tin"
        Protected Const PROPERTY_DUTY_WARNING As String = "DutyWarning"
        Protected Const PROPERTY_HTC_WARNING As String = "HtcWarning"
        Protected Const PROPERTY_MCP_WARNING As String = "MCpWarning"
        Protected Const PROPERTY_TOUT_WARNING As String = "ToutWarning"
        Protected Const PROPERTY_TIN_WARNING As String = "TinWarning"
        Protected Const PROPERTY_HTC_MESSAGE As String = "HtcMessage"
        Protected Const PROPERTY_MCP_MESSAGE As String = "MCpMessage"
        Protected Const PROPERTY_TIN_MESSAGE As String = "TinMessage"
        Protected Const PROPERTY_TOUT_MESSAGE As String = "ToutMessage"
        Protected Const PROPERTY_DUTY_MESSAGE As String = "DutyMessage"

#End Region


#Region "Properties"

        Public Property Comment() As String
            Get
                Return _Comment
            End Get
            Set(ByVal value As String)
                _Comment = value
            End Set
        End Property

        Public Property CreationTime() As Date
            Get
                Return _CreationTime
            End Get
            Set(ByVal value As Date)
                _CreationTime = value
            End Set
        End Property


        Public Property DTMin() As DeltaTemperature
            Get
                Return _DTMin
            End Get
            Set(ByVal value As DeltaTemperature)
                ' Nothing is replaced by the Null() sentinel, so the field never holds Nothing
                ' through this setter.
                If (value Is Nothing) Then
                    value = DeltaTemperature.Null()
                End If

                ' Assigning an equal value returns early, so no notification is raised.
                If value.Equals(_DTMin) Then
                    Return
                End If

                ' A clone is stored so later changes to the caller's object cannot change this
                ' stream behind the notification.
                _DTMin = value.Clone()
                NotifyPropertyChanged(PinchStream.PROPERTY_DTMIN)
            End Set
        End Property

        Public Property Duty() As HeatLoad
            Get
                Return _Duty
            End Get
            Set(ByVal value As HeatLoad)
                If (value Is Nothing) Then
                    value = HeatLoad.Null()
                End If

                ' _Duty is checked for Nothing first because after Dispose the field is Nothing
                ' and calling Equals on it would throw. In that state any assignment is stored and
                ' notified.
                If (_Duty Is Nothing OrElse
                    (_Duty.Equals(value) = False)) Then


                    _Duty = value.Clone()
                    NotifyPropertyChanged(PinchStream.PROPERTY_DUTY)
                End If
            End Set
        End Property

        'Iso 9.1 fix

        ''' <summary>
        ''' Specifies whether the stream is HOT, COLD OR UNDEFINED
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>The streams cannot be changed to HOT or COLD, once it is UNDEFINED
        ''' This prevents iso violations
        ''' </remarks>
        Overrides Property IsHotColdOrUndefined() As HotColdOrUndefined
            Get
                Return MyBase.IsHotColdOrUndefined
            End Get
            Set(ByVal value As HotColdOrUndefined)
                ' A value is accepted only while the current classification is Undefined. Once the
                ' stream is Hot or Cold, later sets are silently ignored, whatever the value.
                If (Not MyBase.IsHotColdOrUndefined = HotColdOrUndefined.Undefined) Then
                    Exit Property
                End If
                MyBase.IsHotColdOrUndefined = value
            End Set
        End Property

        Public Property Htc() As HeatTransferCoefficient
            Get
                Return _Htc
            End Get
            Set(ByVal value As HeatTransferCoefficient)

                ' As with DTMin, Nothing becomes the Null sentinel, then the equality check
                ' suppresses redundant notifications.
                If (value Is Nothing) Then
                    value = HeatTransferCoefficient.Null
                End If

                If value.Equals(_Htc) Then
                    Return
                End If
                ' This setter stores a clone of the given instance, so the caller and this
                ' stream do not share the same object.
                _Htc = value.Clone()

                NotifyPropertyChanged(PinchStream.PROPERTY_HTC)
            End Set
        End Property

        Public Property MCp() As HeatCapacityFlowRate
            Get
                Return _MCp
            End Get
            Set(ByVal value As HeatCapacityFlowRate)
                If (value Is Nothing) Then
                    value = HeatCapacityFlowRate.Null()
                End If
                ' The same null-guarded compare-clone-notify sequence as Duty. The default
                ' constructor relies on it by assigning through this property.
                If (_MCp Is Nothing OrElse (_MCp.Equals(value) = False)) Then
                    _MCp = value.Clone()
                    NotifyPropertyChanged(PinchStream.PROPERTY_MCP)
                End If
            End Set
        End Property


        Public Property UnknownCalculator() As StreamPropertyCalculator
            Get
                Return _UnknownCalculator
            End Get
            Set(ByVal value As StreamPropertyCalculator)
                ' Unlike the measure setters, there is no equality check, so every assignment
                ' notifies. The new calculator's Stream back-reference is not set here.
                _UnknownCalculator = value
                NotifyPropertyChanged(PROPERTY_UNKNOWNCALCULATOR)
            End Set
        End Property

        ''' <summary>
        ''' Raises no change notification, so toggling it does not trigger a recalculation. The next
        ''' temperature change is the first to respect the new value.
        ''' </summary>
        Public Property IsUnknownCalculatorActive() As Boolean
            Get
                Return _IsUnknownCalculatorActive
            End Get
            Set(ByVal value As Boolean)
                _IsUnknownCalculatorActive = value
            End Set
        End Property

#End Region  'properties

#Region "constructors"
        Public Sub New()
            ' Activated before anything else so the calculator is live for the whole life of a new
            ' stream.
            Me.IsUnknownCalculatorActive = True

            Me._Comment = String.Empty
            Me._DTMin = DeltaTemperature.Null()
            Me._Duty = HeatLoad.Null()
            ' Assigned through the property, not the field, so a notification is raised here. It
            ' happens before AddEventHandlers, so HandlePropertyChanged does not see it.
            Me.MCp = HeatCapacityFlowRate.Null()

            ' The default Htc is 1 kW/m²°C rather than a Null sentinel, so a new stream starts
            ' with a usable coefficient.
            Me._Htc = New HeatTransferCoefficient(1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)

            ' The calculator is created already bound to this stream.
            Me._UnknownCalculator = New StreamPropertyCalculator(Me)
            ' Stored in UTC so creation times compare the same regardless of the local time zone.
            Me._CreationTime = Date.Now.ToUniversalTime()

            ' Attached last so the field initialisation above cannot trigger a recalculation.
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Deep-copies the four measures and the calculator. A later edit to either stream
        ''' therefore leaves the other unchanged, while the comment and creation time are carried
        ''' over as they are.
        ''' </summary>
        Public Sub New(ByVal copy As PinchStream)
            MyBase.New(copy)
            ' IsUpdating is raised for the copy and cleared before the handler is attached. Fields
            ' are written directly, so no per-property notifications come from this class.
            IsUpdating = True
            Me.IsUnknownCalculatorActive = copy.IsUnknownCalculatorActive
            Me._Comment = copy.Comment
            Me._DTMin = copy.DTMin.Clone()
            Me._Duty = copy.Duty.Clone()
            Me._MCp = copy.MCp.Clone()
            Me._Htc = copy.Htc.Clone()

            ' A cloned calculator still points at the source stream until the next line rebinds
            ' it. Without that, temperature changes here would recalculate the original.
            Me._UnknownCalculator = CType(copy.UnknownCalculator.Clone(), StreamPropertyCalculator)

            Me._CreationTime = copy.CreationTime

            UnknownCalculator.Stream = Me

            IsUpdating = False
            AddEventHandlers()
        End Sub
#End Region


#Region "event handlers *************************************************"

        Private Sub AddEventHandlers()
            ' Removing first keeps a second call from subscribing HandlePropertyChanged twice,
            ' which would run CalculateUnknowns twice per change. In VB a new delegate to the same
            ' method and target matches the existing one.
            RemoveEventHandlers()
            AddHandler PropertyChanged, New PropertyChangedEventHandler(AddressOf HandlePropertyChanged)
        End Sub

        ''' <summary>
        ''' Delegates to the copy constructor, so clones are deep copies with their own rebound
        ''' calculator.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New PinchStream(Me)
        End Function

        ''' <summary>
        ''' Returns False without changing anything when the source is not a PinchStream.
        ''' </summary>
        Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean

            Dim otherStream As PinchStream = TryCast(otherObject, PinchStream)
            If otherStream Is Nothing Then
                Return False
            End If

            ' Copies go through the setters, so each value is cloned and notified only when it
            ' differs. Comment, CreationTime and the calculator are not copied by this method.
            Me.DTMin = otherStream.DTMin
            Me.Duty = otherStream.Duty
            Me.MCp = otherStream.MCp
            Me.Htc = otherStream.Htc

            ' The result is whatever the base copy reports once the four measures are in place.
            Return MyBase.CopyObjectProperties(otherStream)

        End Function

        ''' <summary>
        ''' Two streams are equal only if both are PinchStreams, the four measures match and the
        ''' base comparison agrees. Comment, CreationTime and the calculator take no part.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            If Not (TypeOf (other) Is PinchStream) Then
                Return False
            End If
            Dim otherStream As PinchStream = CType(other, PinchStream)

            ' A measure is compared only when this stream's own value is non-null. A disposed
            ' stream (all Nothing) therefore falls straight through to the base comparison.
            If (Not Me.DTMin Is Nothing AndAlso
                    (Me.DTMin.Equals(otherStream.DTMin) = False)) Then
                Return False
            ElseIf (Not Me.Duty Is Nothing AndAlso
                    (Me.Duty.Equals(otherStream.Duty) = False)) Then
                Return False
            ElseIf (Not Me.MCp Is Nothing AndAlso
                    (Me.MCp.Equals(otherStream.MCp) = False)) Then
                Return False
            ElseIf (Not Me.Htc Is Nothing AndAlso
                 (Me.Htc.Equals(otherStream.Htc) = False)) Then
                Return False
            Else
                Return MyBase.Equals(other)
            End If

        End Function


        ''' <summary>
        ''' Combines the base hash with the non-null measures by XOR, using the same members as
        ''' Equals, so equal streams get equal hashes.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash_code As Integer = MyBase.GetHashCode()
            If Not Me.DTMin Is Nothing Then
                hash_code = hash_code Xor Me.DTMin.GetHashCode()
            End If

            If Not Me.Duty Is Nothing Then
                hash_code = hash_code Xor Me.Duty.GetHashCode()
            End If

            If Not Me.MCp Is Nothing Then
                hash_code = hash_code Xor Me.MCp.GetHashCode()
            End If

            If Not Me.Htc Is Nothing Then
                hash_code = hash_code Xor Me.Htc.GetHashCode()
            End If

            Return hash_code
        End Function

        ''' <summary>
        ''' Returns True for process and effluent stream groups, and for a Stream whose type is one
        ''' of the three process or three effluent types. Example: a Stream typed LiquidEffluent
        ''' returns True. Any other stream type, any other item and Nothing all return False, since
        ''' TypeOf Nothing is always False.
        ''' </summary>
        Public Shared Function IsStreamModeStream(ByVal NetworkItem As Integration.Framework.HeatExchange.PinchII.Model.INetworkItem) As Boolean
            If TypeOf (NetworkItem) Is ProcessStreamGroup Then
                Return True
            End If
            If TypeOf (NetworkItem) Is EffluentStreamGroup Then
                Return True
            End If


            If TypeOf (NetworkItem) Is Stream Then
                Select Case CType(NetworkItem, Stream).StreamType
                    Case HeatExchange.Stream.StreamType.enumStreamType.ProcessGas,
                        HeatExchange.Stream.StreamType.enumStreamType.ProcessLiquid,
                        HeatExchange.Stream.StreamType.enumStreamType.ProcessSolid
                        Return True
                    Case HeatExchange.Stream.StreamType.enumStreamType.GasEffluent,
                         HeatExchange.Stream.StreamType.enumStreamType.LiquidEffluent,
                         HeatExchange.Stream.StreamType.enumStreamType.SolidEffluent
                        Return True
                End Select
            End If
            Return False

        End Function

        ''' <summary>
        ''' Maps a column name to the matching validation rule. For example "HtcWarning" returns
        ''' HtcRule's ValidateWarning result for this stream.
        ''' </summary>
        Public Overrides ReadOnly Property Item(ByVal columnName As String) As String

            Get


                ' Matching is exact and case-sensitive against the constants and the two inline
                ' DTMin keys.
                Select Case columnName

                    Case PinchStream.PROPERTY_DUTY
                        Return PinchII.Model.ValidationRules.DutyRule.GetValidator().ValidateError(Me)

                    Case PinchStream.PROPERTY_HTC
                        Return PinchII.Model.ValidationRules.HtcRule.GetValidator().ValidateError(Me)

                    Case PinchStream.PROPERTY_MCP
                        Return PinchII.Model.ValidationRules.MCPRule.GetValidator().ValidateError(Me)

                    Case PinchStream.PROPERTY_TIN
                        Return PinchII.Model.ValidationRules.StreamTinRule.GetValidator().ValidateError(Me)

                    Case PinchStream.PROPERTY_TOUT
                        Return PinchII.Model.ValidationRules.StreamToutRule.GetValidator().ValidateError(Me)

                    Case PinchStream.PROPERTY_DTMIN
                        Return PinchII.Model.ValidationRules.StreamDTMin.GetValidator().ValidateError(Me)

                        'warning rules
                    Case PinchStream.PROPERTY_DUTY_WARNING
                        Return PinchII.Model.ValidationRules.DutyRule.GetValidator().ValidateWarning(Me)

                    Case PinchStream.PROPERTY_HTC_WARNING
                        Return PinchII.Model.ValidationRules.HtcRule.GetValidator().ValidateWarning(Me)

                    Case PinchStream.PROPERTY_MCP_WARNING
                        Return PinchII.Model.ValidationRules.MCPRule.GetValidator().ValidateWarning(Me)

                    Case PinchStream.PROPERTY_TOUT_WARNING
                        Return PinchII.Model.ValidationRules.StreamToutRule.GetValidator().ValidateWarning(Me)

                    Case PinchStream.PROPERTY_TIN_WARNING
                        Return PinchII.Model.ValidationRules.StreamTinRule.GetValidator().ValidateWarning(Me)

                    Case "DTMinWarning"
                        Return PinchII.Model.ValidationRules.StreamDTMin.GetValidator().ValidateWarning(Me)

                        'message rules
                    Case PinchStream.PROPERTY_DUTY_MESSAGE
                        Return PinchII.Model.ValidationRules.DutyRule.GetValidator().ValidateMessage(Me)

                    Case PinchStream.PROPERTY_HTC_MESSAGE
                        Return PinchII.Model.ValidationRules.HtcRule.GetValidator().ValidateMessage(Me)

                    Case PinchStream.PROPERTY_MCP_MESSAGE
                        Return PinchII.Model.ValidationRules.MCPRule.GetValidator().ValidateMessage(Me)

                    Case PinchStream.PROPERTY_TOUT_MESSAGE
                        Return PinchII.Model.ValidationRules.StreamToutRule.GetValidator().ValidateMessage(Me)

                    Case PinchStream.PROPERTY_TIN_MESSAGE
                        Return PinchII.Model.ValidationRules.StreamTinRule.GetValidator().ValidateMessage(Me)

                    Case "DTMinMessage"
                        Return PinchII.Model.ValidationRules.StreamDTMin.GetValidator().ValidateMessage(Me)


                End Select

                ' Names not handled here fall through to the base indexer.
                Return MyBase.Item(columnName)
            End Get

        End Property

      
        ''' <summary>
        ''' Reads the element written by WriteXml, dispatching child elements by name so their order
        ''' does not matter. Unknown elements are stepped over. Fields are assigned directly, so the
        ''' measures raise no notifications and trigger no recalculation while loading.
        ''' </summary>
        Public Overrides Sub ReadXml(ByVal reader As System.Xml.XmlReader)
            ' The wrapper's name is remembered so the loop can tell when it has reached the
            ' matching end tag.
            Dim startName As String = reader.Name
            Dim move_to_next_element As Boolean = True

            Dim xmls As XmlSerializer
            ' Moves off the wrapper's start tag onto its first child.
            reader.Read()
            While (reader.EOF = False)

                Select Case reader.NodeType
                    Case XmlNodeType.Element

                        Select Case reader.Name
                            Case PROPERTY_DTMIN
                                ' Each known element is entered with Read, so the serializer
                                ' starts on the nested measure element rather than on the wrapper
                                ' element named after the property.
                                reader.Read()
                                xmls = New XmlSerializer(GetType(DeltaTemperature))
                                Me._DTMin = CType(xmls.Deserialize(reader), DeltaTemperature)
                                move_to_next_element = True


                            Case PROPERTY_DUTY
                                reader.Read()
                                xmls = New XmlSerializer(GetType(HeatLoad))
                                Me._Duty = CType(xmls.Deserialize(reader), HeatLoad)

                                move_to_next_element = True

                            Case PROPERTY_HTC
                                reader.Read()
                                xmls = New XmlSerializer(GetType(HeatTransferCoefficient))
                                Me._Htc = CType(xmls.Deserialize(reader), HeatTransferCoefficient)

                                move_to_next_element = True

                            Case PROPERTY_MCP
                                reader.Read()
                                xmls = New XmlSerializer(GetType(HeatCapacityFlowRate))
                                ' The shared AMeasure compatibility flag is switched on only while
                                ' MCp is deserialized and switched off straight after, so other
                                ' measures load in the normal mode.
                                Units.AMeasure.CompatibilityMode = True
                                Me._MCp = CType(xmls.Deserialize(reader), HeatCapacityFlowRate)
                                Units.AMeasure.CompatibilityMode = False

                                move_to_next_element = True


                            Case PROPERTY_CREATIONTIME
                                reader.Read()
                                xmls = New XmlSerializer(GetType(DateTime))
                                Me.CreationTime = CType(xmls.Deserialize(reader), DateTime)

                                move_to_next_element = True

                            Case PROPERTY_UNKNOWNCALCULATOR
                                reader.Read()
                                xmls = New XmlSerializer(GetType(StreamPropertyCalculator))
                                Me._UnknownCalculator = CType(xmls.Deserialize(reader), StreamPropertyCalculator)
                                ' The deserialized calculator has no owner, so it is bound to this
                                ' stream before any temperature change can reach it.
                                Me._UnknownCalculator.Stream = Me
                                move_to_next_element = True


                            ' The base class reads its own section and leaves the reader past it,
                            ' so the extra Read below is skipped for this case.
                            Case STR_ASTREAM
                                MyBase.ReadXml(reader)
                                move_to_next_element = False

                            Case PROPERTY_COMMENT
                                reader.Read()
                                xmls = New XmlSerializer(GetType(String))
                                Me._Comment = CType(xmls.Deserialize(reader), String)
                                move_to_next_element = True


                            Case "IsUnknownCalculatorActive"
                                reader.Read()
                                xmls = New XmlSerializer(GetType(Boolean))
                                Me.IsUnknownCalculatorActive = CType(xmls.Deserialize(reader), Boolean)
                                move_to_next_element = True

                          

                        End Select 'select nod name


                End Select

                ' After a child has been deserialized, one Read moves past the remaining closing
                ' tag. For unmatched nodes this same Read is what advances the loop.
                If (move_to_next_element) Then
                    reader.Read()
                End If

                ' Restores the default so only the iteration that handled the base section skips
                ' the extra Read.
                If (move_to_next_element = False) Then
                    move_to_next_element = True
                End If
                ' Reaching a node with the wrapper's name again means its end tag. Reading past it
                ' leaves the reader on whatever follows the stream.
                If (reader.Name = startName) Then
                    reader.Read()
                    Return
                End If
            End While


        End Sub

        ''' <summary>
        ''' Matched by method and target, so the handler attached in AddEventHandlers is the one
        ''' removed.
        ''' </summary>
        Private Sub RemoveEventHandlers()
            RemoveHandler PropertyChanged, New PropertyChangedEventHandler(AddressOf HandlePropertyChanged)
        End Sub

        ''' <summary>
        ''' Display text is just the stream name, for lists and bound controls.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return MyBase.Name
        End Function

        ''' <summary>
        ''' Writes one wrapper element that holds the base content followed by this class's
        ''' properties. The element names must match the cases in ReadXml for a round trip to work.
        ''' </summary>
        Public Overrides Sub WriteXml(ByVal writer As System.Xml.XmlWriter)
            writer.WriteStartElement(PinchStream.PROPERTY_PINCH_STREAM)

            ' Base content is written inside the wrapper, and ReadXml hands it back to the base
            ' when it meets that element.
            MyBase.WriteXml(writer)

            Dim xmls As XmlSerializer

            ' A serializer is created for each property type. Each value is wrapped in an element
            ' named by the property constant, and ReadXml steps into that element before
            ' deserializing.
            xmls = New XmlSerializer(GetType(DeltaTemperature))
            writer.WriteStartElement(PinchStream.PROPERTY_DTMIN)
            xmls.Serialize(writer, Me._DTMin)
            writer.WriteEndElement()

            xmls = New XmlSerializer(GetType(String))
            writer.WriteStartElement(PinchStream.PROPERTY_COMMENT)
            xmls.Serialize(writer, Me.Comment)
            writer.WriteEndElement()

            xmls = New XmlSerializer(GetType(Boolean))
            writer.WriteStartElement("IsUnknownCalculatorActive")
            xmls.Serialize(writer, Me.IsUnknownCalculatorActive)
            writer.WriteEndElement()

            xmls = New XmlSerializer(GetType(HeatLoad))
            writer.WriteStartElement(PinchStream.PROPERTY_DUTY)
            xmls.Serialize(writer, Me._Duty)
            writer.WriteEndElement()


            xmls = New XmlSerializer(GetType(HeatTransferCoefficient))
            writer.WriteStartElement(PinchStream.PROPERTY_HTC)
            xmls.Serialize(writer, Me._Htc)
            writer.WriteEndElement()

            xmls = New XmlSerializer(GetType(HeatCapacityFlowRate))
            writer.WriteStartElement(PinchStream.PROPERTY_MCP)
            xmls.Serialize(writer, Me._MCp)
            writer.WriteEndElement()


            xmls = New XmlSerializer(GetType(DateTime))
            writer.WriteStartElement(PinchStream.PROPERTY_CREATIONTIME)
            xmls.Serialize(writer, Me.CreationTime)
            writer.WriteEndElement()

            xmls = New XmlSerializer(GetType(StreamPropertyCalculator))
            writer.WriteStartElement(PinchStream.PROPERTY_UNKNOWNCALCULATOR)
            xmls.Serialize(writer, Me._UnknownCalculator)
            writer.WriteEndElement()

            writer.WriteEndElement()
        End Sub

        Private Sub HandlePropertyChanged(
            ByVal sender As Object,
            ByVal e As PropertyChangedEventArgs)


            Select Case e.PropertyName
                ' this fails after copy stream since _unknown calculator is null
                Case AStream.InitialTemperaturePropertyName, AStream.FinalTemperaturePropertyName
                    ' Only changes to the initial or final temperature reach this point. Other
                    ' properties, including the measures set in this class, never trigger a
                    ' recalculation.
                    If ((Not UnknownCalculator Is Nothing) AndAlso Me.IsUnknownCalculatorActive = True) Then   'when unknown calculator is false Me._UnknownCalculator.CalculateUnknowns() messes the temeprature unknown props
                        Me._UnknownCalculator.CalculateUnknowns()
                    End If
            End Select

        End Sub
#End Region 'event handlers

#Region "overrides"
        ''' <summary>
        ''' Fixes the classification once, the first time both temperatures are valid numbers. After
        ''' that the stream stays Hot or Cold even if later temperatures reverse.
        ''' </summary>
        Protected Overrides Sub OnTemperatureChanged()
            If (Me.IsHotColdOrUndefined <> HotColdOrUndefined.Undefined) Then
                Exit Sub
            End If
            ' If either temperature is not yet a valid number, the stream stays Undefined until a
            ' later change supplies both.
            If (Units.UnitUtil.AreValidNumbers(New AMeasure() {Me.InitialTemperature, Me.FinalTemperature})) Then
                ' Temperatures are compared in Celsius. For example, 150 °C in and 40 °C out gives
                ' Hot, while 40 °C in and 40 °C out gives Cold, because equal temperatures fall to
                ' the Else branch.
                If (Me.InitialTemperature.Value(Units.Temperature.Unit.Celsius) > Me.FinalTemperature.Value(Units.Temperature.Unit.Celsius)) Then
                    MyBase.IsHotColdOrUndefined = HotColdOrUndefined.Hot
                Else
                    MyBase.IsHotColdOrUndefined = HotColdOrUndefined.Cold
                End If
            End If
        End Sub
#End Region


#Region "iDisposable"
        ''' <summary>
        ''' Implement IDisposable.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)

            ' The handler is detached first so nothing triggered during teardown can run
            ' CalculateUnknowns on half-cleared state.
            RemoveEventHandlers()
            MyBase.Dispose(disposing)
            ' The measures are disposed only on an explicit Dispose, not from a finalizer, because
            ' they are managed objects.
            If disposing Then
                ' Free other state (managed objects).
                If Not Me._DTMin Is Nothing Then
                    Me._DTMin.Dispose()
                End If
                If Not Me._Duty Is Nothing Then
                    Me._Duty.Dispose()
                End If

                If Not Me._Htc Is Nothing Then
                    Me._Htc.Dispose()
                End If
                If Not Me._MCp Is Nothing Then
                    Me._MCp.Dispose()
                End If
            End If


            ' Fields are cleared on both paths. The Nothing checks in the Duty and MCp setters,
            ' Equals and GetHashCode exist for this state.
            Me._DTMin = Nothing
            Me._Duty = Nothing
            Me._Htc = Nothing
            Me._MCp = Nothing


           
            ' The calculator is released but not disposed, and its back-reference to this stream
            ' is left as it was.
            Me._UnknownCalculator = Nothing
        End Sub


#End Region


    End Class
End Namespace
