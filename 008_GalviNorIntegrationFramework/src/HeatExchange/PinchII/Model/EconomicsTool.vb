' Holds the economic inputs for a heat exchanger network and maps each pair of cold and hot
' streams to the capital cost set that prices an exchanger between them. Changes to plant life or
' interest rate recompute the annualization factor, and each setter raises a property-change
' notification. The base class reports network item changes through
' OnNetworkItemsCollectionChanged, which keeps the cold-to-hot cost map in step as streams are
' added, reclassified or removed. GetIExchangerCapitalCost and GetEconomicsMatrixItems read that
' map back, resolving GUIDs into streams and CapitalCost objects. ReadXml and WriteXml persist the
' state, and handlers must be reattached after load, which ReadXml does as its last step.
Option Infer On
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Collections.Specialized
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Collections
Imports System.ComponentModel
Imports System.Globalization

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' Economics of a heat exchanger network
    ''' </summary>
    Public Class EconomicsTool
        Inherits NetworkTool
        Implements IXmlSerializable

#Region "Invariant Tool Attributes"

        ''' <summary>
        ''' These names are used both as property-change names and as XML element names in ReadXml
        ''' and WriteXml, so renaming one changes the persisted format and the validation keys in
        ''' Item.
        ''' </summary>
        Protected Const PROPERTY_ANNUALIZATIONFACTOR As String = "AnnualizationFactor"
        Protected Const PROPERTY_AVAILABILITYFACTOR As String = "AvailabilityFactor"
        Protected Const PROPERTY_OPERATINGHOURS As String = "OperatingHours"
        Protected Const PROPERTY_PLANTLIFE As String = "PlantLife"
        Protected Const PROPERTY_RATEOFINTEREST As String = "RateOfInterest"
        Protected Const PROPERTY_CAPITALCOSTS As String = "CapitalCosts"
        Protected Const PROPERTY_ISANNUALIZATIONFACTORCALCULATED As String = "IsAnnualizationFactorCalculated"
        Protected Const PROPERTY_EXCHANGERCOSTS As String = "ExchangerCosts"
        Protected Const PROPERTY_PROCESSCAPITALCOST As String = "ProcessCapitalCost"
        Protected Const PROPERTY_COOLERCAPITALCOST As String = "CoolerCapitalCost"
        Protected Const PROPERTY_HEATERCAPITALCOST As String = "HeaterCapitalCost"
        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString to name the three default capital cost
        ''' sets.
        ''' </summary>
        Private Const STR_PROCESS As Integer = 14110
        Private Const STR_HEATER As Integer = 14076
        Private Const STR_COOLER As Integer = 14018
        Private Const PROPERTY_NAME As String = "Name"

#Region "Economics Tool Attributes Setters, Getters and Events"

#Region "Events"

        ''' <summary>
        ''' Raised from HandleCapitalCostsCollectionChanged whenever an entry is removed from
        ''' CapitalCosts; Dispose clears its subscribers.
        ''' </summary>
        Public Event RemovedCapitalCost()

#End Region

