' Collects the settings for a new heat-exchanger network (analysis type, input format,
' optimization mode, retrofit limits and minimum savings) and builds the resulting networks,
' handing each to a caller-supplied callback. Setting InitialNetwork keeps a separate cloned
' working network. Coolers and heaters can be installed into that copy, and retrofit preparation
' and PinchGAMSModel selection read it instead of the original. Callers set the options, call
' PreparesBeforeRetrofitting or PreparesBeforeFakeRetrofitting, fill RetrofitOptions and mark the
' chosen ones, then call CreatesNetworks. Setters raise PropertyChanged and the Item indexer
' returns validation messages for data binding. Clones share several collections with their
' source.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ValidationRules
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.Model

Public Class NetworkCreator
    Implements ICloneable, IDisposable
    Implements INotifyPropertyChanged, IDataErrorInfo
    ''' <summary>
    ''' These names are sent with PropertyChanged and matched in the Item indexer, so they must
    ''' equal the public property names for binding to react.
    ''' </summary>
    Const PROPERTY_ALLOW_COOLER_HEATER_INSTALLATION As String = "AllowCoolerHeaterInstallation"
    Const PROPERTY_ANALYSIS_BASEDON As String = "AnalysisBasedOn"
    Const PROPERTY_ANALYSIS_TYPE As String = "AnalysisType"
    Const PROPERTY_DTFLEXIBILITY As String = "DTFlexibility"
    Const PROPERTY_INITIAL_NETWORK As String = "InitialNetwork"
    Const PROPERTY_NAME As String = "Name"
    Const PROPERTY_MAXIMUM_INVESTMENT As String = "MaximumInvestments"
    Const PROPERTY_MAXIMUM_PAYBACK_PERIOD As String = "MaximumPaybackPeriod"
    Const PROPERTY_MINIMUM_HOT_UTILITY_SAVING As String = "MinimumHotUtilitySaving"
    Const PROPERTY_MINIMUM_COLD_UTILITY_SAVING As String = "MinimumColdUtilitySaving"
    Const PROPERTY_OPTIONS_NUMBER As String = "OptionsNumber"
    Const PROPERTY_OPTIMIZATION_MODE As String = "OptimizationMode"

    Const PROPERTY_RETROFIT_CHANGES As String = "RetrofitChanges"
    Const PROPERTY_RETROFIT_SPECIFICATIONS As String = "RetrofitSpecifications"
    ''' <summary>
    ''' Receives every network built by CreatesNetworks; this class does not keep the new networks
    ''' itself.
    ''' </summary>
    Private _AddNewNetworkFct As PinchIIDelegates.AddNewNetworkDelegate
    Private _AllowCoolerHeaterInstallation As Boolean
    Private _DTFlexibility As Integer
    ''' <summary>
    ''' Networks already in the project, read for default names, for parent lookup and for climbing
    ''' retrofit chains to the root.
    ''' </summary>
    Private _ExistingNetworks As Networks
    Private _GetRootNetworkFct As PinchIIDelegates.GetRootNetworkDelegate
    ''' <summary>
    ''' Maps unit IDs to exchanger areas taken from the root original network; filled by
    ''' UpdateIExchangerAreas and shared by reference with clones.
    ''' </summary>
    Private _IExchangerAreas As Dictionary(Of Guid, Surface)
    Private _InitialNetwork As ANetwork
    ''' <summary>
    ''' Cloned working copy of InitialNetwork that receives installed coolers and heaters and the
    ''' flag resets, so the network passed in stays unchanged; rebuilt when InitialNetwork is set or
    ''' a preparation method runs.
    ''' </summary>
    Private _InitialNetworkForRetrofitOptions As ANetwork
    Private _InputDataFormat As InputDataFormatUtil.InputDataFormat
    Private _MaximumInvestments As Decimal
    Private _MaximumPaybackPeriod As Decimal
    Private _MinimumHotUtilitySaving As HeatLoad
    Private _MinimumColdUtilitySaving As HeatLoad
    Private _AnalysisType As AnalysisTypeUtil.AnalysisType
    Private _Name As String
    ''' <summary>
    ''' IDs of coolers and heaters installed into the working copy; the list is only appended to in
    ''' this class, so IDs from earlier rebuilds stay in it.
    ''' </summary>
    Private _NewHeaterAndCoolerIds As List(Of Guid)
    Private _OptionsNumber As Integer
    Private _OptimizationMode As OptimizationMode.enumOptimizationMode
    Private _PinchingExchangers As CustomList(Of Exchanger)
    Private _RetrofitChanges As RetrofitChanges
    Private _RetrofitOptions As CustomList(Of RetrofitOption)
    Private _RetrofitSpecifications As RetrofitSpecifications


    Public Property AllowCoolerHeaterInstallation As Boolean
        Get
            Return _AllowCoolerHeaterInstallation
        End Get
        Set(value As Boolean)
            _AllowCoolerHeaterInstallation = value
            NotifyPropertyChanged(PROPERTY_ALLOW_COOLER_HEATER_INSTALLATION)
        End Set
    End Property

    Public Property AnalysisBasedOn As InputDataFormatUtil.InputDataFormat
        Get
            Return _InputDataFormat
        End Get
        Set(value As InputDataFormatUtil.InputDataFormat)
            _InputDataFormat = value
            NotifyPropertyChanged(PROPERTY_ANALYSIS_BASEDON)
        End Set
    End Property

    Public Property AnalysisType As AnalysisTypeUtil.AnalysisType
        Get
            Return _AnalysisType
        End Get
        Set(value As AnalysisTypeUtil.AnalysisType)
            _AnalysisType = value
            NotifyPropertyChanged(PROPERTY_ANALYSIS_TYPE)
        End Set
    End Property

    Public Property DTFlexibility As Integer
        Get
            Return _DTFlexibility
        End Get
        Set(value As Integer)
            _DTFlexibility = value
            NotifyPropertyChanged(PROPERTY_DTFLEXIBILITY)
        End Set
    End Property

    ''' <summary>
    ''' Whole-object errors are not offered and reading Error throws NotSupportedException;
    ''' per-property messages come from Item.
    ''' </summary>
    ReadOnly Property [Error] As String Implements IDataErrorInfo.Error
        Get
            Throw New NotSupportedException()
        End Get
    End Property

    Public ReadOnly Property GetRootNetworkFct As PinchIIDelegates.GetRootNetworkDelegate
        Get
            Return _GetRootNetworkFct
        End Get
    End Property

    Public ReadOnly Property IExchangerAreas As Dictionary(Of Guid, Surface)
        Get
            Return _IExchangerAreas
        End Get
    End Property

    ''' <summary>
    ''' AllowCoolerHeaterInstallation is read only when the working copy is rebuilt, and its own
    ''' setter does not rebuild, so set it before InitialNetwork, or call a preparation method
    ''' afterwards, for the copy to get the installed units.
    ''' </summary>
    Public Property InitialNetwork As ANetwork
        Get
            Return _InitialNetwork
        End Get
        Set(value As ANetwork)
            _InitialNetwork = value
            NotifyPropertyChanged(PROPERTY_INITIAL_NETWORK)
            UpdateInitialNetworkForRetrofitOptions()
        End Set
    End Property

    ''' <summary>
    ''' Nothing until InitialNetwork is set; GetPinchGAMSModelType and UseFlexibleTemperature both
    ''' return their empty answers in that state.
    ''' </summary>
    Public ReadOnly Property InitialNetworkForRetrofitOptions As ANetwork
        Get
            Return _InitialNetworkForRetrofitOptions
        End Get
    End Property

    Default ReadOnly Property Item(columnName As String) As String Implements IDataErrorInfo.Item
        Get
            ' Only Name and InitialNetwork have rules; an empty string for any other column tells
            ' the binding there is no error. The name rule is built with whatever
            ' NameAlreadyExistsFct holds at the moment of the check.
            Select Case columnName
                Case PROPERTY_NAME
                    Return NetworkCreatorNameRule.GetValidator(Me.NameAlreadyExistsFct).ValidateError(Me)
                Case PROPERTY_INITIAL_NETWORK
                    Return NetworkCreatorInitialNeworkRule.GetValidator().ValidateError(Me)
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like DTFlexibility, OptionsNumber, RetrofitChanges and RetrofitSpecifications, this limit is
    ''' only stored, copied, compared and hashed in this class.
    ''' </summary>
    Public Property MaximumInvestments As Decimal
        Get
            Return _MaximumInvestments
        End Get
        Set(value As Decimal)
            _MaximumInvestments = value
            NotifyPropertyChanged(PROPERTY_MAXIMUM_INVESTMENT)
        End Set
    End Property

    Public Property MaximumPaybackPeriod As Decimal
        Get
            Return _MaximumPaybackPeriod
        End Get
        Set(value As Decimal)
            _MaximumPaybackPeriod = value
            NotifyPropertyChanged(PROPERTY_MAXIMUM_PAYBACK_PERIOD)
        End Set
    End Property

    Public Property MinimumHotUtilitySaving As HeatLoad
        Get
            Return _MinimumHotUtilitySaving
        End Get
        Set(value As HeatLoad)
            ' Nothing becomes HeatLoad.Null. With an initial network and a valid number, the
            ' kilowatt value is capped at the Value of the zero-DT targeting scope: with a scope
            ' Value of 500, an input of 800 kW stores a clone of the scope (500) and 300 kW is
            ' kept as given. Without an initial network the value is stored unchecked, and setting
            ' InitialNetwork later does not re-check it.
            If value Is Nothing Then
                value = HeatLoad.Null()
            End If
            If _InitialNetwork IsNot Nothing AndAlso
                UnitUtil.IsValidNumber(value) Then
                If value.Value(HeatLoad.Unit.KiloWatt) > _InitialNetwork.TargetingTool.TargetingResults.ScopeIncludingEffluentWhenDTIsZero.Value Then
                    _MinimumHotUtilitySaving = _InitialNetwork.TargetingTool.TargetingResults.ScopeIncludingEffluentWhenDTIsZero.Clone()
                    NotifyPropertyChanged(PROPERTY_MINIMUM_HOT_UTILITY_SAVING)
                Else
                    _MinimumHotUtilitySaving = value
                    NotifyPropertyChanged(PROPERTY_MINIMUM_HOT_UTILITY_SAVING)
                End If
            Else
                _MinimumHotUtilitySaving = value
                NotifyPropertyChanged(PROPERTY_MINIMUM_HOT_UTILITY_SAVING)
            End If
        End Set
    End Property

    Public Property MinimumColdUtilitySaving As HeatLoad
        Get
            Return _MinimumColdUtilitySaving
        End Get
        Set(value As HeatLoad)
            ' Same capping as MinimumHotUtilitySaving, and against the same targeting scope rather
            ' than a separate cold-side figure.
            If value Is Nothing Then
                value = HeatLoad.Null
            End If
            If _InitialNetwork IsNot Nothing AndAlso
                UnitUtil.IsValidNumber(value) Then
                If value.Value(HeatLoad.Unit.KiloWatt) > _InitialNetwork.TargetingTool.TargetingResults.ScopeIncludingEffluentWhenDTIsZero.Value Then
                    _MinimumColdUtilitySaving = _InitialNetwork.TargetingTool.TargetingResults.ScopeIncludingEffluentWhenDTIsZero.Clone()
                    NotifyPropertyChanged(PROPERTY_MINIMUM_COLD_UTILITY_SAVING)
                Else
                    _MinimumColdUtilitySaving = value
                    NotifyPropertyChanged(PROPERTY_MINIMUM_COLD_UTILITY_SAVING)
                End If
            Else
                _MinimumColdUtilitySaving = value
                NotifyPropertyChanged(PROPERTY_MINIMUM_COLD_UTILITY_SAVING)
            End If
        End Set
    End Property

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            NotifyPropertyChanged(PROPERTY_NAME)
        End Set
    End Property

    ''' <summary>
    ''' Assigned in the constructor through its backing field; the copy constructor leaves it unset,
    ''' so a clone holds Nothing here until a caller assigns it.
    ''' </summary>
    Public Property NameAlreadyExistsFct As PinchIIDelegates.NameAlreadyExistsDelegate

    Public ReadOnly Property NewHeaterAndCoolerIds As List(Of Guid)
        Get
            Return _NewHeaterAndCoolerIds
        End Get
    End Property

    Public Property OptionsNumber As Integer
        Get
            Return _OptionsNumber
        End Get
        Set(value As Integer)
            _OptionsNumber = value
            NotifyPropertyChanged(PROPERTY_OPTIONS_NUMBER)
        End Set
    End Property

    Public Property OptimizationMode As OptimizationMode.enumOptimizationMode
        Get
            Return _OptimizationMode
        End Get
        Set(value As OptimizationMode.enumOptimizationMode)
            _OptimizationMode = value
            NotifyPropertyChanged(PROPERTY_OPTIMIZATION_MODE)
        End Set
    End Property

    ''' <summary>
    ''' Created empty; this class only clears it on disposal, and clones share the same list.
    ''' </summary>
    Public ReadOnly Property PinchingExchangers As CustomList(Of Exchanger)
        Get
            Return _PinchingExchangers
        End Get
    End Property

    Public Property RetrofitChanges As RetrofitChanges
        Get
            Return _RetrofitChanges
        End Get
        Set(value As RetrofitChanges)
            _RetrofitChanges = value
            NotifyPropertyChanged(PROPERTY_RETROFIT_CHANGES)
        End Set
    End Property

    ''' <summary>
    ''' Filled by callers; CreatesNetworks reads each option's IsSelected flag and
    ''' GetNetworkDefaultName reads the option networks' names.
    ''' </summary>
    Public ReadOnly Property RetrofitOptions As CustomList(Of RetrofitOption)
        Get
            Return _RetrofitOptions
        End Get
    End Property


    Public Property RetrofitSpecifications As RetrofitSpecifications
        Get
            Return _RetrofitSpecifications
        End Get
        Set(value As RetrofitSpecifications)
            _RetrofitSpecifications = value
            NotifyPropertyChanged(PROPERTY_RETROFIT_SPECIFICATIONS)
        End Set
    End Property


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New(nameAlreadyExistsFct As PinchIIDelegates.NameAlreadyExistsDelegate,
                   getRootNetworkFct As PinchIIDelegates.GetRootNetworkDelegate,
                   addNewNetworkFct As PinchIIDelegates.AddNewNetworkDelegate,
                   existingNetworks As Networks)

        ' Defaults go through the property setters, which raise PropertyChanged while no handler
        ' can yet be attached. InitialNetwork is still Nothing here, so the saving setters store
        ' the zero loads uncapped and no working copy is built.
        _AddNewNetworkFct = addNewNetworkFct
        AllowCoolerHeaterInstallation = False
        Me.AnalysisBasedOn = InputDataFormatUtil.InputDataFormat.HeatExchangers
        Me.DTFlexibility = 0

        Me.AnalysisType = AnalysisTypeUtil.AnalysisType.Design

        Me.Name = ""
        _IExchangerAreas = New Dictionary(Of Guid, Surface)
        Me.OptionsNumber = 1
        Me.OptimizationMode = Global.GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OptimizationMode.enumOptimizationMode.Thermodynamic
        _PinchingExchangers = New CustomList(Of Exchanger)

        Me.RetrofitChanges = RetrofitChanges.None
        Me.MaximumInvestments = 0D
        Me.MaximumPaybackPeriod = 0D
        Me.MinimumHotUtilitySaving = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Me.MinimumColdUtilitySaving = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
        Me.RetrofitSpecifications = Global.GalviNor.Integration.Framework.RetrofitSpecifications.None
        _RetrofitOptions = New CustomList(Of RetrofitOption)
        _NewHeaterAndCoolerIds = New List(Of Guid)
        _NameAlreadyExistsFct = nameAlreadyExistsFct
        _GetRootNetworkFct = getRootNetworkFct
        _ExistingNetworks = existingNetworks
    End Sub

    Protected Sub New(copy As NetworkCreator)

        ' Value fields are copied and the two savings are cloned, and RetrofitOptions takes the
        ' result of its own Clone. IExchangerAreas, PinchingExchangers, NewHeaterAndCoolerIds, the
        ' initial network and the working copy remain the same objects as the source's, so changes
        ' through either instance show in both. PropertyChanged handlers and NameAlreadyExistsFct
        ' are not carried over.
        _AddNewNetworkFct = copy._AddNewNetworkFct
        _AllowCoolerHeaterInstallation = copy.AllowCoolerHeaterInstallation
        _DTFlexibility = copy.DTFlexibility
        _ExistingNetworks = copy._ExistingNetworks
        _GetRootNetworkFct = copy.GetRootNetworkFct
        _IExchangerAreas = copy.IExchangerAreas
        _InitialNetwork = copy.InitialNetwork
        _InitialNetworkForRetrofitOptions = copy.InitialNetworkForRetrofitOptions
        _InputDataFormat = copy._InputDataFormat
        _MaximumInvestments = copy.MaximumInvestments
        _MaximumPaybackPeriod = copy.MaximumPaybackPeriod
        _MinimumHotUtilitySaving = copy.MinimumHotUtilitySaving.Clone()
        _MinimumColdUtilitySaving = copy.MinimumColdUtilitySaving.Clone()
        _AnalysisType = copy.AnalysisType
        _Name = copy.Name
        _NewHeaterAndCoolerIds = copy.NewHeaterAndCoolerIds
        _OptionsNumber = copy.OptionsNumber
        _OptimizationMode = copy.OptimizationMode
        _PinchingExchangers = copy.PinchingExchangers
        _RetrofitChanges = copy.RetrofitChanges
        _RetrofitOptions = copy.RetrofitOptions.Clone()
        _RetrofitSpecifications = copy.RetrofitSpecifications

    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Return New NetworkCreator(Me)
    End Function

    ''' <summary>
    ''' Builds the networks for the current analysis type and passes each to the add callback;
    ''' analysis types other than TargetingOnly and Design add nothing.
    ''' </summary>
    Public Sub CreatesNetworks()
        Select Case Me.AnalysisType
            Case AnalysisTypeUtil.AnalysisType.TargetingOnly
                If _InitialNetwork Is Nothing Then
                    Dim NewNetwork As New TargetingNetwork()
                    NewNetwork.Name = Name
                    NewNetwork.InputDataFormat = _InputDataFormat
                    _AddNewNetworkFct.Invoke(NewNetwork)
                Else
                    ' The targeting network is built from the initial network and then given a new
                    ' GUID, so it does not carry the initial network's ID.
                    Dim NewTargetingNetwork As New TargetingNetwork(_InitialNetwork)
                    NewTargetingNetwork.Name = Name
                    NewTargetingNetwork.GUID = Guid.NewGuid()
                    NewTargetingNetwork.InputDataFormat = _InputDataFormat
                    _AddNewNetworkFct.Invoke(NewTargetingNetwork)
                End If
            Case AnalysisTypeUtil.AnalysisType.Design
                If _InitialNetwork Is Nothing Then
                    ' Without an initial network a blank original network is created; only its
                    ' name and optimization mode come from these settings.
                    Dim NewNetwork As New OriginalNetwork()
                    NewNetwork.Name = Name
                    NewNetwork.OptimizationMode = _OptimizationMode
                    _AddNewNetworkFct.Invoke(NewNetwork)
                Else
                    ' The root original network's utility cost becomes the baseline on every added
                    ' retrofit network; -1 is kept when the callback finds no root.
                    Dim otlNetwork As OriginalNetwork = _GetRootNetworkFct.Invoke(_InitialNetwork)
                    Dim ExistingAnnualUtilityCost As Decimal = -1
                    If otlNetwork IsNot Nothing Then
                        ExistingAnnualUtilityCost = otlNetwork.DesignComparisonsTool.CalculateResults().UtilityCost
                    End If
                    If _InitialNetwork IsNot Nothing Then
                        Dim rtfNetwork As RetrofitNetwork = Nothing
                        ' Only options marked IsSelected whose network is a RetrofitNetwork are
                        ' added, each linked to the initial network's GUID and locked first. The
                        ' option's own network object is passed, so the option and the added
                        ' network are the same instance.
                        For Each rtfOpt As RetrofitOption In RetrofitOptions
                            rtfNetwork = TryCast(rtfOpt.RetrofitNetwork, RetrofitNetwork)
                            If rtfNetwork Is Nothing Then Continue For
                            If rtfOpt.IsSelected = False Then Continue For
                            rtfNetwork.InitialNetworkId = _InitialNetwork.GUID
                            rtfNetwork.ExistingAnnualUtilityCost = ExistingAnnualUtilityCost
                            rtfNetwork.IsLocked = True
                            _AddNewNetworkFct.Invoke(rtfOpt.RetrofitNetwork)
                        Next
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Disposes every option whatever its network type, then empties the list; Dispose(Boolean)
    ''' instead skips options holding an OriginalNetwork.
    ''' </summary>
    Public Sub DisposeAllRetrofitOptions()
        For Each rtfOpt As RetrofitOption In Me.RetrofitOptions
            rtfOpt.Dispose()
        Next
        Me.RetrofitOptions.Clear()
    End Sub

    ''' <summary>
    ''' AllowCoolerHeaterInstallation, the callbacks and NewHeaterAndCoolerIds take
    ''' no part in equality. Dictionaries and lists are compared through their own Equals.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' Settings are compared one by one, returning False at the first difference. Dictionary
        ' does not override Equals, so IExchangerAreas matches only when both sides hold the same
        ' dictionary, as a clone and its source do.
        Dim networkCreator As NetworkCreator = TryCast(obj, NetworkCreator)
        If networkCreator Is Nothing Then Return False
        If Me.AnalysisBasedOn <> networkCreator.AnalysisBasedOn Then Return False
        If Me.DTFlexibility <> networkCreator.DTFlexibility Then Return False
        If Me.MaximumInvestments <> networkCreator.MaximumInvestments Then Return False
        If Me.MaximumPaybackPeriod <> networkCreator.MaximumPaybackPeriod Then Return False
        If Me.MinimumHotUtilitySaving <> networkCreator.MinimumHotUtilitySaving Then Return False
        If Me.MinimumColdUtilitySaving <> networkCreator.MinimumColdUtilitySaving Then Return False
        If Me.AnalysisType <> networkCreator.AnalysisType Then Return False
        If Me.Name <> networkCreator.Name Then Return False
        If Me.OptionsNumber <> networkCreator.OptionsNumber Then Return False
        If Me.OptimizationMode <> networkCreator._OptimizationMode Then Return False
        If Not _IExchangerAreas.Equals(networkCreator.IExchangerAreas) Then Return False
        If Not _PinchingExchangers.Equals(networkCreator.PinchingExchangers) Then Return False
        If Me.RetrofitChanges <> networkCreator.RetrofitChanges Then Return False
        If Me.RetrofitSpecifications <> networkCreator.RetrofitSpecifications Then Return False
        If Not _RetrofitOptions.Equals(networkCreator.RetrofitOptions) Then Return False
        ' Object.Equals lets two Nothing initial networks count as equal.
        If Not Object.Equals(_InitialNetwork, networkCreator.InitialNetwork) Then Return False

        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' XOR of the component hashes, so their order does not matter; the initial network is left
        ' out when it is Nothing, matching Equals for two Nothing values. Name's hash is taken
        ' directly, so Name must not be Nothing; the constructor sets it to an empty string.
        Dim hash As Integer = Me.MaximumInvestments.GetHashCode()
        hash = hash Xor Me.AnalysisBasedOn.GetHashCode()
        hash = hash Xor Me.DTFlexibility.GetHashCode()
        hash = hash Xor Me.MaximumPaybackPeriod.GetHashCode()
        hash = hash Xor Me.MinimumHotUtilitySaving.GetHashCode()
        hash = hash Xor Me.MinimumColdUtilitySaving.GetHashCode()
        hash = hash Xor Me.AnalysisType.GetHashCode()
        hash = hash Xor Me.Name.GetHashCode()
        hash = hash Xor Me.IExchangerAreas.GetHashCode()
        hash = hash Xor Me.OptionsNumber.GetHashCode()
        hash = hash Xor Me.OptimizationMode.GetHashCode()
        hash = hash Xor Me.PinchingExchangers.GetHashCode()
        hash = hash Xor Me.RetrofitChanges.GetHashCode()
        hash = hash Xor Me.RetrofitSpecifications.GetHashCode()
        hash = hash Xor _RetrofitOptions.GetHashCode()
        If _InitialNetwork IsNot Nothing Then
            hash = hash Xor _InitialNetwork.GetHashCode()
        End If
        Return hash
    End Function

    ''' <summary>
    ''' Returns prefix plus the smallest number from 1, in parentheses, such that neither that name
    ''' nor the same name with a trailing asterisk is used by an option's network or an existing
    ''' network. With prefix R, an existing R(1) and an option named R(2)* move the number to 2,
    ''' then 3, giving R(3); if only R(2) exists, R(1) is returned.
    ''' </summary>
    Public Function GetNetworkDefaultName(prefix As String) As String
        Dim letter As Integer = 1
        Dim Exist As Boolean = False
        Dim defaultName = ""
        letter = 1
        Do
            Exist = False
            For Each rtfOpt As RetrofitOption In _RetrofitOptions
                If rtfOpt.RetrofitNetwork.Name = String.Format("{0}({1})", prefix, letter) OrElse rtfOpt.RetrofitNetwork.Name = String.Format("{0}({1})*", prefix, letter) Then Exist = True
                If Exist Then
                    letter = letter + 1
                    ' The label sits just before Loop, so the jump restarts both scans with the
                    ' larger number and every candidate is checked against both lists from the
                    ' start.
                    GoTo DO_AGAIN
                End If
            Next

            For Each ntwrk As ANetwork In _ExistingNetworks
                If ntwrk.Name = String.Format("{0}({1})", prefix, letter) OrElse ntwrk.Name = String.Format("{0}({1})*", prefix, letter) Then Exist = True
                If Exist Then
                    letter = letter + 1
                    GoTo DO_AGAIN
                End If
            Next
            If Not Exist Then
                defaultName = String.Format("{0}({1})", prefix, letter)
                Exit Do
            End If
