' Extends the base network with an input data format and a validation tool, and keeps the item
' collection consistent as units are added and removed. When a unit is added in HeatExchangers
' format, the collection-changed handler creates its companion streams (and, for exchangers,
' connectors), stores their GUIDs on the unit and gives it a default name if blank. In StreamsOnly
' format it only names new process or effluent stream groups, while removals are handled in any
' format. Each non-null event is then forwarded to every NetworkTool. XML carries the format after
' the base elements, and ReadXml reattaches the handler once loading ends.
Imports System.Collections.Specialized
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule


Namespace HeatExchange.PinchII.Model
<CLSCompliant(False)>
Partial Public Class TargetingNetwork

    Inherits ANetwork
    Implements IXmlSerializable


    ''' <summary>
    ''' Defaults to HeatExchangers in the parameterless constructor; it decides which collection
    ''' additions the handler acts on.
    ''' </summary>
    Private _InputDataFormat As InputDataFormatUtil.InputDataFormat
    Private _ValidationTool As TargetingNetworkValidationTool

    Private Const PROPERTY_INPUT_DATA_FORMAT As String = "InputDataFormat"

    ' Default names of the items added to the network (the same texts as the design networks').
    Private Const STR_EFFLUENT_NAME As Integer = 14027
    ''' <summary>
    ''' Each value is a resource id passed to ResourcesUtil.GetString with the default language, and
    ''' the returned text is handed to GetNetworkItemDefaultName to build an item name.
    ''' </summary>
    Private Const STR_ENERGYGAIN_NAME As Integer = 14029
    Private Const STR_ENERGYLOSS_NAME As Integer = 14031
    Private Const STR_ENVIRONMENT_NAME As Integer = 14033
    Private Const STR_EXCHANGER_NAME As Integer = 14087
    Private Const STR_PROCESS_NAME As Integer = 14126


    Public Property InputDataFormat As InputDataFormatUtil.InputDataFormat
        Get
            Return _InputDataFormat

        End Get
        Set(value As InputDataFormatUtil.InputDataFormat)
            ' Assigning the current value raises no notification; ReadXml writes the field
            ' directly, so loading raises none either.
            If value = _InputDataFormat Then
                Return
            End If

            _InputDataFormat = value
            NotifyPropertyChanged(PROPERTY_INPUT_DATA_FORMAT)
        End Set
    End Property

    <XmlIgnore()>
    Public Property ValidationTool As TargetingNetworkValidationTool
        Get
            Return _ValidationTool
        End Get
        Set(value As TargetingNetworkValidationTool)
            ' Unlike InputDataFormat, the notification is raised even when the same tool is
            ' assigned again.
            _ValidationTool = value
            NotifyPropertyChanged(STR_VALIDATIONTOOL)
        End Set
    End Property

    Sub New()
        Me._InputDataFormat = InputDataFormatUtil.InputDataFormat.HeatExchangers
        Me.EquipmentType = BaseEquipmentType.TARGETING_NETWORK
        Me._ValidationTool = New TargetingNetworkValidationTool(Me)
        ' Inserted at the head of NetworkTools so the validation tool is the first to receive
        ' forwarded collection events.
        NetworkTools.Insert(0, _ValidationTool)
    End Sub

    Private Sub New(Copy As TargetingNetwork)
        MyBase.New(Copy)

        Me._InputDataFormat = Copy.InputDataFormat

        ' The source must have a validation tool, since it is cloned unconditionally; the clone is
        ' re-pointed at the new network so it validates the copy, then appended to NetworkTools.
        _ValidationTool = CType(Copy.ValidationTool.Clone, TargetingNetworkValidationTool)
        _ValidationTool.Network = Me
        NetworkTools.Add(_ValidationTool)
    End Sub


    ''' <summary>
    ''' Copies only what the base copies: the format keeps the enum's default value and no
    ''' validation tool is created, so Balanced returns False until one is assigned.
    ''' </summary>
    Public Sub New(Copy As ANetwork)
        MyBase.New(Copy)
    End Sub


    ''' <summary>
    ''' Attaches the collection handler after the base handlers, only when NetworkItems exists;
    ''' RemoveEventHandlers detaches it the same way.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        MyBase.AddEventHandlers()
        If NetworkItems IsNot Nothing Then
            AddHandler NetworkItems.CollectionChanged, AddressOf HandleNetworksItemCollectionChanged
        End If
    End Sub


    Public Overrides Function Balanced() As Boolean
        If ValidationTool Is Nothing Then
            Return False
        End If
        Return ValidationTool.Balanced()
    End Function

    Public Overrides Function Clone() As Object
        Return New TargetingNetwork(Me)
    End Function

    ''' <summary>
    ''' This overload compares the format and base state but not the validation tools, unlike the
    ''' Object override; value must not be Nothing.
    ''' </summary>
    Public Overloads Function Equals(value As TargetingNetwork) As Boolean
        If Me._InputDataFormat <> value.InputDataFormat Then
            Return False
        End If
        Return MyBase.Equals(CType(value, ANetwork))
    End Function

    Public Overrides Function Equals(other As Object) As Boolean
        Dim targetingNetwork As TargetingNetwork = TryCast(other, TargetingNetwork)
        If targetingNetwork Is Nothing Then
            Return False
        End If
        If Me._InputDataFormat <> targetingNetwork.InputDataFormat Then
            Return False
        End If
        ' The validation tools are compared, and a network without one only equals another without one.
        If Me._ValidationTool IsNot Nothing Then
            If Not Me._ValidationTool.Equals(targetingNetwork.ValidationTool) Then
                Return False
            End If
        ElseIf targetingNetwork.ValidationTool IsNot Nothing Then
            Return False
        End If
        Return MyBase.Equals(other)
    End Function
    ''' <summary>
    ''' XORs the base hash with the format and, when present, the tool, covering the same fields
    ''' that the Object Equals compares.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim hashcode As Integer = MyBase.GetHashCode

        hashcode = (hashcode Xor _InputDataFormat.GetHashCode)
        If _ValidationTool IsNot Nothing Then
            hashcode = (hashcode Xor (_ValidationTool.GetHashCode))
        End If

        Return hashcode
    End Function


    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        If NetworkItems IsNot Nothing Then
            RemoveHandler NetworkItems.CollectionChanged, AddressOf HandleNetworksItemCollectionChanged
        End If
    End Sub
    