#Region "Invariant Tool Attributes Definition"

        ''' <summary>
        ''' Set to True only for the duration of a CalculateAnnualizationFactor call made from a
        ''' setter or constructor.
        ''' </summary>
        Private _IsUpdatingAnnuzalization As Boolean = False

        ''' <summary>
        ''' Fraction per year; computed from RateOfInterest and PlantLife by
        ''' CalculateAnnualizationFactor, so a value written here directly is replaced the next time
        ''' either input changes.
        ''' </summary>
        Private _AnnualizationFactor As Decimal = 0 'Annualization Factor

        Public Property AnnualizationFactor As Decimal
            Get
                Return _AnnualizationFactor
            End Get
            Set(value As Decimal)
                ' Equal values raise no notification, which avoids redundant change events when
                ' bound controls write back the same value.
                If value <> _AnnualizationFactor Then
                    _AnnualizationFactor = value
                    NotifyPropertyChanged(PROPERTY_ANNUALIZATIONFACTOR)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as a percentage, matching RateOfInterest, which is divided by 100 before use.
        ''' </summary>
        Private _AvailabilityFactor As Decimal = 90 'Availability Factor

        Public Property AvailabilityFactor As Decimal
            Get
                Return _AvailabilityFactor
            End Get
            Set(value As Decimal)
                If value <> _AvailabilityFactor Then
                    _AvailabilityFactor = value
                    NotifyPropertyChanged(PROPERTY_AVAILABILITYFACTOR)
                End If
            End Set
        End Property

        Private _CapitalCosts As CustomObservableCollection(Of CapitalCost)

        Public ReadOnly Property CapitalCosts As CustomObservableCollection(Of CapitalCost)
            Get
                Return _CapitalCosts
            End Get
        End Property

        Private _CoolerCapitalCost As CapitalCost = Nothing

        Protected Property CoolerCapitalCost As CapitalCost
            Get
                Return _CoolerCapitalCost
            End Get
            Set(value As CapitalCost)
                _CoolerCapitalCost = value
            End Set
        End Property

        ''' <summary>
        ''' Outer key is a cold stream GUID, inner key a hot stream GUID, and the value the GUID of
        ''' the CapitalCost in CapitalCosts used for an exchanger between them; Guid.Empty is stored
        ''' for pairs with no default set, such as two utility streams.
        ''' </summary>
        Private _ExchangerCosts As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Guid))

        Public ReadOnly Property ExchangerCosts As SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Guid))
            Get
                Return _ExchangerCosts
            End Get
        End Property

        Private _HeaterCapitalCost As CapitalCost = Nothing

        Protected Property HeaterCapitalCost As CapitalCost
            Get
                Return _HeaterCapitalCost
            End Get
            Set(value As CapitalCost)
                _HeaterCapitalCost = value
            End Set
        End Property

        Private _IsAnnualizationFactorCalculated As Boolean = True

        Public Property IsAnnualizationFactorCalculated As Boolean
            Get
                Return _IsAnnualizationFactorCalculated
            End Get
            Set(value As Boolean)
                If value = _IsAnnualizationFactorCalculated Then
                    Exit Property
                Else
                    _IsAnnualizationFactorCalculated = value
                    NotifyPropertyChanged(PROPERTY_ISANNUALIZATIONFACTORCALCULATED)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Validation lookup: a bare property name returns the rule's error text, the same name
        ''' with a Warning or Message suffix returns the warning or message text, and any other name
        ''' returns an empty string meaning no issue.
        ''' </summary>
        Public Overrides ReadOnly Property Item(columnName As String) As String
            Get
                Select Case columnName
                    Case PROPERTY_ANNUALIZATIONFACTOR
                        Return ValidationRules.AnnualizationFactorRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_OPERATINGHOURS
                        Return ValidationRules.OperatingHoursRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_PLANTLIFE
                        Return ValidationRules.ProjectLifeRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_RATEOFINTEREST
                        Return ValidationRules.InterestRateRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_AVAILABILITYFACTOR
                        Return ValidationRules.AvailabilityRule.GetValidator().ValidateError(Me)

                    Case "AnnualizationFactorWarning"
                        Return ValidationRules.AnnualizationFactorRule.GetValidator().ValidateWarning(Me)
                    Case "OperatingHoursWarning"
                        Return ValidationRules.OperatingHoursRule.GetValidator().ValidateWarning(Me)
                    Case "PlantLifeWarning"
                        Return ValidationRules.ProjectLifeRule.GetValidator().ValidateWarning(Me)
                    Case "RateOfInterestWarning"
                        Return ValidationRules.InterestRateRule.GetValidator().ValidateWarning(Me)
                    Case "AvailabilityFactorWarning"
                        Return ValidationRules.AvailabilityRule.GetValidator().ValidateWarning(Me)


                    Case "AnnualizationFactorMessage"
                        Return ValidationRules.AnnualizationFactorRule.GetValidator().ValidateMessage(Me)
                    Case "OperatingHoursMessage"
                        Return ValidationRules.OperatingHoursRule.GetValidator().ValidateMessage(Me)
                    Case "PlantLifeMessage"
                        Return ValidationRules.ProjectLifeRule.GetValidator().ValidateMessage(Me)
                    Case "RateOfInterestMessage"
                        Return ValidationRules.InterestRateRule.GetValidator().ValidateMessage(Me)
                    Case "AvailabilityFactorMessage"
                        Return ValidationRules.AvailabilityRule.GetValidator().ValidateMessage(Me)

                    Case Else
                        Return ""
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Annual operating hours, default 8000; it takes no part in the annualization factor
        ''' calculation.
        ''' </summary>
        Private _OperatingHours As Decimal = 8000 'Annual Operating Hours

        Public Property OperatingHours As Decimal
            Get
                Return _OperatingHours
            End Get
            Set(value As Decimal)
                If value <> _OperatingHours Then
                    _OperatingHours = value
                    NotifyPropertyChanged(PROPERTY_OPERATINGHOURS)
                End If
            End Set
        End Property


        Private _PlantLife As Decimal = 5 'Project Life

        Public Property PlantLife As Decimal
            Get
                Return _PlantLife
            End Get
            Set(value As Decimal)
                ' Changing the life recalculates the annualization factor through its property
                ' setter, so listeners see both a PlantLife and an AnnualizationFactor
                ' notification; -1 skips the recalculation.
                If value <> _PlantLife Then
                    _PlantLife = value
                    NotifyPropertyChanged(PROPERTY_PLANTLIFE)
                    If Me.PlantLife <> -1 Then
                        _IsUpdatingAnnuzalization = True
                        CalculateAnnualizationFactor()
                        _IsUpdatingAnnuzalization = False
                    End If
                End If

            End Set
        End Property

        Private _ProcessCapitalCost As CapitalCost = Nothing

        Protected Property ProcessCapitalCost As CapitalCost
            Get
                Return _ProcessCapitalCost
            End Get
            Set(value As CapitalCost)
                _ProcessCapitalCost = value
            End Set
        End Property

        Private _RateOfInterest As Decimal = 10 'Rate of interest

        Public Property RateOfInterest As Decimal
            Get
                Return _RateOfInterest
            End Get
            Set(value As Decimal)
                ' Same pattern as PlantLife: a change other than to -1 recomputes the
                ' annualization factor, which raises its own notification.
                If value <> _RateOfInterest Then
                    _RateOfInterest = value
                    NotifyPropertyChanged(PROPERTY_RATEOFINTEREST)
                    If Me.RateOfInterest <> -1 Then
                        _IsUpdatingAnnuzalization = True
                        CalculateAnnualizationFactor()
                        _IsUpdatingAnnuzalization = False
                    End If
                End If
            End Set
        End Property

