' Holds the data of one heat-exchange stream: inlet and outlet temperatures, mass flow, substance,
' steam pressure, stream type and a hot/cold classification, each property raising a change
' notification. Both temperature setters pass through StateChanged, which can refuse a new value
' while CanChangeState is False, and then through OnTemperatureChanged, which reclassifies the
' stream from its temperature direction. Errors are reported per property through the
' IDataErrorInfo indexer, which hands each property to its rule's validator, and ValidateEquipment
' collects those messages into a stack. ReadXml and WriteXml use the same element names, and
' CopyObjectProperties, Equals and GetHashCode all cover the same set of members.
Imports System.ComponentModel

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.HeatExchange.Stream.ValidationRules
Imports GalviNor.Units
Imports GalviNor.Util

Imports System.Xml
Imports System.Xml.Serialization

Namespace HeatExchange.Stream
    ''' <summary>
    ''' Abstract Stream data class that allows Inlets and Outlets
    ''' </summary>
    ''' <remarks></remarks>
    <XmlInclude(GetType(PinchII.Model.PinchStream))>
    Public MustInherit Class AStream : Inherits BaseEquipment : Implements IValidateEquipment
        Implements IStreamElement, IDataErrorInfo

#Region " Constants "
        ''' <summary>
        ''' These strings serve as the names in change notifications, as the IDataErrorInfo column
        ''' names matched in Item, and, apart from Cp, as XML element names, so renaming one changes
        ''' all three roles.
        ''' </summary>
        Protected Const CPPropertyName As String = "Cp"
        Protected Const FinalTemperaturePropertyName As String = "FinalTemperature"
        Protected Const InitialTemperaturePropertyName As String = "InitialTemperature"
        Protected Const FlowRatePropertyName As String = "FlowRate"
        Protected Const SteamPressurePropertyName As String = "SteamPressure"
        Protected Const SubstancePropertyName As String = "Substance"

        ''' <summary>
        ''' STR_ASTREAM names the outer element written by WriteXml; the other three name both
        ''' notifications and XML elements.
        ''' </summary>
        Protected Const STR_ASTREAM As String = "AStream"
        Protected Const STR_CANBEDISPLAYED As String = "CanBeDisplayed"
        Protected Const STR_ISHOTCOLDORUNDEFINED As String = "IsHotColdOrUndefined"
        Protected Const STR_STREAMTYPE As String = "StreamType"

#End Region

#Region " Interface Properties "

        Public Property CanBeDisplayed As Boolean
            Get
                Return _CanBeDisplayed
            End Get
            Set(value As Boolean)
                ' Assigning the current value returns before the notification, so listeners
                ' receive no repeated event.
                If value = _CanBeDisplayed Then Return
                _CanBeDisplayed = value : NotifyPropertyChanged(STR_CANBEDISPLAYED)
            End Set
        End Property : Private _CanBeDisplayed As Boolean
        ''' <summary>
        ''' Defines whether or not an heat exchange equipement is allowed to change the phase state of the stream
        ''' </summary>
        ''' <remarks>A heat exchange equipement changes the state of a hot HeatingCoolingMode stream to warm but will not change the sate</remarks>
        Public Property CanChangeState As Boolean

        Public Property FinalTemperature As Temperature
            Get
                Return _FinalTemperature
            End Get
            Set(value As Temperature)
                ' Nothing is turned into Temperature.Null(), so after any assignment the field is
                ' not Nothing and Equals can be called on the value.
                If value Is Nothing Then value = Temperature.Null()
                If Not value.Equals(_FinalTemperature) Then
                    ' A refused value is not stored, but the notification is still raised so bound
                    ' views read the old value back.
                    If Not CanChangeState AndAlso StateChanged(InitialTemperature, value) Then
                        NotifyPropertyChanged(FinalTemperaturePropertyName) : Return
                    End If
                    ' OnTemperatureChanged runs after the field is set, so it classifies the new
                    ' pair; the IsHotColdOrUndefined notification therefore fires before this
                    ' property's notification.
                    _FinalTemperature = value.Clone : OnTemperatureChanged() : NotifyPropertyChanged(FinalTemperaturePropertyName)
                End If
            End Set
        End Property : Private _FinalTemperature As Temperature

        Public Property FlowRate As MassFlow
            Get
                Return _FlowRate
            End Get
            Set(value As MassFlow)
                ' Nothing is turned into MassFlow.Null(), as the temperature setters do.
                If value Is Nothing Then value = MassFlow.Null()
                If value.Equals(_FlowRate) Then Return
                _FlowRate = value : NotifyPropertyChanged(FlowRatePropertyName)
            End Set
        End Property : Private _FlowRate As MassFlow

        Public Overridable Property InitialTemperature As Temperature
            Get
                Return _InitialTemperature
            End Get
            Set(value As Temperature)
                If value Is Nothing Then value = Temperature.Null()
                If Not value.Equals(_InitialTemperature) Then
                    ' Unlike the FinalTemperature setter, the pair tested here is the new inlet
                    ' temperature with the current final temperature.
                    If Not CanChangeState AndAlso StateChanged(value, FinalTemperature) Then
                        NotifyPropertyChanged(InitialTemperaturePropertyName) : Return
                    End If
                    _InitialTemperature = value.Clone : OnTemperatureChanged() : NotifyPropertyChanged(InitialTemperaturePropertyName)
                End If
            End Set
        End Property : Protected _InitialTemperature As Temperature

        Public Overridable Property Substance As ASubstance
            Get
                Return _Substance
            End Get
            Set(Value As ASubstance)
                ' A Nothing value never passes this early return, so assigning Nothing twice
                ' notifies twice.
                If Value IsNot Nothing AndAlso Value.Equals(_Substance) Then Return
                ' The outgoing substance is unhooked first, so it no longer forwards its changes
                ' into this stream's OnPropertyChanged.
                If _Substance IsNot Nothing Then RemoveHandler _Substance.PropertyChanged, AddressOf OnPropertyChanged
                ' AddEventHanlders hooks the new substance and does nothing when the value is
                ' Nothing.
                _Substance = Value : NotifyPropertyChanged(SubstancePropertyName) : AddEventHanlders()
            End Set
        End Property : Private _Substance As ASubstance


        Public Overridable Property StreamType As StreamType.enumStreamType
            Get
                Return _StreamType
            End Get
            Set(value As StreamType.enumStreamType)
                If value = _StreamType Then Return
                _StreamType = value : NotifyPropertyChanged(STR_STREAMTYPE)
            End Set
        End Property : Private _StreamType As StreamType.enumStreamType

        Public Property SteamPressure As Pressure
            Get
                Return _SteamPressure
            End Get
            Set(value As Pressure)
                ' Nothing is replaced by a pressure built from Decimal.MaxValue rather than by a
                ' Null value as in the other setters.
                If value Is Nothing Then value = New Pressure(Decimal.MaxValue)
                If value.Equals(_SteamPressure) Then Return
                _SteamPressure = value : NotifyPropertyChanged(SteamPressurePropertyName)
            End Set
        End Property : Private _SteamPressure As Pressure

        Public ReadOnly Property [Error] As String Implements IDataErrorInfo.Error
            Get
                ' No object-level error is ever reported; all messages come from the per-column
                ' Item indexer.
                Return Nothing
            End Get
        End Property

        Public Overridable Property IsHotColdOrUndefined As HotColdOrUndefined
            Get
                Return _IsHotColdOrUndefined
            End Get
            Set(value As HotColdOrUndefined)
                If value = _IsHotColdOrUndefined Then Return
                _IsHotColdOrUndefined = value : NotifyPropertyChanged(STR_ISHOTCOLDORUNDEFINED)
            End Set
        End Property : Private _IsHotColdOrUndefined As HotColdOrUndefined

#End Region

#Region " Interface Fonctions "

        ''' <summary>
        ''' Unknown column names fall through to Nothing, which callers treat as no error; the
        ''' substance column is handed to the substance's own indexer for its Cp column.
        ''' </summary>
        Default Public Overridable ReadOnly Property Item(columnName As String) As String Implements IDataErrorInfo.Item
            Get
                Select Case columnName
                    Case InitialTemperaturePropertyName : Return TinRule.GetValidator.ValidateError(Me)
                    Case FinalTemperaturePropertyName : Return ToutRule.GetValidator.ValidateError(Me)
                    Case FlowRatePropertyName : Return FlowrateRule.GetValidator.ValidateError(Me)
                    Case SteamPressurePropertyName : Return SteamPressureRule.GetValidator.ValidateError(Me)
                    Case SubstancePropertyName : Return Substance.Item(CPPropertyName)
                End Select

                Return Nothing
            End Get
        End Property

#End Region

#Region " Constructors "


        ''' <summary>
        ''' Fields are assigned directly rather than through the setters, so no notifications fire
        ''' and OnTemperatureChanged is not called: the stream stays Undefined even though its
        ''' default 5 °C to 60 °C pair rises.
        ''' </summary>
        Protected Sub New()
            EquipmentType = BaseEquipmentType.STREAM
            _FinalTemperature = New Temperature(60, Temperature.Unit.Celsius)
            _FlowRate = New MassFlow(5, MassFlow.Unit.KiloPerSecond)
            _InitialTemperature = New Temperature(5, Temperature.Unit.Celsius)
            _SteamPressure = New Pressure(50, Pressure.Unit.psiG)
            ' Each stream holds its own Clone of the inventory's water entry rather than the
            ' inventory's instance, so hooking or editing it leaves the inventory entry alone.
            _Substance = SubstancesInventory.GetInventory.GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water).Clone
            _StreamType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType.ProcessLiquid
            _CanBeDisplayed = True
            _IsHotColdOrUndefined = HotColdOrUndefined.Undefined
            ' With True, the temperature setters never refuse a value until a caller sets this to
            ' False.
            CanChangeState = True
            AddEventHanlders()
        End Sub

        Protected Sub New(name As String)
            ' MyClass.New runs this class's parameterless constructor even in a subclass, so every
            ' default is in place before the name is set.
            MyClass.New() : MyBase.Name = name
        End Sub

        ''' <summary>
        ''' The given temperatures and flow replace the defaults directly, so no notification fires
        ''' and the classification stays Undefined.
        ''' </summary>
        Protected Sub New(name As String, initialTemperature As Temperature, finalTemperature As Temperature, flow As MassFlow)
            MyClass.New(name)
            Me._InitialTemperature = initialTemperature.Clone
            Me._FinalTemperature = finalTemperature.Clone
            Me._FlowRate = flow.Clone
        End Sub

        ''' <summary>
        ''' This constructor does not chain to the parameterless one, so every field comes from the
        ''' source; for a Nothing source it returns just after the base constructor.
        ''' </summary>
        Protected Sub New(stream As AStream)
            MyBase.New(stream)
            If stream Is Nothing Then Return
            MyBase.Name = stream.Name
            Me._FinalTemperature = stream.FinalTemperature.Clone
            Me._InitialTemperature = stream.InitialTemperature.Clone
            Me._FlowRate = stream.FlowRate.Clone
            Me._SteamPressure = stream.SteamPressure.Clone
            Me._Substance = stream.Substance.Clone
            Me._StreamType = stream.StreamType
            Me._CanBeDisplayed = stream.CanBeDisplayed
            ' The classification is copied as stored, not recomputed from the copied temperatures.
            Me._IsHotColdOrUndefined = stream.IsHotColdOrUndefined
            Me.CanChangeState = stream.CanChangeState
            AddEventHanlders()
        End Sub