#Region "Serialization"

    Private Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function


    ''' <summary>
    ''' If the reader is on a TargetingNetwork root element, its name is remembered and the reader
    ''' steps inside; reading stops at that root's end tag or at the first element not listed below,
    ''' leaving the reader on it.
    ''' </summary>
    Protected Shadows Sub ReadXml(reader As XmlReader)
        Dim rootElement As String = ""
        If reader.Name.Equals(GetType(TargetingNetwork).Name) Then
            rootElement = reader.Name
            reader.Read()
        End If

        '  Read the XmlReader built from the file.

        Dim isRead As Boolean = False
        While Not reader.EOF
            Select Case reader.NodeType
                Case XmlNodeType.Element

                    Select Case reader.Name
                        Case PROPERTY_NAME
                            ' The base reader advances the XmlReader itself, so isRead is cleared
                            ' to skip this iteration's extra Read.
                            MyBase.ReadXml(reader, GetType(TargetingNetwork).Name)
                            isRead = False
                        Case PROPERTY_INPUT_DATA_FORMAT
                            If (Not reader.IsEmptyElement) Then
                                reader.Read()
                                If (reader.HasValue) Then
                                    ' On failure Enum.TryParse writes the enum's default value
                                    ' into the field, so an unrecognised name resets the format
                                    ' rather than keeping the previous one.
                                    System.Enum.TryParse(reader.Value, _InputDataFormat)
                                End If
                                ' Moves onto the end tag; the Read after the Select then moves
                                ' past it.
                                reader.Read()
                            End If
                            isRead = True
                        Case Else
                            Exit While
                    End Select

                Case Else
                    Exit Select
            End Select

            '  The condition is used avoid read at each loop an 
            '  inherited ReadXml run correctly the XmlReader object

            If isRead Then
                reader.Read()
            End If


            If Not isRead Then
                isRead = True
            End If

            ' Reaching the remembered root's end tag consumes it and ends the loop; without a root
            ' element only an unlisted element or end of input stops reading.
            If (Not IsNullOrEmptyString(rootElement)) And
                    reader.Name.Equals(rootElement) Then
                reader.Read()
                Exit While
            End If
        End While
        ' Called after the items are read, so the collection handler is attached to the collection
        ' as loaded.
        AddEventHandlers()
    End Sub

    Private Sub IXmlSerializable_ReadXml(reader As XmlReader) Implements IXmlSerializable.ReadXml
        ReadXml(reader)
    End Sub

    Private Sub IXmlSerializable_WriteXml(writer As XmlWriter) Implements IXmlSerializable.WriteXml
        WriteXml(writer)
    End Sub

    ''' <summary>
    ''' The format is written after all base content as its enum name, the form ReadXml's TryParse
    ''' accepts.
    ''' </summary>
    Protected Overrides Sub WriteXml(writer As XmlWriter)
        MyBase.WriteXml(writer)

        writer.WriteStartElement(PROPERTY_INPUT_DATA_FORMAT)
        writer.WriteValue(_InputDataFormat.ToString())
        writer.WriteEndElement()


    End Sub


    ''' <summary>
    ''' A cooler gets a hot process inlet stream and a cold utility coolant stream, neither allowed
    ''' to change state; their GUIDs are stored on the cooler before both are added in one call.
    ''' </summary>
    Private Sub HandleCoolerAdded(cooler As Cooler)
        If cooler Is Nothing Then
            Return
        End If

        If IsNullOrEmptyString(cooler.Name) Then
            cooler.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(13120, LanguageSelection.Default))
        End If

        Dim streamInlet As New Stream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot,
                                              .CanChangeState = False}
        Dim utilityCoolantStream As New UtilityStream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold,
                                                              .CanChangeState = False}

        cooler.StreamId = streamInlet.GUID
        cooler.UtilityStreamId = utilityCoolantStream.GUID

        NetworkItems.Add(streamInlet, utilityCoolantStream)

    End Sub

    ''' <summary>
    ''' An energy loss gets a single hot inlet stream, whose GUID becomes its StreamId.
    ''' </summary>
    Private Sub HandleEnergyLossAdded(energyLoss As EnergyLossConnector)
        If energyLoss Is Nothing Then
            Return
        End If

        If IsNullOrEmptyString(energyLoss.Name) Then
            energyLoss.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_ENERGYLOSS_NAME, LanguageSelection.Default))
        End If

        Dim streamInlet As New Stream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot,
                                              .CanChangeState = False}
        energyLoss.StreamId = streamInlet.GUID
        NetworkItems.Add(streamInlet)
    End Sub
    ''' <summary>
    ''' An environment connector gets a single hot inlet stream, whose GUID becomes its StreamId.
    ''' </summary>
    Private Sub HandleEnvironmentAdded(environment As EnvironmentConnector)
        If environment Is Nothing Then
            Return
        End If

        If IsNullOrEmptyString(environment.Name) Then
            environment.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_ENVIRONMENT_NAME, LanguageSelection.Default))
        End If

        Dim streamInlet As New Stream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot,
                                              .CanChangeState = False}
        environment.StreamId = streamInlet.GUID
        NetworkItems.Add(streamInlet)
    End Sub

    Private Sub HandleIExchangerAdded(exchanger As IUnit)

        ' The first matching type wins; a unit matching none gets no companion items but the
        ' change notification is still raised.
        If TypeOf (exchanger) Is Exchanger Then
            HandleProcessExchangerAdded(CType(exchanger, Exchanger))
        ElseIf TypeOf (exchanger) Is Heater Then
            HandleHeaterAdded(CType(exchanger, Heater))
        ElseIf TypeOf (exchanger) Is Cooler Then
            HandleCoolerAdded(CType(exchanger, Cooler))
        ElseIf TypeOf (exchanger) Is EnergyLossConnector Then
            HandleEnergyLossAdded(CType(exchanger, EnergyLossConnector))
        ElseIf TypeOf (exchanger) Is EnergyGainConnector Then
            HandleEnergyGainAdded(CType(exchanger, EnergyGainConnector))
        ElseIf TypeOf (exchanger) Is EnvironmentConnector Then
            HandleEnvironmentAdded(CType(exchanger, EnvironmentConnector))
        End If

        NotifyPropertyChanged("NetworkItems")

    End Sub
    Private Sub HandleIExchangerRemoved(exchanger As IUnit)
        ' Each branch removes only the items whose ids the unit holds; other unit types are
        ' ignored apart from the notification.
        If TypeOf (exchanger) Is Exchanger Then
            HandleProcessExchangerRemoved(CType(exchanger, Exchanger))

        ElseIf TypeOf (exchanger) Is UtilityExchangerConnector Then
            HandleUtilityRemoved(CType(exchanger, UtilityExchangerConnector))
        ElseIf TypeOf (exchanger) Is EnergyConnector Or
                TypeOf (exchanger) Is EnvironmentConnector Then
            HandleConnectorRemoved(exchanger)
        End If

        NotifyPropertyChanged("NetworkItems")

    End Sub

    ''' <summary>
    ''' The reverse of a cooler: the utility stream is hot and the process stream is cold.
    ''' </summary>
    Private Sub HandleHeaterAdded(heater As Heater)
        If heater Is Nothing Then
            Return
        End If

        If IsNullOrEmptyString(heater.Name) Then
            heater.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(13110, LanguageSelection.Default))
        End If
        Dim utilityHSStream As New UtilityStream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot,
                                                         .CanChangeState = False}
        Dim processHotStream As New Stream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold,
                                                   .CanChangeState = False}

        heater.StreamId = processHotStream.GUID
        heater.UtilityStreamId = utilityHSStream.GUID
        NetworkItems.Add(utilityHSStream, processHotStream)
    End Sub

    ''' <summary>
    ''' Removes the process stream through HandleConnectorRemoved, then the utility stream; ids not
    ''' present are skipped, so a utility whose streams are already gone does not fail.
    ''' </summary>
    Private Sub HandleUtilityRemoved(utility As UtilityExchangerConnector)
        If utility Is Nothing Then
            Return
        End If

        Me.HandleConnectorRemoved(utility)

        If NetworkItems.ContainsKey(utility.UtilityStreamId) Then
            NetworkItems.Remove(utility.UtilityStreamId)
        End If
    End Sub

    ''' <summary>
    ''' Removes only the stream the connector points to, not the connector itself; callers remove
    ''' connectors separately.
    ''' </summary>
    Private Sub HandleConnectorRemoved(connector As IStreamLabelConnector)
        If connector Is Nothing Then
            Return
        End If

        If NetworkItems.ContainsKey(connector.StreamId) Then
            NetworkItems.Remove(connector.StreamId)
        End If
    End Sub

    ' <summary>
    ' Handle collection changed on Targeting network exchanger collection.
    ' </summary>
    ' <param name="sender">The object that raised the event</param>
    ' <param name="e">The Changed item detail information</param> 
    Protected Overridable Sub HandleNetworksItemCollectionChanged(sender As Object, e As CustomNotifyCollectionChangedEventArgs)
        If e Is Nothing Then
            Return
        End If
        Select Case e.Action
            Case NotifyCollectionChangedAction.Add
                If e.NewItems IsNot Nothing AndAlso e.NewItems.Count > 0 Then
                    If TypeOf e.NewItems(0) Is IUnit And InputDataFormat = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                        HandleIExchangerAdded(e.NewItems(0))
                    ElseIf TypeOf e.NewItems(0) Is StreamGroup And InputDataFormat = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                        '     Handle of naming for stream added
                        Dim streamGroup As StreamGroup = e.NewItems(0)
                        If IsNullOrEmptyString(streamGroup.Name) Then
                            ' Only process and effluent groups get a default name; other stream
                            ' group kinds keep a blank name.
                            If TypeOf e.NewItems(0) Is ProcessStreamGroup Then
                                streamGroup.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_PROCESS_NAME, LanguageSelection.Default))
                            ElseIf TypeOf e.NewItems(0) Is EffluentStreamGroup Then
                                streamGroup.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_EFFLUENT_NAME, LanguageSelection.Default))
                            End If
                        End If

                    End If
                End If

            ' Replace and Reset make no local changes but are still forwarded to the tools below.
            Case NotifyCollectionChangedAction.Replace
            Case NotifyCollectionChangedAction.Remove
                If e.OldItems IsNot Nothing AndAlso e.OldItems.Count > 0 Then
                    If TypeOf e.OldItems(0) Is IUnit Then
                        HandleIExchangerRemoved(e.OldItems(0))
                    End If
                End If

            Case NotifyCollectionChangedAction.Reset
        End Select

        ' Honor NetworkTool subcribbed to Network observer
        For Each networkTool As NetworkTool In NetworkTools
            networkTool.OnNetworkItemsCollectionChanged(sender, e)
        Next
    End Sub

    ''' <summary>
    ''' An exchanger gets a hot produced stream and a cold consumed stream, each wrapped in an
    ''' ExchangerConnector built from the stream's GUID; From and To hold the connector GUIDs, not
    ''' the stream GUIDs, which the removal handler relies on.
    ''' </summary>
    Private Sub HandleProcessExchangerAdded(exchanger As Exchanger)

        If exchanger Is Nothing Then
            Return
        End If

        If IsNullOrEmptyString(exchanger.Name) Then
            exchanger.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_EXCHANGER_NAME, LanguageSelection.Default))
        End If

        Dim streamProduced As New Stream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot,
                                                 .CanChangeState = False}
        Dim producedConnector As New ExchangerConnector(streamProduced.GUID)

        Dim streamConsumed As New Stream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold,
                                                 .CanChangeState = False}
        Dim consumedConnector As New ExchangerConnector(streamConsumed.GUID)


        exchanger.From = producedConnector.GUID
        exchanger.To = consumedConnector.GUID

        NetworkItems.Add(streamProduced, streamConsumed, producedConnector, consumedConnector)

    End Sub

    Private Sub HandleProcessExchangerRemoved(exchanger As Exchanger)
        If exchanger Is Nothing Then
            Return
        End If

        Dim producedConnector As ExchangerConnector = Nothing
        Dim consumedConnector As ExchangerConnector = Nothing


        ' A From or To id that is not in the collection leaves that connector Nothing, and that
        ' side is skipped.
        NetworkItems.TryGetValue(exchanger.From, producedConnector)
        NetworkItems.TryGetValue(exchanger.To, consumedConnector)

        If producedConnector IsNot Nothing Then
            ' The stream is removed first through the connector's StreamId, then the connector
            ' under its own GUID.
            Me.HandleConnectorRemoved(producedConnector)
            NetworkItems.Remove(producedConnector.GUID)
        End If

        If consumedConnector IsNot Nothing Then
            Me.HandleConnectorRemoved(consumedConnector)
            NetworkItems.Remove(consumedConnector.GUID)
        End If

    End Sub
    ''' <summary>
    ''' An energy gain gets a single cold inlet stream, unlike the hot stream given to energy loss
    ''' and environment connectors.
    ''' </summary>
    Private Sub HandleEnergyGainAdded(energyGain As EnergyGainConnector)
        If energyGain Is Nothing Then
            Return
        End If

        If IsNullOrEmptyString(energyGain.Name) Then
            energyGain.Name = GetNetworkItemDefaultName(ResourcesUtil.GetString(STR_ENERGYGAIN_NAME, LanguageSelection.Default))
        End If

        Dim streamInlet As New Stream() With {.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold,
                                              .CanChangeState = False}
        energyGain.StreamId = streamInlet.GUID
        NetworkItems.Add(streamInlet)
    End Sub
#End Region
End Class

End Namespace