#End Region

#End Region

#End Region

#Region "Economics Tool Constructor"

        ''' <summary>
        ''' Constructor used for deserialization
        ''' </summary>
        ''' <remarks>Do not use this constructor for any other reason</remarks>
        Protected Sub New()
            ' Field initializers have already run, so this computes the factor from the defaults
            ' of 10 percent and 5 years, giving about 0.2638; ReadXml later overwrites the fields
            ' without recalculating.
            _IsUpdatingAnnuzalization = True
            CalculateAnnualizationFactor()
            _IsUpdatingAnnuzalization = False
            _IsAnnualizationFactorCalculated = True
            ' Empty collections only; this constructor attaches no handlers and creates no default
            ' cost sets, and ReadXml attaches handlers once loading is done.
            _ExchangerCosts = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Guid))
            _CapitalCosts = New CustomObservableCollection(Of CapitalCost)
        End Sub

        ''' <summary>
        ''' Constructor Used to create a new EconomicsTool with a network to associate to and the heater, cooler and process capital cost information
        ''' </summary>
        Public Sub New(network As ADesignNetwork)
            ' The base is constructed first so that Network is available to later calls that look
            ' up streams.
            MyBase.New(CType(network, ANetwork))

            _IsUpdatingAnnuzalization = True
            CalculateAnnualizationFactor()
            _IsUpdatingAnnuzalization = False
            _IsAnnualizationFactorCalculated = True
            _ExchangerCosts = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Guid))
            _CapitalCosts = New CustomObservableCollection(Of CapitalCost)

            ' The three default sets share the same figures (10000, 1000 dollars per square metre,
            ' exponent-like 0.8) and differ only in their localized name.
            _ProcessCapitalCost = New CapitalCost(ResourcesUtil.GetString(STR_PROCESS, LanguageSelection.Default),
                                             New Decimal(10000),
                                             New Units.SurfaceCost(1000, Units.SurfaceCost.Unit.DollarPerSquareMetre),
                                             0.8D) With {.IsDefault = True}
            _CoolerCapitalCost = New CapitalCost(ResourcesUtil.GetString(STR_COOLER, LanguageSelection.Default),
                                             New Decimal(10000),
                                             New Units.SurfaceCost(1000, Units.SurfaceCost.Unit.DollarPerSquareMetre),
                                             0.8D) With {.IsDefault = True}
            _HeaterCapitalCost = New CapitalCost(ResourcesUtil.GetString(STR_HEATER, LanguageSelection.Default),
                                             New Decimal(10000),
                                             New Units.SurfaceCost(1000, Units.SurfaceCost.Unit.DollarPerSquareMetre),
                                             0.8D) With {.IsDefault = True}
            ' The order process, cooler, heater matters: the copy constructor recovers the three
            ' defaults by index 0, 1 and 2.
            _CapitalCosts.Add(_ProcessCapitalCost)
            _CapitalCosts.Add(_CoolerCapitalCost)
            _CapitalCosts.Add(_HeaterCapitalCost)

            ' Handlers are attached only after both collections exist, since AddEventHandlers
            ' skips any that are Nothing.
            AddEventHandlers()


        End Sub

        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        Private Sub New(economicsTool As EconomicsTool)
            ' Scalar fields are copied straight into the backing fields, so no change
            ' notifications or recalculation happen during copying.
            MyBase.New(economicsTool)
            _AnnualizationFactor = economicsTool.AnnualizationFactor
            _AvailabilityFactor = economicsTool.AvailabilityFactor
            _OperatingHours = economicsTool.OperatingHours
            _PlantLife = economicsTool.PlantLife
            _RateOfInterest = economicsTool.RateOfInterest
            _CapitalCosts = CType(economicsTool.CapitalCosts.Clone(), CustomObservableCollection(Of CapitalCost))
            _IsAnnualizationFactorCalculated = economicsTool.IsAnnualizationFactorCalculated
            ' Assumes the first three entries are the process, cooler and heater sets in that
            ' order, as the public constructor adds them.
            _ProcessCapitalCost = _CapitalCosts.Item(0)
            _CoolerCapitalCost = _CapitalCosts.Item(1)
            _HeaterCapitalCost = _CapitalCosts.Item(2)
            ' The nested map is rebuilt key by key so the copy owns its own outer and inner
            ' dictionaries; edits to one tool's map do not show in the other's.
            _ExchangerCosts = New SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Guid))
            Dim k As Guid
            For Each k In economicsTool.ExchangerCosts.Keys
                Dim sdl As New SerializableDictionnaryList(Of Guid, Guid)
                Dim k2 As Guid
                For Each k2 In economicsTool.ExchangerCosts.Item(k).Keys
                    sdl.Add(k2, economicsTool.ExchangerCosts.Item(k).Item(k2))
                Next
                _ExchangerCosts.Add(k, sdl)
            Next
            ' Attaches handlers to the copy's own collections, not the source's.
            AddEventHandlers()
        End Sub

#End Region

#Region "Economics Tool Destructor Methods"

        Private disposedValue As Boolean = False        ' To detect redundant calls

        ''' <summary>
        ''' Disposes the object's resources
        ''' </summary>
        ''' <param name="disposing">Whether to dispose managed object</param>
        Protected Overrides Sub Dispose(disposing As Boolean)
            ' Managed cleanup happens only on the first call with disposing True; the flag is set
            ' afterwards in every case, so later calls do nothing.
            If Not Me.disposedValue Then
                If disposing Then
                    MyBase.Dispose(disposing)
                    ' Dropping the event's delegate list releases every subscriber to
                    ' RemovedCapitalCost.
                    RemovedCapitalCostEvent = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub

#End Region

#Region "Economics Tool Methods"

#Region "Exchanger Costs Methods"


        Protected Overrides Sub AddEventHandlers()
            ' Removing first means calling this more than once leaves exactly one subscription per
            ' collection instead of stacking duplicates.
            RemoveEventHandlers()
            If _ExchangerCosts IsNot Nothing Then
                ' Each inner hot-stream map is subscribed as well as the outer map.
                For Each value In _ExchangerCosts.Values
                    AddHandler value.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf HandleExchangerCostsCollectionChanged)
                Next
            End If
            If _CapitalCosts IsNot Nothing Then
                AddHandler _CapitalCosts.CollectionChanged, AddressOf HandleCapitalCostsCollectionChanged
            End If
            If _ExchangerCosts IsNot Nothing Then
                AddHandler _ExchangerCosts.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf HandleExchangerCostsCollectionChanged)
            End If
        End Sub

        ''' <summary>
        ''' Calculer Annualization Factor
        ''' </summary>
        Private Sub CalculateAnnualizationFactor()
            Try
                ' Standard capital recovery factor r(1+r)^n/((1+r)^n-1) with r as a fraction; for
                ' 10 percent and 5 years, 0.1 times 1.61051 divided by 0.61051 gives about 0.2638.
                ' A value of -1 in either input disables the calculation.
                If Not (PlantLife = -1 Or RateOfInterest = -1) Then
                    ' The power operator works in Double, so with PlantLife 0 the denominator is 0
                    ' and the non-finite result cannot convert back to Decimal; the catch then
                    ' leaves the previous factor unchanged.
                    AnnualizationFactor = (RateOfInterest / 100) * ((1 + (RateOfInterest / 100)) ^ PlantLife) / (((1 + (RateOfInterest / 100)) ^ PlantLife) - 1)
                End If
            Catch ex As Exception
                'Do Nothing
            End Try
        End Sub


