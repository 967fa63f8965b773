' Runs pinch targeting and per-exchanger diagnosis for one network. It keeps unit or stream IDs in
' a base list, a filtered list and an ignore list, turns the matching units or stream groups into
' PinchStreamInfo lists, and runs DllCanPinch on them. The results are stored in one of two
' TargetingResults objects, chosen by IncludeEffluent. RecalculateDiagnosis drives the work by
' calling CalculateTargetingResults and then CalculateDiagnosisExchangers, which fills the
' ExchangerDiagnosis list and writes CrossPinch and MatchPenalty back onto the units.
' Recalculation is triggered by network item add, replace, remove and reset events, by changes to
' the base and ignore lists, and by GlobalDT, DTMinType, IncludeEffluent and IsLocked
' notifications; _IsBatchUpdating and IsUpdating keep these paths from re-entering each other, and
' the lists, the flag, the stored results and the diagnosis list round-trip through custom XML
' that also accepts older element names.
#Region " Imports "

Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Util.Extensions
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Units
Imports ThermalLoad = GalviNor.Units
Imports GalviNor.Util.UtilModule

#End Region

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Base trageting tool.
    ''' Manages base targeting.
    ''' </summary>
    Public Class TargetingTool

        Inherits NetworkTool
        Implements IXmlSerializable, IEquatable(Of TargetingTool)