#End Region

#Region " Fonctions "

        ''' <summary>
        ''' Removing before adding keeps a single subscription even when this runs twice on the same
        ''' substance, because removing a handler that is not attached does nothing.
        ''' </summary>
        Private Sub AddEventHanlders()
            If _Substance IsNot Nothing Then
                RemoveHandler _Substance.PropertyChanged, AddressOf OnPropertyChanged
                AddHandler _Substance.PropertyChanged, AddressOf OnPropertyChanged
            End If
        End Sub


        Public Overrides Function CopyObjectProperties(otherObject As Object) As Boolean
            ' A non-AStream argument returns False before any property is touched.
            Dim other As AStream = TryCast(otherObject, AStream) : If other Is Nothing Then Return False
            ' State changes are allowed while the temperatures are copied, so the other stream's
            ' pair is not refused, one temperature at a time, against this stream's current state.
            ' Its state and CanChangeState are copied after them.
            Me.CanChangeState = True

            Me.CanBeDisplayed = other.CanBeDisplayed
            Me.FinalTemperature = other.FinalTemperature
            ' The FlowRate and Substance setters store the given instance, so clones are passed
            ' to them. Only the temperature setters store clones.
            Me.FlowRate = If(other.FlowRate Is Nothing, Nothing, other.FlowRate.Clone)
            ' Each temperature setter runs OnTemperatureChanged, so after this line the
            ' classification reflects the other stream's full pair, for example Hot for 80 °C in
            ' and 40 °C out.
            Me.InitialTemperature = other.InitialTemperature
            ' The stored classification is copied after that, so it overrides whatever the
            ' temperature setters derived.
            Me.IsHotColdOrUndefined = other.IsHotColdOrUndefined
            Me.CanChangeState = other.CanChangeState
            Me.Substance = If(other.Substance Is Nothing, Nothing, other.Substance.Clone)
            Me.StreamType = other.StreamType
            Me.SteamPressure = other.SteamPressure

            ' The result comes from the base copy once this class's members have been assigned.
            Return MyBase.CopyObjectProperties(other)
        End Function


        ''' <summary>
        ''' Members that are Nothing on this stream are skipped rather than compared; value-type
        ''' members and the base members are always compared.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean
            Dim otherStream As AStream = TryCast(other, AStream) : If otherStream Is Nothing Then Return False
            If Me.CanChangeState <> otherStream.CanChangeState Then Return False
            If _FinalTemperature IsNot Nothing AndAlso Not _FinalTemperature.Equals(otherStream.FinalTemperature) Then Return False
            If _FlowRate IsNot Nothing AndAlso Not _FlowRate.Equals(otherStream.FlowRate) Then Return False
            If _InitialTemperature IsNot Nothing AndAlso Not _InitialTemperature.Equals(otherStream.InitialTemperature) Then Return False
            If _SteamPressure IsNot Nothing AndAlso Not _SteamPressure.Equals(otherStream.SteamPressure) Then Return False

            If _Substance IsNot Nothing AndAlso Not _Substance.Equals(otherStream.Substance) Then Return False
            If Not _StreamType.Equals(otherStream.StreamType) Then Return False

            If Not Me._IsHotColdOrUndefined = otherStream._IsHotColdOrUndefined Then Return False
            If Me._CanBeDisplayed <> otherStream.CanBeDisplayed Then Return False

            Return MyBase.Equals(otherStream)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer
            ' The members Equals compares are combined with XOR, and the same Nothing members are
            ' skipped, so streams that compare equal under that rule produce the same hash.
            hash = hash Xor MyBase.GetHashCode()
            hash = hash Xor Me.CanChangeState.GetHashCode()
            If _FinalTemperature IsNot Nothing Then hash = hash Xor _FinalTemperature.GetHashCode()
            If _FlowRate IsNot Nothing Then hash = hash Xor _FlowRate.GetHashCode()
            If _InitialTemperature IsNot Nothing Then hash = hash Xor _InitialTemperature.GetHashCode()
            hash = hash Xor _IsHotColdOrUndefined.GetHashCode()
            If _SteamPressure IsNot Nothing Then hash = hash Xor _SteamPressure.GetHashCode()

            If _Substance IsNot Nothing Then hash = hash Xor _Substance.GetHashCode()
            hash = hash Xor Me._StreamType.GetHashCode()
            hash = hash Xor _CanBeDisplayed.GetHashCode()
            Return hash
        End Function

        Private Function IsColdStream() As Boolean
            ' A ColdUtility counts as cold whatever its temperatures; any other type is cold only
            ' when its temperature rises, for example 5 °C in and 60 °C out.
            If Me._StreamType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType.ColdUtility Then Return True
            If Not UnitUtil.AreValidNumbers({_InitialTemperature, _FinalTemperature}) Then Return False
            ' Equal temperatures make the stream neither cold nor hot, so OnTemperatureChanged
            ' leaves its classification as it was.
            If _InitialTemperature = _FinalTemperature Then Return False
            Return _InitialTemperature < _FinalTemperature
        End Function


        Public Function IsEffluent() As Boolean
            Return IsEffluent(Me._StreamType)
        End Function
        ''' <summary>
        ''' UtilityWasteHeat appears both here and in IsUtility, so such a stream answers True to
        ''' both.
        ''' </summary>
        Public Shared Function IsEffluent(fluidType As StreamType.enumStreamType) As Boolean
            Select Case fluidType
                Case Stream.StreamType.enumStreamType.LiquidEffluent,
                     Stream.StreamType.enumStreamType.GasEffluent,
                     Stream.StreamType.enumStreamType.WasteFlashSteam,
                     Stream.StreamType.enumStreamType.UtilityWasteHeat,
                     Stream.StreamType.enumStreamType.SolidEffluent
                    Return True
            End Select

            Return False
        End Function

        Private Function IsHotStream() As Boolean
            ' Mirrors IsColdStream: a HotUtility is always hot, and other types are hot only when
            ' the temperature falls, for example 60 °C in and 5 °C out.
            If Me._StreamType = GalviNor.Integration.Framework.HeatExchange.Stream.StreamType.enumStreamType.HotUtility Then Return True
            If Not UnitUtil.AreValidNumbers({_InitialTemperature, _FinalTemperature}) Then Return False
            If _InitialTemperature = _FinalTemperature Then Return False
            Return _InitialTemperature > _FinalTemperature
        End Function


        Public Function IsProcess() As Boolean
            Return AStream.IsProcess(Me._StreamType)
        End Function
        ''' <summary>
        ''' The shared overloads allow a stream type to be tested without an instance; the instance
        ''' overloads pass the stored type to them.
        ''' </summary>
        Public Shared Function IsProcess(fluidType As StreamType.enumStreamType) As Boolean
            Select Case fluidType
                Case Stream.StreamType.enumStreamType.ProcessLiquid, Stream.StreamType.enumStreamType.ProcessGas,
                     Stream.StreamType.enumStreamType.BoilerFeedWater,
                     Stream.StreamType.enumStreamType.ProcessSolid
                    Return True
            End Select

            Return False
        End Function

        Public Function IsUtility() As Boolean
            Return AStream.IsUtility(Me._StreamType)
        End Function
        ''' <summary>
        ''' HotUtility and ColdUtility are also the types that IsHotStream and IsColdStream treat as
        ''' hot or cold whatever their temperatures.
        ''' </summary>
        Public Shared Function IsUtility(fluidType As StreamType.enumStreamType) As Boolean
            Select Case fluidType
                Case Stream.StreamType.enumStreamType.HotUtility, Stream.StreamType.enumStreamType.ColdUtility,
                     Stream.StreamType.enumStreamType.UtilityWasteHeat
                    Return True
            End Select

            Return False
        End Function

        Public Overridable Function ValidateEquipment(nameSuffix As String,
                                                      Optional errorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IValidateEquipment.ValidateEquipment

            ' When a caller passes its own stack, this stream's items are pushed onto it, so one
            ' stack can gather items from several pieces of equipment.
            If errorStack Is Nothing Then errorStack = New Stack(Of ValidationItem)
            Dim isOkay As Boolean = True : Dim errorValue As String = Nothing : Dim continueOtherVerif As Boolean = True
            errorValue = Item(InitialTemperaturePropertyName)
            If Not UtilModule.IsNullOrEmptyString(errorValue) Then
                ' An inlet-temperature error stops the final-temperature check, so at most one
                ' temperature message is pushed; each property passes its own integer to
                ' ValidationItem.
                errorStack.Push(New ValidationItem(Name & nameSuffix, errorValue, enumSeverity.Errors, 2, BaseEquipmentType.NONE) With {.Id = Me.GUID}) : isOkay = False : continueOtherVerif = False
            End If
            If continueOtherVerif Then
                errorValue = Item(FinalTemperaturePropertyName)
                If Not UtilModule.IsNullOrEmptyString(errorValue) Then
                    errorStack.Push(New ValidationItem(Name & nameSuffix, errorValue, enumSeverity.Errors, 1, BaseEquipmentType.NONE) With {.Id = Me.GUID}) : isOkay = False
                End If
            End If
            ' The flow rate, substance and steam pressure checks run whatever the temperature
            ' checks found.
            errorValue = Item(FlowRatePropertyName)
            If Not UtilModule.IsNullOrEmptyString(errorValue) Then errorStack.Push(New ValidationItem(Name & nameSuffix, errorValue, enumSeverity.Errors, 3, BaseEquipmentType.NONE) With {.Id = Me.GUID}) : isOkay = False
            errorValue = Item(SubstancePropertyName)
            If Not UtilModule.IsNullOrEmptyString(errorValue) Then errorStack.Push(New ValidationItem(Name & nameSuffix, errorValue, enumSeverity.Errors, 6, BaseEquipmentType.NONE) With {.Id = Me.GUID}) : isOkay = False
            errorValue = Item(SteamPressurePropertyName)
            If Not UtilModule.IsNullOrEmptyString(errorValue) Then errorStack.Push(New ValidationItem(Name & nameSuffix, errorValue, enumSeverity.Errors, 7, BaseEquipmentType.NONE) With {.Id = Me.GUID}) : isOkay = False
            ' This item, carrying only the name, is pushed last whatever the outcome, so it sits
            ' on top of the stack above this stream's error items.
            errorStack.Push(New ValidationItem(Name & nameSuffix, BaseEquipmentType.NONE))
            ' IsValid is False when any of the checks above pushed a message.
            Me.IsValid = isOkay

            Return errorStack
        End Function

        Public Overridable Sub ReadXml(reader As XmlReader)
            Dim xS As XmlSerializer

            ' The reader starts on the wrapper element; its name is remembered so the loop can
            ' stop at the matching end tag.
            Dim elementName As String = reader.Name : Dim doRead = True : reader.Read()
            While Not reader.EOF
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Select Case reader.Name
                            ' The base deserializer leaves the reader past what it consumed, so
                            ' doRead False skips the extra Read at the bottom of the loop.
                            Case "BaseEquipment", "Name" : BaseEquipment.Deserialize(reader, Me) : doRead = False
                            Case STR_CANBEDISPLAYED : If Not reader.IsEmptyElement Then
                                    ' Boolean.TryParse writes False into the field when the text
                                    ' cannot be parsed, so the field does not keep its previous
                                    ' value.
                                    reader.Read() : If reader.HasValue Then Boolean.TryParse(reader.Value, _CanBeDisplayed)
                                    reader.Read()
                                End If : doRead = True
                            Case FlowRatePropertyName
                                ' The Read moves from the property element to the serialized
                                ' object inside it; fields are assigned directly, so no
                                ' notifications fire while loading.
                                reader.Read() : xS = New XmlSerializer(GetType(MassFlow)) : _FlowRate = xS.Deserialize(reader) : doRead = True
                            Case InitialTemperaturePropertyName
                                reader.Read() : xS = New XmlSerializer(GetType(Temperature)) : _InitialTemperature = xS.Deserialize(reader) : doRead = True
                            Case FinalTemperaturePropertyName
                                reader.Read() : xS = New XmlSerializer(GetType(Temperature)) : _FinalTemperature = xS.Deserialize(reader) : doRead = True
                            Case SubstancePropertyName
                                reader.Read() : xS = New XmlSerializer(GetType(ASubstance)) : _Substance = xS.Deserialize(reader) : doRead = True
                            Case STR_STREAMTYPE
                                If Not reader.IsEmptyElement Then
                                    ' Enum.TryParse writes the enum's default value into the field
                                    ' when the text is not a known name, so the field does not
                                    ' keep its previous value.
                                    reader.Read() : If reader.HasValue Then [Enum].TryParse(reader.Value, _StreamType)
                                    reader.Read()
                                End If : doRead = True
                            Case SteamPressurePropertyName
                                reader.Read() : xS = New XmlSerializer(GetType(Pressure)) : _SteamPressure = xS.Deserialize(reader) : doRead = True
                            Case STR_ISHOTCOLDORUNDEFINED
                                If Not reader.IsEmptyElement Then
                                    reader.Read() : If reader.HasValue Then [Enum].TryParse(reader.Value, _IsHotColdOrUndefined)
                                    reader.Read()
                                End If : doRead = True
                        End Select

                End Select
                ' Children are matched by name, so the order WriteXml uses is not required, and
                ' unknown elements are passed over.
                If doRead Then reader.Read()
                If Not doRead Then doRead = True
                ' Reaching a node with the wrapper's name ends the loop, and the Read moves past
                ' it so the caller continues at the next node.
                If reader.Name = elementName Then reader.Read() : Exit While
            End While


        End Sub

        ''' <summary>
        ''' Returns True only when both temperatures are valid, the stream is classified Hot or
        ''' Cold, and the new pair runs the opposite way; values are compared in Celsius rounded to
        ''' three decimals. For a Hot stream, 80 in and 40 out returns False, while 30 in and 40 out
        ''' returns True.
        ''' </summary>
        Protected Function StateChanged(newTin As Temperature, newTout As Temperature) As Boolean
            If Not UnitUtil.IsValidNumber(newTin) OrElse Not UnitUtil.IsValidNumber(newTout) _
                    OrElse Me.IsHotColdOrUndefined = HotColdOrUndefined.Undefined _
                    OrElse Math.Round(newTin.Value(Temperature.Unit.Celsius), 3) = Math.Round(newTout.Value(Temperature.Unit.Celsius), 3) _
                    OrElse Me.IsHotColdOrUndefined = HotColdOrUndefined.Hot And Math.Round(newTin.Value(Temperature.Unit.Celsius), 3) > Math.Round(newTout.Value(Temperature.Unit.Celsius), 3) _
                    OrElse Me.IsHotColdOrUndefined = HotColdOrUndefined.Cold And Math.Round(newTin.Value(Temperature.Unit.Celsius), 3) < Math.Round(newTout.Value(Temperature.Unit.Celsius), 3) _
                    Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Everything is wrapped in an AStream element, which ReadXml treats as the end marker;
        ''' enums are written by name so Enum.TryParse can read them back.
        ''' </summary>
        Public Overridable Sub WriteXml(writer As XmlWriter)

            writer.WriteStartElement(STR_ASTREAM) : BaseEquipment.Serialize(writer, Me)
            writer.WriteStartElement(STR_CANBEDISPLAYED) : writer.WriteValue(_CanBeDisplayed) : writer.WriteEndElement()

            ' One XmlSerializer is built per member type and reused for both temperatures.
            Dim xS As XmlSerializer = New XmlSerializer(GetType(MassFlow))
            writer.WriteStartElement(FlowRatePropertyName) : xS.Serialize(writer, _FlowRate) : writer.WriteEndElement()
            xS = New XmlSerializer(GetType(Temperature))

            writer.WriteStartElement(InitialTemperaturePropertyName) : xS.Serialize(writer, _InitialTemperature) : writer.WriteEndElement()
            writer.WriteStartElement(FinalTemperaturePropertyName) : xS.Serialize(writer, _FinalTemperature) : writer.WriteEndElement()

            xS = New XmlSerializer(GetType(ASubstance))
            writer.WriteStartElement(SubstancePropertyName) : xS.Serialize(writer, _Substance) : writer.WriteEndElement()
            writer.WriteStartElement(STR_STREAMTYPE) : writer.WriteValue(_StreamType.ToString) : writer.WriteEndElement()

            writer.WriteStartElement(STR_ISHOTCOLDORUNDEFINED) : writer.WriteValue(_IsHotColdOrUndefined.ToString) : writer.WriteEndElement()

            xS = New XmlSerializer(GetType(Pressure))
            writer.WriteStartElement(SteamPressurePropertyName) : xS.Serialize(writer, _SteamPressure) : writer.WriteEndElement()

            writer.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Changes the hot /cold state of the AStream depending on the stream temperature
        ''' </summary>
        Protected Overridable Sub OnTemperatureChanged()
            ' A HotUtility or ColdUtility is checked first, so it is always classified by its type
            ' rather than its temperatures.
            If IsHotStream() Then
                ' While state changes are not allowed, a Cold stream whose temperatures now fall
                ' keeps its Cold classification instead of becoming Hot.
                If Me.IsHotColdOrUndefined = HotColdOrUndefined.Cold And Not Me.CanChangeState Then Return
                Me.IsHotColdOrUndefined = HotColdOrUndefined.Hot
            ElseIf IsColdStream() Then
                If Me.IsHotColdOrUndefined = HotColdOrUndefined.Hot And Not Me.CanChangeState Then Return
                ' When neither branch applies, because the temperatures are equal or invalid, the
                ' current classification is kept.
                Me.IsHotColdOrUndefined = HotColdOrUndefined.Cold
            End If

        End Sub

#End Region

#Region " IDisposable Support "
        Private disposedValue As Boolean

        ''' <summary>
        ''' The substance is unhooked on every call, including repeated ones.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            If _Substance IsNot Nothing Then RemoveHandler _Substance.PropertyChanged, AddressOf OnPropertyChanged
            If (Not Me.disposedValue) Then
                ' Members are disposed only on the first call and only when called with disposing
                ' True.
                If (disposing) Then
                    _FinalTemperature.Dispose()
                    _FlowRate.Dispose()
                    _InitialTemperature.Dispose()
                    _SteamPressure.Dispose()
                    _Substance.Dispose()
                End If

                ' Fields are set to Nothing on the first call whatever the value of disposing,
                ' which is why Equals and GetHashCode check them for Nothing.
                _FinalTemperature = Nothing : _FlowRate = Nothing : _InitialTemperature = Nothing : _SteamPressure = Nothing : _Substance = Nothing
            End If

            Me.disposedValue = True
        End Sub

#End Region

    End Class

End Namespace