#End Region

#Region "Equality Methods"

        Public Overrides Function Clone() As Object
            Return New EconomicsTool(Me)
        End Function

        Public Overrides Function Equals(other As Object) As Boolean
            Dim tool = TryCast(other, EconomicsTool)
            ' Compares every persisted field plus the base equality; the two collections are
            ' compared with their own Equals.
            Return Not tool Is Nothing AndAlso
                _AnnualizationFactor = tool.AnnualizationFactor AndAlso
                _AvailabilityFactor = tool.AvailabilityFactor AndAlso
                _OperatingHours = tool.OperatingHours AndAlso
                _PlantLife = tool.PlantLife AndAlso
                _IsAnnualizationFactorCalculated = tool.IsAnnualizationFactorCalculated AndAlso
                _RateOfInterest = tool.RateOfInterest AndAlso
                _CapitalCosts.Equals(tool.CapitalCosts) AndAlso
                _ExchangerCosts.Equals(tool.ExchangerCosts) AndAlso
                MyBase.Equals(other)
        End Function

        ''' <summary>
        ''' Scans all network items rather than indexing by key; if the matching item is not a
        ''' PinchStream the result is Nothing, and with no network it is always Nothing.
        ''' </summary>
        Private Function FindStreamByGuid(streamId As Guid) As PinchStream
            If Me.Network Is Nothing Then
                Return Nothing
            End If
            Dim stream As PinchStream = Nothing
            For Each item As INetworkItem In Me.Network.NetworkItems.Values
                If item.GUID = streamId Then
                    stream = TryCast(item, PinchStream)
                End If
            Next
            Return stream
        End Function

        ''' <summary>
        ''' Linear search of CapitalCosts; a GUID not present, including Guid.Empty, gives Nothing.
        ''' </summary>
        Private Function FindCapitalCostByGuid(costId As Guid) As CapitalCost
            For Each cc In _CapitalCosts
                If cc.GUID = costId Then
                    Return cc
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Finds the smallest n for which no cost set is named prefix(n); with Set(1) and Set(2)
        ''' present the result is Set(3).
        ''' </summary>
        Private Function GetCapitalCostDefaultName(ByVal prefix As String) As String
            Dim i As Integer = 1
            Dim found As Boolean = False
            Do
                found = False
                For Each cc As CapitalCost In CapitalCosts
                    If cc.Name = String.Format("{0}({1})", prefix, i) Then
                        found = True
                    End If

                    ' On a hit the counter moves on and the scan restarts from the first entry, so
                    ' names out of order, such as Set(2) before Set(1), are still all skipped.
                    If found Then
                        i += 1
                        Exit For
                    End If
                Next
                If Not found Then
                    Return String.Format("{0}({1})", prefix, i)
                End If
            Loop
        End Function

        ''' <summary>
        ''' Combines the same fields Equals uses by XOR, so equal tools give equal codes as long as
        ''' the collection hash codes agree.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim code As Integer = MyBase.GetHashCode()
            code = code Xor _AnnualizationFactor.GetHashCode()
            code = code Xor _AvailabilityFactor.GetHashCode()
            code = code Xor _OperatingHours.GetHashCode()
            code = code Xor _PlantLife.GetHashCode()
            code = code Xor _RateOfInterest.GetHashCode()
            code = code Xor _CapitalCosts.GetHashCode()
            code = code Xor _ExchangerCosts.GetHashCode()
            code = code Xor _IsAnnualizationFactorCalculated.GetHashCode()
            Return code
        End Function