#Region " Fields "

        ''' <summary>
        ''' The BaseTargetingResults field, when the IncludeEffluent Property is set to True includes the effluent. When the IncludeEffluent Property is set to False, it removes the Effluent information to return the correct data.
        ''' Is set by the BaseTargetingResults Method and the BaseTargetingResults Property.
        ''' Is raised with the EVENTPROPERTY_DIAGNOSTIC_RECALCULATED Const.
        ''' </summary>
        Private _TargetingResults As TargetingResults
        ''' <summary>
        ''' Results object used while IncludeEffluent is False; the TargetingResults property and
        ''' CalculateTargetingResults switch between this field and _TargetingResults. The
        ''' constructors leave it Nothing, the copy constructor does not carry it over and WriteXml
        ''' does not write it, so it only exists after a calculation or a property set made in the
        ''' no-effluent mode.
        ''' </summary>
        Private _NoEffluentTargetingResults As TargetingResults

        ''' <summary>
        ''' The Ignore List field contains the Exchangers that are not considered when diagnoses are made.
        ''' This value is not calculated and comes in input data so we are ignoring this field in diagnoses.
        ''' The program adds the ignored exchanger by clicking "Include Effluent" checkbox in the UI, adding to the ignore list this come from the network.ignorelist
        ''' Is affected by GetNetworkItems
        ''' </summary>
        Private _IgnoreList As ObservableCollection(Of Guid)
        ''' <summary>
        ''' IDs of the units the network reported through OnNetworkItemsCollectionChanged. Its
        ''' CollectionChanged event is wired to HandleBaseListExchangersCollectionChanged, so each
        ''' Add or Remove on it asks for a full RecalculateDiagnosis unless a batch is running. In
        ''' heat-exchanger mode CalculateDiagnosisExchangers only diagnoses units whose ID is in
        ''' this list.
        ''' </summary>
        Private _BaseList As ObservableCollection(Of Guid)

        '''<summary>
        ''' The FilteredBaseExchanger field is the reference list of exchangers that we will use for doing diagnoses and selecting only exchangers which have the same Effluent rules we want. 
        '''It implements the BaseList withour ignored exchangers which can be restored.
        '''</summary>

        Private _FilteredList As CustomList(Of Guid)
        ''' <summary>
        ''' When True, HandlePropertyChanged returns at once for every notification, whatever its
        ''' name or source.
        ''' </summary>
        Private _HandlePropertyChanged As Boolean = False
        ''' <summary>
        ''' While True, CalculateTargetingResults skips its early return of stored results for a
        ''' locked network. HandlePropertyChanged sets it only for the duration of the recalculation
        ''' it starts on an IsLocked change.
        ''' </summary>
        Private _IsLockedPropertyChanged As Boolean = False

        ''' <summary>
        ''' The IncludeEffluent field manages whether or not disabled exchangers are to be considered..
        ''' </summary>
        ''' <remarks>When we insert the Effluent there is more and more complex diagnose, specialy when we are including Process Streams.</remarks>
        Private _IncludeEffluent As Boolean

        ''' <summary>
        ''' The DiagnosisExchangers list contains diagnosed exchangers from the BaseExchangers list. 
        ''' </summary>
        Protected _DiagnosisList As IList(Of ExchangerDiagnosis) = New List(Of ExchangerDiagnosis)
        ''' <summary>
        ''' Re-entrancy guard. RecalculateDiagnosis and ForceDiagnosisRecalculation set it for the
        ''' duration of a calculation and return immediately when it is already set, and
        ''' OnNetworkItemsCollectionChanged does not recalculate while it is True. Outside code can
        ''' hold it True through IsBatchUpdating to add many items without one recalculation per
        ''' item.
        ''' </summary>
        Private _IsBatchUpdating As Boolean = False
        ''' <summary>
        ''' Keeps RebuildFilteredExchangers from raising its change notification again when a
        ''' listener of that notification rebuilds the list before the first notification has
        ''' returned.
        ''' </summary>
        Private _RebuildingFilteredBaseExchangers As Boolean = False


#Region " String Constants To Be Extirpated From Code "
        ''' <summary>
        ''' Resource string keys; ResourcesUtil.GetString(STR_ENVIRONMENT) supplies the cold-side
        ''' name of an EnvironmentConnector that has no cold stream. Public Const values are copied
        ''' into calling assemblies at compile time, so changing one needs those callers rebuilt as
        ''' well.
        ''' </summary>
        Public Const STR_ENVIRONMENT As Integer = 975
        Public Const STR_COLD_UTILITY As Integer = 974
        Public Const STR_HOT_UTILITY As Integer = 1101
        Public Const STR_EFFLUENT As Integer = 7233
        Public Const STR_PROCESS As Integer = 13042
        Public Const STR_ENERGYLOSS As Integer = 13137 '"Heat Loss"
        Public Const STR_ENERGYGAIN As Integer = 13130   '"Energy Gain"
        Public Const STR_INDIVIDUAL_DT As Integer = 13033
        Public Const STR_GLOBAL_DT As Integer = 13032

#End Region

#End Region

#Region " Constants "

        ''' <summary>
        ''' Hot temperatures given by CalculateDiagnosisExchangers to a unit whose hot stream is
        ''' missing or fails ValidateStream; the cold pair plays the same part for a missing cold
        ''' side. Each pair differs by one degree, so the inlet and outlet passed on are never
        ''' equal.
        ''' </summary>
        Private Shared ReadOnly HOT_DUMMY_STREAM_INITIAL_TEMPERATURE As Decimal = 1000D
        Private Shared ReadOnly HOT_DUMMY_STREAM_FINAL_TEMPERATURE As Decimal = 999D
        Private Shared ReadOnly COLD_DUMMY_STREAM_INITIAL_TEMPERATURE As Decimal = -100D
        Private Shared ReadOnly COLD_DUMMY_STREAM_FINAL_TEMPERATURE As Decimal = -99D

        ''' <summary>
        ''' Event property raised when diagnostic is recalulated with <see cref="RecalculateDiagnosis"/>
        ''' </summary>
        Public Const EVENTPROPERTY_DIAGNOSTIC_RECALCULATED As String = "DiagnosisRecalculated"
        ''' <summary>
        ''' Raised by the IncludeEffluent setter and matched in HandlePropertyChanged, where it
        ''' rebuilds the filtered list and forces a recalculation. It is also the XML element name
        ''' for the flag in ReadXml and WriteXml, so changing it changes both the event name and the
        ''' file format.
        ''' </summary>
        Public Const PROPERTY_INCLUDE_EFFLUENT As String = "IncludeEffluent" ' formely having same value than private field =>  m_IncludeEffluent

        ''' <summary>
        ''' Names compared in HandlePropertyChanged against incoming notifications (GlobalDT,
        ''' DTMinType, IsLocked, BaseExchangerList) or in ReadXml against element names (Name).
        ''' HandlePropertyChanged also listens to the network, so these must match the names the
        ''' network raises.
        ''' </summary>
        Private Const PROPERTY_NAME As String = "Name"
        Private Const PROPERTY_GLOBAL_DT As String = "GlobalDT"
        Private Const PROPERTY_DT_MIN_TYPE As String = "DTMinType"
        Private Const PROPERTY_IS_CLOSED As String = "IsLocked"
        Private Const PROPERTY_BASE_EXCHANGER_LIST As String = "BaseExchangerList"

        ''' <summary>
        ''' XML property name for <see cref="BaseExchangers"/> collection when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_BASE_EXCHANGERS_LEGACY As String = "BaseExchangers"

        ''' <summary>
        ''' Current element name for the base list. WriteXml writes it, and ReadXml accepts it
        ''' alongside the legacy BaseExchangers name.
        ''' </summary>
        Protected Const PROPERTY_BASE_LIST As String = "BaseList"


        ''' <summary>
        ''' XML property name for <see cref="RemainingExchangers"/> collection when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_REMAINING_EXCHANGERS_LEGACY As String = "RemainingExchangers"

        ''' <summary>
        ''' XML property name for <see cref="DiagnosticIgnoreList"/> collection when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_DIAGNOSTIC_IGNORE_LIST_LEGACY As String = "DiagnosticIgnoreList"

        ''' <summary>
        ''' XML property name for <see cref="DiagnosticIgnoreList"/> collection when serializing.
        ''' </summary>
        Protected Const PROPERTY_IGNORE_LIST As String = "IgnoreList"

        ''' <summary>
        ''' XML property name for <see cref="FilteredBaseExchangers"/> collection when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_FILTERED_BASE_EXCHANGERS_LEGACY As String = "FilteredBaseExchangers"

        ''' <summary>
        ''' Element name written for _FilteredList; ReadXml treats it and the legacy
        ''' FilteredBaseExchangers name alike. RebuildFilteredExchangers still raises its change
        ''' notification under the legacy name.
        ''' </summary>
        Protected Const PROPERTY_FILTERED_LIST As String = "FilteredList"


        ''' <summary>
        ''' XML property name for <see cref="BaseTargetingResults"/> when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_BASE_TARGETING_RESULTS_LEGACY As String = "BaseTargetingResults"

        ''' <summary>
        ''' Element name for _TargetingResults in WriteXml, and the name raised by the
        ''' TargetingResults setter for either results slot.
        ''' </summary>
        Protected Const PROPERTY_TARGETING_RESULTS As String = "TargetingResults"

        ''' <summary>
        ''' XML property name for <see cref="RemainingTargetingResults"/> when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_REMAINING_TARGETING_RESULTS As String = "RemainingTargetingResults"

        ''' <summary>
        ''' XML property name for <see cref="DiagnosisList"/> list when serializing.
        ''' </summary>
        Protected Const PROPERTY_DIAGNOSIS_LIST As String = "DiagnosisList"

        ''' <summary>
        ''' XML property name for <see cref="DiagnosisExchangerBase"/> when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_DIAGNOSIS_EXCHANGER_BASE_LEGACY As String = "DiagnosisExchangerBase"

        ''' <summary>
        ''' XML property name for <see cref="DiagnosisExchangerRemaining"/> when serializing.
        '''Should stay as it is for legacy purpose.
        ''' </summary>
        Protected Const PROPERTY_DIAGNOSIS_EXCHANGER_REMAINING As String = "DiagnosisExchangerRemaining"

        Private Const EnabledMatchPenalty As Boolean = False


#End Region

#Region " Properties "

        ''' <summary>
        ''' True only when a network is attached, balanced and not locked. CalculateTargetingResults
        ''' treats a False answer as a reason to clear and return the stored results, and
        ''' OnNetworkItemsCollectionChanged treats it as a reason not to recalculate.
        ''' </summary>
        Private Function NeedToBeRecalculated() As Boolean
            If Network Is Nothing Then Return False
            If Not Network.Balanced Then Return False
            If Network.IsLocked Then Return False
            Return True
        End Function


        Public ReadOnly Property BaseList() As ObservableCollection(Of Guid)
            Get
                ' Returns the live collection itself, so adding or removing IDs through this
                ' property raises CollectionChanged and starts RecalculateDiagnosis.
                Return _BaseList
            End Get
        End Property


        ''' <summary>
        ''' For automating stream calculation, after an exchanger is removed we need to obtain the remaining duty and temperatures
        ''' to apply and recalculate the stream(s) that where assigned to store latent information. 
        ''' Traditionally this information was obtained from the pinch diagnostic section of the targets dialog, but since the targeting
        ''' feature is no longer used (as it does not contain a depth analysis window currently), we needed to save this information 
        ''' in order to transfer it to the Process design dialog.  
        ''' </summary>
        Public Property TargetingResults() As TargetingResults
            Get
                ' Both the getter and the setter act on whichever results object matches the
                ' current IncludeEffluent value, so toggling the flag between a set and a get
                ' returns the other object. Example: with IncludeEffluent False, a set stores the
                ' value in _NoEffluentTargetingResults and leaves _TargetingResults untouched.
                If _IncludeEffluent Then
                    Return _TargetingResults
                End If
                Return _NoEffluentTargetingResults
            End Get
            Set(ByVal value As TargetingResults)
                If _IncludeEffluent Then
                    _TargetingResults = value
                Else
                    _NoEffluentTargetingResults = value
                End If
                ' The same name is raised for either slot, so a listener cannot tell which results
                ' object changed and has to read the property again.
                NotifyPropertyChanged(PROPERTY_TARGETING_RESULTS)
            End Set
        End Property

        Public ReadOnly Property DiagnosisList() As List(Of ExchangerDiagnosis)
            Get
                ' The cast succeeds for every list this class assigns: the constructors,
                ' CalculateDiagnosisExchangers and ReadXml all store a List(Of
                ' ExchangerDiagnosis). After Dispose the field is Nothing and so is the result.
                Return CType(_DiagnosisList, List(Of ExchangerDiagnosis))
            End Get
        End Property

        ''' <summary>
        ''' The FilteredBaseExchanger list of Guids that do not contain <c>Effluent</c> exchangers if <see cref="IncludeEffluent"/> is set to <c>False</c>
        ''' </summary>
        Public ReadOnly Property FilteredList() As CustomList(Of Guid)
            Get
                ' Returns the field as it is at the time of the call. RecalculateFilterList
                ' replaces the field with a new CustomList, so a reference taken before that call
                ' keeps the older contents.
                Return _FilteredList
            End Get
        End Property

        ''' <summary>
        ''' The DiagnosticIgnoreList is a List of IUnits (or more generally streams) that should not be taken into account 
        ''' in the diagnosis or Targeting.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Returns a list of IUnits (or more generally streams) that should not be taken into account 
        ''' in the diagnosis or Targeting.</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IgnoreList() As ObservableCollection(Of Guid)
            Get
                ' Live collection whose changes, including Clear, reach RecalculateDiagnosis
                ' through HandleIgnoreListExchangersCollectionChanged. In heat-exchanger mode
                ' ignored units still get diagnosis entries, marked not selectable, and in the
                ' ordinary-exchanger branch their CrossPinch is set to Decimal.MaxValue. In
                ' streams mode ignored streams get no entry. CalculateTotalHotDutyIgnored sums the
                ' duty of ignored units that draw on a hot utility.
                Return _IgnoreList
            End Get
        End Property

        ''' <summary>
        ''' The IncludeEffluent Property sets if we should or not ignore the  disabled exchangers.
        ''' </summary>
        ''' <value>A Boolean Value True or False.</value>
        ''' <returns>Returns the Boolean Value True or False</returns>
        ''' <remarks>Note the IncludeEffluent Property indicates, when set to true, NOT to reset the BaseTargetingResults Field. It also indicates the Targets user interface should include the Effluent. Also the diagnosis should not have to change, since this is Targets specific.
        ''' So when we Include Effluent we disalow ignoring Effluent and we force the Targets UI to restore to the prior list showing all exchangers every time we do a diagnosis include Effluent.
        ''' After that if we disabled Effluent, we calculate the diagnosis without Effluent, where we ignore all Effluent exchangers and converge Effluent streams. 
        ''' When we recalculate the Program also recalculates and restores the FilteredExchangers list. 
        ''' If we then include the effluent again, the disabled exchangers ar included to the exchanger list with ignored false, having their values recalculated with our diagnosis and then we restore all Effluent again to the UI and recalculate diagnosis WITH Effluent. 
        ''' So their values in the setting is the same as the one in prior since the BaseTargetingResults field is still not restored but recalculated with the effluent included.
        ''' </remarks>
        Public Property IncludeEffluent() As Boolean
            Get
                Return _IncludeEffluent
            End Get
            Set(ByVal Value As Boolean)
                ' The field is written before the notification, so HandlePropertyChanged, which
                ' listens to this object's own PropertyChanged, already sees the new value when it
                ' rebuilds the filtered list and forces a recalculation. No equality check is
                ' made: setting the same value again still notifies and recalculates.
                _IncludeEffluent = Value
                NotifyPropertyChanged(PROPERTY_INCLUDE_EFFLUENT)
            End Set
        End Property


        Private ReadOnly Property AnalysisType() As InputDataFormatUtil.InputDataFormat
            Get
                ' Recomputed from the current Network on every read; GetAnalysisType holds the
                ' rule.
                Return GetAnalysisType(Network)
            End Get
        End Property

        '''<summary>
        ''' When doing mass added exchangers in one pooint makes no sense to recalculate until we finish all Additions. 
        ''' IsBatchUpdating is Set to True when we do a Addition from the List of objects
        '''</summary>
        Public Property IsBatchUpdating() As Boolean
            Get
                Return _IsBatchUpdating
            End Get
            Set
                ' Clearing the flag does not start a recalculation by itself; after a batch,
                ' results only change on the next RecalculateDiagnosis or triggering event.
                _IsBatchUpdating = value
            End Set
        End Property

#End Region

#Region " Constructor "

        ''' <summary>
        ''' The default initializations.
        ''' </summary>
        ''' <remarks>We need to add exchangers to a list only after a TargetingTool is added to at least one IUnit.</remarks>
        Public Sub New()
            ' Unlike the network constructor, this one attaches no event handlers; ReadXml
            ' attaches them once deserialization has replaced the collections.
            ' _NoEffluentTargetingResults stays Nothing and IncludeEffluent starts True.
            MyBase.New()
            _BaseList = New ObservableCollection(Of Guid)
            _TargetingResults = New TargetingResults
            _DiagnosisList = New List(Of ExchangerDiagnosis)
            _IgnoreList = New ObservableCollection(Of Guid)
            _FilteredList = New CustomList(Of Guid)
            _IncludeEffluent = True
            _IsBatchUpdating = False
        End Sub

        ''' <summary>
        ''' The default initializations after the TargetingTool is added to at least one IUnit.
        ''' </summary>
        ''' <remarks>Here we add exchangers.</remarks>
        Public Sub New(ByVal network As ANetwork)
            MyBase.New(network)
            _BaseList = New ObservableCollection(Of Guid)
            _TargetingResults = New TargetingResults
            _DiagnosisList = New List(Of ExchangerDiagnosis)
            _IgnoreList = New ObservableCollection(Of Guid)
            _FilteredList = New CustomList(Of Guid)

            'When Showing Effluent we ignore de effluent.
            _IncludeEffluent = True
            _IsBatchUpdating = False
            ' Handlers are attached last, after the base list, ignore list and results object
            ' exist, so AddEventHandlers can subscribe to all three.
            AddEventHandlers()

        End Sub

        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        ''' <param name="targetsTool">The existing targets tool.</param>
        Private Sub New(ByVal targetsTool As TargetingTool)
            ' The source's _TargetingResults must not be Nothing, since Clone is called on it.
            ' _NoEffluentTargetingResults is not copied. BaseList and IgnoreList get new
            ' collections with the same IDs, and each diagnosis entry is copied.
            MyBase.New(targetsTool)

            ' The batch flag is copied, so a tool cloned during a batch also refuses to
            ' recalculate until the flag is cleared on the copy.
            _IsBatchUpdating = targetsTool._IsBatchUpdating

            ' Clone is called on the results object and the filtered list, so these two fields do
            ' not share the source's references.
            _TargetingResults = DirectCast(targetsTool._TargetingResults.Clone, TargetingResults)
            _FilteredList = DirectCast(targetsTool._FilteredList.Clone, CustomList(Of Guid))

            'When Showing Effluent we ignore de effluent.
            _IncludeEffluent = targetsTool._IncludeEffluent

            _DiagnosisList = New List(Of ExchangerDiagnosis)
            For Each exchanger As ExchangerDiagnosis In targetsTool._DiagnosisList
                _DiagnosisList.Add(New ExchangerDiagnosis(exchanger))
            Next

            _IgnoreList = New ObservableCollection(Of Guid)
            For Each Id As Guid In targetsTool.IgnoreList
                _IgnoreList.Add(Id)
            Next

            _BaseList = New ObservableCollection(Of Guid)
            For Each ID As Guid In targetsTool.BaseList
                _BaseList.Add(ID)
            Next


            ' The copy starts with IsUpdating False, so HandlePropertyChanged and
            ' OnNetworkItemsCollectionChanged handle events on it straight away.
            Me.IsUpdating = False

            ' Subscribes the copy to its own new collections; the source keeps its own
            ' subscriptions.
            AddEventHandlers()
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Register to data bound events to handle happening from UI user interaction.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub AddEventHandlers()
            ' Removing first means that calling this method again, as the copy constructor and
            ' ReadXml do, does not attach a second handler. HandlePropertyChanged is attached both
            ' to this object and to the network, so it receives property names from either source.
            RemoveEventHandlers()
            AddHandler PropertyChanged, AddressOf Me.HandlePropertyChanged
            If Network IsNot Nothing Then AddHandler Me.Network.PropertyChanged, AddressOf Me.HandlePropertyChanged

            If Not _BaseList Is Nothing Then AddHandler _BaseList.CollectionChanged, AddressOf HandleBaseListExchangersCollectionChanged
            ' Property changes inside the results object are forwarded as notifications of this
            ' tool. Only the object held in the field at the time of this call is subscribed.
            If Not _TargetingResults Is Nothing Then AddHandler _TargetingResults.PropertyChanged, AddressOf HandleDiagnosisResultsPropertyChanged
            If Not _IgnoreList Is Nothing Then AddHandler _IgnoreList.CollectionChanged, AddressOf HandleIgnoreListExchangersCollectionChanged
        End Sub

        ' This method is an alternate to the old one. It is implemented on research to do a faster diagnosis implementation.
        Private Shared Sub CalculateCrossPinch( _
            ByVal unit As IUnit, _
            ByVal temperatureHotIn As Decimal, _
            ByVal temperatureHotOut As Decimal, _
            ByVal temperatureColdIn As Decimal, _
            ByVal temperatureColdOut As Decimal, _
            ByVal deltaTemperatureMinimum As Decimal, _
            ByVal pinchTemperature As Decimal)

            'Throw an exception error if the unit is not initilized
            If unit Is Nothing Then Throw New ArgumentNullException("unit", "Unit parameter is null in call to CalculateInneficiency")

            'Check for valid inlet and outlet temperatures.
            If Not ValidateTemperatures(temperatureHotIn, temperatureHotOut, temperatureColdIn, temperatureColdOut, pinchTemperature) Then
                ' Any temperature, including the pinch, that is not a valid number or lies below
                ' -273 °C gives a zero cross-pinch instead of an exception. The minimum approach
                ' temperature is not checked at this point.
                unit.CrossPinch = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                Return
            End If

            ' The unit's own Duty is the load that the function overload below spreads over the
            ' hot and cold spans.
            unit.CrossPinch = CalculateCrossPinch( _
                temperatureHotIn, temperatureHotOut, temperatureColdIn, _
                temperatureColdOut, deltaTemperatureMinimum, pinchTemperature, unit.Duty)

        End Sub

        ''' <summary>
        ''' Validates the temperatures, applies the individual-DT shift and stores the result of the
        ''' function overload of the same name in unit.CrossPinch. Either group may be Nothing; the
        ''' function then leaves that side's contribution at zero.
        ''' </summary>
        Private Shared Sub CalculateCrossPinchNew(ByVal unit As IUnit, ByVal hotGroup As StreamGroup, ByVal coldGroup As StreamGroup, ByVal temperatureHotIn As Decimal, ByVal temperatureHotOut As Decimal, ByVal temperatureColdIn As Decimal, ByVal temperatureColdOut As Decimal, deltaTemperatureMinimum As Decimal, _
                                        ByVal deltaTemperature As Decimal, ByVal pinchTemperature As Decimal, ByVal hotSplitRatio As Decimal, ByVal coldsplitRatio As Decimal, _
                                        ByVal isUtility As Boolean, ByVal isIndividualDT As Boolean)

            'Throw an exception error if the unit is not initilized
            If unit Is Nothing Then Throw New ArgumentNullException("unit", String.Format("Unit parameter is null in call to CalculateInneficiency"))


            'Check for valid inlet and outlet temperatures.
            If Not ValidateTemperatures(temperatureHotIn, temperatureHotOut, temperatureColdIn, temperatureColdOut, pinchTemperature) Then
                unit.CrossPinch = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                Return
            End If

            ' In individual-DT mode the hot inlet and outlet are raised and the cold ones lowered
            ' by deltaTemperature before the measurement. Example: with deltaTemperature 5, hot
            ' 145/75 becomes 150/80 and cold 35/115 becomes 30/110. For an EnvironmentConnector
            ' the cold side is kept as passed.
            If isIndividualDT Then
                'In the case of individual DT, the hot group DT should be applied to the cold group.
                temperatureHotIn += deltaTemperature
                temperatureHotOut += deltaTemperature
                'Ignore DT contribution if cold group is an EnvironmentConnector.
                If Not TypeOf unit Is EnvironmentConnector Then
                    temperatureColdIn -= deltaTemperature
                    temperatureColdOut -= deltaTemperature
                End If
            End If

            unit.CrossPinch = CalculateCrossPinchNew(hotGroup, coldGroup, temperatureHotIn, temperatureHotOut, _
                                                  temperatureColdIn, temperatureColdOut, deltaTemperatureMinimum, _
                                                  deltaTemperature, pinchTemperature, hotSplitRatio, coldsplitRatio, isUtility, isIndividualDT)
        End Sub

        ''' <summary>
        ''' Spreads the unit duty linearly over each side's span. Duty divided by the span gives a
        ''' load per degree, which is multiplied by the part of the span above (overhead) or below
        ''' (excess) the pinch shifted by half the minimum DT. Overhead terms are floored at 0 and
        ''' excess terms capped at 0. Example: Duty 100 kW, hot 150 to 50, cold 30 to 130, DTmin 10,
        ''' pinch 100: hot overhead 1 × 45 = 45, cold overhead 1 × 35 = 35, both excess terms 0,
        ''' result 10 kW.
        ''' </summary>
        Private Shared Function CalculateCrossPinch(ByVal temperatureHotIn As Decimal, ByVal temperatureHotOut As Decimal, ByVal temperatureColdIn As Decimal, ByVal temperatureColdOut As Decimal, deltaTemperatureMinimum As Decimal, ByVal pinchTemperature As Decimal, _
                                                    ByVal Duty As ThermalLoad.HeatLoad) As ThermalLoad.HeatLoad
            Try
                If Not IsValidNumber(temperatureHotIn) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                If Not IsValidNumber(temperatureHotOut) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                If Not IsValidNumber(temperatureColdIn) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                If Not IsValidNumber(temperatureColdOut) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                If Not IsValidNumber(deltaTemperatureMinimum) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                If Not IsValidNumber(pinchTemperature) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                ' An invalid input returns zero rather than raising; the Try block also turns any
                ' calculation error into zero after logging it.
                If Not UnitUtil.IsValidNumber(Duty) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)

                Dim l_RemainingOverheadHot As Decimal
                Dim l_RemainingOverheadCold As Decimal
                Dim l_RemainingExcessHot As Decimal
                Dim l_RemainingExcessCold As Decimal


                ' Each term is computed only when both differences pass IsValidDenominator, and is
                ' 0 otherwise. And (not AndAlso) evaluates both checks, but the If operator
                ' evaluates only the branch it selects, so no division by the span is attempted
                ' when a check fails.
                l_RemainingOverheadHot = CType(If(IsValidDenominator(temperatureHotIn - temperatureHotOut) And _
                                                   IsValidDenominator(temperatureHotIn - pinchTemperature - (deltaTemperatureMinimum / 2D)), _
                                                   Math.Max((Duty.Value(ThermalLoad.HeatLoad.Unit.KiloWatt) / (temperatureHotIn - temperatureHotOut)) * (temperatureHotIn - pinchTemperature - (deltaTemperatureMinimum / 2D)), 0D), 0D), Decimal)
                l_RemainingOverheadCold = CType(If(IsValidDenominator(temperatureColdOut - temperatureColdIn) And _
                                                    IsValidDenominator(temperatureColdOut - pinchTemperature + (deltaTemperatureMinimum / 2D)), _
                                                    Math.Max((Duty.Value(ThermalLoad.HeatLoad.Unit.KiloWatt) / (temperatureColdOut - temperatureColdIn)) * (temperatureColdOut - pinchTemperature + (deltaTemperatureMinimum / 2D)), 0D), 0D), Decimal)
                l_RemainingExcessHot = CType(If(IsValidDenominator(temperatureHotIn - temperatureHotOut) And _
                                                 IsValidDenominator(pinchTemperature + (deltaTemperatureMinimum / 2D) - temperatureHotOut), _
                                                 Math.Min((Duty.Value(ThermalLoad.HeatLoad.Unit.KiloWatt) / (temperatureHotIn - temperatureHotOut)) * (pinchTemperature + (deltaTemperatureMinimum / 2D) - temperatureHotOut), 0D), 0D), Decimal)
                l_RemainingExcessCold = CType(If(IsValidDenominator(temperatureColdOut - temperatureColdIn) And _
                                                  IsValidDenominator(pinchTemperature - (deltaTemperatureMinimum / 2D) - temperatureColdIn), _
                                                  Math.Min((Duty.Value(ThermalLoad.HeatLoad.Unit.KiloWatt) / (temperatureColdOut - temperatureColdIn)) * (pinchTemperature - (deltaTemperatureMinimum / 2D) - temperatureColdIn), 0D), 0D), Decimal)

                Return New ThermalLoad.HeatLoad( _
                    l_RemainingOverheadHot - l_RemainingOverheadCold + l_RemainingExcessHot - l_RemainingExcessCold, _
                    HeatLoad.Unit.KiloWatt)
            Catch ex As Exception
                ' The error is recorded with ExceptionAppend and reported as zero cross-pinch, so
                ' one bad unit does not stop the caller's loop over units.
                ExceptionAppend(ex)
                Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            End Try
        End Function

        ''' <summary>
        ''' Measures the heat each stream group carries across the shifted pinch inside this unit's
        ''' temperature window. It uses MCp × split ratio × clipped span rather than the unit duty.
        ''' Hot groups count the part above the hot-side pinch; cold groups count the part below the
        ''' cold-side pinch in the utility branch and the part above it otherwise. The result is hot
        ''' minus cold.
        ''' </summary>
        Private Shared Function CalculateCrossPinchNew(ByVal hotgroup As StreamGroup, ByVal coldGroup As StreamGroup, ByVal temperatureHotIn As Decimal, ByVal temperatureHotOut As Decimal, ByVal temperatureColdIn As Decimal, ByVal temperatureColdOut As Decimal, deltaTemperatureMinimum As Decimal, ByVal deltaTemperature As Decimal, ByVal pinchTemperature As Decimal, ByVal hotSplitRatio As Decimal, ByVal coldsplitRatio As Decimal, _
                                                    ByVal isUtility As Boolean, ByVal isIndividualDT As Boolean) As ThermalLoad.HeatLoad
            ' Only the temperatures are checked. Groups, split ratios and DT are used as passed,
            ' and a Nothing group leaves its Decimal total at 0.
            If Not IsValidNumber(temperatureHotIn) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            If Not IsValidNumber(temperatureHotOut) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            If Not IsValidNumber(temperatureColdIn) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            If Not IsValidNumber(temperatureColdOut) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            If Not IsValidNumber(deltaTemperatureMinimum) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            If Not IsValidNumber(pinchTemperature) Then Return New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)

            Dim l_RemainingOverheadHot As Decimal
            Dim l_RemainingOverheadCold As Decimal
            Dim l_RemainingExcessHot As Decimal
            Dim l_RemainingExcessCold As Decimal
            Dim tempIn As Decimal
            Dim tempOut As Decimal
            Dim pinchTemp As Decimal
            Dim mcp As Decimal


            ' Hot-side pinch: pinch + DT in individual mode, pinch + DT/2 otherwise. Example:
            ' pinch 100 and DT 10 give 110 or 105.
            If hotgroup IsNot Nothing Then
                If isIndividualDT Then
                    pinchTemp = pinchTemperature + deltaTemperature
                Else
                    pinchTemp = pinchTemperature + (deltaTemperature / 2)
                End If
                ' isUtility is True when CalculateDiagnosisExchangers has a cold utility side or
                ' has set includeShowEffluent. In that branch the lower end of each span is raised
                ' to both the pinch and the unit's hot outlet before measuring.
                If isUtility Then
                    'Check if hot stream group is a utility streamgroup
                    If hotgroup.Segments.Count > 1 Then
                        ' A hot segment runs from InitialTemperature at the top down to
                        ' FinalTemperature. Its top is cut to the unit's hot inlet, its bottom is
                        ' raised to the pinch and to the unit's outlet, and only a non-negative
                        ' span counts. Example: segment 180 to 60, MCp 2 kW/°C, split 0.5, unit
                        ' 150 to 80, pinch side 105: span 150 − 105 = 45, adding 2 × 0.5 × 45 = 45
                        ' kW.
                        For Each stream As Stream In hotgroup.Segments
                            tempIn = stream.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                            tempOut = stream.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                            If tempOut > temperatureHotIn Then
                                tempOut = temperatureHotIn
                            End If
                            If tempIn < pinchTemp Then
                                tempIn = pinchTemp
                            End If
                            If tempIn < temperatureHotOut Then
                                tempIn = temperatureHotOut
                            End If
                            If tempOut > pinchTemp Then
                                If tempIn > temperatureHotIn Then
                                    Continue For
                                ElseIf tempIn > tempOut Then
                                    Continue For
                                Else
                                    l_RemainingOverheadHot += ((stream.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * hotSplitRatio) * (tempOut - tempIn))
                                End If

                            End If
                        Next
                        ' The utility total is floored at zero after all segments are summed.
                        l_RemainingOverheadHot = Math.Max(l_RemainingOverheadHot, 0)
                    Else
                        ' A single-segment group uses the group's own temperatures and MCp with
                        ' the same clamping; nothing is counted unless the clipped top lies above
                        ' the pinch.
                        tempIn = hotgroup.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                        tempOut = hotgroup.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                        If tempOut > temperatureHotIn Then
                            tempOut = temperatureHotIn
                        End If
                        If tempIn < pinchTemp Then
                            tempIn = pinchTemp
                        End If
                        If tempIn < temperatureHotOut Then
                            tempIn = temperatureHotOut
                        End If
                        If tempOut > pinchTemp Then
                            l_RemainingOverheadHot = Math.Max(((hotgroup.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * hotSplitRatio) * (tempOut - tempIn)), 0)
                        Else
                            l_RemainingOverheadHot = 0
                        End If
                    End If
                Else
                    ' Non-utility segments whose clipped top is below the unit's hot outlet are
                    ' skipped. The bottom is raised to the outlet and then to the pinch, and a
                    ' segment whose bottom ends above its top adds nothing.
                    If hotgroup.Segments.Count > 1 Then
                        For Each stream As Stream In hotgroup.Segments
                            tempIn = stream.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                            tempOut = stream.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                            If tempOut > temperatureHotIn Then
                                tempOut = temperatureHotIn
                            End If
                            If tempOut > pinchTemp Then
                                If tempOut < temperatureHotOut Then
                                    Continue For
                                ElseIf tempIn < temperatureHotOut Then
                                    tempIn = temperatureHotOut
                                End If
                                If tempIn < pinchTemp Then
                                    tempIn = pinchTemp
                                End If
                                If tempIn > tempOut Then
                                    Continue For
                                Else
                                    l_RemainingOverheadHot += ((stream.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * hotSplitRatio) * (tempOut - tempIn))
                                End If

                            End If
                        Next
                    Else
                        ' Single non-utility hot group: the same window and pinch clamping as the
                        ' utility case, but the product is stored without a floor at zero.
                        tempIn = hotgroup.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                        tempOut = hotgroup.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                        If tempOut > temperatureHotIn Then
                            tempOut = temperatureHotIn
                        End If
                        If tempIn < pinchTemp Then
                            tempIn = pinchTemp
                        End If
                        If tempIn < temperatureHotOut Then
                            tempIn = temperatureHotOut
                        End If
                        If tempOut > pinchTemp Then
                            l_RemainingOverheadHot = ((hotgroup.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * hotSplitRatio) * (tempOut - tempIn))
                        End If
                    End If
                End If
            End If
            ' Cold-side pinch: pinch − DT in individual mode, pinch − DT/2 otherwise. Example:
            ' pinch 100 and DT 10 give 90 or 95.
            If coldGroup IsNot Nothing Then
                If isIndividualDT Then
                    pinchTemp = pinchTemperature - deltaTemperature
                Else
                    pinchTemp = pinchTemperature - (deltaTemperature / 2)
                End If
                If isUtility Then
                    'Check if cold stream group is a utility streamgroup
                    If coldGroup.Segments.Count > 1 Then
                        ' Cold segments run from InitialTemperature at the bottom up to
                        ' FinalTemperature. They are first cut to the unit's cold window, segments
                        ' starting above the pinch are dropped, and the remaining ends are clamped
                        ' to the pinch before the span is taken.
                        For Each stream As Stream In coldGroup.Segments
                            tempIn = stream.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                            tempOut = stream.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                            If tempOut > temperatureColdOut Then
                                tempOut = temperatureColdOut
                            End If
                            If tempIn < temperatureColdIn Then
                                tempIn = temperatureColdIn
                            End If
                            If tempIn > pinchTemp Then
                                Continue For
                            End If

                            If tempOut > pinchTemp Then
                                tempOut = pinchTemp
                            End If
                            If tempIn < pinchTemp Then
                                tempIn = pinchTemp
                            End If
                            If tempIn > tempOut Then
                                Continue For
                            Else
                                l_RemainingOverheadCold += ((stream.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * coldsplitRatio) * (tempOut - tempIn))
                            End If

                        Next
                        l_RemainingOverheadCold = Math.Max(l_RemainingOverheadCold, 0)
                    Else
                        ' For a single cold utility group the top is cut down to the pinch, so the
                        ' part of the window below the pinch is counted. Example: group 20 to 140,
                        ' window 30 to 130, pinch side 95: span 95 − 30 = 65, times MCp and split.
                        tempIn = coldGroup.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                        tempOut = coldGroup.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                        If tempOut > temperatureColdOut Then
                            tempOut = temperatureColdOut
                        End If
                        If tempIn < temperatureColdIn Then
                            tempIn = temperatureColdIn
                        End If
                        If tempOut > pinchTemp Then
                            tempOut = pinchTemp
                        End If
                        If tempIn < pinchTemp Then
                            l_RemainingOverheadCold = Math.Max(((coldGroup.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * coldsplitRatio) * (tempOut - tempIn)), 0)
                        End If
                    End If
                Else
                    If coldGroup.Segments.Count > 1 Then
                        ' Non-utility cold segments count the part above the cold-side pinch. A
                        ' segment is skipped when its clipped top is below the unit's cold inlet
                        ' or its bottom is above the unit's cold outlet; otherwise its bottom is
                        ' raised to the pinch and to the inlet.
                        For Each stream As Stream In coldGroup.Segments
                            tempIn = stream.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                            tempOut = stream.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                            If tempOut > temperatureColdOut Then
                                tempOut = temperatureColdOut
                            End If
                            If tempOut > pinchTemp Then
                                If tempOut < temperatureColdIn Then
                                    Continue For
                                ElseIf tempIn > temperatureColdOut Then
                                    Continue For
                                End If
                                If tempIn < pinchTemp Then
                                    tempIn = pinchTemp
                                End If
                                If tempIn < temperatureColdIn Then
                                    tempIn = temperatureColdIn
                                End If
                                If tempIn > tempOut Then
                                    Continue For
                                Else
                                    l_RemainingOverheadCold += ((stream.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * coldsplitRatio) * (tempOut - tempIn))
                                End If

                            End If
                        Next
                    Else
                        ' Single non-utility cold group: the part of the window above the pinch.
                        ' Example: group 20 to 140, window 30 to 130, pinch side 95: span 130 − 95
                        ' = 35, times MCp and split.
                        tempIn = coldGroup.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                        tempOut = coldGroup.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                        If tempOut > temperatureColdOut Then
                            tempOut = temperatureColdOut
                        End If
                        If tempIn < temperatureColdIn Then
                            tempIn = temperatureColdIn
                        End If
                        If tempIn < pinchTemp Then
                            tempIn = pinchTemp
                        End If
                        If tempOut > pinchTemp Then
                            l_RemainingOverheadCold = ((coldGroup.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * coldsplitRatio) * (tempOut - tempIn))
                        End If
                    End If
                End If
            End If

            'Find the duty values for the stream groups
            If hotgroup Is Nothing Then
                ' Without a hot group the absolute difference is returned, so the cold
                ' contribution alone comes back non-negative. With a hot group, hot minus cold
                ' keeps its sign.
                Return New ThermalLoad.HeatLoad(Math.Abs(l_RemainingOverheadHot - l_RemainingOverheadCold), HeatLoad.Unit.KiloWatt)
            Else
                Return New ThermalLoad.HeatLoad(l_RemainingOverheadHot - l_RemainingOverheadCold, HeatLoad.Unit.KiloWatt)
            End If
        End Function

        Public Overrides Function Clone() As Object
            ' Delegates to the private copy constructor, which decides which fields get new
            ' collections.
            Return (New TargetingTool(Me))
        End Function

        ''' <summary>
        ''' The base and ignore lists are compared position by position, so the same IDs in another
        ''' order make two tools unequal. FilteredList and the results object are compared only when
        ''' this object's field is not Nothing. _NoEffluentTargetingResults, the diagnosis list and
        ''' IncludeEffluent are not compared in this method.
        ''' </summary>
        Public Overloads Function Equals(ByVal value As TargetingTool) As Boolean Implements IEquatable(Of TargetingTool).Equals
            If value Is Nothing Then Return False
            If Not _FilteredList Is Nothing Then
                If Not _FilteredList.Equals(value.FilteredList) Then
                    Return False
                End If
            End If

            If Not _TargetingResults Is Nothing Then
                If Not _TargetingResults.Equals(value._TargetingResults) Then
                    Return False
                End If
            End If
            If Not _BaseList.Count.Equals(value._BaseList.Count) Then Return False
            For i = 0 To _BaseList.Count - 1
                If Not _BaseList(i).Equals(value._BaseList(i)) Then Return False
            Next
            If Not _IgnoreList.Count.Equals(value._IgnoreList.Count) Then Return False
            For i = 0 To _IgnoreList.Count - 1
                If Not _IgnoreList(i).Equals(value._IgnoreList(i)) Then Return False
            Next
            Return MyBase.Equals(value)
        End Function

        ''' <summary>
        ''' Calculates the Diagnostic List.
        ''' </summary>
        ''' <param name="filter">The Enum filter.</param>
        ''' <returns>The returned list can't contain exchangers that have been previosly considered but not after the diagnose made.</returns>
        ''' <remarks></remarks>
        Public Function CalculateDiagnosticList(ByVal filter As Parser.enumStreamDiagnosisFilter) As CustomList(Of Guid)
            ' Returns a copy of the filtered IDs, narrowed by the chosen filter; _FilteredList
            ' itself is only pruned of orphan and unsupported IDs. When _FilteredList is Nothing
            ' the result starts empty.
            Dim l_FilteredGuid As New CustomList(Of Guid)
            Dim l_Units As CustomObservableCollection(Of IUnit) = Network.GetIUnits
            Dim l_Unit As IUnit = Nothing

            If Not _FilteredList Is Nothing Then
                ' Walks backwards so RemoveAt does not shift items still to be visited. Example:
                ' removing index 3 of 5 leaves indices 0 to 2 where they were for the remaining
                ' steps.
                For i As Integer = _FilteredList.Count - 1 To 0 Step -1
                    'check the number of units in network vs those in the filtered base exchangers list and remove any orphan exchangers.
                    If Not Network.NetworkItems.ContainsKey(_FilteredList(i)) Then
                        _FilteredList.RemoveAt(i)
                    Else
                        'Remove any items which do not fit targeting scope.
                        If Not IsSupportedUpdateItem(Network.NetworkItems(_FilteredList(i)), GetAnalysisType(Network)) Then
                            _FilteredList.RemoveAt(i)
                        End If
                    End If
                Next
                l_FilteredGuid = CType(_FilteredList.Clone, CustomList(Of Guid))
            End If

            ' Recalculated before filtering, so both the _DiagnosisList walked below and the
            ' CrossPinch and MatchPenalty values read from the units reflect the current network.
            CalculateDiagnosisExchangers()

            Select Case filter
                ' Drops IDs whose unit has zero cross-pinch, and also drops EnvironmentConnector
                ' units while effluent is excluded. IDs without a diagnosis entry, or whose entry
                ' has no matching unit, stay in the result.
                Case Parser.enumStreamDiagnosisFilter.CrossPinch
                    For Each l_exchanger As ExchangerDiagnosis In _DiagnosisList
                        l_Unit = FindUnitInList(l_Units, l_exchanger.GUID)
                        If l_Unit IsNot Nothing Then
                            If l_Unit.CrossPinch.Value(ThermalLoad.HeatLoad.Unit.KiloWatt, 1).Equals(0) And l_FilteredGuid.Contains(l_exchanger.GUID) Then
                                l_FilteredGuid.Remove(l_exchanger.GUID)
                            End If
                            If Not _IncludeEffluent Then
                                If TypeOf l_Unit Is EnvironmentConnector Then
                                    l_FilteredGuid.Remove(l_exchanger.GUID)
                                End If
                            End If
                            l_Unit = Nothing
                        End If
                    Next

                ' Same rule using MatchPenalty. CalculateDiagnosisExchangers writes MatchPenalty,
                ' as zero, only in its no-pinch branch, so elsewhere the value already on the unit
                ' decides.
                Case Parser.enumStreamDiagnosisFilter.MatchPenalty
                    For Each l_exchanger As ExchangerDiagnosis In _DiagnosisList
                        l_Unit = FindUnitInList(l_Units, l_exchanger.GUID)
                        If l_Unit IsNot Nothing Then
                            If l_Unit.MatchPenalty.Value(ThermalLoad.HeatLoad.Unit.KiloWatt, 1).Equals(0) And l_FilteredGuid.Contains(l_exchanger.GUID) Then
                                l_FilteredGuid.Remove(l_exchanger.GUID)
                            End If
                            If Not _IncludeEffluent Then
                                If TypeOf l_Unit Is EnvironmentConnector Then
                                    l_FilteredGuid.Remove(l_exchanger.GUID)
                                End If
                            End If
                            l_Unit = Nothing
                        End If
                    Next
            End Select
            l_Units.Dispose()

            Return l_FilteredGuid
        End Function

        Private Function FilterEffluentExchangers(ByVal units As IList(Of IUnit)) As List(Of IUnit)
            Return FilterEffluentExchangers(Me.Network, units)
        End Function

        ''' <summary>
        ''' Removes from the given list, in place, every EnvironmentConnector and every unit with
        ''' both streams present that IsExchangerContainUnmatchedEffluent reports. The return value
        ''' is the same list object cast to List, so the caller must pass a List(Of IUnit) or the
        ''' cast raises.
        ''' </summary>
        Private Shared Function FilterEffluentExchangers(ByVal network As ANetwork, ByVal units As IList(Of IUnit)) As List(Of IUnit)

            If units Is Nothing Then Throw New ArgumentNullException("units", "Units parametre is null is call to FilterEffluentExchangers")

            Dim HotStreamInfoWoEffluent As PinchStreamInfo
            Dim ColdStreamInfoWoEffluent As PinchStreamInfo
            Dim l_Stream As PinchStream

            'First filter based on showEffluent attribute.
            For i = units.Count - 1 To 0 Step -1
                If TypeOf units(i) Is EnvironmentConnector Then
                    units.RemoveAt(i)
                Else
                    'Find inlet and outlet streams of the unit.
                    l_Stream = network.FindIUnitHotStream(units(i))
                    HotStreamInfoWoEffluent = New PinchStreamInfo(l_Stream, units(i).Duty, network.GetIUnitDTMin(units(i), True), True)
                    l_Stream = network.FindIUnitColdStream(units(i))
                    ColdStreamInfoWoEffluent = New PinchStreamInfo(l_Stream, units(i).Duty, network.GetIUnitDTMin(units(i), False), False)

                    ' Units missing their hot or cold stream are kept; only complete pairs are
                    ' tested for unmatched effluent.
                    If HotStreamInfoWoEffluent.Stream IsNot Nothing And ColdStreamInfoWoEffluent.Stream IsNot Nothing Then
                        'If a unit has one effluent side (inlet or outlet) then remove it.
                        If IsExchangerContainUnmatchedEffluent(HotStreamInfoWoEffluent, ColdStreamInfoWoEffluent) Then
                            units.RemoveAt(i)
                        End If
                    End If
                End If
            Next

            Return CType(units, List(Of IUnit))

        End Function

        ''' <summary>
        ''' Runs the pinch on the given stream infos with no effluent filtering. The argument is
        ''' cast to IList, and every call in this class passes a List.
        ''' </summary>
        Private Shared Function CalculatePinchWithEffluent(ByVal streams As IEnumerable(Of PinchStreamInfo), _
                                               ByVal globalDT As Units.DeltaTemperature, _
                                               ByVal isIndividualDT As Boolean) As DllCanPinch
            Dim l_DllCanPinch = New DllCanPinch(False)

            l_DllCanPinch.Calculus(globalDT, CType(streams, IList(Of PinchStreamInfo)), isIndividualDT)
            Return l_DllCanPinch
        End Function

        ''' <summary>
        ''' Heat-exchanger mode: both sides of each listed unit except environment, loss and gain
        ''' units, skipping units with an unmatched effluent side and any side that fails
        ''' ValidateStream. Streams mode: only ProcessStreamGroup items, each entered with Nothing
        ''' as its duty.
        ''' </summary>
        Private Shared Function CalculatePinchWithoutEffluentOld(ByVal units As IEnumerable(Of ExchangerDiagnosis), _
                                               ByVal network As ANetwork) As DllCanPinch
            If units Is Nothing Or network Is Nothing Then Return New DllCanPinch(False)

            Dim PinchStreams As New List(Of PinchStreamInfo)
            Dim l_DllCanPinch = New DllCanPinch(False)

            ' ignore items impacting the Pinch calculus like heatgains /losses / external heat sources/ sinks / 
            If GetAnalysisType(network) = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                Dim HotStreamInfoWoEffluent As PinchStreamInfo
                Dim ColdStreamInfoWoEffluent As PinchStreamInfo
                Dim l_Stream As PinchStream
                Dim l_unit As IUnit

                For Each l_exchangerDiag As ExchangerDiagnosis In units
                    l_unit = GetIUnit(l_exchangerDiag.GUID, network)
                    If l_unit IsNot Nothing Then
                        If TypeOf l_unit Is EnvironmentConnector Or TypeOf l_unit Is EnergyLossConnector Or _
                                TypeOf l_unit Is EnergyGainConnector Then Continue For

                        'Find inlet and outlet streams of the unit.
                        l_Stream = network.FindIUnitHotStream(l_unit)
                        HotStreamInfoWoEffluent = New PinchStreamInfo(l_Stream, l_unit.Duty, network.GetIUnitDTMin(l_unit, True), True)
                        l_Stream = network.FindIUnitColdStream(l_unit)
                        ColdStreamInfoWoEffluent = New PinchStreamInfo(l_Stream, l_unit.Duty, network.GetIUnitDTMin(l_unit, False), False)

                        'If a unit has one effluent side (inlet or outlet) then remove it.
                        If Not IsExchangerContainUnmatchedEffluent(HotStreamInfoWoEffluent, ColdStreamInfoWoEffluent) Then
                            If ValidateStream(HotStreamInfoWoEffluent.Stream) Then
                                PinchStreams.Add(HotStreamInfoWoEffluent)
                            End If
                            If ValidateStream(ColdStreamInfoWoEffluent.Stream) Then
                                PinchStreams.Add(ColdStreamInfoWoEffluent)
                            End If
                        Else
                        End If
                    End If
                Next
            Else
                Dim nitem As INetworkItem = Nothing
                Dim l_Stream As PinchStream
                For Each l_exchangerDiag As ExchangerDiagnosis In units
                    ' Every entry must refer to an ID present in NetworkItems, because the indexer
                    ' is read without a ContainsKey check.
                    nitem = network.NetworkItems(l_exchangerDiag.GUID)
                    If TypeOf nitem Is PinchStream Then
                        l_Stream = DirectCast(nitem, PinchStream)
                        If TypeOf l_Stream Is ProcessStreamGroup Then
                            Dim streamGroupInfo As New PinchStreamInfo(l_Stream, Nothing, l_Stream.DTMin, (l_Stream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot))
                            PinchStreams.Add(streamGroupInfo)
                        End If
                    End If
                Next
            End If

            l_DllCanPinch.Calculus(network.GlobalDt, PinchStreams, network.DTMinType = DTMinType.IndividualContribution)
            Return l_DllCanPinch
        End Function

        ''' <summary>
        ''' Builds the streams with GenerateStreamsList and includeUnmatchedEffluent False. In
        ''' heat-exchanger mode that function takes its units from the network rather than from the
        ''' given list, which only has to be non-Nothing; effluent groups are trimmed inside
        ''' GenerateValidStreamInfo.
        ''' </summary>
        Private Shared Function CalculatePinchWithoutEffluentNew(ByVal units As IEnumerable(Of ExchangerDiagnosis), _
                                               ByVal network As ANetwork) As DllCanPinch
            Dim l_DllCanPinch = New DllCanPinch(False)
            Dim PinchStreams = GenerateStreamsList(network, units, False)
            l_DllCanPinch.Calculus(network.GlobalDt, PinchStreams, network.DTMinType = DTMinType.IndividualContribution)
            Return l_DllCanPinch
        End Function

        ''' <summary>
        ''' Rebuilds _DiagnosisList from scratch and writes CrossPinch onto each diagnosed unit. It
        ''' first runs the pinch on all valid stream groups; if a pinch exists, it evaluates each
        ''' candidate unit against it, and in streams mode it adds one entry per valid stream
        ''' instead. Any exception is logged through ExceptionAppend, and the list keeps whatever
        ''' entries were added before the failure.
        ''' </summary>
        Public Sub CalculateDiagnosisExchangers()
            If Network Is Nothing Then Return
            ' Decimal locals set to Nothing start at 0; pinch starts at Decimal.MaxValue until the
            ' pinch result is read.
            Dim HotSupply As Decimal = Nothing
            Dim HotTarget As Decimal = Nothing
            Dim ColdSupply As Decimal = Nothing
            Dim ColdTarget As Decimal = Nothing
            Dim HotSupplyOld As Decimal = Nothing
            Dim HotTargetOld As Decimal = Nothing
            Dim ColdSupplyOld As Decimal = Nothing
            Dim ColdTargetOld As Decimal = Nothing
            Dim pinch As Decimal = Decimal.MaxValue
            Dim HotStreamInfo As PinchStreamInfo
            Dim ColdStreamInfo As PinchStreamInfo
            Dim HotStream As PinchStream
            Dim ColdStream As PinchStream
            Dim HotStreamName As String
            Dim ColdStreamName As String
            Dim l_unit As IUnit
            Dim minimumHotUtility As Decimal
            minimumHotUtility = Nothing
            Dim L_Streams As IList(Of PinchStreamInfo)
            Dim MinimumDT As Decimal


            Dim includeShowEffluent As Boolean = False
            Dim isEffluentShown As Boolean = False
            Dim l_FilteredBaseExchangers As IList(Of IUnit) = Nothing
            Dim l_ValideStreamInfo As New List(Of PinchStreamInfo)
            Dim pinchInfo As DllCanPinch = Nothing

            Try
                l_FilteredBaseExchangers = New List(Of IUnit)

                ' Heat-exchanger mode: a unit is a candidate only if it is listed in _BaseList, is
                ' not a heat gain or loss connector and has a duty above threshold.
                If AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                    Dim l_UnitCollection = Network.GetIUnits
                    For Each l_BaseExchanger As IUnit In l_UnitCollection
                        ' do not process gain losses here
                        If TypeOf l_BaseExchanger Is EnergyGainConnector OrElse _
                            TypeOf l_BaseExchanger Is EnergyLossConnector Then Continue For

                        'categorize only valid exchanger for the co
                        If _BaseList.Contains(l_BaseExchanger.GUID) And Not l_BaseExchanger.Duty.IsBelowThreshold Then
                            'Adding soultions to questionable case
                            l_FilteredBaseExchangers.Add(l_BaseExchanger)
                        End If
                    Next

                    If l_FilteredBaseExchangers Is Nothing Then
                        ' have to wait after the creation of the list
                        Exit Sub
                    End If
                    ' With effluent excluded, environment connectors and units with an unmatched
                    ' effluent side are dropped before the diagnosis loop.
                    ' FilterEffluentExchangers edits l_FilteredBaseExchangers in place.
                    If Not _IncludeEffluent Then
                        l_FilteredBaseExchangers = FilterEffluentExchangers(l_FilteredBaseExchangers)
                    End If
                    ' GenerateValidStreamInfo builds its streams from the network's process and
                    ' effluent groups that are not in _IgnoreList, and only checks the unit list
                    ' for Nothing. The pinch below therefore does not depend on which units were
                    ' filtered out above.
                    l_ValideStreamInfo = GenerateValidStreamInfo(l_FilteredBaseExchangers, Network, Me._IgnoreList)
                Else
                    ' Streams mode: every PinchStream item that is not in _IgnoreList, each
                    ' validated on its own.
                    Dim Streams As New List(Of PinchStream)
                    For Each ID As Guid In Network.NetworkItems.Keys
                        If TypeOf Network.NetworkItems(ID) Is PinchStream Then
                            If Me._IgnoreList.Contains(ID) Then
                                Continue For
                            Else
                                Streams.Add(CType(Network.NetworkItems(ID), PinchStream))
                            End If
                        Else
                            Continue For
                        End If
                    Next
                    l_ValideStreamInfo = GenerateValidStreamInfo(Streams)
                End If

                L_Streams = New List(Of PinchStreamInfo)(l_ValideStreamInfo)

                ' The following Pinch Calculation should not consider Heat Loss/ Gain as of Mai 2010
                pinchInfo = CalculatePinchWithEffluent(L_Streams, _
                                                          Network.GlobalDt, _
                                                          Network.DTMinType = DTMinType.IndividualContribution)

                ' The existing list is reused rather than replaced, so the reference returned by
                ' DiagnosisList stays the same object across recalculations.
                If _DiagnosisList Is Nothing Then
                    _DiagnosisList = New List(Of ExchangerDiagnosis)
                Else
                    ' Entries are disposed before the list is cleared. A clone made with the copy
                    ' constructor holds its own copies.
                    For Each Exchanger As ExchangerDiagnosis In _DiagnosisList
                        Exchanger.Dispose()
                    Next
                    _DiagnosisList.Clear()
                End If

                ' Both utility-usage temperatures at threshold is treated as the no-pinch case.
                ' Every candidate unit gets an entry with zero CrossPinch and zero MatchPenalty,
                ' and the method returns before any pinch value is read.
                If IsTreshold(pinchInfo.MinTemperatureForHotUtilityUsage) And IsTreshold(pinchInfo.MaxTemperatureForColdUtilityUsage) Then

                    ' There is no Pinch, all the exchangers are cross pinch.
                    If l_FilteredBaseExchangers Is Nothing Then Exit Sub
                    For Each l_exchanger As IUnit In l_FilteredBaseExchangers

                        ' True for units not in the ignore list; this value is what goes into the
                        ' entry's selectability argument below.
                        Dim Unselectable As Boolean = Not _IgnoreList.Contains(l_exchanger.GUID)

                        HotStream = Network.FindIUnitHotStream(l_exchanger)
                        HotStreamInfo = New PinchStreamInfo(HotStream, l_exchanger.Duty, Network.GetIUnitDTMin(l_exchanger, True), True)

                        ColdStream = Network.FindIUnitColdStream(l_exchanger)
                        ColdStreamInfo = New PinchStreamInfo(ColdStream, l_exchanger.Duty, Network.GetIUnitDTMin(l_exchanger, False), False)

                        If HotStreamInfo.Stream IsNot Nothing Then
                            HotStreamName = HotStreamInfo.Stream.Name
                        Else
                            HotStreamName = ""
                        End If
                        If ColdStreamInfo.Stream IsNot Nothing Then
                            ColdStreamName = ColdStreamInfo.Stream.Name
                        Else
                            If TypeOf l_exchanger Is EnvironmentConnector Then
                                ColdStreamName = ResourcesUtil.GetString(STR_ENVIRONMENT)
                            Else
                                ColdStreamName = ""
                            End If
                        End If
                        ' if there is no pinch then all Exchangers are considered as only heating or cooling 
                        l_exchanger.CrossPinch = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                        l_exchanger.MatchPenalty = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                        ' Entries added in this branch carry False for both effluent flags.
                        _DiagnosisList.Add(New ExchangerDiagnosis(l_exchanger, Unselectable, HotStreamInfo.Stream, ColdStreamInfo.Stream, False, False))

                    Next
                    Exit Sub
                End If

                ' A pinch is known only from this point on. A MinimumHotUtility at threshold is
                ' read as 0, and MinimumDT is overwritten per unit in the loop below.
                pinch = pinchInfo.PinchPoint
                minimumHotUtility = pinchInfo.MinimumHotUtility
                If IsTreshold(minimumHotUtility) Then minimumHotUtility = 0D
                MinimumDT = pinchInfo.DTMin


                If AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then

                    ' HOT AND COLD STREAMS TEMPERATURE
                    For Each l_unit In l_FilteredBaseExchangers
                        ' Pre-treatment
                        If BaseList.Contains(l_unit.GUID) And l_unit.IsValid Then
                            ' Reset for each unit. It becomes True when the hot side is a utility
                            ' stream or is missing; for such units the hot temperatures are later
                            ' replaced and CalculateCrossPinchNew takes its utility branch.
                            includeShowEffluent = False

                            'MINIMUM DELTA TEMPERATURE FOR THE CURRENT EXCHANGER / STREAM COMBINAISON

                            HotStream = Network.FindIUnitHotStream(l_unit)
                            HotStreamInfo = New PinchStreamInfo(HotStream, l_unit.Duty, Network.GetIUnitDTMin(l_unit, True), True)

                            'check if hot stream is part of a group too
                            If TypeOf HotStream Is Stream Then
                                ' A segment with a non-empty StreamGroupId found in the network
                                ' gets that group attached. CalculateCrossPinchNew reads
                                ' temperatures, MCp and segments from the attached group, not from
                                ' the stream itself.
                                Dim hotSegment = TryCast(HotStream, Stream)
                                If Not hotSegment.StreamGroupId.Equals(Guid.Empty) Then
                                    If Network.NetworkItems.ContainsKey(hotSegment.StreamGroupId) Then
                                        Dim o = TryCast(Network.NetworkItems(hotSegment.StreamGroupId), StreamGroup)
                                        HotStreamInfo.Group = o
                                    End If
                                End If
                            End If

                            ' HotTarget takes InitialTemperature and HotSupply FinalTemperature;
                            ' they go to CalculateCrossPinchNew as the hot inlet and outlet.
                            If (HotStreamInfo.Stream IsNot Nothing) AndAlso ValidateStream(HotStreamInfo.Stream) Then
                                HotStreamName = HotStreamInfo.Stream.Name
                                HotTarget = CType(HotStreamInfo.Stream.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)
                                HotSupply = CType(HotStreamInfo.Stream.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)

                                If TypeOf HotStreamInfo.Stream Is UtilityStream Then
                                    includeShowEffluent = True
                                End If
                            Else
                                HotStreamName = ""
                                ' In case of unit with a utility inlet stream - represented by a white triangle => temperatures are equal to 1000/999 C in case of hot utility or -100/-99 in case of cold util.
                                HotTarget = HOT_DUMMY_STREAM_INITIAL_TEMPERATURE
                                HotSupply = HOT_DUMMY_STREAM_FINAL_TEMPERATURE

                                includeShowEffluent = True
                            End If

                            ColdStream = Network.FindIUnitColdStream(l_unit)
                            ColdStreamInfo = New PinchStreamInfo(ColdStream, l_unit.Duty, Network.GetIUnitDTMin(l_unit, False), False)

                            'check if cold stream is part of a group too
                            If TypeOf ColdStream Is Stream Then
                                Dim coldSegment = TryCast(ColdStream, Stream)
                                If Not coldSegment.StreamGroupId.Equals(Guid.Empty) Then
                                    If Network.NetworkItems.ContainsKey(coldSegment.StreamGroupId) Then
                                        Dim o = TryCast(Network.NetworkItems(coldSegment.StreamGroupId), StreamGroup)
                                        ColdStreamInfo.Group = o
                                    End If
                                End If
                            End If

                            ' ColdTarget takes InitialTemperature and ColdSupply FinalTemperature;
                            ' they go on as the cold inlet and outlet.
                            If (ColdStreamInfo.Stream IsNot Nothing) AndAlso ValidateStream(ColdStreamInfo.Stream) Then
                                ColdStreamName = ColdStreamInfo.Stream.Name
                                ColdTarget = CType(ColdStreamInfo.Stream.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)
                                ColdSupply = CType(ColdStreamInfo.Stream.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)

                            Else
                                If TypeOf l_unit Is EnvironmentConnector Then
                                    ColdStreamName = ResourcesUtil.GetString(STR_ENVIRONMENT)
                                Else
                                    ColdStreamName = ""
                                End If
                                ' In case of unit with a utility inlet stream - represented by a white triangle => temperatures are equal to 1000/999 C in case of hot utility or -100/-99 in case of cold util.
                                ColdTarget = COLD_DUMMY_STREAM_INITIAL_TEMPERATURE
                                ColdSupply = COLD_DUMMY_STREAM_FINAL_TEMPERATURE
                            End If

                            ' Individual-DT shift example: hot DT 5 and cold DT 3 turn hot 150/80
                            ' into 145/75 and cold 30/110 into 33/113, and MinimumDT becomes 0. In
                            ' global mode MinimumDT is instead the smaller of the two stream DTs.
                            Dim individualDT As Boolean = Network.DTMinType = DTMinType.IndividualContribution
                            If individualDT Then
                                'Remove DT contribution if global DT definition is used for each stream.
                                MinimumDT = 0
                                HotTarget -= CType(HotStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius)
                                HotSupply -= CType(HotStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius)
                                'Ignore DT contribution when cold steam group is an Environment Connector.
                                If Not TypeOf l_unit Is EnvironmentConnector Then
                                    ColdTarget += CType(ColdStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius)
                                    ColdSupply += CType(ColdStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius)
                                End If
                            Else
                                'Smallest DT contribution for the exchanger and streams combination
                                MinimumDT = Math.Min(CType(HotStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius), CType(ColdStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius))
                            End If

                            'Stream Connected to Effluent or exchanger unit is connected to environment
                            isEffluentShown = IsExchangerContainUnmatchedEffluent(HotStreamInfo, ColdStreamInfo)

                            ' l_IsEffluentShown is True for an environment unit or when either
                            ' stream is flagged IsEffluent, independent of the unmatched test
                            ' stored in isEffluentShown; both flags go into the diagnosis entry.
                            Dim l_IsEffluentShown = False
                            'if the unit is environment it should be shown
                            If TypeOf l_unit Is EnvironmentConnector Then
                                l_IsEffluentShown = True
                            End If

                            'if the hot stream is connected to effluent then it should be shown
                            If (HotStreamInfo.Stream IsNot Nothing) AndAlso HotStreamInfo.Stream.IsEffluent Then
                                l_IsEffluentShown = True
                            End If

                            'if the cold stream is connected to effluent then it should be shown
                            If (ColdStreamInfo.Stream IsNot Nothing) AndAlso ColdStreamInfo.Stream.IsEffluent Then
                                l_IsEffluentShown = True
                            End If

                            ' Split ratios are stored as percentages. A valid value is divided by
                            ' 100, so 40 becomes 0.4, while a missing stream or an invalid value
                            ' leaves 1.
                            Dim l_AbsoluteSplitRatio As Decimal = 1D
                            Dim l_hotStream As Stream = TryCast(HotStreamInfo.Stream, Stream)
                            If (Not l_hotStream Is Nothing) AndAlso IsValidNumber(l_hotStream.AbsoluteSplitRatio) Then
                                l_AbsoluteSplitRatio = CDec(l_hotStream.AbsoluteSplitRatio / 100.0)
                            End If

                            Dim l_coldAbsoluteSplitRatio As Decimal = 1D
                            Dim l_coldStream As Stream = TryCast(ColdStreamInfo.Stream, Stream)
                            If (Not l_coldStream Is Nothing) AndAlso IsValidNumber(l_coldStream.AbsoluteSplitRatio) Then
                                l_coldAbsoluteSplitRatio = CDec(l_coldStream.AbsoluteSplitRatio / 100.0)
                            End If

                            ' No calculation done if pinch value does not exist (= no appropriate distribution)
                            If Not IsTreshold(pinchInfo.MinimumHotUtility) Then
                                'Calculate CrossPinch for stream connected to utility stream.
                                If (ColdStreamInfo.Stream IsNot Nothing) AndAlso TypeOf ColdStreamInfo.Stream Is UtilityStream Then
                                    ' Cold side is a utility. The cold inlet and outlet passed are
                                    ' -273 and -272, which pass ValidateTemperatures because only
                                    ' values below -273 fail. No cold group is given, the cold
                                    ' stream's DT is the shift, and isUtility is True.
                                    CalculateCrossPinchNew(l_unit, HotStreamInfo.Group, Nothing, HotTarget, HotSupply, -273D, -272D, _
                                                           MinimumDT, CType(ColdStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius), pinch, l_AbsoluteSplitRatio, l_coldAbsoluteSplitRatio, _
                                                           (TypeOf ColdStreamInfo.Stream Is UtilityStream), individualDT)
                                Else
                                    ' case of normal exchanger
                                    If includeShowEffluent Then
                                        ' For a hot utility or a missing hot side, the hot inlet
                                        ' and outlet become 2000 and 1999, replacing the values
                                        ' set earlier, and includeShowEffluent is passed as
                                        ' isUtility.
                                        HotTarget = 2000D
                                        HotSupply = 1999D
                                    End If
                                    CalculateCrossPinchNew(l_unit, HotStreamInfo.Group, ColdStreamInfo.Group, HotTarget, HotSupply, _
                                                           ColdTarget, ColdSupply, MinimumDT, CType(HotStreamInfo.DT, Units.DeltaTemperature).Value(Units.DeltaTemperature.Unit.Celsius), pinch, l_AbsoluteSplitRatio, l_coldAbsoluteSplitRatio, _
                                                           includeShowEffluent, individualDT)

                                    'Mark CrossPinch as undefined for exchangers in the ignore list
                                    If _IgnoreList.Contains(l_unit.GUID) Then
                                        l_unit.CrossPinch = New ThermalLoad.HeatLoad(Decimal.MaxValue, HeatLoad.Unit.KiloWatt)
                                    End If
                                End If
                            Else
                                ' When MinimumHotUtility is at threshold no cross-pinch is
                                ' computed, and zero is written.
                                l_unit.CrossPinch = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                            End If

                            ' Should not be taken into account in targeting.
                            ' Every exchangers not selectable will not be shown
                            Dim ShowEffluent As Boolean = False
                            Dim Selectable As Boolean = False


                            Selectable = Not _IgnoreList.Contains(l_unit.GUID)
                            ' A unit with neither stream gets no entry, although its CrossPinch
                            ' was already written above.
                            If HotStreamInfo.Stream Is Nothing And ColdStreamInfo.Stream Is Nothing Then
                                Continue For
                            Else
                                _DiagnosisList.Add(New ExchangerDiagnosis(l_unit, Selectable, HotStreamInfo.Stream, ColdStreamInfo.Stream, l_IsEffluentShown, isEffluentShown))
                            End If


                        End If
                    Next
                Else
                    ' One entry per valid stream, all selectable, with the effluent flag taken
                    ' from whether the stream is an EffluentStreamGroup; ignored streams were
                    ' already left out when the list was built.
                    Dim streamGroupInfo = CType(Nothing, PinchStream)
                    For Each streamInfo As PinchStreamInfo In l_ValideStreamInfo
                        streamGroupInfo = streamInfo.Stream
                        Dim Selectable As Boolean = True
                        Dim isEffluentGroup = TypeOf streamGroupInfo Is EffluentStreamGroup
                        _DiagnosisList.Add(New ExchangerDiagnosis(streamGroupInfo, Selectable, isEffluentGroup))
                    Next

                End If

            Catch ex As Exception
                ExceptionAppend(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Adjusts a stream-info list for a stream taken out of its group. A full stream (split
        ''' ratio 1) removes the group segments lying inside its range and adds back new segments
        ''' for the group's parts outside that range. A partial stream instead lowers the duty of
        ''' each overlapping segment's info by the share that stream carried. targetStream must be a
        ''' Stream, because AbsoluteSplitRatio is read from it straight away.
        ''' </summary>
        Protected Shared Sub RemoveHxAndCreateStreamSegments(ByVal targetStream As PinchStream, ByVal group As StreamGroup, ByVal streams As List(Of PinchStreamInfo))
            Dim targetStreamGroupInletTemp As Decimal
            Dim targetStreamGroupOutletTemp As Decimal
            Dim targetGroupSegments As New List(Of Stream)
            Dim targetStreamSeg As Stream = TryCast(targetStream, Stream)
            Dim targetStreamSplitRatio As Decimal = 1
            If IsValidNumber(targetStreamSeg.AbsoluteSplitRatio) Then
                targetStreamSplitRatio = CDec(targetStreamSeg.AbsoluteSplitRatio / 100.0D)
            End If
            ' Compared as Double; any ratio other than exactly 1, such as 0.6 or 1.2, counts as
            ' partial.
            Dim isPartialStream As Boolean = If(Convert.ToDouble(targetStreamSplitRatio) = 1, False, True)
            If targetStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                targetStreamGroupInletTemp = CType(targetStream.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)
                targetStreamGroupOutletTemp = CType(targetStream.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)

                ' For a hot target, a segment lies inside its range when it starts at or above the
                ' target's final temperature and ends at or below its initial temperature; the
                ' intersection keeps segments meeting both conditions.
                If group.Segments.Count > 1 Then
                    Dim sameInitialTemp = From s In group.Segments Where DirectCast(s.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) >= targetStreamGroupInletTemp
                    Dim sameFinalTemp = From s In group.Segments Where DirectCast(s.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) <= targetStreamGroupOutletTemp

                    targetGroupSegments = sameInitialTemp.Intersect(sameFinalTemp).ToList()
                Else
                    ' A single-segment group is represented by a clone carrying the group's GUID
                    ' and MCp, so the removal below matches infos registered under the group ID.
                    targetGroupSegments.Add(CType(group.Segments.First.Clone, Stream))
                    targetGroupSegments.First.GUID = group.GUID
                    targetGroupSegments.First.MCp = CType(group.MCp.Clone, Units.HeatCapacityFlowRate)
                End If

            Else
                targetStreamGroupInletTemp = CType(targetStream.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)
                targetStreamGroupOutletTemp = CType(targetStream.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)
                If group.Segments.Count > 1 Then
                    Dim sameInitialTemp = From s In group.Segments Where DirectCast(s.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) >= targetStreamGroupInletTemp
                    Dim sameFinalTemp = From s In group.Segments Where DirectCast(s.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) <= targetStreamGroupOutletTemp

                    targetGroupSegments = sameInitialTemp.Intersect(sameFinalTemp).ToList()
                Else
                    targetGroupSegments.Add(CType(group.Segments.First.Clone, Stream))
                    targetGroupSegments.First.GUID = group.GUID
                    targetGroupSegments.First.MCp = CType(group.MCp.Clone, Units.HeatCapacityFlowRate)
                End If
            End If

            ' Every info whose stream GUID equals one of the selected segments is removed; infos
            ' for other streams stay.
            If Not isPartialStream Then
                For Each segment As Stream In targetGroupSegments
                    streams.RemoveAll(Function(s) s.Stream.GUID.Equals(segment.GUID))
                Next
            End If

            Dim streamCollisionInletTemprature As Decimal
            Dim streamCollisionOutletTemperatuer As Decimal
            ' For each group segment that overlaps the target's range, the overlap is the span
            ' both share, and that segment's info gets duty = segment duty − segment MCp × ratio ×
            ' overlap. Example: hot segment 200 to 100 with duty 200 kW and MCp 2, target 150 to
            ' 120, ratio 0.5: overlap 150 − 120 = 30, new duty 200 − 2 × 0.5 × 30 = 170 kW.
            If isPartialStream Then
                'Updating streams duties for streams belonging to vitual group
                For Each segment As Stream In group.Segments
                    If targetStreamSeg Is Nothing Then Return
                    If CType(segment, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                        'Updating segment duty for options where the affected stream is on the hot side exchanger
                        If targetStreamSeg.FinalTemperature > segment.InitialTemperature Then
                            Continue For
                        ElseIf targetStreamSeg.InitialTemperature < segment.FinalTemperature Then
                            Continue For
                        End If
                        streamCollisionInletTemprature = Math.Min(segment.InitialTemperature.Value(Units.Temperature.Unit.Celsius), targetStreamSeg.InitialTemperature.Value(Units.Temperature.Unit.Celsius))
                        streamCollisionOutletTemperatuer = Math.Max(segment.FinalTemperature.Value(Units.Temperature.Unit.Celsius), targetStreamSeg.FinalTemperature.Value(Units.Temperature.Unit.Celsius))
                    ElseIf CType(segment, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                        If targetStreamSeg.FinalTemperature < segment.InitialTemperature Then
                            Continue For
                        ElseIf targetStreamSeg.InitialTemperature > segment.FinalTemperature Then
                            Continue For
                        End If
                        streamCollisionInletTemprature = Math.Min(segment.FinalTemperature.Value(Units.Temperature.Unit.Celsius), targetStreamSeg.FinalTemperature.Value(Units.Temperature.Unit.Celsius))
                        streamCollisionOutletTemperatuer = Math.Max(segment.InitialTemperature.Value(Units.Temperature.Unit.Celsius), targetStreamSeg.InitialTemperature.Value(Units.Temperature.Unit.Celsius))
                    End If

                    ' A zero or negative overlap leaves the info unchanged.
                    If streamCollisionInletTemprature - streamCollisionOutletTemperatuer > 0 Then
                        Dim streamIndex As Integer = FindStreamOrSegmentIndex(streams, segment)
                        If streamIndex > -1 Then
                            Dim l_streamInfo As PinchStreamInfo = streams(streamIndex)
                            Dim segmentMCp As Decimal = CType(segment.MCp, Units.HeatCapacityFlowRate).Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                            Dim streamCollisionDuty As Decimal = CType(segment.Duty, Units.HeatLoad).Value(Units.HeatLoad.Unit.KiloWatt) - _
                                (segmentMCp * targetStreamSplitRatio * (streamCollisionInletTemprature - streamCollisionOutletTemperatuer))
                            l_streamInfo.Duty = New Units.HeatLoad(streamCollisionDuty, Units.HeatLoad.Unit.KiloWatt)
                            ' The modified info is written back at its index, so the list holds
                            ' the updated duty whether PinchStreamInfo is a class or a structure.
                            streams(streamIndex) = l_streamInfo
                        End If
                    End If

                Next
            Else
                ' Full-stream case: the selected segment with the lowest InitialTemperature is
                ' cloned to stand for the remainder at the low end. First raises on an empty
                ' sequence, so at least one segment must lie inside the target's range.
                Dim HotStreamSeg As Stream = targetGroupSegments.OrderBy(Function(s) DirectCast(s.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)).First
                If HotStreamSeg IsNot Nothing Then
                    Dim newStreamSeg As Stream = CType(HotStreamSeg.Clone, Stream)
                    Dim segDuty As Decimal
                    Dim streamGroupMCp As Decimal
                    If targetStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                        streamGroupMCp = CType(newStreamSeg.MCp, Units.HeatCapacityFlowRate).Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                        ' Hot target: the clone's top becomes the target's final temperature, and
                        ' duty = MCp × ratio × (initial − final), with ratio 1 in this branch.
                        ' Example: clone 120 to 60 with MCp 2 and target final 90 becomes 90 to 60
                        ' with duty 60 kW.
                        newStreamSeg.InitialTemperature = New Units.Temperature(targetStreamGroupInletTemp, Units.Temperature.Unit.Celsius)
                        segDuty = streamGroupMCp * targetStreamSplitRatio * (CType(newStreamSeg.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) - CType(newStreamSeg.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius))
                    Else
                        streamGroupMCp = CType(newStreamSeg.MCp, Units.HeatCapacityFlowRate).Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                        ' Cold target: the clone's FinalTemperature is set to the target's
                        ' InitialTemperature and the duty uses final − initial.
                        newStreamSeg.FinalTemperature = New Units.Temperature(targetStreamGroupInletTemp, Units.Temperature.Unit.Celsius)
                        segDuty = streamGroupMCp * targetStreamSplitRatio * (CType(newStreamSeg.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) - CType(newStreamSeg.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius))

                    End If
                    ' Only a positive duty produces a new info, so a clone with no span left adds
                    ' nothing.
                    If segDuty > 0 Then
                        newStreamSeg.Duty = New Units.HeatLoad(segDuty, Units.HeatLoad.Unit.KiloWatt)
                        Dim streamInfo As New PinchStreamInfo(CType(newStreamSeg, PinchStream), newStreamSeg.Duty, targetStream.DTMin, (CType(newStreamSeg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot))
                        streams.Add(streamInfo)
                    End If
                End If
                ' The selected segment with the highest FinalTemperature is cloned for the
                ' remainder at the other end, with its opposite temperature set to the target's
                ' outlet; LastOrDefault gives Nothing on an empty selection.
                Dim ColdStreamSeg As Stream = targetGroupSegments.OrderBy(Function(s) DirectCast(s.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius)).LastOrDefault
                If ColdStreamSeg IsNot Nothing Then
                    Dim streamGroupMCp As Decimal
                    Dim segDuty As Decimal
                    Dim newStreamSeg As Stream = CType(ColdStreamSeg.Clone, Stream)
                    If targetStream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                        streamGroupMCp = CType(newStreamSeg.MCp, Units.HeatCapacityFlowRate).Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                        newStreamSeg.FinalTemperature = New Units.Temperature(targetStreamGroupOutletTemp, Units.Temperature.Unit.Celsius)
                        segDuty = streamGroupMCp * targetStreamSplitRatio * (CType(newStreamSeg.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) - CType(newStreamSeg.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius))
                    Else
                        streamGroupMCp = CType(newStreamSeg.MCp, Units.HeatCapacityFlowRate).Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                        newStreamSeg.InitialTemperature = New Units.Temperature(targetStreamGroupOutletTemp, Units.Temperature.Unit.Celsius)
                        segDuty = streamGroupMCp * targetStreamSplitRatio * (CType(newStreamSeg.FinalTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius) - CType(newStreamSeg.InitialTemperature, Units.Temperature).Value(Units.Temperature.Unit.Celsius))

                    End If
                    If segDuty > 0 Then
                        newStreamSeg.Duty = New Units.HeatLoad(segDuty, Units.HeatLoad.Unit.KiloWatt)
                        Dim streamInfo As New PinchStreamInfo(CType(newStreamSeg, PinchStream), newStreamSeg.Duty, targetStream.DTMin, (CType(newStreamSeg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot))
                        streams.Add(streamInfo)
                    End If
                End If

            End If

        End Sub


        ''' <summary>
        ''' Returns the index of the info whose stream has the segment's GUID, otherwise the index
        ''' of the first info whose stream is a group containing that segment, otherwise -1.
        ''' </summary>
        Private Shared Function FindStreamOrSegmentIndex(ByVal streams As List(Of PinchStreamInfo), ByVal segment As Stream) As Integer
            Dim streamIndex As Integer = streams.FindIndex(Function(s) s.Stream.GUID.Equals(segment.GUID))
            If streamIndex <= -1 Then
                For Each s As PinchStreamInfo In streams
                    Dim l_StreamGroup As StreamGroup = TryCast(s.Stream, StreamGroup)
                    If l_StreamGroup Is Nothing Then
                        Continue For
                    End If
                    If l_StreamGroup.Segments.Any(Function(seg) seg.GUID.Equals(segment.GUID)) Then
                        Return streams.IndexOf(s)
                    End If
                Next
            End If
            Return streamIndex

        End Function

        ''' <summary>
        ''' Builds one info per valid hot side and cold side of each unit, using the unit's duty. An
        ''' EnvironmentConnector with an invalid duty has its duty overwritten with a clone of its
        ''' hot stream's duty. A utility stream on either side is replaced by a new UtilityStream
        ''' whose type is set to HotUtility.
        ''' </summary>
        Private Shared Function GenerateValidStreamInfoOld(ByVal units As IEnumerable(Of IUnit), ByVal network As ANetwork) As List(Of PinchStreamInfo)
            Dim validstreams As New List(Of PinchStreamInfo)
            Dim l_stream As PinchStream = Nothing
            Dim l_pinchstream As PinchStreamInfo
            If units Is Nothing Or network Is Nothing Then Return validstreams

            For Each l_unit In units
                l_stream = network.FindIUnitHotStream(l_unit)
                If ValidateStream(l_stream) Then
                    If Not UnitUtil.IsValidNumber(l_unit.Duty) And TypeOf l_unit Is EnvironmentConnector Then
                        l_unit.Duty = CType(l_stream.Duty.Clone, Units.HeatLoad)
                    End If
                    l_pinchstream = New PinchStreamInfo(l_stream, l_unit.Duty, network.GetIUnitDTMin(l_unit, True), True)
                    If TypeOf l_stream Is UtilityStream Then
                        l_pinchstream.Stream = New UtilityStream(CType(l_stream, UtilityStream))
                        l_pinchstream.Stream.StreamType = HeatExchange.Stream.StreamType.enumStreamType.HotUtility
                    End If
                    validstreams.Add(l_pinchstream)

                End If
                l_stream = network.FindIUnitColdStream(l_unit)
                If ValidateStream(l_stream) Then
                    l_pinchstream = New PinchStreamInfo(l_stream, l_unit.Duty, network.GetIUnitDTMin(l_unit, False), False)
                    If TypeOf l_stream Is UtilityStream Then
                        l_pinchstream.Stream = New UtilityStream(CType(l_stream, UtilityStream))
                        l_pinchstream.Stream.StreamType = HeatExchange.Stream.StreamType.enumStreamType.HotUtility
                    End If

                    validstreams.Add(l_pinchstream)

                End If
            Next l_unit

            Return validstreams
        End Function

        ''' <summary>
        ''' Fills the StreamGroupId of each environment connector that has none, copying it from the
        ''' stream named by the connector's StreamId. Connectors whose stream is not found keep an
        ''' empty ID. The connectors in the network are modified directly.
        ''' </summary>
        Private Shared Sub UpdateEnvironmentConnectorGroupId(ByVal network As ANetwork)
            Dim allEnviConnectors = network.GetNetworkItems(Of EnvironmentConnector)()
            Dim envStreamConnectors = From c As EnvironmentConnector In allEnviConnectors Where c.StreamGroupId.Equals(Guid.Empty)
            For Each l_EnvConnector As EnvironmentConnector In envStreamConnectors
                Dim l_seg = (From s As Stream In network.GetNetworkItems(Of Stream) Where s.GUID.Equals(l_EnvConnector.StreamId)).FirstOrDefault
                If l_seg IsNot Nothing Then
                    l_EnvConnector.StreamGroupId = l_seg.StreamGroupId
                End If
            Next
        End Sub

        ''' <summary>
        ''' Builds stream infos from the network's ProcessStreamGroup and EffluentStreamGroup items
        ''' that are not in ignoreList; the units argument is only checked for Nothing. A group with
        ''' several segments contributes one info per hot or cold segment with positive duty; a
        ''' single-segment group contributes one info for the group. With includeEffluents False, an
        ''' effluent group linked to an environment connector is replaced by a clone whose
        ''' temperatures and duties are cut at the inlet of that connector's stream.
        ''' </summary>
        Private Shared Function GenerateValidStreamInfo(ByVal units As IEnumerable(Of IUnit), ByVal network As ANetwork, ByVal ignoreList As ObservableCollection(Of Guid), Optional ByVal includeEffluents As Boolean = True) As List(Of PinchStreamInfo)
            Dim validstreams As New List(Of PinchStreamInfo)
            Dim l_pinchstream As PinchStreamInfo

            If units Is Nothing Or network Is Nothing Then Return validstreams

            For Each ID As Guid In network.NetworkItems.Keys
                ' Process groups are tried first; effluent groups are found by a second TryCast
                ' only when the first one fails.
                Dim processgroup As StreamGroup = TryCast(network.NetworkItems(ID), ProcessStreamGroup)
                If ignoreList.Contains(ID) Then
                    Continue For
                End If
                If processgroup Is Nothing Then
                    processgroup = TryCast(network.NetworkItems(ID), EffluentStreamGroup)
                    If processgroup Is Nothing Then
                        Continue For
                    End If

                    Dim segmentSplitRatio As Decimal = 1D
                    ' Effluents excluded: the clone is edited, and
                    ' UpdateEnvironmentConnectorGroupId runs first so that the connector belonging
                    ' to this group can be found by StreamGroupId.
                    If Not includeEffluents Then
                        processgroup = CType(CType(processgroup, PinchStream).Clone, StreamGroup)
                        UpdateEnvironmentConnectorGroupId(network)
                        Dim envConnector = (From c As EnvironmentConnector In network.GetNetworkItems(Of EnvironmentConnector) Where c.StreamGroupId.Equals(processgroup.GUID)).FirstOrDefault
                        If envConnector IsNot Nothing Then
                            'get the splitRatio of the unique segment in the envCollector if available
                            Dim targetingStream = (From s As Stream In network.GetNetworkItems(Of Stream) Where s.GUID.Equals(envConnector.StreamId)).FirstOrDefault
                            If targetingStream IsNot Nothing Then
                                If IsValidNumber(targetingStream.AbsoluteSplitRatio) Then
                                    segmentSplitRatio = CDec(targetingStream.AbsoluteSplitRatio / 100.0D)
                                End If
                                'Compute targeting duty if the effluent streamgroup have more than one segment
                                If processgroup.Segments.Count > 1 Then
                                    For Each s As Stream In processgroup.Segments
                                        If s.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Undefined Then
                                            Continue For
                                        End If
                                        'targeting stream is always the unit stream pass from envCollector to the rest of the network when connected to effluent stream
                                        If s.FinalTemperature > targetingStream.InitialTemperature Then
                                            'envCollector with hotstream in effluent
                                            Continue For
                                        Else
                                            s.UnknownCalculator.Unknowns.SetOff(8)
                                            'force segment outlet temperature to targeting stream inlet temperature and apply split factor
                                            Dim cpi As Decimal = CType(s.MCp, Units.HeatCapacityFlowRate).Value(ThermalLoad.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                                            ' A segment whose final temperature lies above the
                                            ' targeting stream's inlet is left as it is; one
                                            ' starting at or below that inlet gets zero duty.
                                            ' Otherwise its final temperature moves to the inlet
                                            ' and duty = MCp × split × (initial − final). Example:
                                            ' MCp 3, split 0.5, segment 80 to 20, inlet 40: final
                                            ' becomes 40, duty 3 × 0.5 × 40 = 60 kW.
                                            If (s.InitialTemperature <= targetingStream.InitialTemperature) Then
                                                s.Duty = New Units.HeatLoad(0, ThermalLoad.HeatLoad.Unit.KiloWatt)
                                            Else
                                                s.FinalTemperature = targetingStream.InitialTemperature
                                                Dim dutyi As Decimal = CDec(cpi * segmentSplitRatio * (CType(s.InitialTemperature, Units.Temperature).Value(ThermalLoad.Temperature.Unit.Celsius) - CType(s.FinalTemperature, Units.Temperature).Value(ThermalLoad.Temperature.Unit.Celsius)))
                                                s.Duty = New Units.HeatLoad(dutyi, ThermalLoad.HeatLoad.Unit.KiloWatt)
                                            End If

                                        End If

                                    Next
                                Else
                                    'one segment only
                                    Dim cpi As Decimal = CType(processgroup.MCp, Units.HeatCapacityFlowRate).Value(ThermalLoad.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                                    ' Single segment: the group's final temperature becomes a
                                    ' clone of the inlet and the duty is recomputed the same way.
                                    ' No initial-below-inlet check is made here, so the duty can
                                    ' come out negative, and the group is then skipped by the duty
                                    ' test below.
                                    processgroup.FinalTemperature = CType(targetingStream.InitialTemperature.Clone, Units.Temperature)
                                    Dim dutyi As Decimal = CDec(cpi * segmentSplitRatio * (CType(processgroup.InitialTemperature, Units.Temperature).Value(ThermalLoad.Temperature.Unit.Celsius) - CType(processgroup.FinalTemperature, Units.Temperature).Value(ThermalLoad.Temperature.Unit.Celsius)))
                                    processgroup.Duty = New Units.HeatLoad(dutyi, ThermalLoad.HeatLoad.Unit.KiloWatt)
                                End If
                            End If
                        End If
                    End If


                End If
                ' Shared by process groups and possibly trimmed effluent groups. Segments with an
                ' undefined hot/cold type or a non-positive duty are skipped.
                If processgroup.Segments.Count > 1 Then
                    For Each s As Stream In processgroup.Segments
                        If s.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Undefined Then
                            Continue For
                        End If
                        ' Bypass streams with zero or negative duty 
                        If CType(s.Duty, Units.HeatLoad).Value(ThermalLoad.HeatLoad.Unit.KiloWatt) <= 0.0D Then
                            Continue For
                        Else
                            ' An unnamed segment gets a name made of the group name, "-Seg." and
                            ' its 1-based index; the segment at index 1 becomes "...-Seg.2". The
                            ' segment object itself is renamed.
                            If s.Name.Equals("") Then
                                s.Name = processgroup.Name & "-Seg." & processgroup.Segments.IndexOf(s) + 1
                            End If
                            'added as a new targeting option for including effluent streamgroup as whole or splited in pinchStreams
                            'same functionnalities can be use when including process streamgroups
                            l_pinchstream = New PinchStreamInfo(CType(s, PinchStream), s.Duty, processgroup.DTMin, (CType(s, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot))
                            validstreams.Add(l_pinchstream)
                        End If
                    Next
                Else
                    ' Bypass streams with zero or negative duty 
                    If CType(processgroup.Duty, Units.HeatLoad).Value(ThermalLoad.HeatLoad.Unit.KiloWatt) <= 0.0D Then
                        Continue For
                    End If
                    l_pinchstream = New PinchStreamInfo(CType(processgroup, PinchStream), processgroup.Duty, processgroup.DTMin, (CType(processgroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot))
                    validstreams.Add(l_pinchstream)
                End If

            Next

            Return validstreams
        End Function

        ''' <summary>
        ''' Wraps each stream that passes ValidateStream with its own duty and DTMin. The hot flag
        ''' is True only for a Hot stream, so an undefined stream is entered as not hot.
        ''' </summary>
        Private Shared Function GenerateValidStreamInfo(ByVal Streams As IEnumerable(Of PinchStream)) As List(Of PinchStreamInfo)
            Dim validstreams As New List(Of PinchStreamInfo)
            Dim l_pinchstream As PinchStreamInfo
            If Streams Is Nothing Then Return validstreams

            For Each l_stream In Streams
                If ValidateStream(l_stream) Then
                    l_pinchstream = New PinchStreamInfo(l_stream, l_stream.Duty, l_stream.DTMin, l_stream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot)
                    validstreams.Add(l_pinchstream)
                End If

            Next

            Return validstreams
        End Function

        ''' <summary>
        ''' XOR-combines the base hash with each ID of the three lists, the results hash and a fixed
        ''' constant when IncludeEffluent is True. XOR ignores order, so lists holding the same IDs
        ''' in another order hash alike, and an ID present in two of the lists cancels out, since x
        ''' Xor x = 0.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer

            Dim ret As Integer = MyBase.GetHashCode()
            If _BaseList IsNot Nothing Then
                For Each id As Guid In _BaseList
                    ret = ret Xor id.GetHashCode()
                Next
            End If
            If _FilteredList IsNot Nothing Then
                For Each id As Guid In _FilteredList
                    ret = ret Xor id.GetHashCode()
                Next
            End If

            If Not _TargetingResults Is Nothing Then
                ret = ret Xor _TargetingResults.GetHashCode()
            End If
            If _IncludeEffluent Then
                ret = ret Xor 239
            End If
            If Not _IgnoreList Is Nothing Then
                For Each id As Guid In _IgnoreList
                    ret = ret Xor id.GetHashCode()
                Next
            End If
            Return ret

        End Function

        Private Function GetIUnitDTMin(ByVal unit As IUnit, ByVal isHotStream As Boolean) As Units.DeltaTemperature
            Return Network.GetIUnitDTMin(unit, isHotStream)
        End Function

        ''' <summary>
        ''' Returns Nothing for a missing network, Guid.Empty, an ID not in NetworkItems or an item
        ''' that is not an IUnit, so a streams-mode entry, whose ID names a stream, also yields
        ''' Nothing.
        ''' </summary>
        Public Shared Function GetIUnit(ByVal ID As Guid, ByVal network As ANetwork) As IUnit
            If network Is Nothing Then Return Nothing
            If ID.Equals(Guid.Empty) Then Return Nothing

            Dim unit As INetworkItem = Nothing
            Dim iunit As IUnit = Nothing
            If network.NetworkItems.TryGetValue(ID, unit) Then
                If TypeOf unit Is IUnit Then
                    iunit = DirectCast(unit, IUnit)
                End If
            End If

            Return iunit
        End Function

        ''' <summary>
        ''' Only Stream segments can qualify. The segment's StreamGroupId is looked up among the
        ''' network's EffluentStreamGroup items, and the first match decides; a stream outside every
        ''' such group gives False.
        ''' </summary>
        Public Shared Function IsEffluentStream(ByVal network As ANetwork, ByVal stream As PinchStream) As Boolean
            If network Is Nothing Or stream Is Nothing Then Return False
            Dim effluentGroups As CustomObservableCollection(Of EffluentStreamGroup) = network.GetNetworkItems(Of EffluentStreamGroup)
            Dim streamSeg As Stream = Nothing
            If TypeOf stream Is Stream Then
                streamSeg = CType(stream, Stream)
            End If
            If streamSeg Is Nothing Then Return False
            For Each s As StreamGroup In effluentGroups
                If s.GUID.Equals(streamSeg.StreamGroupId) Then
                    If TypeOf s Is EffluentStreamGroup Then
                        Return True
                    End If
                    If s.IsEffluent Then
                        Return True
                    End If
                    If s.StreamType = HeatExchange.Stream.StreamType.enumStreamType.LiquidEffluent Or _
                        s.StreamType = HeatExchange.Stream.StreamType.enumStreamType.GasEffluent Or _
                        s.StreamType = HeatExchange.Stream.StreamType.enumStreamType.SolidEffluent Then
                        Return True
                    Else : Return False
                    End If
                End If
            Next
            effluentGroups.Dispose()

            Return False
        End Function

        ''' <summary>
        ''' Rules: with no hot stream the result is True only if the cold stream is effluent; with
        ''' no cold stream it is True only if the hot stream is effluent; an effluent hot stream
        ''' with a process cold stream gives False; otherwise either side being effluent gives True.
        ''' Example: process hot with effluent cold gives True, effluent hot with process cold gives
        ''' False, and two missing streams give False.
        ''' </summary>
        Private Shared Function IsExchangerContainUnmatchedEffluent(ByVal HotStreamInfo As PinchStreamInfo, ByVal ColdStreamInfo As PinchStreamInfo) As Boolean
            'Case Of Exchanger Connected To heater/ Cooler
            If HotStreamInfo.Stream Is Nothing Then
                If ColdStreamInfo.Stream IsNot Nothing Then
                    If ColdStreamInfo.Stream.IsEffluent Then
                        Return True
                    End If
                End If
                Return False
            End If

            'Case Of Exchanger Connected To heater/ Cooler

            If ColdStreamInfo.Stream Is Nothing Then
                If HotStreamInfo.Stream.IsEffluent Then
                    Return True
                Else
                    Return False
                End If
            End If
            'Case Of Hot Process with Effluent Cold Effluent with hot process
            If HotStreamInfo.Stream.IsEffluent And ColdStreamInfo.Stream.IsProcess Then
                Return False
            End If

            If HotStreamInfo.Stream.IsEffluent Or ColdStreamInfo.Stream.IsEffluent Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Heat-exchanger mode accepts only IUnit items, streams mode accepts Stream or StreamGroup
        ''' items, and any other format accepts nothing.
        ''' </summary>
        Private Shared Function IsSupportedUpdateItem(ByVal item As INetworkItem, ByVal analysisBasedOn As InputDataFormatUtil.InputDataFormat) As Boolean
            'Diff between two Modes (Until January 2011)
            'StreamsOnly has no exchangers hence we must operate with streams
            'HeatExchangers cant use a stream connected only to ENVIR

            If item Is Nothing Then Return False
            If analysisBasedOn = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                If TypeOf item Is IUnit Then Return True
            ElseIf analysisBasedOn = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                If TypeOf item Is Stream Then Return True
                If TypeOf item Is StreamGroup Then Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Mirrors AddEventHandlers. RemoveHandler on a handler that was never attached has no
        ''' effect, which lets AddEventHandlers call this method unconditionally.
        ''' </summary>
        Protected Overrides Sub RemoveEventHandlers()
            RemoveHandler PropertyChanged, AddressOf HandlePropertyChanged
            If Network IsNot Nothing Then RemoveHandler Network.PropertyChanged, AddressOf Me.HandlePropertyChanged
            If _BaseList IsNot Nothing Then RemoveHandler _BaseList.CollectionChanged, AddressOf HandleBaseListExchangersCollectionChanged


            If _TargetingResults IsNot Nothing Then
                RemoveHandler _TargetingResults.PropertyChanged, AddressOf HandleDiagnosisResultsPropertyChanged
            End If

            If _IgnoreList IsNot Nothing Then RemoveHandler _IgnoreList.CollectionChanged, AddressOf HandleIgnoreListExchangersCollectionChanged
        End Sub

        ''' <summary>
        ''' Utility streams are judged by duty alone, other streams by their two temperatures; MCp
        ''' and the duty of non-utility streams are not checked.
        ''' </summary>
        Public Shared Function ValidateStream(ByVal stream As PinchStream) As Boolean
            If stream Is Nothing Then
                Return False
            End If
            If TypeOf stream Is UtilityStream Then
                Return UnitUtil.IsValidNumber(stream.Duty)
            Else
                Return UnitUtil.AreValidNumbers(stream.InitialTemperature, stream.FinalTemperature)
            End If
        End Function

        ''' <summary>
        ''' Rejects a temperature that fails IsValidNumber or lies below -273 °C. -273 itself
        ''' passes, which is why CalculateDiagnosisExchangers can pass -273/-272 for a cold utility
        ''' side.
        ''' </summary>
        Private Shared Function ValidateTemperatures(ByVal ParamArray Temperatures() As Decimal) As Boolean
            If Temperatures Is Nothing Then Throw New ArgumentNullException("Temperatures", "Temperatures argument is null in call to ValidateTemperatures")
            For Each Temp As Decimal In Temperatures
                If Not IsValidNumber(Temp) Then Return False
                If Temp < -273D Then Return False
            Next
            Return True
        End Function

        Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
            ' The XML layout is defined entirely by ReadXml and WriteXml, so no schema is
            ' supplied.
            Return Nothing
        End Function

        ''' <summary>
        ''' Reads nodes until the reader stands on a node named like the element it started on, then
        ''' steps past it. Legacy and current names map to the same fields; the remaining-exchanger
        ''' and remaining-diagnosis elements are deserialized and discarded, and unknown elements
        ''' are passed over node by node.
        ''' </summary>
        Public Overridable Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
            If reader Is Nothing Then Throw New ArgumentNullException("reader", "Reader parameter is null in TargetingTool.ReadXml call.")
            Dim ser As XmlSerializer

            'Variables to cvontrol file IO
            Dim initialVal As String = reader.Name
            Dim nValue As String = ""
            Dim needString As Integer = 0
            reader.Read()
            While Not reader.EOF

                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Dim tempVar As String = reader.Name
                        Select Case tempVar
                            ' A "string" or "Name" element only sets a flag. The next Text node
                            ' supplies the Name value, and the flag is reset after any Text node.
                            Case "string", PROPERTY_NAME
                                needString = 1
                            Case PROPERTY_BASE_EXCHANGERS_LEGACY, PROPERTY_BASE_LIST
                                'Note the base exchangers or base list is empty at creation or after open and being already empty will not call the AddBaseExchanger 
                                'To set the IGNORELIST
                                reader.Read()
                                ' Each collection is deserialized from the element's child after
                                ' reader.Read moves onto it. The result replaces the field, and
                                ' AddEventHandlers at the end subscribes to the new instance.
                                ser = New XmlSerializer(GetType(ObservableCollection(Of Guid)))
                                _BaseList = DirectCast(ser.Deserialize(reader), ObservableCollection(Of Guid))
                            Case PROPERTY_REMAINING_EXCHANGERS_LEGACY
                                reader.Read()
                                ser = New XmlSerializer(GetType(ObservableCollection(Of Guid)))
                                ser.Deserialize(reader)
                            Case PROPERTY_DIAGNOSTIC_IGNORE_LIST_LEGACY, PROPERTY_IGNORE_LIST
                                reader.Read()
                                ser = New XmlSerializer(GetType(ObservableCollection(Of Guid)))
                                _IgnoreList = DirectCast(ser.Deserialize(reader), ObservableCollection(Of Guid))
                            Case PROPERTY_INCLUDE_EFFLUENT
                                ' An empty element leaves the current value, which is True from
                                ' the constructors. Otherwise the text is parsed, and text that
                                ' does not parse leaves False, because Boolean.TryParse writes
                                ' False on failure.
                                If Not reader.IsEmptyElement Then
                                    reader.Read()
                                    If reader.HasValue Then
                                        Boolean.TryParse(reader.Value, Me._IncludeEffluent)
                                    End If
                                    reader.Read()
                                End If
                            Case PROPERTY_FILTERED_BASE_EXCHANGERS_LEGACY, PROPERTY_FILTERED_LIST
                                reader.Read()
                                ser = New XmlSerializer(GetType(CustomList(Of Guid)))
                                _FilteredList = DirectCast(ser.Deserialize(reader), CustomList(Of Guid))
                            Case PROPERTY_BASE_TARGETING_RESULTS_LEGACY, PROPERTY_TARGETING_RESULTS
                                reader.Read()
                                ser = New XmlSerializer(GetType(TargetingResults))
                                _TargetingResults = DirectCast(ser.Deserialize(reader), TargetingResults)
                            Case PROPERTY_DIAGNOSIS_EXCHANGER_BASE_LEGACY, PROPERTY_DIAGNOSIS_LIST
                                reader.Read()
                                ser = New XmlSerializer(GetType(List(Of ExchangerDiagnosis)))
                                ' Restored entries stand until the next
                                ' CalculateDiagnosisExchangers disposes and replaces them.
                                _DiagnosisList = DirectCast(ser.Deserialize(reader), IList(Of ExchangerDiagnosis))
                            Case PROPERTY_DIAGNOSIS_EXCHANGER_REMAINING
                                reader.Read()
                                ser = New XmlSerializer(GetType(List(Of ExchangerDiagnosis)))
                                ser.Deserialize(reader)
                            Case Else

                        End Select

                    Case XmlNodeType.Text
                        nValue = reader.Value
                        If needString = 1 Then
                            Name = nValue
                        End If
                        needString = 0

                    Case Else

                End Select
                ' Checked before the trailing Read: once the current node's name equals the
                ' starting element name, the reader advances once more and the loop ends.
                If reader.Name = initialVal Then
                    reader.Read()
                    Exit While
                End If
                reader.Read()

            End While

            ' added following statement to properly handle deserialized object fields for event Handler registration.
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Writes six wrapper elements in a fixed order, using only current names; each holds the
        ''' XmlSerializer output of one field. _NoEffluentTargetingResults and Name are not written
        ''' here. The writer is flushed at the end.
        ''' </summary>
        Public Overridable Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
            If writer Is Nothing Then Throw New ArgumentNullException("writer", "Writer argument is null in TargetingTool.WriteXml call.")
            ' Begin serializing to XML.

            ' Serialize custom attributes individually

            ' Serialize _BaseList
            Dim ser As New XmlSerializer(GetType(ObservableCollection(Of Guid)))
            writer.WriteStartElement(PROPERTY_BASE_LIST)
            ser.Serialize(writer, _BaseList)
            writer.WriteEndElement()

            ' Serialize _IgnoreList
            ser = New XmlSerializer(GetType(ObservableCollection(Of Guid)))
            writer.WriteStartElement(PROPERTY_IGNORE_LIST)
            ser.Serialize(writer, _IgnoreList)
            writer.WriteEndElement()

            ' Serialize _IncludeEffluent
            writer.WriteStartElement(PROPERTY_INCLUDE_EFFLUENT)
            writer.WriteValue(_IncludeEffluent)
            writer.WriteEndElement()

            ' Serialize _FilteredList
            ser = New XmlSerializer(GetType(CustomList(Of Guid)))
            writer.WriteStartElement(PROPERTY_FILTERED_LIST)
            ser.Serialize(writer, _FilteredList)
            writer.WriteEndElement()

            ' Serialize _TargetingResults
            ser = New XmlSerializer(GetType(TargetingResults))
            writer.WriteStartElement(PROPERTY_TARGETING_RESULTS)
            ser.Serialize(writer, _TargetingResults)
            writer.WriteEndElement()

            ' Serialize _DiagnosisList
            ser = New XmlSerializer(GetType(List(Of ExchangerDiagnosis)))
            writer.WriteStartElement(PROPERTY_DIAGNOSIS_LIST)
            ser.Serialize(writer, _DiagnosisList)
            writer.WriteEndElement()
            writer.Flush()
        End Sub


#Region "Targeting results calculation"

        Public Shared Function CalculateTargetingResults(ByVal network As ANetwork) As TargetingResults
            If network Is Nothing Then Throw New ArgumentNullException("Network", "Argument is null in TargetingTool.CalculateBaseTargetingResults call")
            ' The calculation runs on the network's own TargetingTool, which the caller does not
            ' pass in.
            Return network.TargetingTool.CalculateTargetingResults()
        End Function

        ''' <summary>
        ''' Returns the results from Targeting (Except Total Utility Duty Extracted) and Considering no Diagnosis. 
        ''' Calculates and updates the BaseTargetingResults field to obtain the most current results.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CalculateTargetingResults() As TargetingResults

            ' A stored results object that reports IsNull is dropped first, so the stored-result
            ' returns below fall through to a full calculation for that slot.
            If _IncludeEffluent Then
                If Not _TargetingResults Is Nothing Then
                    If _TargetingResults.IsNull Then
                        _TargetingResults = Nothing
                    End If
                End If
            Else
                If Not _NoEffluentTargetingResults Is Nothing Then
                    If _NoEffluentTargetingResults.IsNull Then
                        _NoEffluentTargetingResults = Nothing
                    End If
                End If
            End If

            ' Locked network: the stored results for the current slot are returned unchanged,
            ' unless the call comes from the IsLocked handler, which sets
            ' _IsLockedPropertyChanged.
            If Not Me._IsLockedPropertyChanged And Me.Network.IsLocked Then
                If _IncludeEffluent Then
                    If Not _TargetingResults Is Nothing Then
                        Return _TargetingResults
                    End If
                Else
                    If Not _NoEffluentTargetingResults Is Nothing Then
                        Return _NoEffluentTargetingResults
                    End If
                End If
            End If

            ' When NeedToBeRecalculated is False, both results objects are cleared and the active
            ' one is returned cleared. If the active slot is Nothing, the calculation carries on
            ' regardless.
            If Not NeedToBeRecalculated() Then
                If _TargetingResults IsNot Nothing Then
                    _TargetingResults.Clear()
                End If
                If _NoEffluentTargetingResults IsNot Nothing Then
                    _NoEffluentTargetingResults.Clear()
                End If
                If _IncludeEffluent Then
                    If Not _TargetingResults Is Nothing Then
                        Return _TargetingResults
                    End If
                Else
                    If Not _NoEffluentTargetingResults Is Nothing Then
                        Return _NoEffluentTargetingResults
                    End If

                End If
            End If

            Dim thresholdHotUtilityValue As New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim pinchInfoWithEffluent As DllCanPinch
            Dim pinchInfoWithoutEffluent As DllCanPinch
            Dim pinchInfo As DllCanPinch
            Dim pinchTemperature As Decimal = Nothing
            Dim currentHotUtilityLoad As Decimal = Nothing
            Dim totalHotStreamLoadIncludingEffluent As New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim totalColdStreamLoadIncludingEffluent As New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim l_MinimumDT As Decimal = Nothing
            Dim includeShowEffluent As Boolean = _IncludeEffluent
            Dim l_BaseDiagnosisList As IList(Of ExchangerDiagnosis)
            Dim l_Streams As IList(Of PinchStreamInfo)
            Dim scopeAndCurrentUtilityLoad As ScopeAndCurrentUtilityLoad
            Dim tempStream As List(Of PinchStreamInfo) = New List(Of PinchStreamInfo)

            Dim l_ValideStreamInfo As List(Of PinchStreamInfo)

            ' STEP2 
            pinchInfoWithEffluent = New DllCanPinch(False)
            pinchInfoWithoutEffluent = New DllCanPinch(False)


            ' Generating UI presentation items such as ignored / NotVisible etc.
            CalculateDiagnosisExchangers()

            ' Presetting the l_BaseDiagnosisList with the m_DiagnosisList
            l_BaseDiagnosisList = _DiagnosisList
            If Not NeedToBeRecalculated() Then
                If _IncludeEffluent Then
                    If Not _TargetingResults Is Nothing Then
                        Return _TargetingResults
                    End If
                Else
                    If Not _NoEffluentTargetingResults Is Nothing Then
                        Return _NoEffluentTargetingResults
                    End If
                End If
            End If


            ' Heat-exchanger mode takes its streams from GenerateStreamsList with effluents
            ' included. Streams mode takes every stream-mode item outside _IgnoreList and builds
            ' tempStream without EffluentStreamGroup items for the no-effluent pinch.
            If AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then

                l_ValideStreamInfo = GenerateStreamsList(Network, l_BaseDiagnosisList)

            Else
                Dim Streams As New List(Of PinchStream)
                For Each ID As Guid In Network.NetworkItems.Keys
                    If PinchStream.IsStreamModeStream(Network.NetworkItems(ID)) Then
                        If Me._IgnoreList.Contains(ID) Then
                            Continue For
                        Else
                            Streams.Add(CType(Network.NetworkItems(ID), PinchStream))
                        End If
                    Else
                        Continue For
                    End If
                Next
                l_ValideStreamInfo = GenerateValidStreamInfo(Streams)
                For Each streaminfo As PinchStreamInfo In l_ValideStreamInfo
                    If TypeOf streaminfo.Stream Is EffluentStreamGroup Then

                    Else
                        tempStream.Add(streaminfo)
                    End If
                Next
            End If

            ' With no valid streams, the stored results are returned if they exist; otherwise the
            ' calculation continues with an empty list.
            If l_ValideStreamInfo Is Nothing OrElse l_ValideStreamInfo.Count = 0 Then
                If _IncludeEffluent Then
                    If Not _TargetingResults Is Nothing Then
                        Return _TargetingResults
                    End If
                Else
                    If Not _NoEffluentTargetingResults Is Nothing Then
                        Return _NoEffluentTargetingResults
                    End If
                End If
            End If


            l_Streams = New List(Of PinchStreamInfo)(l_ValideStreamInfo)

            ' STEP 4
            ' The following Pinch Calculation should not consider Heat Loss/ Gain as of Mai 2010
            pinchInfoWithEffluent = CalculatePinchWithEffluent(l_Streams, _
                                                               Network.GlobalDt, _
                                                               Network.DTMinType = DTMinType.IndividualContribution)





            ' The no-effluent pinch is computed whatever IncludeEffluent says, because
            ' MinimumColdUtility, ScopeExcludingEffluent and the mean pinch temperature below read
            ' it.
            If AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                pinchInfoWithoutEffluent = CalculatePinchWithoutEffluentNew(l_BaseDiagnosisList, Network)
            Else
                pinchInfoWithoutEffluent = New DllCanPinch(True)
                pinchInfoWithoutEffluent.Calculus(Network.GlobalDt, tempStream, Network.DTMinType = DTMinType.IndividualContribution)
            End If


            ' STEP 5
            If _IncludeEffluent Then
                ' pinchInfo feeds the pinch temperatures, the minimum utilities and the stream
                ' loads of the result.
                pinchInfo = pinchInfoWithEffluent
            Else
                pinchInfo = pinchInfoWithoutEffluent
            End If



            ' STEP 5
            ' Linking the Output Pinch Values with the Output Global Optimization Results
            totalColdStreamLoadIncludingEffluent = New ThermalLoad.HeatLoad(pinchInfo.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
            ' sets the minimum Hot Utility from above - e.g. GH + MLHeat
            totalHotStreamLoadIncludingEffluent = New ThermalLoad.HeatLoad(pinchInfo.MinimumColdUtility, HeatLoad.Unit.KiloWatt)
            ' sets the minimum Cold Utility from above - e.g. MLCool

            ' We need to  assing the thresholdHotUtilityValue Here Before calculating the Scope
            thresholdHotUtilityValue = CalculateTotalHotDutyIgnored(Network)

            ' Loads at threshold are set to zero.
            If IsTreshold(totalHotStreamLoadIncludingEffluent.Value(HeatLoad.Unit.KiloWatt)) Then
                totalHotStreamLoadIncludingEffluent = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            End If
            ' Necessaire 
            If IsTreshold(totalColdStreamLoadIncludingEffluent.Value(HeatLoad.Unit.KiloWatt)) Then
                totalColdStreamLoadIncludingEffluent = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            End If

            ' Total Hot Utility Load
            If AnalysisType = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                ' Streams mode has no units to measure, so CurrentHotUtilityLoad is set to
                ' Decimal.MaxValue and the other structure fields keep their defaults of 0 and
                ' Nothing.
                scopeAndCurrentUtilityLoad = CalculateScope(l_BaseDiagnosisList, Network)
            Else
                scopeAndCurrentUtilityLoad.CurrentHotUtilityLoad = Decimal.MaxValue
            End If
            ' Going to Calculate and already containing the Scope Calculated
            If IsValidNumber(pinchInfoWithoutEffluent.HotPinchTemperature) And IsValidNumber(pinchInfoWithoutEffluent.ColdPinchTemperature) Then
                ' Mean of the no-effluent hot and cold pinch temperatures; for example 105 and 95
                ' give 100. Decimal.MaxValue is used when either value is invalid.
                pinchTemperature = CType((pinchInfoWithoutEffluent.HotPinchTemperature + pinchInfoWithoutEffluent.ColdPinchTemperature) / 2D, Decimal)
            Else
                pinchTemperature = Decimal.MaxValue
            End If
            ' Setting UI & Program Values
            Dim rslts As New TargetingResults()

            ' PinchTemperature
            If IsTreshold(pinchInfo.MinimumColdUtility) Or IsTreshold(pinchInfo.MinimumHotUtility) Then
                ' The three pinch temperatures hold Decimal.MaxValue whenever either minimum
                ' utility of pinchInfo is at threshold.
                rslts.PinchTemperature = New Units.Temperature(Decimal.MaxValue)
            Else
                rslts.PinchTemperature = New Units.Temperature(pinchInfo.PinchPoint, Units.Temperature.Unit.Celsius)
            End If

            'HotPinchTemperature
            If IsTreshold(pinchInfo.MinimumColdUtility) Or IsTreshold(pinchInfo.MinimumHotUtility) Then
                rslts.HotPinchTemperature = New Units.Temperature(Decimal.MaxValue)
            Else
                rslts.HotPinchTemperature = New Units.Temperature(pinchInfo.HotPinchTemperature, Units.Temperature.Unit.Celsius)
            End If

            'ColdPinchTemperature
            If IsTreshold(pinchInfo.MinimumColdUtility) Or IsTreshold(pinchInfo.MinimumHotUtility) Then
                rslts.ColdPinchTemperature = New Units.Temperature(Decimal.MaxValue)
            Else
                rslts.ColdPinchTemperature = New Units.Temperature(pinchInfo.ColdPinchTemperature, Units.Temperature.Unit.Celsius)
            End If

            ' GlobalMinimumTemperatureApproach
            Select Case Network.DTMinType
                ' Only global DT mode reports a single approach temperature, as a clone of the
                ' network's value; individual mode reports DeltaTemperature.Null.
                Case DTMinType.GlobalContribution
                    rslts.MinimumTemperatureApproach = CType(Network.GlobalDt.Clone, Units.DeltaTemperature)
                Case Else
                    rslts.MinimumTemperatureApproach = Units.DeltaTemperature.Null
            End Select

            ' MinTempForHotUtilityUsage
            If IsTreshold(pinchInfo.MinTemperatureForHotUtilityUsage) _
                Or Not IsValidNumber(pinchInfo.MinTemperatureForHotUtilityUsage) Then
                rslts.MinTempForHotUtilityUsage = New Units.Temperature(Decimal.MaxValue)
            Else
                rslts.MinTempForHotUtilityUsage = New Units.Temperature(pinchInfo.MinTemperatureForHotUtilityUsage, Units.Temperature.Unit.Celsius)
            End If

            'MaxTempForColdUtilityUsage
            If IsTreshold(pinchInfo.MaxTemperatureForColdUtilityUsage) _
                Or Not IsValidNumber(pinchInfo.MaxTemperatureForColdUtilityUsage) _
                Or Not IsValidNumber(pinchInfo.MinimumColdUtility) Then
                rslts.MaxTempForColdUtilityUsage = New Units.Temperature(Decimal.MaxValue)
            Else
                rslts.MaxTempForColdUtilityUsage = New Units.Temperature(pinchInfo.MaxTemperatureForColdUtilityUsage, Units.Temperature.Unit.Celsius)
            End If

            ' MinimumUtilityConsumption
            If UnitUtil.IsValidNumber(thresholdHotUtilityValue) _
                And UnitUtil.IsValidNumber(totalColdStreamLoadIncludingEffluent) _
                And IsValidNumber(pinchInfo.MinimumHotUtility) Then
                ' Takes the minimum hot utility when the ignored hot duty, the minimum hot utility
                ' load and the raw value are all valid; otherwise Decimal.MinValue.
                rslts.MinimumUtilityConsumption = New Units.HeatLoad(pinchInfo.MinimumHotUtility, Units.HeatLoad.Unit.KiloWatt)
            Else
                rslts.MinimumUtilityConsumption = New Units.HeatLoad(Decimal.MinValue)

            End If


            ' MinimumHotUtility
            If UnitUtil.IsValidNumber(thresholdHotUtilityValue) _
                And IsValidNumber(pinchInfo.MinimumHotUtility) _
                AndAlso thresholdHotUtilityValue.Value(Units.HeatLoad.Unit.KiloWatt) + pinchInfo.MinimumHotUtility >= 0 Then
                ' The ignored hot-utility duty acts as an allowance: a negative minimum hot
                ' utility is accepted as long as their sum is not negative. Example: ignored 50 kW
                ' with a minimum of −20 kW gives 30 ≥ 0, so −20 is stored; with −80 kW the sum is
                ' −30, so Decimal.MinValue is stored.
                rslts.MinimumHotUtility = New Units.HeatLoad(pinchInfo.MinimumHotUtility, Units.HeatLoad.Unit.KiloWatt)
            Else
                rslts.MinimumHotUtility = New Units.HeatLoad(Decimal.MinValue)
            End If

            ' Penalty
            rslts.Penalty = New Units.HeatLoad(Decimal.MaxValue)

            ' MinimumColdUtility
            If AreValidNumbers(pinchInfoWithoutEffluent.MinimumColdUtility) _
              And totalHotStreamLoadIncludingEffluent.Value(Units.HeatLoad.Unit.KiloWatt) >= 0 Then
                ' Minimum cold utility always comes from the no-effluent pinch, whichever
                ' pinchInfo was chosen.
                rslts.MinimumColdUtility = New Units.HeatLoad(pinchInfoWithoutEffluent.MinimumColdUtility, Units.HeatLoad.Unit.KiloWatt)
            Else
                rslts.MinimumColdUtility = New Units.HeatLoad(Decimal.MinValue)
            End If

            ' ScopeExcludingEffluent
            If AreValidNumbers(scopeAndCurrentUtilityLoad.CurrentHotUtilityLoad, pinchInfoWithoutEffluent.MinimumHotUtility) Then
                ' Current hot utility minus the no-effluent minimum hot utility; for example 500 −
                ' 320 = 180 kW. When only the current load is valid it is used alone, and when
                ' neither is valid Decimal.MinValue is stored.
                rslts.ScopeExcludingEffluent = New Units.HeatLoad(scopeAndCurrentUtilityLoad.CurrentHotUtilityLoad - pinchInfoWithoutEffluent.MinimumHotUtility, Units.HeatLoad.Unit.KiloWatt)
            ElseIf IsValidNumber(scopeAndCurrentUtilityLoad.CurrentHotUtilityLoad) Then
                rslts.ScopeExcludingEffluent = New Units.HeatLoad(scopeAndCurrentUtilityLoad.CurrentHotUtilityLoad, Units.HeatLoad.Unit.KiloWatt)
            Else
                rslts.ScopeExcludingEffluent = New Units.HeatLoad(Decimal.MinValue)
            End If
            ' Heat exchanged directly between process streams over the current diagnosis entries;
            ' CalculateCurrentHeatRecovered holds the rules.
            rslts.CurrentHeatRecovered = CalculateCurrentHeatRecovered(l_BaseDiagnosisList, Network)

            ' CurrentHotUtilityLoad
            rslts.HotUtilityLoad = New Units.HeatLoad(scopeAndCurrentUtilityLoad.CurrentHotUtilityLoad, Units.HeatLoad.Unit.KiloWatt)

            ' CurrentColdUtilityLoad
            rslts.ColdUtilityLoad = New Units.HeatLoad(scopeAndCurrentUtilityLoad.CurrentColdUtilityLoad, Units.HeatLoad.Unit.KiloWatt)

            ' ScopeIncludingEffluent


            includeShowEffluent = _IncludeEffluent
            'Need to set _IncludeEffluent to true since CalculateDiagnosisExchangers
            'remove Effluents from diagnosislist when _IncludeEffluent is false.
            'Since the targetting results don't care about the Effluents we then have
            'to set it to true to do the calculation.
            Try
                ' The field is assigned directly rather than through the IncludeEffluent property,
                ' so no change notification fires and HandlePropertyChanged is not re-entered
                ' during the switch.
                If Not _IncludeEffluent Then
                    'we need to set _IncludeEffluent to true for the diagnosis and scope calculation
                    '_IncludeEffluent need to be put back to old value "includeShowEffluent" at the end of function
                    _IncludeEffluent = True
                    CalculateDiagnosisExchangers()
                    l_BaseDiagnosisList = _DiagnosisList
                    scopeAndCurrentUtilityLoad = CalculateScope(l_BaseDiagnosisList, Network)
                End If

                ' With effluent originally included, the scope from the earlier CalculateScope
                ' call is reused; otherwise the one just recomputed over the full diagnosis list
                ' is used.
                rslts.ScopeIncludingEffluent = New Units.HeatLoad(scopeAndCurrentUtilityLoad.Scope, Units.HeatLoad.Unit.KiloWatt)
                ' The zero-DT scope reruns CalculateScope over the same list with a
                ' DeltaTemperature of 0 °C in place of the network's DT.
                rslts.ScopeIncludingEffluentWhenDTIsZero = New Units.HeatLoad(CalculateScope(l_BaseDiagnosisList, Network, New Units.DeltaTemperature(0D, Units.DeltaTemperature.Unit.Celsius)).Scope, Units.HeatLoad.Unit.KiloWatt)
            Finally
                ' The Finally block restores the flag and rebuilds the no-effluent diagnosis list
                ' even if a scope calculation raises, so _DiagnosisList matches IncludeEffluent
                ' again before the results are stored.
                If Not includeShowEffluent Then
                    _IncludeEffluent = includeShowEffluent
                    CalculateDiagnosisExchangers()
                End If
            End Try

            ' Stream loads come from pinchInfo, so they follow IncludeEffluent.
            rslts.TotalHotStreamLoad = New Units.HeatLoad(pinchInfo.HotStreamLoad, Units.HeatLoad.Unit.KiloWatt)
            rslts.TotalColdStreamLoad = New Units.HeatLoad(pinchInfo.ColdStreamLoad, Units.HeatLoad.Unit.KiloWatt)
            ' The flag has its original value again at this point, so rslts goes into the slot
            ' matching the caller's setting. The previous object in that slot is replaced, not
            ' updated.
            If _IncludeEffluent Then
                _TargetingResults = rslts

            Else
                _NoEffluentTargetingResults = rslts
            End If

            Return rslts
        End Function

        ''' <summary>
        ''' Sums the duty of entries whose hot and cold streams both exist, neither is a utility
        ''' stream and the cold one is not effluent. Unit duty is preferred, then hot stream duty,
        ''' then cold stream duty; an entry with none valid adds nothing. Example: two qualifying
        ''' units of 120 and 80 kW give 200 kW.
        ''' </summary>
        Private Shared Function CalculateCurrentHeatRecovered(ByVal exchangers As IEnumerable(Of ExchangerDiagnosis), ByVal network As ANetwork) As Units.HeatLoad
            ' Calculating Current Hot / Cold Utility Load
            Dim l_HeatRecovered As New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim L_hotStream As PinchStream
            Dim L_coldStream As PinchStream
            Dim l_unit As IUnit

            If exchangers Is Nothing Or network Is Nothing Then Return l_HeatRecovered
            L_hotStream = Nothing
            L_coldStream = Nothing
            l_unit = Nothing

            For Each baseExchangerDiagnosis As ExchangerDiagnosis In exchangers
                l_unit = GetIUnit(baseExchangerDiagnosis.GUID, network)

                'Find inlet and outlet streams of the unit.
                L_hotStream = network.FindIUnitHotStream(l_unit)
                L_coldStream = network.FindIUnitColdStream(l_unit)
                If L_hotStream IsNot Nothing And L_coldStream IsNot Nothing Then
                    If Not TypeOf L_hotStream Is UtilityStream And Not TypeOf L_coldStream Is UtilityStream And Not L_coldStream.IsEffluent Then
                        If Not UnitUtil.IsValidNumber(l_HeatRecovered) Then
                            l_HeatRecovered = New Units.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                        End If
                        If UnitUtil.IsValidNumber(l_unit.Duty) Then
                            l_HeatRecovered += l_unit.Duty
                        ElseIf UnitUtil.IsValidNumber(L_hotStream.Duty) Then
                            l_HeatRecovered += L_hotStream.Duty
                        ElseIf UnitUtil.IsValidNumber(L_coldStream.Duty) Then
                            l_HeatRecovered += L_coldStream.Duty
                        End If
                    End If

                End If

            Next
            Return l_HeatRecovered
        End Function
        Private Shared Function CalculateScope(ByVal diagnosisList As IEnumerable(Of ExchangerDiagnosis), _
                                               ByVal network As ANetwork, _
                                               Optional ByVal defaultDt As Units.DeltaTemperature = Nothing) _
                                                As ScopeAndCurrentUtilityLoad
            ' Null arguments are rejected here; the result comes from CalculateScopeNew, called
            ' with the same entries and DT.
            If diagnosisList Is Nothing Then Throw New ArgumentNullException("diagnosisList", "Argument is null in TargetingTool.CalculateScope call")
            If network Is Nothing Then Throw New ArgumentNullException("network", "Argument is null in TargetingTool.CalculateScope call")

            Dim exchangerList As New List(Of IUnit)
            Dim l_unit As IUnit = Nothing

            For Each baseExchangerDiagnosis As ExchangerDiagnosis In diagnosisList
                l_unit = GetIUnit(baseExchangerDiagnosis.GUID, network)
                If Not l_unit Is Nothing Then exchangerList.Add(l_unit)
            Next baseExchangerDiagnosis

            Return CalculateScopeNew(diagnosisList, network, defaultDt)
        End Function

        ''' <summary>
        ''' Adds the duty of every ignored unit whose hot side is a utility stream, reading the
        ''' ignore list of network.TargetingTool. CalculateTargetingResults uses the sum as the
        ''' allowance for a negative MinimumHotUtility.
        ''' </summary>
        Private Shared Function CalculateTotalHotDutyIgnored(ByVal network As ANetwork) As Units.HeatLoad
            ' Calculating Current Hot / Cold Utility Load
            Dim l_HeatRecovered As New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim l_unit As IUnit = Nothing
            Dim L_hotStream As PinchStream = Nothing

            If network Is Nothing Then Return l_HeatRecovered

            For Each l_Id As Guid In network.TargetingTool.IgnoreList
                l_unit = GetIUnit(l_Id, network)
                If Not l_unit Is Nothing Then
                    L_hotStream = network.FindIUnitHotStream(l_unit)
                    If Not L_hotStream Is Nothing Then
                        If TypeOf L_hotStream Is UtilityStream Then
                            If Not UnitUtil.IsValidNumber(l_HeatRecovered) Then
                                l_HeatRecovered = New Units.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
                            End If
                            l_HeatRecovered += l_unit.Duty
                        End If

                    End If
                End If
            Next l_Id
            Return l_HeatRecovered
        End Function

        ''' <summary>
        ''' Streams mode: one info per stream-mode entry with non-zero duty, optionally skipping
        ''' effluent groups. Heat-exchanger mode: the hot and cold stream of each entry's unit, each
        ''' added when valid and with positive duty. With includeUnmatchedEffluent False,
        ''' environment units and units with an unmatched effluent side add neither side.
        ''' </summary>
        Public Shared Function GenerateStreamsListOld(ByVal network As ANetwork, ByVal diagnosisList As IEnumerable(Of ExchangerDiagnosis), Optional ByVal includeUnmatchedEffluent As Boolean = True) As List(Of PinchStreamInfo)
            Dim l_Streams As New List(Of PinchStreamInfo)
            Dim l_stream As PinchStream
            Dim l_pinchstream As PinchStreamInfo
            Dim l_hotStreamInfo As PinchStreamInfo
            Dim l_coldStreamInfo As PinchStreamInfo
            Dim l_ExchangerDiagnosis As ExchangerDiagnosis
            Dim l_ExchangerUnit As IUnit
            Dim l_IsEffluentShown As Boolean

            If diagnosisList Is Nothing Or network Is Nothing Then Return l_Streams

            l_ExchangerUnit = Nothing
            l_IsEffluentShown = False
            ' creating a list of valid streams equivalent to exchanger connectors on both hot and cold side.
            ' This should not be used with the current pinch Dll as multiple streams are not taken into account only splitted utilities
            ' related to the same Pinch stream (hot or cold).
            ' We do not take into account environment streams in the pinch calculation

            If GetAnalysisType(network) = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                For Each l_ExchangerDiagnosis In diagnosisList
                    If network.NetworkItems.ContainsKey(l_ExchangerDiagnosis.GUID) AndAlso PinchStream.IsStreamModeStream(network.NetworkItems(l_ExchangerDiagnosis.GUID)) Then
                        l_stream = CType(network.NetworkItems(l_ExchangerDiagnosis.GUID), PinchStream)
                        If l_stream Is Nothing Then Continue For
                        If l_stream.Duty.Value(Units.HeatLoad.Unit.KiloWatt) = 0D Then Continue For

                        If Not includeUnmatchedEffluent AndAlso TypeOf l_stream Is EffluentStreamGroup Then
                            Continue For
                        End If
                        l_hotStreamInfo = New PinchStreamInfo(l_stream, l_stream.Duty, l_stream.DTMin, (l_stream.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot))
                        l_Streams.Add(l_hotStreamInfo)
                    End If
                Next
            Else
                For Each l_ExchangerDiagnosis In diagnosisList
                    l_ExchangerUnit = GetIUnit(l_ExchangerDiagnosis.GUID, network)

                    If l_ExchangerUnit Is Nothing Then
                        Continue For
                    End If
                    'Find the carrier streams for the unit
                    l_stream = network.FindIUnitHotStream(l_ExchangerUnit)
                    l_hotStreamInfo = New PinchStreamInfo(l_stream, l_ExchangerUnit.Duty, network.GetIUnitDTMin(l_ExchangerUnit, True), True)

                    l_stream = network.FindIUnitColdStream(l_ExchangerUnit)
                    l_coldStreamInfo = New PinchStreamInfo(l_stream, l_ExchangerUnit.Duty, network.GetIUnitDTMin(l_ExchangerUnit, False), False)

                    ' if ShowEffluent is 0 = modifying boolean 
                    ' The scope will be affected by this since the scope is calculated on based calculation when Effluents are Shown
                    ' The scope is calculated only based on the Base Exchangers
                    If Not includeUnmatchedEffluent Then
                        If TypeOf l_ExchangerUnit Is EnvironmentConnector Then
                            l_IsEffluentShown = True
                        Else
                            l_IsEffluentShown = IsExchangerContainUnmatchedEffluent(l_hotStreamInfo, l_coldStreamInfo)
                        End If
                    Else
                        l_IsEffluentShown = False
                    End If
                    ' Verifying if the base exchanger has a valid stream on a valid side
                    If l_hotStreamInfo.Stream IsNot Nothing AndAlso ValidateStream(l_hotStreamInfo.Stream) Then
                        If Not (l_IsEffluentShown And Not includeUnmatchedEffluent) Then
                            If l_hotStreamInfo.Duty.Value(HeatLoad.Unit.KiloWatt) > 0 Then
                                l_Streams.Add(l_hotStreamInfo)
                            End If
                        End If
                    End If

                    If l_coldStreamInfo.Stream IsNot Nothing AndAlso ValidateStream(l_coldStreamInfo.Stream) Then
                        ' not adding effluent result recycle with the option toggle button
                        If Not (l_IsEffluentShown And Not includeUnmatchedEffluent) Then
                            If l_coldStreamInfo.Duty.Value(HeatLoad.Unit.KiloWatt) > 0 Then
                                l_Streams.Add(l_coldStreamInfo)
                            End If
                        End If
                    End If
                Next
            End If
            Return l_Streams
        End Function

        ''' <summary>
        ''' Streams mode: each diagnosis entry that is a stream-mode StreamGroup with non-zero duty,
        ''' skipping effluent groups when includeUnmatchedEffluent is False; plain Stream items fail
        ''' the TryCast and are skipped. Heat-exchanger mode uses the diagnosis list only for its
        ''' Nothing check: it collects the network's units other than gain, loss and below-threshold
        ''' ones and passes them, with an empty ignore list, to GenerateValidStreamInfo, which
        ''' builds the streams from the network's groups, so ignored groups are included here.
        ''' </summary>
        Public Shared Function GenerateStreamsList(ByVal network As ANetwork, ByVal diagnosisList As IEnumerable(Of ExchangerDiagnosis), Optional ByVal includeUnmatchedEffluent As Boolean = True) As List(Of PinchStreamInfo)
            Dim l_Streams As New List(Of PinchStreamInfo)
            Dim l_streamInfo As PinchStreamInfo
            Dim l_hotSegStream As StreamGroup
            Dim l_ExchangerDiagnosis As ExchangerDiagnosis
            Dim l_ExchangerUnit As IUnit

            If diagnosisList Is Nothing Or network Is Nothing Then Return l_Streams

            ' creating a list of valid streams equivalent to exchanger connectors on both hot and cold side.
            ' This should not be used with the current pinch Dll as multiple streams are not taken into account only splitted utilities
            ' related to the same Pinch stream (hot or cold).
            ' We do not take into account environment streams in the pinch calculation

            If GetAnalysisType(network) = InputDataFormatUtil.InputDataFormat.StreamsOnly Then
                For Each l_ExchangerDiagnosis In diagnosisList
                    If network.NetworkItems.ContainsKey(l_ExchangerDiagnosis.GUID) AndAlso PinchStream.IsStreamModeStream(network.NetworkItems(l_ExchangerDiagnosis.GUID)) Then
                        l_hotSegStream = TryCast(network.NetworkItems(l_ExchangerDiagnosis.GUID), StreamGroup)
                        If l_hotSegStream Is Nothing Then Continue For
                        If l_hotSegStream.Duty.Value(Units.HeatLoad.Unit.KiloWatt) = 0D Then Continue For

                        If Not includeUnmatchedEffluent AndAlso TypeOf l_hotSegStream Is EffluentStreamGroup Then
                            Continue For
                        End If
                        l_streamInfo = New PinchStreamInfo(CType(l_hotSegStream, PinchStream), l_hotSegStream.Duty, l_hotSegStream.DTMin, (CType(l_hotSegStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot))
                        l_Streams.Add(l_streamInfo)
                    End If
                Next
            Else
                Dim l_ValideStreams As New List(Of IUnit)
                For Each l_ExchangerUnit In network.GetIUnits
                    ' Do not Process Heat Loss / Gain 
                    If TypeOf l_ExchangerUnit Is EnergyGainConnector OrElse TypeOf l_ExchangerUnit Is EnergyLossConnector Then Continue For
                    ' Do not Process Zero Duty Exchanger
                    If l_ExchangerUnit.Duty.IsBelowThreshold Then Continue For
                    l_ValideStreams.Add(l_ExchangerUnit)
                Next
                If l_ValideStreams Is Nothing Then Return l_Streams
                Return GenerateValidStreamInfo(l_ValideStreams, network, New ObservableCollection(Of Guid), includeUnmatchedEffluent)
            End If
            Return l_Streams
        End Function

        ''' <summary>
        ''' Only a TargetingNetwork carries an input data format; any other network, and Nothing, is
        ''' treated as heat-exchanger input.
        ''' </summary>
        Public Shared Function GetAnalysisType(ByVal network As ANetwork) As InputDataFormatUtil.InputDataFormat
            If network Is Nothing Then Return InputDataFormatUtil.InputDataFormat.HeatExchangers
            If TypeOf network Is TargetingNetwork Then
                Return CType(network, TargetingNetwork).InputDataFormat
            End If
            Return InputDataFormatUtil.InputDataFormat.HeatExchangers
        End Function

#End Region

        ''' <summary>
        ''' Summuarize current object properties as string.
        ''' </summary>
        ''' <returns>The summary string for this Targeting Tool object.</returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String
            Return "TargetingTool for " & Network.Name
        End Function

#Region "Network items collection changed"

        ''' <summary>
        ''' Handles collection change notification events of the network items.
        ''' </summary>
        ''' <param name="sender">The caller object.</param>
        ''' <param name="e">The customised collection changed event parameter.</param>
        ''' <remarks>In order to recalculate diagnosis only when something changes that otherwise requires a recalculation.</remarks>
        Public Overrides Sub OnNetworkItemsCollectionChanged(ByVal sender As Object, ByVal e As CustomNotifyCollectionChangedEventArgs)
            ' Keeps _BaseList and _FilteredList in step with the network and decides whether to
            ' recalculate; only the first item of NewItems or OldItems is examined. Adding to or
            ' removing from _BaseList raises its own CollectionChanged, which calls
            ' RecalculateDiagnosis before the final check here, unless a batch is running.
            If Me.IsUpdating Then Exit Sub
            If e Is Nothing Then Exit Sub

            Dim l_Recalculate As Boolean = False
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    Dim l_NewUnit As IUnit = TryCast(e.NewItems(0), IUnit)
                    If l_NewUnit Is Nothing Then Exit Sub
                    If Not _BaseList.Contains(l_NewUnit.GUID) Then
                        _BaseList.Add(l_NewUnit.GUID)
                    End If
                    ' A unit goes into the filtered list when the analysis mode supports it, it is
                    ' not an environment connector unless effluent is included, and it is neither
                    ' an EnergyLossConnector nor an EnergyConnector. RebuildFilteredExchangers
                    ' uses the same rule, and RecalculateFilterList uses it without the mode test.
                    If IsSupportedUpdateItem(l_NewUnit, GetAnalysisType(Network)) And ((Not TypeOf l_NewUnit Is EnvironmentConnector) Or _IncludeEffluent) And Not (TypeOf l_NewUnit Is EnergyLossConnector OrElse TypeOf l_NewUnit Is EnergyConnector) Then
                        If Not _FilteredList.Contains(l_NewUnit.GUID) Then
                            _FilteredList.Add(l_NewUnit.GUID)
                        End If
                    End If
                    l_Recalculate = True

                ' Removes the old unit's ID from both lists and adds the new unit's ID under the
                ' same rules as Add. Recalculation is requested only when the new item is an
                ' IUnit.
                Case NotifyCollectionChangedAction.Replace
                    Dim l_OldUnit As IUnit = TryCast(e.OldItems(0), IUnit)
                    Dim repl As Boolean = False
                    If l_OldUnit IsNot Nothing Then
                        If _BaseList.Contains(l_OldUnit.GUID) Then
                            _BaseList.Remove(l_OldUnit.GUID)
                        End If
                        If _FilteredList.Contains(l_OldUnit.GUID) Then
                            _FilteredList.Remove(l_OldUnit.GUID)
                        End If
                    End If
                    l_OldUnit = TryCast(CType(e.NewItems(0), INetworkItem), IUnit)
                    If l_OldUnit IsNot Nothing Then
                        If Not _BaseList.Contains(l_OldUnit.GUID) Then
                            _BaseList.Add(l_OldUnit.GUID)
                        End If
                        If IsSupportedUpdateItem(l_OldUnit, GetAnalysisType(Network)) And ((Not TypeOf l_OldUnit Is EnvironmentConnector) Or _IncludeEffluent) And Not (TypeOf l_OldUnit Is EnergyLossConnector OrElse TypeOf l_OldUnit Is EnergyConnector) Then
                            If Not _FilteredList.Contains(l_OldUnit.GUID) Then
                                _FilteredList.Add(l_OldUnit.GUID)
                            End If
                        End If
                        l_Recalculate = True
                    End If


                ' Only IUnit removals carry an ID; removing any other item leaves both lists alone
                ' and requests no recalculation.
                Case NotifyCollectionChangedAction.Remove
                    Dim l_guid As Guid = Guid.Empty
                    Dim lUnit As IUnit = Nothing
                    If TypeOf e.OldItems(0) Is IUnit Then
                        lUnit = CType(e.OldItems(0), IUnit)
                        l_guid = lUnit.GUID
                    End If
                    If Not l_guid.Equals(Guid.Empty) Then
                        '#############################################################################################
                        ' Determines if Base Exchangers need Update
                        If _BaseList.Contains(l_guid) Then
                            _BaseList.Remove(l_guid)
                        End If
                        '#############################################################################################
                        ' Determine if Filtered List needs update
                        If _FilteredList.Contains(l_guid) Then
                            _FilteredList.Remove(l_guid)
                        End If
                        l_Recalculate = True
                    Else
                        l_Recalculate = False
                    End If

                ' A TargetingNetwork always recalculates on reset. Other networks exit when there
                ' are no new items, and otherwise recalculate only when the first new item is
                ' supported and already in the base or filtered list.
                Case NotifyCollectionChangedAction.Reset
                    If TypeOf Network Is TargetingNetwork Then
                        l_Recalculate = True
                    Else
                        If e.NewItems Is Nothing OrElse e.NewItems.Count <= 0 Then Exit Sub
                        Dim l_id = Guid.Empty
                        Dim l_item As INetworkItem = Nothing
                        If IsSupportedUpdateItem(CType(e.NewItems(0), INetworkItem), GetAnalysisType(Network)) Then
                            l_item = CType(e.NewItems(0), INetworkItem)
                            l_id = l_item.GUID
                        End If

                        If Not l_id.Equals(Guid.Empty) Then
                            If _BaseList.Contains(l_id) Then l_Recalculate = True
                            If _FilteredList.Contains(l_id) Then l_Recalculate = True
                        Else
                            ' Dont Recalculate for Heat Loss/Gain
                            l_Recalculate = False
                        End If
                    End If
                Case Else
                    l_Recalculate = False


            End Select

            ' Recalculation needs a relevant change, no batch in progress and a balanced, unlocked
            ' network.
            If l_Recalculate And Not _IsBatchUpdating AndAlso NeedToBeRecalculated() Then
                RecalculateDiagnosis()
            End If

        End Sub

        ''' <summary> 
        ''' The filtered list is filtered based on include Effluent flag (hides or not showing the Effluent exchanger). 
        ''' </summary>
        ''' <remarks>
        ''' This operation can be extensive and might affect performance. 
        ''' We invoke this method in specific instances only (and not all exchanger modifications). This needs to be verified.
        ''' Wherever possible, we should use list changed events to trigger recalculation of exchangers that need updates.
        ''' </remarks>
        Public Shared Sub RebuildFilteredExchangers(ByVal network As ANetwork)
            If network Is Nothing Then Throw New ArgumentNullException("Network", "Argument is null in TargetingTool.RebuildFilteredBaseExchangers call")
            ' The rebuild runs on the network's own TargetingTool.
            network.TargetingTool.RebuildFilteredExchangers()
        End Sub

        ''' <summary>
        ''' Rebuilds _FilteredList in place, keeping the same object, unlike RecalculateFilterList.
        ''' Heat-exchanger mode filters _BaseList by the Add rule. Streams mode takes diagnosis
        ''' entries outside _IgnoreList whose network item is a Stream or StreamGroup, so it depends
        ''' on the current _DiagnosisList.
        ''' </summary>
        Private Sub RebuildFilteredExchangers()
            'In heat exchangers mode base exchangers are iunits while in StreamsOnly mode base list items are diagnosis entities
            Dim l_BaseExchanger As IUnit = Nothing

            'Rebuilding _FilteredList
            If Network Is Nothing Then Exit Sub
            ' Reset. Will be recreated further.
            _FilteredList.Clear()

            ' Building FilteredBaseExchangers list from DiagnosisExchangers
            'In heat exchangers mode base exchangers are iunits while in StreamsOnly mode base list items are diagnosis entities 
            If GetAnalysisType(Network) = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
                For Each bExchangerId As Guid In _BaseList
                    l_BaseExchanger = GetIUnit(bExchangerId, Network)
                    If IsSupportedUpdateItem(l_BaseExchanger, InputDataFormatUtil.InputDataFormat.HeatExchangers) _
                        And ((Not TypeOf l_BaseExchanger Is EnvironmentConnector) Or _IncludeEffluent) _
                        And Not (TypeOf l_BaseExchanger Is EnergyLossConnector OrElse TypeOf l_BaseExchanger Is EnergyConnector) Then
                        _FilteredList.Add(bExchangerId)
                    End If
                Next
            Else
                Dim l_Stream As INetworkItem = Nothing
                For Each l_ExchangerDiag As ExchangerDiagnosis In _DiagnosisList
                    If _IgnoreList.Contains(l_ExchangerDiag.GUID) Then
                        Continue For
                    End If
                    If Network.NetworkItems.TryGetValue(l_ExchangerDiag.GUID, l_Stream) Then
                        If IsSupportedUpdateItem(l_Stream, InputDataFormatUtil.InputDataFormat.StreamsOnly) Then
                            _FilteredList.Add(l_ExchangerDiag.GUID)
                        End If
                    End If
                Next
            End If

            ' The notification is raised under the legacy name, and the guard stops a listener
            ' that rebuilds again from raising a nested notification. The guard is reset straight
            ' after, so later rebuilds notify normally.
            If Not _RebuildingFilteredBaseExchangers Then
                _RebuildingFilteredBaseExchangers = True
                NotifyPropertyChanged(PROPERTY_FILTERED_BASE_EXCHANGERS_LEGACY)
                _RebuildingFilteredBaseExchangers = False
            End If

        End Sub

        ''' <summary>
        ''' Event hadler for diagnosis results changed event.
        ''' </summary>
        ''' <param name="sender">Event caller.</param>
        ''' <param name="e">Event argument containing property name to be bubbled to /-and-/ passed through the I/O boundary of the data package.</param>
        ''' <remarks>For pass through of events generated from PinchII.Model.TargetingTool.BaseTargetingResults.</remarks>
        Private Sub HandleDiagnosisResultsPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            If e Is Nothing Then Exit Sub
            ' The inner property name is forwarded unchanged, so listeners see TargetingResults
            ' names as if they were properties of this tool; HandlePropertyChanged also receives
            ' them through this object's PropertyChanged.
            NotifyPropertyChanged(e.PropertyName)
        End Sub

#End Region

#Region "Property changed"

        ''' <summary>
        ''' Processes property change notifocation event.
        ''' </summary>
        ''' <param name="sender">Event caller.</param>
        ''' <param name="e">Cets name of the property that changed in PropertyChangedEventARgs parameter.</param>
        ''' <remarks>
        ''' Note that a property change on <c>IncludeEffluent</c> will not impact <c>m_BaseTargetingResults</c>
        ''' (use <c>m_BaseTargetingResults</c> of <c>m_RemainingTargetingResults</c> based on <c>IncludeEffluent</c> value).
        ''' Note that <c>m_RemainingTargetingResults</c> will be updated via <c>m_BaseTargetingResults</c> changed event 
        ''' which in turn impacts the UI.
        ''' </remarks>
        Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            ' Handles names from this object and from the network alike. IsUpdating is set True
            ' around each recalculation, so property and network-item events raised during it are
            ' ignored here and in OnNetworkItemsCollectionChanged.
            If Me.IsUpdating Then Exit Sub
            If _HandlePropertyChanged Then Exit Sub
            If e Is Nothing Then Exit Sub


            Select Case e.PropertyName
                Case PROPERTY_GLOBAL_DT, PROPERTY_DT_MIN_TYPE
                    IsUpdating = True
                    RecalculateDiagnosis()
                    IsUpdating = False
                    ' Includeffluent Handles the Base_Exchanger Targeting Table, and also the BaseTargetingResults.
                Case PROPERTY_INCLUDE_EFFLUENT, PROPERTY_BASE_EXCHANGER_LIST
                    'Needed to reset the remaining exchangers when the base Exchanger List is Modified
                    'calculates the movement between the hiding and showing of Effluent Properties
                    'Upon the ShowEffluent property is setting to false the values of the BaseTargetingResults Field is not set to zero. Instead some calculations are made removing the Effluent variables to deliver the proper remaining values for pinch analysis.
                    ' Setting the Exchanger List after the diagnosis is complete.
                    IsUpdating = True
                    ' The filtered list is rebuilt first, so the recalculation and the listeners
                    ' of the notifications that follow see the list matching the new flag. An
                    ' IncludeEffluent change forces the recalculation and then also announces the
                    ' legacy results name; a base-list change uses the ordinary
                    ' RecalculateDiagnosis.
                    RecalculateFilterList()
                    If e.PropertyName.Equals(PROPERTY_INCLUDE_EFFLUENT) Then
                        'We force the diagnosis recalculation to calculate again the Pinch with included properties in the Diagnosis List after checking the Include effluent handle
                        'We need the recalculation on the !_IncludeEffluent case because the DiagnosisList has had all the effluent removed and can't re-calculate without it.
                        ForceDiagnosisRecalculation()
                        NotifyPropertyChanged(PROPERTY_BASE_TARGETING_RESULTS_LEGACY)
                        ' does not update the _BaseTargetingResults.
                    Else
                        RecalculateDiagnosis()
                    End If
                    IsUpdating = False

                    ' If the network is locked, cant ignore the exchanger
                Case PROPERTY_IS_CLOSED
                    ' Runs only when NeedToBeRecalculated also holds, with
                    ' _IsLockedPropertyChanged set so that CalculateTargetingResults does not
                    ' return the stored locked results.
                    If Network.IsLocked AndAlso NeedToBeRecalculated() Then
                        _IsLockedPropertyChanged = True
                        IsUpdating = True
                        RecalculateDiagnosis()
                        IsUpdating = False
                        _IsLockedPropertyChanged = False
                    End If
                Case Else
                    Exit Sub

            End Select
        End Sub


        ''' <summary>
        ''' Re prepares the <c>FilteredBaseExchangers</c> list after <c>IncludeEffluent</c> is changed.
        ''' </summary>
        ''' <remarks>Consider impact on the UI. Ideally, UI would be updated after recalculating <c>FilteredBaseExchangers</c> 
        ''' only and updating <c>RemainingExchangers</c>.</remarks>
        Private Sub RecalculateFilterList()
            ' Builds a new filtered list from _BaseList. It keeps IDs whose unit still exists in
            ' the network, drops environment connectors unless effluent is included, and drops
            ' EnergyLossConnector and EnergyConnector units. Unlike RebuildFilteredExchangers it
            ' ignores the analysis mode and raises no notification.
            If _BaseList Is Nothing Then Exit Sub
            If Network Is Nothing Then Exit Sub
            If _FilteredList Is Nothing Then Exit Sub
            Dim l_Units As CustomObservableCollection(Of IUnit) = Network.GetIUnits
            Dim l_Unit As IUnit = Nothing

            ' _FilteredList =  _BaseList minus disabled exchangers
            _FilteredList = New CustomList(Of Guid)
            For Each l_BExchangerID As Guid In _BaseList
                l_Unit = FindUnitInList(l_Units, l_BExchangerID)
                If l_Unit Is Nothing Then
                    Continue For
                End If
                If (Not TypeOf l_Unit Is EnvironmentConnector Or _IncludeEffluent) And Not (TypeOf l_Unit Is EnergyLossConnector OrElse TypeOf l_Unit Is EnergyConnector) Then
                    _FilteredList.Add(l_BExchangerID)
                End If
                l_Unit = Nothing
            Next

            l_Units.Dispose()
        End Sub

        ''' <summary>
        ''' Linear search by GUID; returns the first match, or Nothing when the list is Nothing or
        ''' has no match.
        ''' </summary>
        Private Shared Function FindUnitInList(ByVal unitList As CustomObservableCollection(Of IUnit), ByVal unitId As Guid) As IUnit
            If unitList Is Nothing Then Return Nothing
            For Each l_unit As IUnit In unitList
                If l_unit.GUID.Equals(unitId) Then Return l_unit
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' In second, Recalls the base diagnostic in the application calculating the cross-pinch and minimum temperatures.
        ''' </summary>
        ''' <remarks>Keep Private until Debug is finished.</remarks>
        Public Sub RecalculateDiagnosis()
            ' Does nothing when the tool is inactive or a calculation is already running.
            ' Targeting results are computed first, which also rebuilds the diagnosis list, and
            ' then the diagnosis list is rebuilt once more. The Finally block clears the batch
            ' flag even if a step raises.
            If Not Me.Active Then Exit Sub
            If _IsBatchUpdating Then Exit Sub
            _IsBatchUpdating = True
            Try
                CalculateTargetingResults()
                CalculateDiagnosisExchangers()
            Finally
                _IsBatchUpdating = False
            End Try
            ' IsUpdating is False while the recalculated event is raised and is then set back to
            ' its previous value.
            Dim l_IsUpdating As Boolean = Me.IsUpdating
            Me.IsUpdating = False
            NotifyPropertyChanged(EVENTPROPERTY_DIAGNOSTIC_RECALCULATED)
            Me.IsUpdating = l_IsUpdating
        End Sub
        ''' <summary>
        ''' Same guards and steps as RecalculateDiagnosis, except that IsUpdating is not cleared
        ''' before the event. The event is raised with whatever IsUpdating holds, which is True when
        ''' called from HandlePropertyChanged.
        ''' </summary>
        Public Sub ForceDiagnosisRecalculation()
            If Not Me.Active Then Exit Sub
            If _IsBatchUpdating Then Exit Sub
            _IsBatchUpdating = True
            Try
                CalculateTargetingResults()
                CalculateDiagnosisExchangers()
            Finally
                _IsBatchUpdating = False
            End Try
            Dim l_IsUpdating As Boolean = Me.IsUpdating
            NotifyPropertyChanged(EVENTPROPERTY_DIAGNOSTIC_RECALCULATED)
            Me.IsUpdating = l_IsUpdating
        End Sub

#End Region

#Region "Diagnosis exchanger list changed"

        Private Sub HandleIgnoreListExchangersCollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Any change to the ignore list, including Clear, recalculates; RecalculateDiagnosis
            ' returns early during a batch.
            RecalculateDiagnosis()
        End Sub

        ''' <summary>
        ''' In second, Recalls the base diagnostic in the application calculating the cross-pinch and minimum temperatures.
        ''' </summary>
        ''' <remarks>Keep Private until Debug is finished.</remarks>
        Private Sub HandleBaseListExchangersCollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
            ' Fired by every Add or Remove on _BaseList, including those made by
            ' OnNetworkItemsCollectionChanged.
            RecalculateDiagnosis()

        End Sub


#End Region

#Region "Shared methods"
        Public Shared Function FindStreamLabelConnectorByStream(ByVal id As Guid, ByVal network As ADesignNetwork) As IStreamLabelConnector
            Return network.FindStreamLabelConnectorByStream(id)
        End Function

        ''' <summary>
        ''' Runs the pinch over the hot and cold sides of the given units that have a valid duty,
        ''' using defaultDT or a clone of the network's global DT. Current hot and cold utility
        ''' loads are the summed duties of utility-stream sides. Scope = current hot − theoretical
        ''' minimum hot, for example 400 − 250 = 150 kW, or Decimal.MaxValue when either is invalid.
        ''' </summary>
        Private Shared Function CalculateScopeOld(ByVal units As IEnumerable(Of IUnit), _
                                               ByVal network As ANetwork, _
                                               Optional ByVal defaultDT As Units.DeltaTemperature = Nothing) _
                                                As ScopeAndCurrentUtilityLoad
            If units Is Nothing Then Throw New ArgumentNullException("units", "Argument null in TargetingTool.CalculateScope call")
            If network Is Nothing Then Throw New ArgumentNullException("Network", "Argument null in TargetingTool.CalculateScope call")
            Dim l_hotUtilityCurrentLoad As ThermalLoad.HeatLoad = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim l_coldUtilityCurrentLoad As ThermalLoad.HeatLoad = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim l_stream As PinchStream
            Dim l_pinchstream As PinchStreamInfo
            Dim l_pinchstreams As New List(Of PinchStreamInfo)
            Dim ScopeData = New ScopeAndCurrentUtilityLoad()
            Dim l_DllCanPinch = New DllCanPinch(False)

            For Each l_exchanger As IUnit In units

                l_stream = network.FindIUnitHotStream(l_exchanger)
                l_pinchstream = New PinchStreamInfo(l_stream, l_exchanger.Duty, network.GetIUnitDTMin(l_exchanger, True), True)
                ' Verifying if the base exchanger has a valid stream on a valid side
                If Not l_pinchstream.Stream Is Nothing Then
                    If UnitUtil.IsValidNumber(l_pinchstream.Duty) Then
                        l_pinchstreams.Add(l_pinchstream)
                    End If
                End If

                l_stream = network.FindIUnitColdStream(l_exchanger)
                l_pinchstream = New PinchStreamInfo(l_stream, l_exchanger.Duty, network.GetIUnitDTMin(l_exchanger, False), False)
                ' Verifying if the base exchanger has a valid stream on a valid side
                If Not l_pinchstream.Stream Is Nothing Then
                    If UnitUtil.IsValidNumber(l_pinchstream.Duty) Then
                        l_pinchstreams.Add(l_pinchstream)
                    End If
                End If
            Next l_exchanger


            If defaultDT Is Nothing Then defaultDT = CType(network.GlobalDt.Clone, Units.DeltaTemperature)

            l_DllCanPinch.Calculus(defaultDT, l_pinchstreams, network.DTMinType = DTMinType.IndividualContribution)

            ScopeData.HotPinchTemperature = New Units.Temperature(l_DllCanPinch.HotPinchTemperature, ThermalLoad.Temperature.Unit.Celsius)
            ScopeData.ColdPinchTemperature = New Units.Temperature(l_DllCanPinch.ColdPinchTemperature, ThermalLoad.Temperature.Unit.Celsius)


            Dim l_hotUtilityTheoreticalLoad As New ThermalLoad.HeatLoad(l_DllCanPinch.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
            If IsTreshold(l_hotUtilityTheoreticalLoad.Value(HeatLoad.Unit.KiloWatt)) Then
                l_hotUtilityTheoreticalLoad = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            End If

            '###################################################################################
            ' Calculating Current Hot / Cold Utility Load
            For Each utilityStream As PinchStreamInfo In l_pinchstreams
                If utilityStream.IsHotStream And TypeOf utilityStream.Stream Is UtilityStream Then
                    If UnitUtil.IsValidNumber(utilityStream.Duty) Then
                        l_hotUtilityCurrentLoad = l_hotUtilityCurrentLoad.Add(utilityStream.Duty)
                    End If
                End If
            Next

            For Each utilityStream As PinchStreamInfo In l_pinchstreams
                If utilityStream.IsColdStream And TypeOf utilityStream.Stream Is UtilityStream Then
                    If UnitUtil.IsValidNumber(utilityStream.Duty) Then
                        l_coldUtilityCurrentLoad = l_coldUtilityCurrentLoad.Add(utilityStream.Duty)
                    End If
                End If

            Next

            If UnitUtil.AreValidNumbers(l_hotUtilityCurrentLoad, l_hotUtilityTheoreticalLoad) Then
                ScopeData.Scope = (l_hotUtilityCurrentLoad.Substract(l_hotUtilityTheoreticalLoad)).Value(HeatLoad.Unit.KiloWatt)
            Else
                ScopeData.Scope = Decimal.MaxValue
            End If
            ScopeData.CurrentHotUtilityLoad = l_hotUtilityCurrentLoad.Value(HeatLoad.Unit.KiloWatt)
            ScopeData.CurrentColdUtilityLoad = l_coldUtilityCurrentLoad.Value(HeatLoad.Unit.KiloWatt)

            Return ScopeData
        End Function

        ''' <summary>
        ''' Unlike CalculateScopeOld, the pinch streams come from GenerateStreamsList, built from
        ''' the network's groups, while the per-unit hot and cold sides are only used to sum the
        ''' current utility loads. A theoretical minimum hot utility at threshold counts as 0.
        ''' Example: hot utility sides of 250 and 150 kW with a minimum of 250 kW give a scope of
        ''' 150 kW.
        ''' </summary>
        Private Shared Function CalculateScopeNew(ByVal units As IEnumerable(Of ExchangerDiagnosis), _
                                               ByVal network As ANetwork, _
                                               Optional ByVal defaultDT As Units.DeltaTemperature = Nothing) _
                                                As ScopeAndCurrentUtilityLoad
            If units Is Nothing Then Throw New ArgumentNullException("units", "Argument null in TargetingTool.CalculateScope call")
            If network Is Nothing Then Throw New ArgumentNullException("Network", "Argument null in TargetingTool.CalculateScope call")
            Dim l_hotUtilityCurrentLoad As ThermalLoad.HeatLoad = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim l_coldUtilityCurrentLoad As ThermalLoad.HeatLoad = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            Dim l_stream As PinchStream
            Dim l_pinchstream As PinchStreamInfo
            Dim l_pinchstreams As New List(Of PinchStreamInfo)
            Dim l_scopepinchstream As New List(Of PinchStreamInfo)
            Dim ScopeData = New ScopeAndCurrentUtilityLoad()
            Dim l_DllCanPinch = New DllCanPinch(False)

            l_pinchstreams = GenerateStreamsList(network, units)

            For Each l_exchanger As ExchangerDiagnosis In units
                Dim l_unit As IUnit = GetIUnit(l_exchanger.GUID, network)
                ' A streams-only entry names a stream, not a unit: it enters the pinch through
                ' the streams list above only.
                If l_unit Is Nothing Then Continue For

                l_stream = network.FindIUnitHotStream(l_unit)
                l_pinchstream = New PinchStreamInfo(l_stream, l_unit.Duty, network.GetIUnitDTMin(l_unit, True), True)
                ' Verifying if the base exchanger has a valid stream on a valid side
                If Not l_pinchstream.Stream Is Nothing Then
                    If UnitUtil.IsValidNumber(l_pinchstream.Duty) Then
                        l_scopepinchstream.Add(l_pinchstream)
                    End If
                End If

                l_stream = network.FindIUnitColdStream(l_unit)
                l_pinchstream = New PinchStreamInfo(l_stream, l_unit.Duty, network.GetIUnitDTMin(l_unit, False), False)
                ' Verifying if the base exchanger has a valid stream on a valid side
                If Not l_pinchstream.Stream Is Nothing Then
                    If UnitUtil.IsValidNumber(l_pinchstream.Duty) Then
                        l_scopepinchstream.Add(l_pinchstream)
                    End If
                End If
            Next l_exchanger

            ' A Nothing defaultDT means a clone of the network's global DT;
            ' CalculateTargetingResults passes 0 °C here for the zero-DT scope.
            If defaultDT Is Nothing Then defaultDT = CType(network.GlobalDt.Clone, Units.DeltaTemperature)

            l_DllCanPinch.Calculus(defaultDT, l_pinchstreams, network.DTMinType = DTMinType.IndividualContribution)

            ScopeData.HotPinchTemperature = New Units.Temperature(l_DllCanPinch.HotPinchTemperature, ThermalLoad.Temperature.Unit.Celsius)
            ScopeData.ColdPinchTemperature = New Units.Temperature(l_DllCanPinch.ColdPinchTemperature, ThermalLoad.Temperature.Unit.Celsius)


            Dim l_hotUtilityTheoreticalLoad As New ThermalLoad.HeatLoad(l_DllCanPinch.MinimumHotUtility, HeatLoad.Unit.KiloWatt)
            If IsTreshold(l_hotUtilityTheoreticalLoad.Value(HeatLoad.Unit.KiloWatt)) Then
                l_hotUtilityTheoreticalLoad = New ThermalLoad.HeatLoad(0D, HeatLoad.Unit.KiloWatt)
            End If

            '###################################################################################
            ' Calculating Current Hot / Cold Utility Load
            For Each utilityStream As PinchStreamInfo In l_scopepinchstream
                If utilityStream.IsHotStream And TypeOf utilityStream.Stream Is UtilityStream Then
                    If UnitUtil.IsValidNumber(utilityStream.Duty) Then
                        l_hotUtilityCurrentLoad = l_hotUtilityCurrentLoad.Add(utilityStream.Duty)
                    End If
                End If
            Next

            For Each utilityStream As PinchStreamInfo In l_scopepinchstream
                If utilityStream.IsColdStream And TypeOf utilityStream.Stream Is UtilityStream Then
                    If UnitUtil.IsValidNumber(utilityStream.Duty) Then
                        l_coldUtilityCurrentLoad = l_coldUtilityCurrentLoad.Add(utilityStream.Duty)
                    End If
                End If

            Next

            If UnitUtil.AreValidNumbers(l_hotUtilityCurrentLoad, l_hotUtilityTheoreticalLoad) Then
                ScopeData.Scope = (l_hotUtilityCurrentLoad.Substract(l_hotUtilityTheoreticalLoad)).Value(HeatLoad.Unit.KiloWatt)
            Else
                ScopeData.Scope = Decimal.MaxValue
            End If
            ScopeData.CurrentHotUtilityLoad = l_hotUtilityCurrentLoad.Value(HeatLoad.Unit.KiloWatt)
            ScopeData.CurrentColdUtilityLoad = l_coldUtilityCurrentLoad.Value(HeatLoad.Unit.KiloWatt)

            Return ScopeData
        End Function

        ''' <summary>
        ''' Linear scan of the network's calculators for the ExchangerEditorCalculator whose UnitId
        ''' equals the connector's GUID; Nothing when none matches. The two functions after the next
        ''' follow the same pattern for energy and utility calculators.
        ''' </summary>
        Protected Shared Function FindExchangerCalculatorFromID(ByVal exchangerConnector As ExchangerConnector, ByVal network As ADesignNetwork) As ExchangerEditorCalculator
            For Each calculator As UnknownsCalculator In network.UnknownsCalculators
                If TypeOf calculator Is ExchangerEditorCalculator Then
                    If CType(calculator, ExchangerEditorCalculator).UnitId = exchangerConnector.GUID Then
                        Return CType(calculator, ExchangerEditorCalculator)
                    End If
                End If
            Next
            Return Nothing
        End Function

        Protected Shared Function FindStreamConnectorByStreamID(ByVal id As Guid, ByVal network As ADesignNetwork) As IStreamLabelConnector
            ' A stream label connector is preferred; a plain stream connector, cast to
            ' IStreamLabelConnector, is the fallback.
            Dim conn As IStreamLabelConnector = network.FindStreamLabelConnectorByStream(id)
            If conn Is Nothing Then
                conn = CType(network.FindStreamConnectorByStreamID(id), IStreamLabelConnector)
            End If
            Return conn
        End Function

        ''' <summary>
        ''' Returns the first Stream whose StreamGroupId equals the group's GUID, in NetworkItems
        ''' enumeration order, or Nothing when no segment points to the group.
        ''' </summary>
        Public Shared Function FindStreamFromStreamGroup(ByVal group As StreamGroup, ByVal network As ANetwork) As Stream
            Dim l_stream As Stream = Nothing
            For Each item As INetworkItem In network.NetworkItems.Values
                If TypeOf item Is Stream Then
                    l_stream = CType(item, Stream)
                    If l_stream.StreamGroupId = group.GUID Then
                        Return CType(item, Stream)
                    End If
                End If
            Next
            Return Nothing
        End Function

        Protected Shared Function FindProcessCalculatorFromConnector(ByVal processConnector As EnergyConnector, ByVal network As ADesignNetwork) As EnergyEditorCalculator
            For Each calculator As UnknownsCalculator In network.UnknownsCalculators
                If TypeOf calculator Is EnergyEditorCalculator Then
                    If CType(calculator, EnergyEditorCalculator).UnitId = processConnector.GUID Then
                        Return CType(calculator, EnergyEditorCalculator)
                    End If
                End If
            Next
            Return Nothing
        End Function

        Protected Shared Function FindUtilityCalculatorFromExchanger(ByVal utilityConnector As UtilityExchangerConnector, ByVal network As ADesignNetwork) As UtilityExchangerEditorCalculator
            For Each calculator As UnknownsCalculator In network.UnknownsCalculators
                If TypeOf calculator Is UtilityExchangerEditorCalculator Then
                    If CType(calculator, UtilityExchangerEditorCalculator).UnitId = utilityConnector.GUID Then
                        Return CType(calculator, UtilityExchangerEditorCalculator)
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The base class is disposed first. Then both results objects are cleared and released,
        ''' and every diagnosis entry is disposed, after which DiagnosisList returns Nothing.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
            If _TargetingResults IsNot Nothing Then
                _TargetingResults.Clear()
                _TargetingResults = Nothing
            End If
            If _NoEffluentTargetingResults IsNot Nothing Then
                _NoEffluentTargetingResults.Clear()
                _NoEffluentTargetingResults = Nothing
            End If
            If _DiagnosisList IsNot Nothing Then
                For Each exchanger As ExchangerDiagnosis In _DiagnosisList
                    exchanger.Dispose()
                Next
                _DiagnosisList.Clear()
                _DiagnosisList = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Returned by the scope functions. Scope is current minus theoretical minimum hot utility
        ''' in kW, the two loads are current utility duties in kW, and the pinch temperatures come
        ''' from the same pinch run. As a structure, a variable declared without New starts with
        ''' zeros and Nothing temperatures, which is what streams mode relies on in
        ''' CalculateTargetingResults.
        ''' </summary>
        Private Structure ScopeAndCurrentUtilityLoad

            Public Scope As Decimal
            Public CurrentHotUtilityLoad As Decimal
            Public CurrentColdUtilityLoad As Decimal
            Public HotPinchTemperature As Units.Temperature
            Public ColdPinchTemperature As Units.Temperature

        End Structure
#End Region

#End Region

    End Class


End Namespace