DO_AGAIN:
        Loop

        Return defaultName
    End Function

    ''' <summary>
    ''' Returns an original network itself, or for a retrofit network the existing network whose
    ''' GUID equals its InitialNetworkId; Nothing for Nothing, for other network types or when no
    ''' parent is found. Only one step is taken, while UpdateIExchangerAreas climbs to the root.
    ''' </summary>
    Public Function GetImmediateParent(network As ADesignNetwork) As ADesignNetwork
        If network Is Nothing Then Return Nothing
        If TypeOf network Is OriginalNetwork Then Return network
        Dim rtfNetwork As RetrofitNetwork = TryCast(network, RetrofitNetwork)
        If rtfNetwork Is Nothing Then Return Nothing

        For Each ntk As ANetwork In _ExistingNetworks
            If ntk.GUID = rtfNetwork.InitialNetworkId Then Return ntk
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns None before InitialNetwork is set. Otherwise the model follows the optimization mode
    ''' and whether any process stream group in the working copy has nonzero temperature
    ''' flexibility: Economic with one group at 5 °C flexibility gives EconomicWithFlexibleTarget.
    ''' </summary>
    Public Function GetPinchGAMSModelType() As PinchGAMSModel
        If _InitialNetworkForRetrofitOptions Is Nothing Then Return PinchGAMSModel.None

        Select Case Me.OptimizationMode
            Case Global.GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OptimizationMode.enumOptimizationMode.Thermodynamic
                If Me.UseFlexibleTemperature() Then Return PinchGAMSModel.ThermodynamicWithFlexibleTarget
                Return PinchGAMSModel.Thermodynamic
            Case Global.GalviNor.Integration.Framework.HeatExchange.PinchII.Model.OptimizationMode.enumOptimizationMode.Economic
                If Me.UseFlexibleTemperature() Then Return PinchGAMSModel.EconomicWithFlexibleTarget
                Return PinchGAMSModel.Economic
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Acts only on the working copy and only when installation is allowed. Each key of
    ''' CoolerHeaterInstallationConstraints is a stream group ID and its value is the ID of the
    ''' utility stream to connect. Groups are skipped when their last unit is already a utility
    ''' exchanger, or when the utility stream, the group or its last stream cannot be found.
    ''' </summary>
    Private Sub InstallsCoolersOrHeaters()

        If Me.AllowCoolerHeaterInstallation = False Then Return
        Dim initialDesignNetwork = TryCast(_InitialNetworkForRetrofitOptions, ADesignNetwork)
        If initialDesignNetwork Is Nothing Then Return
        Dim utlStream As UtilityStream = Nothing
        Dim strmGrp As StreamGroup = Nothing
        Dim utlCnctr As UtilityExchangerConnector = Nothing
        Dim lastStream As Stream = Nothing
        Dim uttlCalc As UtilityExchangerEditorCalculator = Nothing

        For Each strmGrpId As Guid In initialDesignNetwork.CoolerHeaterInstallationConstraints.Keys
            Dim unit = initialDesignNetwork.FindLastUnit(strmGrpId)
            If TypeOf unit Is UtilityExchangerConnector Then Continue For
            If Not initialDesignNetwork.NetworkItems.TryGetValue(initialDesignNetwork.CoolerHeaterInstallationConstraints(strmGrpId), utlStream) Then Continue For
            If Not initialDesignNetwork.NetworkItems.TryGetValue(strmGrpId, strmGrp) Then Continue For
            ' Hot groups get a cooler; cold and undefined groups both get a heater.
            If strmGrp.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                utlCnctr = New Cooler() With {.WasAdded = True}
            Else
                utlCnctr = New Heater() With {.WasAdded = True}
            End If

            lastStream = initialDesignNetwork.FindLastStream(strmGrpId)
            If lastStream Is Nothing Then Continue For

            utlCnctr.StreamGroupId = strmGrpId
            utlCnctr.StreamId = lastStream.GUID
            utlCnctr.UtilityStreamId = utlStream.GUID

            If strmGrp.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                utlCnctr.Name = initialDesignNetwork.GetNetworkItemDefaultName("New Cooler")
            Else
                utlCnctr.Name = initialDesignNetwork.GetNetworkItemDefaultName("New Heater")
            End If

            initialDesignNetwork.AddOrUpdateNetworkItem(utlCnctr)
            _NewHeaterAndCoolerIds.Add(utlCnctr.GUID)
            ' The calculator is looked up after the unit is added, by the new unit's GUID; if none
            ' is returned, the unit stays installed without calculated values.
            uttlCalc = TryCast(initialDesignNetwork.FindUnknownsCalculatorByIUnitId(utlCnctr.GUID), UtilityExchangerEditorCalculator)
            If uttlCalc Is Nothing Then Continue For
            ' Inlet and outlet both start at the group's final temperature, so the process side
            ' begins with no temperature change, and only Tout is marked unknown before
            ' calculating.
            uttlCalc.ProcessTin = strmGrp.FinalTemperature.Clone()
            uttlCalc.ProcessTout = strmGrp.FinalTemperature.Clone()
            uttlCalc.Unknowns.SetOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tout)
            uttlCalc.CalculateUnknowns()
            utlCnctr.OriginalArea = Surface.Null
        Next

    End Sub

    ''' <summary>
    ''' Follows InstallsCoolersOrHeaters, but ignores the utility streams named in the constraints;
    ''' it creates at most one new cooling utility and one heating utility and connects every new
    ''' cooler or heater to them.
    ''' </summary>
    Private Sub InstallsFakeCoolersOrHeaters()
        If Me.AllowCoolerHeaterInstallation = False Then Return
        Dim initialDesignNetwork = TryCast(_InitialNetworkForRetrofitOptions, ADesignNetwork)
        If initialDesignNetwork Is Nothing Then Return

        Dim utlCnctr As UtilityExchangerConnector = Nothing
        Dim strmGrp As StreamGroup = Nothing
        Dim lastStream As Stream = Nothing
        Dim uttlCalc As UtilityExchangerEditorCalculator = Nothing
        Dim hotestStrmGrp As StreamGroup = Nothing
        Dim coldestStrmGrp As StreamGroup = Nothing

        ' First pass over groups filtered as in the second pass. hotestStrmGrp ends with the hot
        ' group of lowest final temperature, and coldestStrmGrp with the non-hot group of highest
        ' final temperature. For example, hot finals of 120, 80 and 95 °C select 80.
        For Each strmGrpId As Guid In initialDesignNetwork.CoolerHeaterInstallationConstraints.Keys
            Dim unit = initialDesignNetwork.FindLastUnit(strmGrpId)
            If TypeOf unit Is UtilityExchangerConnector Then Continue For
            If Not initialDesignNetwork.NetworkItems.TryGetValue(strmGrpId, strmGrp) Then Continue For
            If strmGrp.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                If hotestStrmGrp Is Nothing Then
                    hotestStrmGrp = strmGrp
                Else
                    If hotestStrmGrp.FinalTemperature.Value(Temperature.Unit.Celsius) > strmGrp.FinalTemperature.Value(Temperature.Unit.Celsius) Then
                        hotestStrmGrp = strmGrp
                    End If
                End If
            Else
                If coldestStrmGrp Is Nothing Then
                    coldestStrmGrp = strmGrp
                Else
                    If coldestStrmGrp.FinalTemperature.Value(Temperature.Unit.Celsius) < strmGrp.FinalTemperature.Value(Temperature.Unit.Celsius) Then
                        coldestStrmGrp = strmGrp
                    End If
                End If
            End If
        Next

        Dim utlStream1 As UtilityStream = Nothing
        If hotestStrmGrp IsNot Nothing Then
            ' dtMin comes from the global DT or the group's own DTMin according to DTMinType, and
            ' stays 0 for any other type.
            Dim dtMin As Decimal = 0.0
            Select Case initialDesignNetwork.DTMinType
                Case DTMinType.GlobalContribution
                    dtMin = initialDesignNetwork.GlobalDt.Value(DeltaTemperature.Unit.Celsius)
                Case DTMinType.IndividualContribution
                    dtMin = hotestStrmGrp.DTMin.Value(DeltaTemperature.Unit.Celsius)
            End Select
            utlStream1 = New UtilityStream()
            ' The cooling utility sits 1 °C beyond the approach: a hot final of 80 °C with dtMin
            ' 10 gives a utility from 69 to 70 °C, costing 2 $/GJ with a coefficient of 1 kW/m²°C.
            utlStream1.InitialTemperature = New Temperature(hotestStrmGrp.FinalTemperature.Value(Temperature.Unit.Celsius) - dtMin - 1)
            utlStream1.FinalTemperature = New Temperature(utlStream1.InitialTemperature.Value(Temperature.Unit.Celsius) + 1, Temperature.Unit.Celsius)
            utlStream1.CostIndex = New EnergyCost(2, EnergyCost.EnergyUnit.DollarPerGigaJoule)
            utlStream1.Htc = New HeatTransferCoefficient(1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            initialDesignNetwork.AddOrUpdateNetworkItem(utlStream1)

        End If
        Dim utlStream2 As UtilityStream = Nothing
        If coldestStrmGrp IsNot Nothing Then
            Dim dtMin As Decimal = 0.0
            Select Case initialDesignNetwork.DTMinType
                Case DTMinType.GlobalContribution
                    dtMin = initialDesignNetwork.GlobalDt.Value(DeltaTemperature.Unit.Celsius)
                Case DTMinType.IndividualContribution
                    dtMin = coldestStrmGrp.DTMin.Value(DeltaTemperature.Unit.Celsius)
            End Select

            utlStream2 = New UtilityStream()
            ' Mirror image for heating: a cold final of 40 °C with dtMin 10 gives a utility from
            ' 51 down to 50 °C.
            utlStream2.InitialTemperature = New Temperature(coldestStrmGrp.FinalTemperature.Value(Temperature.Unit.Celsius) + dtMin + 1)
            utlStream2.FinalTemperature = New Temperature(utlStream2.InitialTemperature.Value(Temperature.Unit.Celsius) - 1, Temperature.Unit.Celsius)
            utlStream2.CostIndex = New EnergyCost(2, EnergyCost.EnergyUnit.DollarPerGigaJoule)
            utlStream2.Htc = New HeatTransferCoefficient(1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            initialDesignNetwork.AddOrUpdateNetworkItem(utlStream2)
        End If

        ' Second pass with the same group filters as the first, so a hot group arriving here had
        ' utlStream1 created and a cold or undefined group had utlStream2. Installation and
        ' calculation then proceed as in InstallsCoolersOrHeaters.
        For Each strmGrpId As Guid In initialDesignNetwork.CoolerHeaterInstallationConstraints.Keys
            Dim unit = initialDesignNetwork.FindLastUnit(strmGrpId)
            If TypeOf unit Is UtilityExchangerConnector Then Continue For
            If Not initialDesignNetwork.NetworkItems.TryGetValue(strmGrpId, strmGrp) Then Continue For
            If strmGrp.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                utlCnctr = New Cooler() With {.WasAdded = True}
            Else
                utlCnctr = New Heater() With {.WasAdded = True}
            End If

            lastStream = initialDesignNetwork.FindLastStream(strmGrpId)
            If lastStream Is Nothing Then Continue For

            utlCnctr.StreamGroupId = strmGrpId
            utlCnctr.StreamId = lastStream.GUID
            If strmGrp.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                utlCnctr.UtilityStreamId = utlStream1.GUID
                utlCnctr.Name = initialDesignNetwork.GetNetworkItemDefaultName("New Cooler")
            Else
                utlCnctr.UtilityStreamId = utlStream2.GUID
                utlCnctr.Name = initialDesignNetwork.GetNetworkItemDefaultName("New Heater")
            End If
            initialDesignNetwork.AddOrUpdateNetworkItem(utlCnctr)
            _NewHeaterAndCoolerIds.Add(utlCnctr.GUID)
            uttlCalc = TryCast(initialDesignNetwork.FindUnknownsCalculatorByIUnitId(utlCnctr.GUID), UtilityExchangerEditorCalculator)
            If uttlCalc Is Nothing Then Continue For
            uttlCalc.ProcessTin = strmGrp.FinalTemperature.Clone()
            uttlCalc.ProcessTout = strmGrp.FinalTemperature.Clone()
            uttlCalc.Unknowns.SetOn(UtilityExchangerEditorUnknowns.UnknownFlags.Tout)
            uttlCalc.CalculateUnknowns()
            utlCnctr.OriginalArea = Surface.Null
        Next

    End Sub

    Private Sub NotifyPropertyChanged(propertyName As String)
        ' Raised by every setter, including when the stored value does not change.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Run before generating retrofit options. It refreshes the area map, rebuilds the working copy
    ''' from InitialNetwork with installation from the constraints, then resets flags on the copy.
    ''' InitialNetwork must be set, because the loop reads the working copy without a check.
    ''' </summary>
    Public Sub PreparesBeforeRetrofitting()
        UpdateIExchangerAreas()
        UpdateInitialNetworkForRetrofitOptions() 'para no modificar nada en la otiginal
        Dim retrofitted As IWasRetrofitted = Nothing
        For Each netwrkItm As INetworkItem In Me._InitialNetworkForRetrofitOptions.NetworkItems.Values
            'Eliminates areas improved flags
            retrofitted = TryCast(netwrkItm, IWasRetrofitted)
            If retrofitted Is Nothing Then Continue For
            retrofitted.AreaImproved = False
            'Clears the items added flag
            'These flags will be prepared for new installation
            If TypeOf retrofitted Is Stream AndAlso retrofitted.WasRetrofitted Then
                retrofitted.WasAdded = False
                retrofitted.WasModified = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same preparation as PreparesBeforeRetrofitting, but the working copy gets units connected to
    ''' the generated utility streams of InstallsFakeCoolersOrHeaters.
    ''' </summary>
    Public Sub PreparesBeforeFakeRetrofitting()
        UpdateIExchangerAreas()
        UpdateInitialNetworkForFakeRetrofitOptions() 'para no modificar nada en la otiginal
        Dim retrofitted As IWasRetrofitted = Nothing
        For Each netwrkItm As INetworkItem In Me._InitialNetworkForRetrofitOptions.NetworkItems.Values
            'Eliminates areas improved flags
            retrofitted = TryCast(netwrkItm, IWasRetrofitted)
            If retrofitted Is Nothing Then Continue For
            retrofitted.AreaImproved = False
            'Clears the items added flag
            'These flags will be prepared for new installation
            If TypeOf retrofitted Is Stream AndAlso retrofitted.WasRetrofitted Then
                retrofitted.WasAdded = False
                retrofitted.WasModified = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refills the unit-to-area map from the root original network, found by climbing retrofit
    ''' networks through InitialNetworkId in the existing networks. The map is cleared first, so a
    ''' broken chain leaves it empty, and clones see the change because they share it.
    ''' Dictionary.Add throws if two calculators report the same UnitId.
    ''' </summary>
    Private Sub UpdateIExchangerAreas()
        If _ExistingNetworks Is Nothing Then Return
        If _InitialNetwork Is Nothing Then Return
        If Not TypeOf _InitialNetwork Is ADesignNetwork Then Return
        _IExchangerAreas.Clear()
        Dim initialNetwork As ADesignNetwork = DirectCast(_InitialNetwork, ADesignNetwork)
        While TypeOf initialNetwork Is OriginalNetwork = False
            If TypeOf initialNetwork Is RetrofitNetwork Then
                initialNetwork = _ExistingNetworks.Find(DirectCast(initialNetwork, RetrofitNetwork).InitialNetworkId)
                If initialNetwork Is Nothing Then Return
            End If
        End While

        ' Areas come from both process and utility exchanger calculators; other calculator types
        ' are ignored.
        For Each unknownsCalculator As UnitUnknownCalculator In initialNetwork.UnknownsCalculators
            If TypeOf unknownsCalculator Is ExchangerEditorCalculator Then
                _IExchangerAreas.Add(unknownsCalculator.UnitId, DirectCast(unknownsCalculator, ExchangerEditorCalculator).Area)
            ElseIf TypeOf unknownsCalculator Is UtilityExchangerEditorCalculator Then
                _IExchangerAreas.Add(unknownsCalculator.UnitId, DirectCast(unknownsCalculator, UtilityExchangerEditorCalculator).Area)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Always starts from a fresh clone of InitialNetwork, so installations made earlier in the
    ''' working copy are dropped. With installation allowed, the copy's GridDiagramModel is cleared
    ''' before coolers and heaters are installed.
    ''' </summary>
    Private Sub UpdateInitialNetworkForRetrofitOptions()
        If _InitialNetwork Is Nothing Then
            _InitialNetworkForRetrofitOptions = Nothing
        Else
            If Me.AllowCoolerHeaterInstallation Then
                _InitialNetworkForRetrofitOptions = CType(_InitialNetwork.Clone(), ANetwork)
                If TypeOf _InitialNetworkForRetrofitOptions Is ADesignNetwork Then CType(_InitialNetworkForRetrofitOptions, ADesignNetwork).GridDiagramModel = Nothing
                InstallsCoolersOrHeaters()
            Else
                _InitialNetworkForRetrofitOptions = CType(_InitialNetwork.Clone(), ANetwork)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rebuild as UpdateInitialNetworkForRetrofitOptions, installing through
    ''' InstallsFakeCoolersOrHeaters. Both write the same working-copy field, so whichever ran last
    ''' decides its contents.
    ''' </summary>
    Private Sub UpdateInitialNetworkForFakeRetrofitOptions()

        If _InitialNetwork Is Nothing Then
            _InitialNetworkForRetrofitOptions = Nothing
        Else
            If Me.AllowCoolerHeaterInstallation Then
                _InitialNetworkForRetrofitOptions = CType(_InitialNetwork.Clone(), ANetwork)
                If TypeOf _InitialNetworkForRetrofitOptions Is ADesignNetwork Then CType(_InitialNetworkForRetrofitOptions, ADesignNetwork).GridDiagramModel = Nothing
                InstallsFakeCoolersOrHeaters()

            Else
                _InitialNetworkForRetrofitOptions = CType(_InitialNetwork.Clone(), ANetwork)
            End If
        End If

    End Sub

    ''' <summary>
    ''' True as soon as one process stream group in the working copy has a temperature flexibility
    ''' other than 0 °C; False with no working copy or no such group.
    ''' </summary>
    Private Function UseFlexibleTemperature() As Boolean
        If _InitialNetworkForRetrofitOptions Is Nothing Then Return False

        Dim strmGrp As ProcessStreamGroup = Nothing
        For Each netwrkItm As INetworkItem In _InitialNetworkForRetrofitOptions.NetworkItems.Values
            strmGrp = TryCast(netwrkItm, ProcessStreamGroup)
            If strmGrp Is Nothing Then Continue For
            If strmGrp.TemperatureFlexibility.Value(DeltaTemperature.Unit.Celsius) <> 0 Then Return True
        Next

        Return False
    End Function