#End Region

        ''' <summary>
        ''' Flattens the cold-to-hot map into one row per stream pair for the economics matrix,
        ''' skipping pairs whose cold or hot GUID no longer resolves to a stream in the network.
        ''' </summary>
        Public Function GetEconomicsMatrixItems() As List(Of NetworkForm.EconomicsMatrixItem)
            Dim result = New List(Of NetworkForm.EconomicsMatrixItem)
            ' nothing to return
            If Me.Network Is Nothing Then
                Return result
            End If
            Dim item As NetworkForm.EconomicsMatrixItem
            Dim coldStream As PinchStream
            For Each one In ExchangerCosts
                coldStream = Nothing
                coldStream = Me.FindStreamByGuid(one.Key)
                If coldStream Is Nothing Then
                    Continue For
                End If
                ' The inner map's key is the hot stream and its value the capital cost GUID.
                For Each two In one.Value
                    item = New NetworkForm.EconomicsMatrixItem()

                    ' assign the stream
                    item.ColdStream = coldStream
                    item.HotStream = Me.FindStreamByGuid(two.Key)
                    If (item.HotStream Is Nothing) Then
                        Continue For
                    End If
                    ' assign the capital cost.
                    item.CapitalCost = Me.FindCapitalCostByGuid(two.Value)
                    ' add it to the collection.
                    result.Add(item)
                Next

            Next
            Return result
        End Function

        ''' <summary>
        ''' Builds a fresh process-named set on each call; it is not added to CapitalCosts.
        ''' </summary>
        Private Shared Function GetDefaultCapitalCost() As CapitalCost
            Dim cc As New CapitalCost(ResourcesUtil.GetString(STR_PROCESS, LanguageSelection.Default),
                                             New Decimal(10000),
                                             New Units.SurfaceCost(1000, Units.SurfaceCost.Unit.DollarPerSquareMetre),
                                             0.8D) With {.IsDefault = True}
            Return cc
        End Function

        ''' <summary>
        ''' Resolves the two stream ids for an exchanger, heater or cooler and looks up
        ''' _ExchangerCosts(cold)(hot); any other unit type, a missing pair, or a stored GUID not
        ''' found in CapitalCosts yields a new default set rather than Nothing.
        ''' </summary>
        Public Function GetIExchangerCapitalCost(ByVal iExchanger As IUnit) As CapitalCost
            If iExchanger Is Nothing Then
                Return Nothing
            End If
            If _ExchangerCosts Is Nothing Then
                Return Nothing
            End If
            Dim hotStreamId As Guid = Guid.Empty
            Dim coldStreamId As Guid = Guid.Empty
            If TypeOf iExchanger Is Exchanger Then
                Dim heatExchanger = CType(iExchanger, Exchanger)
                Dim coldPinchStream As Stream = Nothing
                Dim hotPinchStream As Stream = Nothing
                ' The From connector's stream group id becomes the inner (hot) key and the To
                ' connector's group id the outer (cold) key.
                coldPinchStream = Network.FindStreamByStreamLabelConnector(heatExchanger.From)
                hotPinchStream = Network.FindStreamByStreamLabelConnector(heatExchanger.To)
                If coldPinchStream IsNot Nothing Then
                    hotStreamId = coldPinchStream.StreamGroupId
                End If
                If hotPinchStream IsNot Nothing Then
                    coldStreamId = hotPinchStream.StreamGroupId
                End If
            ElseIf TypeOf iExchanger Is Heater Then
                Dim heaterUnit = CType(iExchanger, Heater)
                Dim utilStream As UtilityStream = Nothing
                Dim processStream As Stream = Nothing
                ' For a heater the utility stream's own GUID is the hot key while the process
                ' stream contributes its group id as the cold key, matching how HandleStreamAdded
                ' keys utility and group streams.
                Me.Network.NetworkItems.TryGetValue(heaterUnit.UtilityStreamId, utilStream)
                Me.Network.NetworkItems.TryGetValue(heaterUnit.StreamId, processStream)
                If utilStream IsNot Nothing Then
                    hotStreamId = utilStream.GUID
                End If
                If processStream IsNot Nothing Then
                    coldStreamId = processStream.StreamGroupId
                End If
            ElseIf TypeOf iExchanger Is Cooler Then
                Dim coolerUnit = CType(iExchanger, Cooler)
                Dim processStream As Stream = Nothing
                Dim utilStream As UtilityStream = Nothing
                ' For a cooler the roles reverse: the process stream's group id is the hot key and
                ' the utility stream's GUID the cold key.
                Me.Network.NetworkItems.TryGetValue(coolerUnit.UtilityStreamId, utilStream)
                Me.Network.NetworkItems.TryGetValue(coolerUnit.StreamId, processStream)
                If processStream IsNot Nothing Then
                    hotStreamId = processStream.StreamGroupId
                End If
                If utilStream IsNot Nothing Then
                    coldStreamId = utilStream.GUID
                End If
            Else
                Return GetDefaultCapitalCost()
            End If

            ' A stream id left as Guid.Empty because its stream was not found falls through to
            ' these checks and normally ends in the default set.
            If Not _ExchangerCosts.ContainsKey(coldStreamId) Then
                Return GetDefaultCapitalCost()
            End If

            If Not _ExchangerCosts(coldStreamId).ContainsKey(hotStreamId) Then
                Return GetDefaultCapitalCost()
            End If

            For Each cc As CapitalCost In _CapitalCosts
                If cc.GUID = _ExchangerCosts(coldStreamId)(hotStreamId) Then
                    Return cc
                End If
            Next
            Return GetDefaultCapitalCost()

        End Function

        ''' <summary>
        ''' Mirrors AddEventHandlers; VB removes a handler by matching target and method, so a newly
        ''' built delegate still detaches the one added earlier.
        ''' </summary>
        Protected Overrides Sub RemoveEventHandlers()
            If _ExchangerCosts IsNot Nothing Then
                For Each value In _ExchangerCosts.Values
                    RemoveHandler value.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf HandleExchangerCostsCollectionChanged)
                Next
            End If
            If _CapitalCosts IsNot Nothing Then
                RemoveHandler _CapitalCosts.CollectionChanged, AddressOf HandleCapitalCostsCollectionChanged
            End If
            If _ExchangerCosts IsNot Nothing Then
                RemoveHandler _ExchangerCosts.CollectionChanged, New NotifyCollectionChangedEventHandler(AddressOf HandleExchangerCostsCollectionChanged)
            End If

        End Sub

