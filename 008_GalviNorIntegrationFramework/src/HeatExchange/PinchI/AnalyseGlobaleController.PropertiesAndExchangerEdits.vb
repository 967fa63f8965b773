' Holds the global pinch-analysis controller's state and keeps three collections in step: the heat
' exchangers, every process stream, and the streams selected for the global analysis. Streams are
' tied to an exchanger by exchanger name plus stream name. The exchanger edit methods change the
' exchanger first, then its hot and cold streams in both stream collections. They then validate,
' refresh the exchanger list and publish an update under mstrName. Setting delta T, the delta T
' mode or the diagnosis filter triggers validation or events. Reading exchangers or streams while
' ExtractionFilter is not None returns filtered collections.
#Region "Imports"

Imports System.Xml.Serialization

Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.CanPinch

Imports System.ComponentModel

#End Region

Namespace HeatExchange.PinchI
Partial Public Class AnalyseGlobaleController
    Inherits AUIController
    Implements IComparer(Of ProcessStream)

#Region "Events"

    Public Event AnalasisTypeChanged As AnalasisTypeChangedEventHandler

#End Region

#Region "Fields"

    Private mdecScope As Decimal = 0
    Private mdblColdPinchTemperature As Decimal = 0
    Private mdblHotPinchTemperature As Decimal = 0


    ''' <summary>
    ''' VB array bounds are inclusive upper bounds, so (500, 3) allocates 501 rows by 4 columns;
    ''' tabhot and tabcold are 501 by 3.
    ''' </summary>
    Private tabLMTD(500, 3) As Decimal
    Private tabhot(500, 2) As Decimal
    Private tabcold(500, 2) As Decimal

    ''' <summary>
    ''' Every stream, matched and unmatched; the edit methods below look its entries up by exchanger
    ''' name and stream name, or by stream name alone for unmatched streams.
    ''' </summary>
    Private mobjAllStreams As New ProcessStreams
    ''' <summary>
    ''' The subset used by the global analysis; exchanger edits add to it only when the exchanger is
    ''' Selected, and unmatched streams only when ModuleGlobalChecked.
    ''' </summary>
    Private mobjSelectedStreams As New ProcessStreams
    Private mobjHeatExchangers As New HeatExchanger.HeatExchangers
    Private mdecMinimumHotUtility As Decimal = 0
    Private mdecMinimumColdUtility As Decimal = 0
    Private mdecHotStreamLoad As Decimal = 0
    Private mdecColdStreamLoad As Decimal = 0
    Private mdecMinTemperatureForHotUtilityUsage As Decimal = 0
    Private mdecMaxTemperatureForColdUtilityUsage As Decimal = 0
    Private mdecPinchTemperature As Decimal = 0

    Private mstrUnit As String
    ''' <summary>
    ''' Defaults to the user's Documents folder.
    ''' </summary>
    Private mstrImportPath As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    Private marrDiagnosticIgnoreList As New List(Of String)
    Private marrDiagnosticExchangers As List(Of AnalysisType.structExchangerDiagnosis) = New List(Of AnalysisType.structExchangerDiagnosis)
    Private menumStreamDiagnosticFilter As Parser.enumStreamDiagnosisFilter = Parser.enumStreamDiagnosisFilter.All
    Private mintMainMenuIndex As Integer = -1
    Private mboolIsPublishingUpdate As Boolean = False
    Private marrGroups As New GroupList()
    Private marrCache As New CachedValue(Of Object)
    Private mdecSumCrossPinch_Base As Decimal = 0
    Private mdecPositiveSumCrossPinch_Base As Decimal = 0
    Private mdecPositiveNonEffluentSumCrossPinch_Base As Decimal = 0
    Private mdecNonEffluentSumCrossPinch_Base As Decimal = 0
    Private mdecSumDutyColdStream As Decimal = 0
    Private mdecSumDutyHotStream As Decimal = 0
    Private mdecSumDutyHotUtility As Decimal = 0
    Private mboolUnitTesting As Boolean = False
    ''' <summary>
    ''' With None, the HeatExchangers, SelectedStreams and AllStreams getters hand back the stored
    ''' collections themselves.
    ''' </summary>
    Private menumExtractionFilter As AnalysisType.enumExtractionFilter = AnalysisType.enumExtractionFilter.None

#End Region

#Region "Properties"

    ''' <summary>
    ''' The value is stored before RefreshAnalysisBasedOnBox runs, so the refresh sees the new
    ''' setting; there is no change check, so assigning the same value refreshes again.
    ''' </summary>
    <XmlIgnore()>
    Public Property IsStreamOnly As Boolean
        Get
            Return mboolIsStreamOnly
        End Get
        Set(value As Boolean)
            mboolIsStreamOnly = value
            Me.RefreshAnalysisBasedOnBox()
        End Set
    End Property

    ''' <summary>
    ''' Every assignment, even of the current value, revalidates the whole controller through
    ''' ValidateAll(Nothing) and logs the result.
    ''' </summary>
    <XmlIgnore()>
    Public Property GlobalDeltaT As Boolean
        Get
            Return mboolGlobalDeltaT
        End Get
        Set(value As Boolean)
            mboolGlobalDeltaT = value
            AddErrorLog(ValidateAll(Nothing))
        End Set
    End Property

    ''' <summary>
    ''' Only raises IncludeEffluentChanged with the new value; no validation runs here, and there is
    ''' no change check.
    ''' </summary>
    <XmlIgnore()>
    Public Property IncludeEffluent As Boolean
        Get
            Return mboolIncludeEffluent
        End Get
        Set(value As Boolean)
            mboolIncludeEffluent = value
            RaiseEvent IncludeEffluentChanged(value)
        End Set
    End Property

    ''' <summary>
    ''' Equal values return early, so no events fire. Otherwise the value is stored before
    ''' ValidateDeltaT runs, so validation checks the new delta T. DeltaTUpdated fires before
    ''' DeltaTValidated, then the same stack goes to the error log.
    ''' </summary>
    <XmlIgnore()>
    Public Property DeltaT() As DeltaTemperature
        Get
            Return mdecDeltaT
        End Get
        Set(ByVal Value As DeltaTemperature)
            If Value.Equals(mdecDeltaT) Then Exit Property
            mdecDeltaT = Value
            Dim validationStack As Stack(Of ValidationItem) = ValidateDeltaT(Nothing)
            RaiseEvent DeltaTUpdated(mdecDeltaT)
            RaiseEvent DeltaTValidated(validationStack)
            AddErrorLog(validationStack)
        End Set
    End Property

    <XmlIgnore()>
    Public Property DllCanPinch() As DllCanPinch
        Get
            Return mobjDllCanPinch
        End Get
        Set(ByVal Value As DllCanPinch)
            mobjDllCanPinch = Value
        End Set
    End Property

    ''' <summary>
    ''' Recomputes the diagnosis with the All filter, whatever StreamDiagnosisFilter holds. For each
    ''' checked entry it looks up the hot and the cold stream in the unfiltered stream list by
    ''' exchanger name plus stream name. Streams not found are skipped, so a checked exchanger adds
    ''' zero, one or two streams to the new collection.
    ''' </summary>
    Public Function SelectedDiagnosisStreams() As ProcessStreams
        Dim stmProcessStream As ProcessStream = Nothing
        Dim stmProcessStreams As New ProcessStreams
        Dim arrDiagnosis As List(Of AnalysisType.structExchangerDiagnosis) = CalculateDiagnosis(Parser.enumStreamDiagnosisFilter.All)

        For Each Diagnosis As AnalysisType.structExchangerDiagnosis In arrDiagnosis
            If Diagnosis.IsChecked Then
                stmProcessStream = mobjAllStreams.Find(Diagnosis.Name, Diagnosis.HotStreamName)
                If stmProcessStream IsNot Nothing Then stmProcessStreams.Add(stmProcessStream)
                stmProcessStream = mobjAllStreams.Find(Diagnosis.Name, Diagnosis.ColdStreamName)
                If stmProcessStream IsNot Nothing Then stmProcessStreams.Add(stmProcessStream)
            End If
        Next
        Return stmProcessStreams
    End Function

    <XmlIgnore()>
    Public Property MainController() As BaseMainController
        Get
            Return _MainController
        End Get
        Set(ByVal Value As BaseMainController)
            _MainController = Value
        End Set
    End Property

    Private mboolIsStreamOnly As Boolean = False
    Private mboolGlobalDeltaT As Boolean = True
    Private mboolIncludeEffluent As Boolean = True
    Private mdecDeltaT As New DeltaTemperature(20D, DeltaTemperature.Unit.Celsius)
    Private lvListEquipment As New ListView

    ''' <summary>
    ''' Every assignment raises DiagnosisListUpdated. The remaining exchangers are regenerated for
    ''' the new filter, and the effluent ignore list is rebuilt at the same time.
    ''' </summary>
    <XmlIgnore()>
    Public Property StreamDiagnosisFilter As Parser.enumStreamDiagnosisFilter
        Get
            Return menumStreamDiagnosticFilter
        End Get
        Set(ByVal Value As Parser.enumStreamDiagnosisFilter)
            menumStreamDiagnosticFilter = Value
            RaiseEvent DiagnosisListUpdated(menumStreamDiagnosticFilter, mdecDeltaT, GenerateDiagnosisExchangersRemaining(menumStreamDiagnosticFilter), marrDiagnosticIgnoreList, GenerateIgnoreListEffluentExchangers(), mboolIncludeEffluent)
        End Set
    End Property

    <XmlIgnore()>
    Public ReadOnly Property ModuleList As List(Of Parser.structModuleSelection)
        Get
            Return mlstModules
        End Get
    End Property

    ''' <summary>
    ''' HideExtractedUtilities keeps only exchangers that are not extracted, and any other non-None
    ''' value keeps only extracted ones. The setter stores the collection as given, whatever the
    ''' filter.
    ''' </summary>
    <XmlIgnore()>
    Public Property HeatExchangers As HeatExchanger.HeatExchangers
        Get
            If menumExtractionFilter = AnalysisType.enumExtractionFilter.None Then
                Return mobjHeatExchangers
            ElseIf menumExtractionFilter = AnalysisType.enumExtractionFilter.HideExtractedUtilities Then
                Return New HeatExchanger.HeatExchangers(mobjHeatExchangers.Filter(AddressOf HeatExchanger.HeatExchangers.IsNotExtractedHeatExchanger))
            Else
                Return New HeatExchanger.HeatExchangers(mobjHeatExchangers.Filter(AddressOf HeatExchanger.HeatExchangers.IsExtractedHeatExchanger))
            End If
        End Get
        Set(ByVal Value As HeatExchanger.HeatExchangers)
            mobjHeatExchangers = Value
        End Set
    End Property

    ''' <summary>
    ''' Same filtering rule as HeatExchangers, applied to streams with
    ''' ProcessStreams.IsNotExtractedStream and IsExtractedStream.
    ''' </summary>
    <XmlIgnore()>
    Public Property SelectedStreams As ProcessStreams
        Get
            If menumExtractionFilter = AnalysisType.enumExtractionFilter.None Then
                Return mobjSelectedStreams
            ElseIf menumExtractionFilter = AnalysisType.enumExtractionFilter.HideExtractedUtilities Then
                Return New ProcessStreams(mobjSelectedStreams.Filter(AddressOf ProcessStreams.IsNotExtractedStream))
            Else
                Return New ProcessStreams(mobjSelectedStreams.Filter(AddressOf ProcessStreams.IsExtractedStream))
            End If
        End Get
        Set(ByVal Value As ProcessStreams)
            mobjSelectedStreams = Value
        End Set
    End Property

    ''' <summary>
    ''' Filtered like SelectedStreams; the edit methods below work on mobjAllStreams directly, so
    ''' they always see every stream.
    ''' </summary>
    <XmlIgnore()>
    Public Property AllStreams As ProcessStreams
        Get
            If menumExtractionFilter = AnalysisType.enumExtractionFilter.None Then
                Return mobjAllStreams
            ElseIf menumExtractionFilter = AnalysisType.enumExtractionFilter.HideExtractedUtilities Then
                Return New ProcessStreams(mobjAllStreams.Filter(AddressOf ProcessStreams.IsNotExtractedStream))
            Else
                Return New ProcessStreams(mobjAllStreams.Filter(AddressOf ProcessStreams.IsExtractedStream))
            End If

        End Get
        Set(ByVal Value As ProcessStreams)
            mobjAllStreams = Value
        End Set
    End Property

    <XmlIgnore()>
    Public Property DiagnosisIgnoreList As List(Of String)
        Get
            Return marrDiagnosticIgnoreList
        End Get
        Set(ByVal Value As List(Of String))
            marrDiagnosticIgnoreList = Value
        End Set
    End Property

    <XmlIgnore()>
    Public Property DiagnosisExchangers As List(Of AnalysisType.structExchangerDiagnosis)
        Get
            Return marrDiagnosticExchangers
        End Get
        Set(ByVal Value As List(Of AnalysisType.structExchangerDiagnosis))
            marrDiagnosticExchangers = Value
        End Set
    End Property

    <XmlIgnore()>
    Public Property Groups As GroupList
        Get
            Return marrGroups
        End Get
        Set(ByVal Value As GroupList)
            marrGroups = Value
        End Set
    End Property

    ''' <summary>
    ''' Without a main controller, a new list is built from UnitUtil.InitializeDefaultUnits on every
    ''' read.
    ''' </summary>
    <XmlIgnore()>
    Public ReadOnly Property DefaultUnits As SerializableSortedList(Of enumUnitType, AUnit)
        Get
            If _MainController Is Nothing Then
                Return New SerializableSortedList(Of enumUnitType, AUnit)(UnitUtil.InitializeDefaultUnits())
            End If
            Return _MainController.DefaultUnits
        End Get
    End Property

    <XmlIgnore()>
    Public Property UnitTesting As Boolean
        Get
            Return mboolUnitTesting
        End Get
        Set(value As Boolean)
            mboolUnitTesting = value
        End Set
    End Property

    <XmlIgnore()>
    Public Property ExtractionFilter As AnalysisType.enumExtractionFilter
        Get
            Return menumExtractionFilter
        End Get
        Set(value As AnalysisType.enumExtractionFilter)
            menumExtractionFilter = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' For the XML serializer and for the Excel readers, which use a bare controller to work out
    ''' scopes; New(AnalyseGlobaleData, MainController) builds the working controller from it.
    ''' </summary>
    Public Sub New()
        ' Passes Nothing to the base; no docking manager is taken and no menu handler is attached.
        MyBase.New(Nothing)
    End Sub

    Public Sub New(ByVal MainController As BaseMainController)
        ' MainController must not be Nothing, since its DockingManager is read right away.
        MyBase.New(MainController)
        mobjDockingManager = _MainController.DockingManager
        AddHandler _MainController.MenuEquipmentClick, AddressOf MenuEquipment_DoubleClick
    End Sub

    Public Sub New(ByVal AnalyseGlobaleData As AnalyseGlobaleController, ByVal MainController As BaseMainController)

        ' Runs the parameterless constructor first, then overwrites the defaults with the source's
        ' fields. Fields not copied keep their defaults here; for example, IncludeEffluent stays
        ' True.
        Me.New()

        ' A Nothing source leaves every field at its default, and the main controller is still
        ' wired up below.
        If AnalyseGlobaleData IsNot Nothing Then
            mdecDeltaT = AnalyseGlobaleData.mdecDeltaT
            mboolGlobalDeltaT = AnalyseGlobaleData.mboolGlobalDeltaT
            mobjAllStreams = AnalyseGlobaleData.mobjAllStreams
            mobjHeatExchangers = AnalyseGlobaleData.mobjHeatExchangers
            mobjSelectedStreams = AnalyseGlobaleData.mobjSelectedStreams
            marrDiagnosticExchangers = AnalyseGlobaleData.marrDiagnosticExchangers
            marrDiagnosticIgnoreList = AnalyseGlobaleData.marrDiagnosticIgnoreList
            menumStreamDiagnosticFilter = AnalyseGlobaleData.menumStreamDiagnosticFilter
            mboolIsStreamOnly = AnalyseGlobaleData.mboolIsStreamOnly
            marrGroups = AnalyseGlobaleData.marrGroups
            menumExtractionFilter = AnalyseGlobaleData.menumExtractionFilter
        End If
        ' MainController must not be Nothing here either; the menu handler attached below is the
        ' one RemoveControllerEventHandlers detaches.
        _MainController = MainController
        mobjDockingManager = _MainController.DockingManager
        AddHandler _MainController.MenuEquipmentClick, AddressOf MenuEquipment_DoubleClick
    End Sub

    ''' <summary>
    ''' Call before dropping a controller built with a main controller, so its menu event stops
    ''' reaching this instance.
    ''' </summary>
    Public Sub RemoveControllerEventHandlers()
        RemoveHandler _MainController.MenuEquipmentClick, AddressOf MenuEquipment_DoubleClick
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' If Exchanger is Nothing, strName stays empty, and the stream lookups below search with an
    ''' empty exchanger name.
    ''' </summary>
    Public Sub UpdateExchanger(ByVal Exchanger As HeatExchanger.HeatExchanger, ByVal HotStream As ProcessStream, ByVal ColdStream As ProcessStream)
        Dim i As Integer = -1
        Dim strName As String = ""

        If Exchanger IsNot Nothing Then
            strName = Exchanger.Name
            i = mobjHeatExchangers.IndexOf(Exchanger.Name)

            If i > -1 Then
                ' Replaces the stored exchanger with a new one built from the argument; an
                ' exchanger whose name is not found is not added.
                mobjHeatExchangers(i) = New HeatExchanger.HeatExchanger(Exchanger)
            End If

            If HotStream IsNot Nothing Then
                ' Unless the exchanger was edited in its module, the stream's Cp is reset to the
                ' default for its fluid type. The flow rate is then always recomputed from the
                ' exchanger duty, that Cp and initial minus final temperature.
                If Not Exchanger.EditedInModuleExchanger Then HotStream.SpecificHeat = GetDefaultCp(HotStream.FluidType)
                HotStream.FlowRate = New MassFlow(Exchanger.Duty, HotStream.SpecificHeat, HotStream.InitialTemperature - HotStream.FinalTemperature)
            End If

            If ColdStream IsNot Nothing Then
                If Not Exchanger.EditedInModuleExchanger Then ColdStream.SpecificHeat = GetDefaultCp(ColdStream.FluidType)
                ColdStream.FlowRate = New MassFlow(Exchanger.Duty, ColdStream.SpecificHeat, ColdStream.InitialTemperature - ColdStream.FinalTemperature)
            End If
        End If
        If HotStream IsNot Nothing Then
            i = mobjAllStreams.IndexOfExchanger(strName, HotStream.Name)
            ' Copies replace the matching entries in both stream collections; a stream not found
            ' there is not added.
            If i > -1 Then mobjAllStreams(i) = New ProcessStream(HotStream, True)

            i = mobjSelectedStreams.IndexOfExchanger(strName, HotStream.Name)
            If i > -1 Then mobjSelectedStreams(i) = New ProcessStream(HotStream, True)
        End If

        If ColdStream IsNot Nothing Then
            i = mobjAllStreams.IndexOfExchanger(strName, ColdStream.Name)
            If i > -1 Then mobjAllStreams(i) = New ProcessStream(ColdStream, True)

            i = mobjSelectedStreams.IndexOfExchanger(strName, ColdStream.Name)
            If i > -1 Then mobjSelectedStreams(i) = New ProcessStream(ColdStream, True)

        End If

        ' Validation runs after the collections are updated, so it checks the new values; the list
        ' refresh and publish follow.
        AddExchangerToErrorLog(ValidateExchanger(strName, Nothing))
        UpdateDataExchangerList()
        PublishUpdate(mstrName)

    End Sub

    Public Sub UpdateExchanger(ByVal Exchanger As HeatExchanger.structExchanger)
        ' A default-valued structure is ignored.
        If Exchanger.Equals(New HeatExchanger.structExchanger()) Then Exit Sub
        Dim i As Integer = mobjHeatExchangers.IndexOf(Exchanger.ExchangerName)

        If i > -1 Then
            ' Keeps the stored extraction flag and makes EditedInModuleExchanger sticky: an
            ' exchanger edited in its module stays so, even if the incoming structure says
            ' otherwise.
            Exchanger.IsExtractedExchanger = mobjHeatExchangers.Item(i).IsExtractedExchanger
            If mobjHeatExchangers.Item(i).EditedInModuleExchanger Then Exchanger.EditedInModuleExchanger = True
            mobjHeatExchangers.Item(i).UpdateExchanger(Exchanger, Me.DefaultUnits)

            ' These default Cps are written into the structure after the stored exchanger was
            ' updated above, so they reach the stream updates below, not that exchanger.
            If Not mobjHeatExchangers.Item(i).EditedInModuleExchanger Then
                'the exchanger was probably updated by changing the fluid type of the stream, Cp's are now updated based on default Cp
                Exchanger.HotCp = GetDefaultCp(Exchanger.HotFluidType).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                Exchanger.ColdCp = GetDefaultCp(Exchanger.ColdFluidType).Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            End If

            ' Flow rate comes from duty, Cp and the inlet and outlet temperatures, in kg/s. If any
            ' of the four numbers is invalid, Decimal.MaxValue is stored instead. Both flow rates
            ' are set only when the exchanger exists.
            If AreValidNumbers(Exchanger.Duty, Exchanger.HotCp, Exchanger.HotInitialTemperature, Exchanger.HotFinalTemperature) Then
                Exchanger.HotFlowrate = (New MassFlow(Exchanger.Duty, Exchanger.HotCp, Exchanger.HotInitialTemperature, Exchanger.HotFinalTemperature)).Value(MassFlow.Unit.KiloPerSecond)
            Else
                Exchanger.HotFlowrate = Decimal.MaxValue
            End If
            If AreValidNumbers(Exchanger.Duty, Exchanger.ColdCp, Exchanger.ColdInitialTemperature, Exchanger.ColdFinalTemperature) Then
                Exchanger.ColdFlowrate = (New MassFlow(Exchanger.Duty, Exchanger.ColdCp, Exchanger.ColdInitialTemperature, Exchanger.ColdFinalTemperature)).Value(MassFlow.Unit.KiloPerSecond)
            Else
                Exchanger.ColdFlowrate = Decimal.MaxValue
            End If
        End If

        ' Upserts the hot stream: an entry matching exchanger and hot stream name is updated in
        ' place, otherwise a new hot stream (True) is added; the cold stream follows with False.
        i = mobjAllStreams.IndexOfExchanger(Exchanger.ExchangerName, Exchanger.HotStreamName)
        If i > -1 Then
            mobjAllStreams(i).UpdateStream(Exchanger, True, Me.DefaultUnits)
        Else
            mobjAllStreams.Add(New ProcessStream(Exchanger, True))
        End If

        i = mobjAllStreams.IndexOfExchanger(Exchanger.ExchangerName, Exchanger.ColdStreamName)
        If i > -1 Then
            mobjAllStreams(i).UpdateStream(Exchanger, False, Me.DefaultUnits)
        Else
            mobjAllStreams.Add(New ProcessStream(Exchanger, False))
        End If
        ' Runs after both upserts, with the current stream names, so it can drop the exchanger's
        ' entries left under other names.
        mobjAllStreams.CleanUpUnlinkedStreams(Exchanger.HotStreamName, Exchanger.ColdStreamName, Exchanger.ExchangerName)

        i = mobjSelectedStreams.IndexOfExchanger(Exchanger.ExchangerName, Exchanger.HotStreamName)
        ' When the exchanger is Selected, the stream is upserted into the selection. Otherwise an
        ' existing entry stays in the collection but is unchecked through ModuleGlobalChecked, and
        ' a missing one is not added.
        If Exchanger.Selected Then
            If i <= -1 Then
                mobjSelectedStreams.Add(New ProcessStream(Exchanger, True))
            Else
                mobjSelectedStreams(i).UpdateStream(Exchanger, True, Me.DefaultUnits)
            End If
        Else
            If i <= -1 Then
            Else
                mobjSelectedStreams(i).ModuleGlobalChecked = False
            End If
        End If

        i = mobjSelectedStreams.IndexOfExchanger(Exchanger.ExchangerName, Exchanger.ColdStreamName)
        If Exchanger.Selected Then
            If i <= -1 Then
                mobjSelectedStreams.Add(New ProcessStream(Exchanger, False))
            Else
                mobjSelectedStreams(i).UpdateStream(Exchanger, False, Me.DefaultUnits)
            End If
        Else
            If i <= -1 Then
            Else
                mobjSelectedStreams(i).ModuleGlobalChecked = False
            End If
        End If
        mobjSelectedStreams.CleanUpUnlinkedStreams(Exchanger.HotStreamName, Exchanger.ColdStreamName, Exchanger.ExchangerName)

        ' Same closing order as the other overload: validate the exchanger, refresh the list,
        ' publish.
        AddExchangerToErrorLog(ValidateExchanger(Exchanger.ExchangerName, Nothing))
        UpdateDataExchangerList()
        PublishUpdate(mstrName)
    End Sub

    Public Sub AddNewExchanger(ByVal Exchanger As HeatExchanger.structExchanger)
        ' Adds the exchanger and both its streams to the full stream list only, not to the
        ' selection. No check is made for an existing name.
        If Exchanger.Equals(Nothing) Then Exit Sub
        mobjHeatExchangers.Add(New HeatExchanger.HeatExchanger(Exchanger))
        mobjAllStreams.Add(New ProcessStream(Exchanger, True))
        mobjAllStreams.Add(New ProcessStream(Exchanger, False))
        AddExchangerToErrorLog(ValidateExchanger(Exchanger.ExchangerName, Nothing))
        UpdateDataExchangerList()
        PublishUpdate(mstrName)
    End Sub

    Public Sub DeleteExchanger(ByVal Name As String)
        Dim i As Integer = mobjHeatExchangers.IndexOf(Name)
        Dim intIndex As Integer = -1

        ' Walks backwards so RemoveAt never shifts an index still to be visited; Nothing entries
        ' are purged along the way.
        For m As Integer = mobjAllStreams.Count - 1 To 0 Step -1
            If mobjAllStreams(m) Is Nothing OrElse mobjAllStreams(m).ExchangerName = Name Then
                mobjAllStreams.RemoveAt(m)
            End If
        Next
        For m As Integer = mobjSelectedStreams.Count - 1 To 0 Step -1
            If mobjSelectedStreams(m) Is Nothing OrElse mobjSelectedStreams(m).ExchangerName = Name Then
                mobjSelectedStreams.RemoveAt(m)
            End If
        Next

        ' The index was taken before the stream removals; those change only the stream
        ' collections, so it still points at this exchanger.
        mobjHeatExchangers.RemoveAt(i)

        UpdateDataExchangerList()
        PublishUpdate(mstrName)

        ' The error log receives a single item carrying the exchanger name, empty text, -1 and
        ' BaseEquipmentType.NONE; RenameExchanger sends the same kind of item for the old name.
        Dim arrValidationErrors As New Stack(Of ValidationItem)
        arrValidationErrors.Push(New ValidationItem(Name, "", -1, BaseEquipmentType.NONE))
        AddErrorLog(arrValidationErrors)
    End Sub

    Public Sub RenameExchanger(ByVal OldName As String, ByVal Info As HeatExchanger.structExchanger)
        If Info.Equals(Nothing) Then Exit Sub
        ' Returns when the name is unchanged, even if the stream names in Info differ.
        If OldName.Equals(Info.ExchangerName) Then Exit Sub
        Dim i As Integer = mobjHeatExchangers.IndexOf(OldName)
        Dim iIndex As Integer
        Dim objStream As ProcessStream = Nothing

        If i > -1 Then
            If OldName <> Info.ExchangerName Then
                ' Streams in the full list are matched by the old exchanger name with Info's
                ' stream names. Selected streams are matched with the stored exchanger's stream
                ' names, and only their exchanger name changes.
                mobjHeatExchangers.Item(i).Name = Info.ExchangerName
                iIndex = mobjAllStreams.IndexOfExchanger(OldName, Info.HotStreamName)
                If iIndex > -1 Then mobjAllStreams(iIndex).ExchangerName = Info.ExchangerName
                iIndex = mobjAllStreams.IndexOfExchanger(OldName, Info.ColdStreamName)
                If iIndex > -1 Then mobjAllStreams(iIndex).ExchangerName = Info.ExchangerName
                iIndex = mobjSelectedStreams.IndexOfExchanger(OldName, mobjHeatExchangers.Item(i).HotStreamName)
                If iIndex > -1 Then mobjSelectedStreams(iIndex).ExchangerName = Info.ExchangerName
                iIndex = mobjSelectedStreams.IndexOfExchanger(OldName, mobjHeatExchangers.Item(i).ColdStreamName)
                If iIndex > -1 Then mobjSelectedStreams(iIndex).ExchangerName = Info.ExchangerName
            End If

            ' Example: renaming E1 to E2 and hot stream H1 to H2. The lookup (E1, H2) above
            ' misses, so the stream still carries E1. Find(E1, H1) then hits and sets it to E2 and
            ' H2.
            If mobjHeatExchangers.Item(i).HotStreamName <> Info.HotStreamName Then
                ' Looked up by the old exchanger name and the old stream name, so only this
                ' exchanger's stream is renamed.
                objStream = mobjAllStreams.Find(OldName, mobjHeatExchangers(i).HotStreamName)
                If objStream IsNot Nothing Then
                    objStream.ExchangerName = Info.ExchangerName
                    If objStream IsNot Nothing Then objStream.Name = Info.HotStreamName
                    ' The stored stream name changes only when the stream was found, so exchanger
                    ' and stream stay consistent.
                    mobjHeatExchangers.Item(i).HotStreamName = Info.HotStreamName
                End If
            End If

            If mobjHeatExchangers.Item(i).ColdStreamName <> Info.ColdStreamName Then
                objStream = mobjAllStreams.Find(OldName, mobjHeatExchangers(i).ColdStreamName)
                If objStream IsNot Nothing Then
                    objStream.ExchangerName = Info.ExchangerName
                    If objStream IsNot Nothing Then objStream.Name = Info.ColdStreamName
                    mobjHeatExchangers.Item(i).ColdStreamName = Info.ColdStreamName
                End If
            End If
        End If

        UpdateDataExchangerList()
        PublishUpdate(mstrName)

        Dim arrValidationErrors As New Stack(Of ValidationItem)
        arrValidationErrors.Push(New ValidationItem(OldName, "", -1, BaseEquipmentType.NONE))
        AddErrorLog(arrValidationErrors)
    End Sub

    Public Sub UpdateUnmatchedStream(ByVal Stream As ProcessStream)
        ' Unmatched streams are looked up by stream name alone, with no exchanger name.
        Dim i As Integer = mobjAllStreams.IndexOf(Stream.Name)

        If i <= -1 Then
            mobjAllStreams.Add(Stream)
            i = mobjAllStreams.IndexOf(Stream.Name)
            ' The index is re-read after Add; if the stream still cannot be found by name, nothing
            ' else happens, including validation and publish.
            If i <= -1 Then Exit Sub
        Else
            mobjAllStreams.Item(i) = New ProcessStream(Stream, True)
        End If

        mobjAllStreams.Item(i) = New ProcessStream(Stream, True)
        ' Selection follows ModuleGlobalChecked. Checked streams are upserted as copies, and
        ' unchecked streams are removed from the selection; exchanger streams are instead kept and
        ' only unchecked.
        If Stream.ModuleGlobalChecked Then
            If mobjSelectedStreams.Contains(Stream.Name) Then
                i = mobjSelectedStreams.IndexOf(Stream.Name)
                If i > -1 Then mobjSelectedStreams.Item(i) = New ProcessStream(Stream, True)
            Else
                mobjSelectedStreams.Add(New ProcessStream(Stream, True))
            End If
        Else
            If mobjSelectedStreams.Contains(Stream.Name) Then
                i = mobjSelectedStreams.IndexOf(Stream.Name)
                If i > -1 Then mobjSelectedStreams.RemoveAt(i)
            End If
        End If
        ' Validates the stream and publishes, but does not refresh the exchanger list the way the
        ' exchanger edits do.
        AddUnmatchedStreamToErrorLog(ValidateUnmatchedStream(Stream.Name, Nothing))
        PublishUpdate(mstrName)
    End Sub

#End Region

End Class
End Namespace