#Region "IDisposable Support"

    Private disposedValue As Boolean

    ''' <summary>
    ''' The body runs once. Disposing also clears PinchingExchangers, which clones share, and
    ''' disposes every retrofit option except those holding an OriginalNetwork before emptying the
    ''' list. References are dropped in either case, so afterwards InitialNetwork and
    ''' RetrofitOptions read Nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                If _InitialNetworkForRetrofitOptions IsNot Nothing Then _InitialNetworkForRetrofitOptions.Dispose()
                If _PinchingExchangers IsNot Nothing Then _PinchingExchangers.Clear()
                If _RetrofitOptions IsNot Nothing Then
                    For Each rtfOp As RetrofitOption In _RetrofitOptions
                        If TypeOf rtfOp.RetrofitNetwork Is OriginalNetwork = False Then
                            rtfOp.Dispose()
                        End If
                    Next
                    _RetrofitOptions.Clear()
                End If
            End If

            ' PropertyChangedEvent is the implicit backing field of the PropertyChanged event;
            ' setting it to Nothing detaches all handlers.
            PropertyChangedEvent = Nothing
            _AddNewNetworkFct = Nothing
            _ExistingNetworks = Nothing
            _GetRootNetworkFct = Nothing
            _InitialNetwork = Nothing
            _RetrofitOptions = Nothing
            _InitialNetworkForRetrofitOptions = Nothing
        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class

End Namespace