#End Region

#Region "ICloneable Methods"

#End Region

#Region "IXmlSerializable Implementation"

        Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
            Return Nothing
        End Function

        ''' <summary>
        ''' Reads child elements by name, so their order in the XML does not matter; values go
        ''' straight into backing fields, bypassing setters, so no notifications fire and the
        ''' annualization factor is taken as stored rather than recomputed.
        ''' </summary>
        Public Sub ReadXml(reader As System.Xml.XmlReader) Implements IXmlSerializable.ReadXml
            Dim startTag As String = reader.Name
            ' False only after BaseEquipment.Deserialize, which leaves the reader already on the
            ' next node; skipping one Read then avoids jumping over an element.
            Dim readNext As Boolean = True
            reader.Read()
            Do While Not reader.EOF
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Select Case reader.Name
                            Case PROPERTY_NAME
                                BaseEquipment.Deserialize(reader, Me)
                                readNext = False

                            Case PROPERTY_ANNUALIZATIONFACTOR
                                ' An empty element keeps the current value. Otherwise the reader
                                ' steps onto the text, parses it with the invariant culture, then
                                ' steps onto the end tag; text that fails to parse sets the field
                                ' to 0, since TryParse writes zero on failure.
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        Decimal.TryParse(reader.Value, NumberStyles.Number, CultureInfo.InvariantCulture, _AnnualizationFactor)
                                    End If
                                    reader.Read()
                                End If
                                readNext = True
                            Case PROPERTY_AVAILABILITYFACTOR
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        Decimal.TryParse(reader.Value, NumberStyles.Number, CultureInfo.InvariantCulture, _AvailabilityFactor)
                                    End If
                                    reader.Read()
                                End If
                                readNext = True
                            Case PROPERTY_OPERATINGHOURS
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        Decimal.TryParse(reader.Value, NumberStyles.Number, CultureInfo.InvariantCulture, _OperatingHours)
                                    End If
                                    reader.Read()
                                End If
                                readNext = True
                            Case PROPERTY_PLANTLIFE
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        Decimal.TryParse(reader.Value, NumberStyles.Number, CultureInfo.InvariantCulture, _PlantLife)
                                    End If
                                    reader.Read()
                                End If
                                readNext = True
                            Case PROPERTY_RATEOFINTEREST
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        Decimal.TryParse(reader.Value, NumberStyles.Number, CultureInfo.InvariantCulture, _RateOfInterest)
                                    End If
                                    reader.Read()
                                End If
                                readNext = True
                            Case PROPERTY_CAPITALCOSTS
                                ' Steps inside the wrapper element so the serializer starts on the
                                ' collection's own element.
                                reader.Read()
                                Dim ser As New XmlSerializer(GetType(CustomObservableCollection(Of CapitalCost)))
                                _CapitalCosts = CType(ser.Deserialize(reader), CustomObservableCollection(Of CapitalCost))
                                readNext = True
                            Case PROPERTY_ISANNUALIZATIONFACTORCALCULATED
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        ' Text that is not True or False sets the flag to False.
                                        Boolean.TryParse(reader.Value, _IsAnnualizationFactorCalculated)
                                    End If
                                    reader.Read()
                                End If
                                readNext = True
                            Case PROPERTY_EXCHANGERCOSTS
                                reader.Read()
                                Dim ser As New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid,
                                                                                                            SerializableDictionnaryList(Of Guid, Guid))))
                                _ExchangerCosts = CType(ser.Deserialize(reader), SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Guid)))
                                readNext = True
                            Case PROPERTY_PROCESSCAPITALCOST
                                reader.Read()
                                Dim ser As New XmlSerializer(GetType(CapitalCost))
                                _ProcessCapitalCost = CType(ser.Deserialize(reader), CapitalCost)
                                readNext = True
                            Case PROPERTY_HEATERCAPITALCOST
                                reader.Read()
                                Dim ser As New XmlSerializer(GetType(CapitalCost))
                                _HeaterCapitalCost = CType(ser.Deserialize(reader), CapitalCost)
                                readNext = True
                            Case PROPERTY_COOLERCAPITALCOST
                                reader.Read()
                                Dim ser As New XmlSerializer(GetType(CapitalCost))
                                _CoolerCapitalCost = CType(ser.Deserialize(reader), CapitalCost)
                                readNext = True
                            Case Else

                        End Select
                End Select
                If readNext Then
                    reader.Read()
                End If
                If Not readNext Then
                    readNext = True
                End If
                ' The loop ends on the node carrying the outer element's name, consuming it so the
                ' caller's reader sits after this tool.
                If reader.Name = startTag Then
                    reader.Read()
                    Exit Do
                End If
            Loop
            ' Deserialization replaced the collections, so handlers must be attached to the new
            ' instances.
            Me.AddEventHandlers()
        End Sub

        Public Sub WriteXml(writer As System.Xml.XmlWriter) Implements IXmlSerializable.WriteXml
            ' Element names written here must match the Case labels in ReadXml; the base fields go
            ' first through BaseEquipment.
            BaseEquipment.Serialize(writer, Me)

            writer.WriteStartElement(PROPERTY_ANNUALIZATIONFACTOR)
            writer.WriteValue(_AnnualizationFactor)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_AVAILABILITYFACTOR)
            writer.WriteValue(_AvailabilityFactor)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_OPERATINGHOURS)
            writer.WriteValue(_OperatingHours)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_PLANTLIFE)
            writer.WriteValue(_PlantLife)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_RATEOFINTEREST)
            writer.WriteValue(_RateOfInterest)
            writer.WriteEndElement()

            ' Each complex value is wrapped in its own named element, which ReadXml steps into
            ' before handing the reader to XmlSerializer.
            writer.WriteStartElement(PROPERTY_CAPITALCOSTS)
            Dim ser As New XmlSerializer(GetType(CustomObservableCollection(Of CapitalCost)))
            ser.Serialize(writer, _CapitalCosts)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_ISANNUALIZATIONFACTORCALCULATED)
            writer.WriteValue(_IsAnnualizationFactorCalculated)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_EXCHANGERCOSTS)
            ser = New XmlSerializer(GetType(SerializableDictionnaryList(Of Guid, SerializableDictionnaryList(Of Guid, Guid))))
            ser.Serialize(writer, _ExchangerCosts)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_PROCESSCAPITALCOST)
            ser = New XmlSerializer(GetType(CapitalCost))
            ser.Serialize(writer, _ProcessCapitalCost)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_COOLERCAPITALCOST)
            ser = New XmlSerializer(GetType(CapitalCost))
            ser.Serialize(writer, _CoolerCapitalCost)
            writer.WriteEndElement()

            writer.WriteStartElement(PROPERTY_HEATERCAPITALCOST)
            ser = New XmlSerializer(GetType(CapitalCost))
            ser.Serialize(writer, _HeaterCapitalCost)
            writer.WriteEndElement()

        End Sub

#End Region

#Region "Event Handlers"

        ''' <summary>
        ''' Only the first added item is examined; a set added with an empty name gets the next free
        ''' Set(n) name. Every change, whatever its kind, ends in a CapitalCosts property-change
        ''' notification.
        ''' </summary>
        Private Sub HandleCapitalCostsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            Select Case e.Action
                Case NotifyCollectionChangedAction.Remove
                    RaiseEvent RemovedCapitalCost()
                Case NotifyCollectionChangedAction.Add
                    Dim cc = TryCast(e.NewItems(0), CapitalCost)
                    If cc.Name = "" Then
                        cc.Name = GetCapitalCostDefaultName("Set")
                    End If
            End Select
            NotifyPropertyChanged(PROPERTY_CAPITALCOSTS)
        End Sub

        Private Sub HandleExchangerCostsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        End Sub

        ''' <summary>
        ''' Only utility streams and stream groups affect the cost map. A Reset carrying the
        ''' IsHotColdOrUndefined property name is treated as an add, so a stream newly classified
        ''' hot or cold gets its map entries.
        ''' </summary>
        Public Overrides Sub OnNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    If TypeOf e.NewItems(0) Is UtilityStream _
                        Or TypeOf e.NewItems(0) Is StreamGroup Then
                        HandleStreamAdded(TryCast(e.NewItems(0), PinchStream))
                    End If
                Case NotifyCollectionChangedAction.Remove
                    If TypeOf e.OldItems(0) Is UtilityStream _
                        Or TypeOf e.OldItems(0) Is StreamGroup Then
                        HandleStreamRemoved(TryCast(e.OldItems(0), PinchStream))
                    End If
                Case NotifyCollectionChangedAction.Reset
                    If e.ItemPropertyName = NameOf(StreamGroup.IsHotColdOrUndefined) Then
                        HandleStreamAdded(TryCast(e.NewItems(0), PinchStream))
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Does nothing without a network; a stream that is neither hot nor cold is ignored.
        ''' </summary>
        Private Sub HandleStreamAdded(newStream As PinchStream)
            If Me.Network Is Nothing Then
                Return
            End If
            Try

                If IsColdStream(newStream) Then
                    ' A cold stream gets a new outer entry pre-filled with every hot stream
                    ' currently in the network; an existing entry is left untouched.
                    If Not _ExchangerCosts.ContainsKey(newStream.GUID) Then
                        Dim sdl As SerializableDictionnaryList(Of Guid, Guid)
                        sdl = GetHotStreamsDictionnaryFor(newStream)
                        _ExchangerCosts.Add(newStream.GUID, sdl)
                        NotifyPropertyChanged(PROPERTY_EXCHANGERCOSTS)
                    End If
                ElseIf IsHotStream(newStream) Then
                    ' A hot stream is added to each existing cold entry that lacks it; with no
                    ' cold entries nothing is recorded, and the hot stream is picked up later when
                    ' a cold stream arrives.
                    If _ExchangerCosts.Count > 0 Then
                        Dim coldStream As PinchStream = Nothing
                        Dim hotStream As PinchStream = newStream
                        For Each key As Guid In _ExchangerCosts.Keys
                            If _ExchangerCosts.Item(key).ContainsKey(hotStream.GUID) Then
                            Else
                                Me.Network.NetworkItems.TryGetValue(key, coldStream)
                                ' Default mapping by stream kinds: group to group uses the process
                                ' set, utility cold with group hot uses the cooler set, group cold
                                ' with utility hot uses the heater set, anything else stores
                                ' Guid.Empty.
                                If TypeOf coldStream Is StreamGroup AndAlso TypeOf hotStream Is StreamGroup Then
                                    _ExchangerCosts.Item(key).Add(hotStream.GUID, _ProcessCapitalCost.GUID)
                                ElseIf TypeOf coldStream Is UtilityStream AndAlso TypeOf hotStream Is StreamGroup Then
                                    _ExchangerCosts.Item(key).Add(newStream.GUID, _CoolerCapitalCost.GUID)
                                ElseIf TypeOf coldStream Is StreamGroup AndAlso TypeOf hotStream Is UtilityStream Then
                                    _ExchangerCosts.Item(key).Add(hotStream.GUID, _HeaterCapitalCost.GUID)
                                Else
                                    _ExchangerCosts.Item(key).Add(hotStream.GUID, Guid.Empty)
                                End If
                            End If

                        Next
                        NotifyPropertyChanged(PROPERTY_EXCHANGERCOSTS)
                    End If
                End If

            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Builds the hot-stream map for one cold stream from every hot PinchStream in the network,
        ''' using the same kind-to-default mapping as HandleStreamAdded; a cold stream that is
        ''' neither a group nor a utility gets an empty map.
        ''' </summary>
        Private Function GetHotStreamsDictionnaryFor(coldStream As PinchStream) As SerializableDictionnaryList(Of Guid, Guid)
            Dim sdl = New SerializableDictionnaryList(Of Guid, Guid)
            ' no parent, stop there
            If (Me.Network Is Nothing) Then Return sdl
            Dim otherStream As PinchStream = Nothing
            For Each item As INetworkItem In Me.Network.NetworkItems.Values
                otherStream = TryCast(item, PinchStream)
                If (otherStream Is Nothing) Then
                    ' not a stream
                    Continue For
                End If
                If (otherStream.IsHotColdOrUndefined <> HeatExchange.Stream.HotColdOrUndefined.Hot) Then
                    ' not a hot stream
                    Continue For
                End If
                If TypeOf coldStream Is StreamGroup Then
                    If TypeOf otherStream Is StreamGroup Then
                        sdl.Add(otherStream.GUID, _ProcessCapitalCost.GUID)
                    ElseIf TypeOf otherStream Is UtilityStream Then
                        sdl.Add(otherStream.GUID, _HeaterCapitalCost.GUID)
                    End If
                ElseIf TypeOf coldStream Is UtilityStream Then
                    If TypeOf otherStream Is StreamGroup Then
                        sdl.Add(otherStream.GUID, _CoolerCapitalCost.GUID)
                    ElseIf TypeOf otherStream Is UtilityStream Then
                        sdl.Add(otherStream.GUID, Guid.Empty)
                    End If
                End If
            Next
            Return sdl
        End Function

        Private Shared Function IsHotStream(ByVal candidate As PinchStream) As Boolean
            Return candidate.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot
        End Function

        Private Shared Function IsColdStream(candidate As PinchStream) As Boolean
            Return candidate.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold
        End Function

        ''' <summary>
        ''' A cold stream loses its whole outer entry, a hot stream is removed from every inner map,
        ''' and a stream that is neither leaves the map unchanged.
        ''' </summary>
        Private Sub HandleStreamRemoved(removedStream As PinchStream)
            If removedStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                _ExchangerCosts.Remove(removedStream.GUID)
            End If
            If removedStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                For Each sdl In _ExchangerCosts
                    sdl.Value.Remove(removedStream.GUID)
                Next
            End If
        End Sub


#End Region

    End Class

End Namespace
