' Solves one exchanger between a process stream and a utility stream. It works out one unknown
' (duty, process inlet temperature or process outlet temperature) from the other values, then
' derives the terminal temperature differences, a log-mean temperature difference, the overall
' coefficient U and the area. InitializeProperties looks up the exchanger connector, both streams
' and the process stream's group in Network.NetworkItems. After that, the ProcessTin, ProcessTout
' and UtilityStream setters rerun CalculateUnknowns, which skips work when GetHashCode has not
' changed and uses IsCalculating to stop the re-entry caused by its own setter calls. Process
' streams in a segmented group are solved by walking segment by segment. The Item indexer passes
' each field name to a validation rule.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ValidationRules
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization
Imports System.Math
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model
Partial Public Class UtilityExchangerEditorCalculator
    Inherits UnitUnknownCalculator

    ''' <summary>
    ''' Set to True while CalculateUnknowns assigns solved values. The ProcessTin and ProcessTout
    ''' setters call CalculateUnknowns again, and those nested calls stop before solving anything
    ''' while this is True.
    ''' </summary>
    Private _IsCalculating As Boolean = False
    ''' <summary>
    ''' Starts as Null. It is filled only by CalculateLmtd, which gives a cube-root estimate of the
    ''' log mean and not the exact logarithmic form.
    ''' </summary>
    Private _Lmtd As DeltaTemperature = DeltaTemperature.Null()
    Private _U As HeatTransferCoefficient = HeatTransferCoefficient.Null
    ''' <summary>
    ''' Terminal temperature differences at the hot end (DT1) and the cold end (DT2).
    ''' CalculateExistingDT rebuilds them, and they stay Null while either stream or a needed
    ''' temperature is missing.
    ''' </summary>
    Private _ExistingDT1 As DeltaTemperature
    Private _ExistingDT2 As DeltaTemperature
    ''' <summary>
    ''' GetHashCode value recorded at the end of the last calculation pass. CalculateUnknowns
    ''' returns at once when the current hash equals it, so this field is the only change check.
    ''' </summary>
    Private _LastCalculationHashCode As Integer = 0
    ''' <summary>
    ''' Process stream found through the connector's StreamId. ProcessTin and ProcessTout read and
    ''' write its temperatures directly, so these edits change the network's stream object itself.
    ''' </summary>
    Private _ProcessStream As Stream
    ''' <summary>
    ''' Group that owns the process stream. When it holds segments, duty and temperatures are solved
    ''' segment by segment instead of with the stream's single mCp.
    ''' </summary>
    Private _StreamGroup As StreamGroup
    ''' <summary>
    ''' Inlet and outlet limits that Network reports for the process stream. They are refreshed
    ''' during initialisation and at the end of every CalculateUnknowns pass that gets past the hash
    ''' check.
    ''' </summary>
    Private _TinBound As Temperature
    Private _ToutBound As Temperature
    ''' <summary>
    ''' Network item being edited. Area, OriginalArea, OriginalDuty, AreaReplacedByOriginalArea and
    ''' the utility stream id are all stored on it rather than in this class.
    ''' </summary>
    Private _UtilityExchanger As UtilityExchangerConnector
    Private _UtilityExchangerId As Guid
    Private _UtilityStream As UtilityStream

    ' Property names, and the names the Item lookup gives warnings and messages under.
    Private Const PROPERTY_AREA As String = "Area"
    Private Const PROPERTY_DT As String = "DT"
    Private Const PROPERTY_DT_MESSAGE As String = "DTMessage"
    Private Const PROPERTY_DT_WARNING As String = "DTWarning"
    Private Const PROPERTY_DUTY_MESSAGE As String = "DutyMessage"
    Private Const PROPERTY_DUTY_WARNING As String = "DutyWarning"
    Private Const PROPERTY_EXISTING_DT1 As String = "ExistingDT1"
    Private Const PROPERTY_EXISTING_DT2 As String = "ExistingDT2"
    Private Const PROPERTY_LMTD As String = "Lmtd"
    Private Const PROPERTY_PROCESS_TIN As String = "ProcessTin"
    Private Const PROPERTY_PROCESS_TIN_MESSAGE As String = "ProcessTinMessage"
    Private Const PROPERTY_PROCESS_TIN_WARNING As String = "ProcessTinWarning"
    Private Const PROPERTY_PROCESS_TOUT As String = "ProcessTout"
    Private Const PROPERTY_PROCESS_TOUT_MESSAGE As String = "ProcessToutMessage"
    Private Const PROPERTY_PROCESS_TOUT_WARNING As String = "ProcessToutWarning"
    Private Const PROPERTY_UTILITY_STREAM As String = "UtilityStream"


    ''' <summary>
    ''' The value lives on the connector. Nothing becomes Surface.Null, and the setter keeps the
    ''' result of Clone rather than the caller's instance. Changing the area does not trigger a
    ''' recalculation. On an OriginalNetwork, the notification it raises makes HandlePropertyChanged
    ''' copy the area into OriginalArea.
    ''' </summary>
    <XmlIgnore>
    Public Property Area As Surface
        Get
            Return _UtilityExchanger.Area
        End Get
        Set(value As Surface)
            If value Is Nothing Then
                value = Surface.Null
            End If

            If Not _UtilityExchanger.Area.Equals(value) Then
                _UtilityExchanger.Area = value.Clone
                NotifyPropertyChanged(PROPERTY_AREA)
            End If

        End Set
    End Property
    ''' <summary>
    ''' Nothing is stored as DeltaTemperature.Null, so readers get a Null value instead of Nothing
    ''' once the setter has run. A notification is raised only when the value actually differs.
    ''' </summary>
    Public Property ExistingDT1 As DeltaTemperature
        Get
            Return Me._ExistingDT1
        End Get
        Set(value As DeltaTemperature)
            If (value Is Nothing) Then
                value = DeltaTemperature.Null
            End If
            If Not value.Equals(_ExistingDT1) Then
                Me._ExistingDT1 = value.Clone
                NotifyPropertyChanged(PROPERTY_EXISTING_DT1)
            End If
        End Set
    End Property
    Public Property ExistingDT2 As DeltaTemperature
        Get
            Return Me._ExistingDT2
        End Get
        Set(value As DeltaTemperature)
            If (value Is Nothing) Then
                value = DeltaTemperature.Null
            End If
            If Not value.Equals(_ExistingDT2) Then
                Me._ExistingDT2 = value.Clone
                NotifyPropertyChanged(PROPERTY_EXISTING_DT2)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises no change notification, unlike the other settable properties. It only serves as the
    ''' re-entry guard for CalculateUnknowns.
    ''' </summary>
    <XmlIgnore>
    Public Property IsCalculating As Boolean
        Get
            Return _IsCalculating
        End Get
        Set(value As Boolean)
            If Not _IsCalculating = value Then
                _IsCalculating = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Compared with the &lt;&gt; operator and stored as given, without Clone. Assignments come
    ''' from CalculateLmtd and InitializeProperties.
    ''' </summary>
    <XmlIgnore>
    Public Property Lmtd As DeltaTemperature
        Get
            Return _Lmtd
        End Get
        Set(value As DeltaTemperature)
            If _Lmtd <> value Then
                _Lmtd = value
                NotifyPropertyChanged(PROPERTY_LMTD)
            End If
        End Set
    End Property

    Public ReadOnly Property ProcessStream As Stream
        Get
            Return _ProcessStream
        End Get
    End Property
    ''' <summary>
    ''' Guid.Empty stands for "no process stream". This id is the key passed to the Network bound
    ''' lookups.
    ''' </summary>
    Public ReadOnly Property ProcessStreamId As Guid
        Get
            If _ProcessStream Is Nothing Then
                Return Guid.Empty
            End If
            Return _ProcessStream.GUID
        End Get
    End Property

    ''' <summary>
    ''' Requires a process stream; there is no Nothing check here. The setter stores a clone,
    ''' recalculates and only then notifies, so listeners see the values that depend on the new
    ''' inlet. When CalculateUnknowns itself assigns this property, the nested call stops at the
    ''' IsCalculating check.
    ''' </summary>
    <XmlIgnore>
    Public Property ProcessTin As Temperature
        Get
            Return _ProcessStream.InitialTemperature
        End Get
        Set(value As Temperature)
            If Not _ProcessStream.InitialTemperature.Equals(value) Then
                _ProcessStream.InitialTemperature = value.Clone
                CalculateUnknowns()
                NotifyPropertyChanged(PROPERTY_PROCESS_TIN)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same order as ProcessTin: store a clone, recalculate, notify. A nested call from
    ''' CalculateUnknowns still refreshes ExistingDT before the guard stops it.
    ''' </summary>
    <XmlIgnore>
    Public Property ProcessTout As Temperature
        Get
            Return _ProcessStream.FinalTemperature
        End Get
        Set(value As Temperature)
            If Not _ProcessStream.FinalTemperature.Equals(value) Then
                _ProcessStream.FinalTemperature = value.Clone
                CalculateUnknowns()
                NotifyPropertyChanged(PROPERTY_PROCESS_TOUT)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turns the stream's AbsoluteSplitRatio from a percentage into a fraction; for example, 40
    ''' gives 0.4. It falls back to 1 when there is no process stream or the ratio is not a valid
    ''' number. Every duty and temperature formula below scales mCp by this value.
    ''' </summary>
    Private ReadOnly Property SplitRatio As Decimal
        Get
            Dim result As Decimal = 1.0D
            If _ProcessStream Is Nothing Then
                Return result
            End If
            If IsValidNumber(_ProcessStream.AbsoluteSplitRatio) Then
                result = _ProcessStream.AbsoluteSplitRatio / 100.0D
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Nothing is stored as Temperature.Null. An equal value returns early, so no notification is
    ''' raised.
    ''' </summary>
    <XmlIgnore>
    Public Property TinBound As Temperature
        Get
            Return _TinBound
        End Get
        Set(value As Temperature)
            If value Is Nothing Then
                value = Temperature.Null
            End If
            If value.Equals(_TinBound) Then
                Return
            End If
            _TinBound = value.Clone
            NotifyPropertyChanged(NameOf(TinBound))
        End Set
    End Property
    <XmlIgnore>
    Public Property ToutBound As Temperature
        Get
            Return _ToutBound
        End Get
        Set(value As Temperature)
            If value Is Nothing Then
                value = Temperature.Null
            End If
            If value.Equals(_ToutBound) Then
                Return
            End If
            _ToutBound = value.Clone
            NotifyPropertyChanged(NameOf(ToutBound))
        End Set
    End Property

    ''' <summary>
    ''' Compared with &lt;&gt; and stored without Clone. It is written by CalculateU or by the
    ''' back-calculation from the original area.
    ''' </summary>
    <XmlIgnore>
    Public Property U As HeatTransferCoefficient
        Get
            Return _U
        End Get
        Set(value As HeatTransferCoefficient)
            If _U <> value Then
                _U = value
                NotifyPropertyChanged(NameOf(U))
            End If
        End Set
    End Property

    ''' <summary>
    ''' When the current stream is Nothing, the new value is always accepted, even if it is also
    ''' Nothing. The connector's UtilityStreamId is updated only for a non-Nothing stream, so
    ''' clearing the stream leaves the old id on the connector. A recalculation follows in either
    ''' case.
    ''' </summary>
    <XmlIgnore>
    Public Property UtilityStream As UtilityStream
        Get
            Return _UtilityStream
        End Get
        Set(value As UtilityStream)
            If _UtilityStream Is Nothing OrElse Not _UtilityStream.Equals(value) Then
                _UtilityStream = value
                If Me.UtilityStream IsNot Nothing Then
                    _UtilityExchanger.UtilityStreamId = _UtilityStream.GUID
                End If
                CalculateUnknowns()
                NotifyPropertyChanged(PROPERTY_UTILITY_STREAM)
            End If
        End Set
    End Property
    Public ReadOnly Property UtilityStreamId As Guid
        Get
            If _UtilityStream Is Nothing Then
                Return Guid.Empty
            End If
            Return _UtilityStream.GUID
        End Get
    End Property
    ''' <summary>
    ''' Builds an editor with no network or unit. No lookup or calculation happens, so every
    ''' stream-dependent property stays empty until fields are set some other way.
    ''' </summary>
    Protected Sub New()
        MyBase.New(Nothing, Guid.Empty)
        Unknowns = New UtilityExchangerEditorUnknowns
        _ProcessStream = Nothing
        _UtilityStream = Nothing
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' The base constructor receives the same network and id. InitializeProperties then does the
    ''' lookups and the first calculation, and attaches the handler.
    ''' </summary>
    Public Sub New(network As ANetwork, utilityExchangerId As Guid)
        MyBase.New(network, utilityExchangerId)
        Unknowns = New UtilityExchangerEditorUnknowns
        Me.Network = network
        _UtilityExchangerId = utilityExchangerId
        InitializeProperties()
    End Sub

    ''' <summary>
    ''' Only Unknowns is cloned here. The private stream, group and connector fields of the new
    ''' instance start as Nothing, because the base constructor cannot set them.
    ''' </summary>
    Protected Sub New(copy As UtilityExchangerEditorCalculator)
        MyBase.New(copy)

        Unknowns = copy.Unknowns.Clone

        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Removing first keeps a single handler when this runs more than once, for example from a
    ''' constructor and again from InitializeProperties.
    ''' </summary>
    Protected Overrides Sub AddEventHandlers()
        RemoveEventHandlers()
        AddHandler PropertyChanged, AddressOf HandlePropertyChanged
    End Sub

    ''' <summary>
    ''' With a cold utility, DT1 = process Tin − utility Tout and DT2 = process Tout − utility Tin.
    ''' With a hot utility, DT1 = utility Tin − process Tout and DT2 = utility Tout − process Tin.
    ''' If the utility is neither hot nor cold, both values keep what they had before. All values
    ''' are worked in Celsius.
    ''' </summary>
    Private Sub CalculateExistingDT()
        If _ProcessStream Is Nothing OrElse _UtilityStream Is Nothing Then
            ExistingDT1 = DeltaTemperature.Null
            ExistingDT2 = DeltaTemperature.Null
            Exit Sub
        End If
        If CType(_UtilityStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
            'Utility stream is cold
            'DT1 is at the hot end
            'ExistingDT1 = processStream.Tin - utilityStream.Tout
            If (UnitUtil.AreValidNumbers(_UtilityStream.FinalTemperature, _ProcessStream.InitialTemperature)) Then
                ' Example: process inlet 150 °C and cold utility outlet 40 °C give DT1 = 110 °C.
                ExistingDT1 = New DeltaTemperature(_ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius) - _UtilityStream.FinalTemperature.Value(Temperature.Unit.Celsius), DeltaTemperature.Unit.Celsius)
            Else
                ExistingDT1 = DeltaTemperature.Null
            End If
            'DT2 is at the cold end
            'ExistingDT2 = processStream.Tout - utilityStream.Tin
            If (UnitUtil.AreValidNumbers(_UtilityStream.InitialTemperature, _ProcessStream.FinalTemperature)) Then
                ExistingDT2 = New DeltaTemperature(_ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius) - _UtilityStream.InitialTemperature.Value(Temperature.Unit.Celsius), DeltaTemperature.Unit.Celsius)
            Else
                ExistingDT2 = DeltaTemperature.Null
            End If

        ElseIf CType(_UtilityStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
            'Utility stream is hot
            'DT1 is at the hot end
            'ExistingDT1 = utilityStream.Tin - processStream.Tout
            If (UnitUtil.AreValidNumbers(_UtilityStream.InitialTemperature, _ProcessStream.FinalTemperature)) Then
                ' Example: utility steam enters at 180 °C and the process leaves at 120 °C, so DT1
                ' = 60 °C at the hot end.
                ExistingDT1 = New DeltaTemperature(_UtilityStream.InitialTemperature.Value(Temperature.Unit.Celsius) - _ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius), DeltaTemperature.Unit.Celsius)
            Else
                ExistingDT1 = DeltaTemperature.Null
            End If
            'DT2 is at the cold end
            'ExistingDT2 = utilityStream.Tout - processStream.Tin
            If (UnitUtil.AreValidNumbers(_UtilityStream.FinalTemperature, _ProcessStream.InitialTemperature)) Then
                ExistingDT2 = New DeltaTemperature(_UtilityStream.FinalTemperature.Value(Temperature.Unit.Celsius) - _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius), DeltaTemperature.Unit.Celsius)
            Else
                ExistingDT2 = DeltaTemperature.Null
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order of a pass: hash check, terminal DTs, guard checks, solve the single unknown, then U,
    ''' LMTD, area and the original-area rule, and finally the bounds and the new hash. A solved
    ''' ProcessTin or ProcessTout re-enters this method through its setter; that nested pass only
    ''' refreshes the DTs, bounds and hash.
    ''' </summary>
    Public Overrides Sub CalculateUnknowns()
        Dim calculatedHashCode As Integer = GetHashCode()
        If _LastCalculationHashCode = calculatedHashCode Then
            'Do not calculate unknown if nothing has changed
            Exit Sub
        End If

        ' Runs before the IsCalculating check, so the nested pass caused by a solved temperature
        ' still updates DT1 and DT2 with the new value.
        CalculateExistingDT()

        Try
            If IsCalculating Then
                'Do not calculate unknowns while the the calculator is busy otherwise we can get into a infinite loop
                Exit Sub
            End If
            If _UtilityStream Is Nothing Or _ProcessStream Is Nothing Then
                Exit Sub
            End If
            ' Exactly one unknown flag must be on. With none or several, nothing is solved,
            ' although the Finally block still refreshes the bounds and the hash.
            If Not Unknowns.CountFlagsOn() = 1 Then
                Exit Sub
            End If

            IsCalculating = True
            ' A segmented group needs the segment walks, because one mCp for the whole stream
            ' would misstate the enthalpy change.
            If _StreamGroup IsNot Nothing AndAlso _StreamGroup.ContainsSegments Then
                ' Flag 8 selects duty, 2 the process inlet and 4 the process outlet, checked in
                ' that order. The same flags 2 and 4 answer IsTinUnknown and IsToutUnknown.
                If Unknowns.IsOn(8) Then
                    Duty = CalculateDutyWithSegment()
                ElseIf Unknowns.IsOn(2) Then
                    ProcessTin = CalculateProcessTinWithSegment()
                ElseIf Unknowns.IsOn(4) Then
                    ProcessTout = CalculateProcessToutWithSegment()
                End If
            Else
                If Unknowns.IsOn(8) Then
                    Duty = CalculateDuty()
                ElseIf Unknowns.IsOn(2) Then
                    ProcessTin = CalculateProcessTin()
                ElseIf Unknowns.IsOn(4) Then
                    ProcessTout = CalculateProcessTout()
                End If
            End If
            ' U and LMTD are computed after the unknown has been solved, so they use the updated
            ' temperatures.
            U = CalculateU()
            Lmtd = CalculateLmtd()

            Area = CalculateArea()
            ' The computed area is never allowed below the connector's OriginalArea. The flag is
            ' saved so InitializeProperties can rebuild the same state. U is then back-calculated
            ' from Q = U·A·LMTD; for example, 500 kW over 50 m² with an LMTD of 20 °C gives 0.5
            ' kW/m²°C.
            If UnitUtil.AreValidNumbers(Area, _UtilityExchanger.OriginalArea) AndAlso Area < _UtilityExchanger.OriginalArea Then
                'When the original area is greater than the computed area then the area is set equal to the original area
                _UtilityExchanger.AreaReplacedByOriginalArea = True
                Area = _UtilityExchanger.OriginalArea
                'recalculate U using Q=U*A*LMTD
                U = New HeatTransferCoefficient(Duty.Value(HeatLoad.Unit.KiloWatt) / (Area.Value(Surface.Unit.SquareMetre) * Lmtd.Value(DeltaTemperature.Unit.Celsius)), HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            Else
                _UtilityExchanger.AreaReplacedByOriginalArea = False
            End If
            IsCalculating = False
        Catch ex As Exception
            ' The exception is swallowed. The guard is cleared so later edits can still
            ' recalculate, and any values assigned before the failure remain in place.
            IsCalculating = False
        Finally
            ' Finally runs on every exit from the Try block, including the three early Exit Sub
            ' branches. Only the hash shortcut before the Try skips this refresh.
            If Network IsNot Nothing Then
                TinBound = Network.GetStreamTinBound(ProcessStreamId)
                ToutBound = Network.GetStreamToutBound(ProcessStreamId)
            End If
            ' Recorded after all assignments, including those of nested passes, so the next call
            ' with unchanged inputs is skipped.
            _LastCalculationHashCode = GetHashCode()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the copy constructor, so the clone carries cloned Unknowns but not the private stream
    ''' or connector references.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return New UtilityExchangerEditorCalculator(Me)
    End Function

    ''' <summary>
    ''' Two calculators match only when both are of this type and share a UnitId; the base
    ''' comparison is then applied.
    ''' </summary>
    Public Overrides Function Equals(other As Object) As Boolean
        Dim otherCalculator As UtilityExchangerEditorCalculator = TryCast(other, UtilityExchangerEditorCalculator)

        If otherCalculator Is Nothing Then
            Return False
        End If

        If Not UnitId.Equals(otherCalculator.UnitId) Then
            Return False
        End If

        Return MyBase.Equals(other)
    End Function

    ''' <summary>
    ''' Only the process stream is ever considered, never the utility stream. Nothing is returned
    ''' when it is missing or not classed as cold.
    ''' </summary>
    Public Overrides Function GetColdStream() As Stream
        If ProcessStream Is Nothing Then Return Nothing
        If CType(ProcessStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
            Return ProcessStream
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' XOR of the base hash, both streams' hashes and the exchanger id. CalculateUnknowns uses it
    ''' as its only check for whether anything changed, so any input it does not cover will not
    ''' trigger a new pass.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim hash As Integer = MyBase.GetHashCode
        If _ProcessStream IsNot Nothing Then
            hash = (hash Xor _ProcessStream.GetHashCode)
        End If
        If Me._UtilityStream IsNot Nothing Then
            hash = (hash Xor _UtilityStream.GetHashCode)
        End If
        hash = (hash Xor _UtilityExchangerId.GetHashCode())

        Return hash
    End Function

    Public Overrides Function GetHotStream() As Stream
        If ProcessStream Is Nothing Then Return Nothing
        If CType(ProcessStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
            Return ProcessStream
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Stops early without a network, or when the unit id is not in NetworkItems. Unit is passed
    ''' ByRef as a property, so Visual Basic writes the found item back into it.
    ''' </summary>
    Protected Overrides Sub InitializeProperties()
        Dim isNetworkNothing = Network Is Nothing
        If isNetworkNothing Then
            Exit Sub
        End If
        IsInitializingProperties = True
        Network.NetworkItems.TryGetValue(UnitId, Unit)
        If Unit Is Nothing Then
            IsInitializingProperties = False
            Exit Sub
        End If

        _UtilityExchanger = TryCast(Unit, UtilityExchangerConnector)

        ' The utility stream and the process stream are looked up by the ids stored on the
        ' connector. The group and the bounds are looked up only when a process stream was found.
        Network.NetworkItems.TryGetValue(_UtilityExchanger.UtilityStreamId, _UtilityStream)
        Network.NetworkItems.TryGetValue(_UtilityExchanger.StreamId, _ProcessStream)
        If _ProcessStream IsNot Nothing Then
            Network.NetworkItems.TryGetValue(_ProcessStream.StreamGroupId, _StreamGroup)

            TinBound = Network.GetStreamTinBound(ProcessStreamId)
            ToutBound = Network.GetStreamToutBound(ProcessStreamId)
        End If

        AddEventHandlers()
        ' The hash is recorded before the derived values are set, so a CalculateUnknowns call
        ' right after construction with unchanged inputs does nothing.
        _LastCalculationHashCode = GetHashCode()
        ' LMTD must come first, because both CalculateArea and the back-calculated U divide by it.
        Lmtd = CalculateLmtd()
        ' A saved AreaReplacedByOriginalArea flag restores the state that the last
        ' CalculateUnknowns pass left: the original area, with U back-calculated from duty, area
        ' and LMTD.
        If Not _UtilityExchanger.AreaReplacedByOriginalArea Then
            U = CalculateU()
            Area = CalculateArea()
        Else
            Area = _UtilityExchanger.OriginalArea
            U = New HeatTransferCoefficient(Duty.Value(HeatLoad.Unit.KiloWatt) / (Area.Value(Surface.Unit.SquareMetre) * Lmtd.Value(DeltaTemperature.Unit.Celsius)), HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
        End If
        CalculateExistingDT()
        IsInitializingProperties = False
    End Sub

    ''' <summary>
    ''' The streamGroupId argument is ignored; only flag 2 decides the answer. IsToutUnknown works
    ''' the same way with flag 4.
    ''' </summary>
    Public Overrides Function IsTinUnknown(streamGroupId As Object) As Boolean
        If Unknowns.IsOn(2) Then Return True
        Return False
    End Function
    Public Overrides Function IsToutUnknown(streamGroupId As Object) As Boolean
        If Unknowns.IsOn(4) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Each field name is sent to its validation rule. The bare name returns the error, the
    ''' "Warning" suffix the warning and the "Message" suffix the message text. Any name not listed
    ''' returns an empty string.
    ''' </summary>
    Default Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
        Get
            Select Case columnName
                Case PROPERTY_PROCESS_TIN
                    Return ValidationRules.UtilityExchangerTinRule.GetValidator.ValidateError(Me)
                Case PROPERTY_PROCESS_TOUT
                    Return ValidationRules.UtilityExchangerToutRule.GetValidator.ValidateError(Me)
                Case PROPERTY_DUTY
                    Return ValidationRules.UtilityExchangerDutyRule.GetValidator.ValidateError(Me)
                Case PROPERTY_DT
                    Return ValidationRules.UtilityExchangerDTRule.GetValidator.ValidateError(Me)
                Case PROPERTY_UNKNOWNS
                    Return ValidationRules.UtilityExchangerUnknownsRule.GetValidator.ValidateError(Me)
                Case PROPERTY_UTILITY_STREAM
                    Return ValidationRules.UtilityExchangerUtilityStreamRule.GetValidator.ValidateError(Me)
                Case PROPERTY_PROCESS_TIN_WARNING
                    Return ValidationRules.UtilityExchangerTinRule.GetValidator.ValidateWarning(Me)
                Case PROPERTY_PROCESS_TOUT_WARNING
                    Return ValidationRules.UtilityExchangerToutRule.GetValidator.ValidateWarning(Me)
                Case PROPERTY_DUTY_WARNING
                    Return ValidationRules.UtilityExchangerDutyRule.GetValidator.ValidateWarning(Me)
                Case PROPERTY_DT_WARNING
                    Return ValidationRules.UtilityExchangerDTRule.GetValidator.ValidateWarning(Me)
                Case "UnknownsWarning"
                    Return ValidationRules.UtilityExchangerUnknownsRule.GetValidator.ValidateWarning(Me)
                Case "UtilityStreamWarning"
                    Return ValidationRules.UtilityExchangerUtilityStreamRule.GetValidator.ValidateWarning(Me)

                Case PROPERTY_PROCESS_TIN_MESSAGE
                    Return ValidationRules.UtilityExchangerTinRule.GetValidator.ValidateMessage(Me)
                Case PROPERTY_PROCESS_TOUT_MESSAGE
                    Return ValidationRules.UtilityExchangerToutRule.GetValidator.ValidateMessage(Me)
                Case PROPERTY_DUTY_MESSAGE
                    Return ValidationRules.UtilityExchangerDutyRule.GetValidator.ValidateMessage(Me)
                Case PROPERTY_DT_MESSAGE
                    Return ValidationRules.UtilityExchangerDTRule.GetValidator.ValidateMessage(Me)
                Case "UnknownsMessage"
                    Return ValidationRules.UtilityExchangerUnknownsRule.GetValidator.ValidateMessage(Me)
                Case "UtilityStreamMessage"
                    Return ValidationRules.UtilityExchangerUtilityStreamRule.GetValidator.ValidateMessage(Me)

                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Protected Overrides Sub RemoveEventHandlers()
        RemoveHandler PropertyChanged, AddressOf HandlePropertyChanged
    End Sub

    ''' <summary>
    ''' Both arguments must be non-Nothing. The call does nothing when there is no process stream or
    ''' the stream is a different one. Otherwise it goes through the ProcessTin setter, so a
    ''' recalculation follows.
    ''' </summary>
    Public Overrides Sub SetStreamTin(stream As Stream, newTin As Temperature)
        If stream Is Nothing Then
            Throw New ArgumentNullException
        End If
        If newTin Is Nothing Then
            Throw New ArgumentNullException
        End If
        If _ProcessStream Is Nothing Then
            Exit Sub
        End If
        If stream.GUID = _ProcessStream.GUID Then
            ProcessTin = newTin.Clone
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SetStreamTin for the outlet temperature, again going through the setter so
    ''' CalculateUnknowns runs.
    ''' </summary>
    Public Overrides Sub SetStreamTout(stream As Stream, newTout As Temperature)
        If stream Is Nothing Then
            Throw New ArgumentNullException
        End If
        If newTout Is Nothing Then
            Throw New ArgumentNullException
        End If
        If _ProcessStream Is Nothing Then
            Exit Sub
        End If
        If stream.GUID = _ProcessStream.GUID Then
            ProcessTout = newTout.Clone
        End If
    End Sub

    ''' <summary>
    ''' On a RetrofitNetwork, the original area is returned unchanged. Otherwise A = Q / (U·LMTD);
    ''' for example, 600 kW with U = 0.3 and an LMTD of 40 °C gives 50 m².
    ''' </summary>
    Private Function CalculateArea() As Surface
        If TypeOf Network Is RetrofitNetwork Then
            Return _UtilityExchanger.OriginalArea
        End If

        If Not UnitUtil.AreValidNumbers(Duty, Lmtd) Or Not UnitUtil.AreValidNumbers(U) Then
            ' Decimal.MaxValue stands in for an area that cannot be computed from invalid duty,
            ' LMTD or U. The same value is returned for a zero denominator.
            Return New Surface(Decimal.MaxValue)
        End If

        Dim dutyValue As Decimal = Duty.Value(HeatLoad.Unit.KiloWatt)
        Dim LmtdValue As Decimal = Lmtd.Value(DeltaTemperature.Unit.Celsius)
        Dim denominator As Decimal = U.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius) * LmtdValue

        If Not UtilModule.IsValidDenominator(denominator) Then
            Return New Surface(Decimal.MaxValue)
        End If

        Return New Surface(dutyValue / (U.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius) * LmtdValue), Surface.Unit.SquareMetre)
    End Function

    ''' <summary>
    ''' Q = split × mCp × |Tin − Tout|. The absolute value lets hot and cold streams share the
    ''' formula. Example: mCp 10 kW/°C, 150 → 90 °C and a 50 % split give 0.5 × 10 × 60 = 300 kW.
    ''' </summary>
    Private Function CalculateDuty() As HeatLoad
        If Not UnitUtil.AreValidNumbers(_ProcessStream.MCp, _ProcessStream.InitialTemperature, _ProcessStream.FinalTemperature) Then
            Return HeatLoad.Null
        End If

        Dim mCp As Decimal = _ProcessStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
        Dim initialValue As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
        Dim finalValue As Decimal = _ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
        Dim totalDuty As Decimal = mCp * Math.Abs(initialValue - finalValue)

        Return New HeatLoad(SplitRatio * totalDuty, HeatLoad.Unit.KiloWatt)
    End Function

    ''' <summary>
    ''' Sums mCp × temperature span over the segments that FindSegmentsByTemperatures returns
    ''' between the process inlet and outlet. Each segment is first clipped to that range. The first
    ''' segment counts from the stream inlet and the last one up to the stream outlet. Any invalid
    ''' segment value makes the whole duty Null.
    ''' </summary>
    Private Function CalculateDutyWithSegment() As HeatLoad
        If Not UnitUtil.AreValidNumbers(_ProcessStream.InitialTemperature, _ProcessStream.FinalTemperature) Then
            Return HeatLoad.Null
        End If

        Dim whoHasSegment As IEnumerable(Of Stream) = _StreamGroup.FindSegmentsByTemperatures(_ProcessStream.InitialTemperature, _ProcessStream.FinalTemperature)
        Dim groupInitialValue As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
        Dim groupFinalValue As Decimal = _ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
        Dim groupTotalDuty As Decimal = 0

        For i As Integer = 0 To whoHasSegment.Count - 1
            Dim mCp = whoHasSegment(i).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim initialValue = whoHasSegment(i).InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim finalValue = whoHasSegment(i).FinalTemperature.Value(Temperature.Unit.Celsius)

            'values not valid, return null
            If Not AreValidNumbers(mCp, initialValue, finalValue) Then
                Return HeatLoad.Null
            End If
            'case with 'Tin and Tout' of stream with segment
            If CType(_ProcessStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                If initialValue > groupInitialValue Then
                    initialValue = groupInitialValue
                End If
                If finalValue < groupFinalValue Then
                    finalValue = groupFinalValue
                End If
            Else ' Stream is cold
                If initialValue < groupInitialValue Then
                    initialValue = groupInitialValue
                End If
                If finalValue > groupFinalValue Then
                    finalValue = groupFinalValue
                End If
            End If
            If i = 0 Then
                'Calculation of the first segment
                groupTotalDuty += mCp * Math.Abs(groupInitialValue - finalValue)
            ElseIf i = whoHasSegment.Count - 1 Then
                'Calculation of the last segment
                groupTotalDuty += mCp * Math.Abs(initialValue - groupFinalValue)
            Else
                'Calculation of the intermediate segments
                groupTotalDuty += mCp * Math.Abs(initialValue - finalValue)
            End If
        Next

        Return New HeatLoad(SplitRatio * groupTotalDuty, HeatLoad.Unit.KiloWatt)
    End Function

    ''' <summary>
    ''' m is the hot inlet minus the cold outlet and n the hot outlet minus the cold inlet. The
    ''' result is the cube root of m·n·(m+n)/2; for m = 60 and n = 120 this is about 86.5 °C. A
    ''' utility that is not hot is treated as the cold side.
    ''' </summary>
    Private Function CalculateLmtd() As DeltaTemperature
        If (_ProcessStream Is Nothing) OrElse (_UtilityStream Is Nothing) Then
            Return DeltaTemperature.Null
        Else
            If Not UnitUtil.AreValidNumbers(_ProcessStream.InitialTemperature, _ProcessStream.FinalTemperature, _UtilityStream.InitialTemperature, _UtilityStream.FinalTemperature) Then
                Return DeltaTemperature.Null
            End If
            Dim hotterInitialTemperature As Decimal
            Dim hotterFinalTemperature As Decimal
            Dim coldInitialTemperature As Decimal
            Dim coldFinalTemperature As Decimal

            If CType(Me.UtilityStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                hotterInitialTemperature = Me.UtilityStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                hotterFinalTemperature = Me.UtilityStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                coldInitialTemperature = Me._ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                coldFinalTemperature = Me._ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
            Else
                hotterInitialTemperature = Me._ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                hotterFinalTemperature = Me._ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                coldInitialTemperature = Me.UtilityStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                coldFinalTemperature = Me.UtilityStream.FinalTemperature.Value(Temperature.Unit.Celsius)
            End If

            Dim m As Decimal = hotterInitialTemperature - coldFinalTemperature
            Dim n As Decimal = hotterFinalTemperature - coldInitialTemperature
            Dim condition As Decimal = ((m * n) * (m + n)) / 2D
            ' Math.Pow with a fractional exponent returns NaN for a negative base. The root is
            ' therefore taken of the magnitude and the sign restored, so crossed temperatures give
            ' a negative value.
            If (condition < 0D) Then
                condition = -condition
                Dim Lmtd As Decimal = Math.Pow(CType(condition, Double), CType((1D / 3D), Double))
                Lmtd = -Lmtd
                Return New DeltaTemperature(Lmtd, DeltaTemperature.Unit.Celsius)
            End If
            Return New DeltaTemperature(CType(Math.Pow(CType(condition, Double), CType((1D / 3D), Double)), Decimal), DeltaTemperature.Unit.Celsius)
        End If
    End Function

    ''' <summary>
    ''' Inverts the duty equation using the exchanger's duty. With a hot utility the process is
    ''' heated, so Tin = Tout − Q/(split·mCp); with a cold one, Tin = Tout + Q/(split·mCp). Example:
    ''' 300 kW, mCp 10 and split 0.5 put Tin 60 °C below Tout with a hot utility. A missing stream
    ''' or unit throws, and CalculateUnknowns catches it.
    ''' </summary>
    Private Function CalculateProcessTin() As Temperature
        If _ProcessStream Is Nothing Then Throw New NullReferenceException("ProcessStream is not defined ")
        If Unit Is Nothing Then Throw New NullReferenceException("UtilityExchanger is not defined ")
        If Not UnitUtil.AreValidNumbers(_ProcessStream.MCp, Unit.Duty, _ProcessStream.FinalTemperature) Then
            Return Temperature.Null
        End If
        Dim mCp As Decimal = _ProcessStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
        Dim tout As Decimal = _ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
        Dim exchDuty As Decimal = Unit.Duty.Value(HeatLoad.Unit.KiloWatt)

        If Not UtilModule.IsValidDenominator(mCp) Then
            Return Temperature.Null
        End If

        Dim tinValue As Decimal
        If CType(_UtilityStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
            tinValue = tout - (exchDuty / (SplitRatio * mCp))
        Else
            tinValue = (exchDuty / (SplitRatio * mCp)) + tout
        End If

        Return New Temperature(tinValue, Temperature.Unit.Celsius)
    End Function 'CalculateProcessTin

    ''' <summary>
    ''' Calculate the tin of a stream taking in account the specific enthalpy
    ''' </summary>
    Private Function CalculateProcessTinWithSegment() As Temperature
        If _ProcessStream Is Nothing Then Throw New NullReferenceException("ProcessStream is not defined ")
        If Unit Is Nothing Then Throw New NullReferenceException("UtilityExchanger is not defined ")
        If Not UnitUtil.AreValidNumbers(Unit.Duty, _ProcessStream.FinalTemperature) Then
            Return Temperature.Null
        End If
        Dim tout As Decimal = _ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
        Dim exchDuty As Decimal = Unit.Duty.Value(HeatLoad.Unit.KiloWatt)
        Dim calculatedIntermediatePartialDuty As Decimal = 0D
        Dim findTin As Decimal

        ' Starts at the segment that holds the outlet temperature and walks toward index 0, using
        ' up each segment's duty until the remaining duty ends inside a segment. Heating or
        ' cooling is taken from the group, not from the utility. Example for a cold group [20→60
        ' mCp 5, 60→100 mCp 10] with Tout 80, Q 300 and split 1: 80 − 30 = 50 lies below 60, 200
        ' kW is used up, then 60 − 100/5 = 40 is returned.
        Dim segment = _StreamGroup.FindSegmentByTemperature(_ProcessStream.FinalTemperature, False)
        Dim indexOfStartSegment As Integer = _StreamGroup.Segments.IndexOf(segment)
        If segment Is Nothing Then
            Return Temperature.Null
        End If

        'calculate the total on all the segments in the direction that reach all the segments
        For i As Integer = indexOfStartSegment To 0 Step -1
            Dim mcp As Decimal = _StreamGroup.Segments(i).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim inValue As Decimal = _StreamGroup.Segments(i).InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim outValue As Decimal = _StreamGroup.Segments(i).FinalTemperature.Value(Temperature.Unit.Celsius)

            If i = indexOfStartSegment Then
                'find the position between two enthalpie reference
                outValue = tout
            End If

            'stream can be cold or hot so the temperature to use the the min for hot and max for cold
            If CType(_StreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                findTin = ((exchDuty - calculatedIntermediatePartialDuty) / (SplitRatio * mcp)) + outValue
                If Not findTin > inValue Then
                    Return New Temperature(findTin, Temperature.Unit.Celsius)
                End If
            Else 'Stream is cold
                findTin = outValue - ((exchDuty - calculatedIntermediatePartialDuty) / (SplitRatio * mcp))
                If Not findTin < inValue Then
                    Return New Temperature(findTin, Temperature.Unit.Celsius)
                End If
            End If

            'do not CALCULATE with the full partial duty is need only the difference of enthalpy
            calculatedIntermediatePartialDuty += SplitRatio * mcp * Math.Abs(inValue - outValue)
        Next
        ' Null when the duty runs past the first segment without ending inside any segment.
        Return Temperature.Null
    End Function 'CalculateProcessTin

    ''' <summary>
    ''' Counterpart of CalculateProcessTin. A hot utility heats the process, so Tout = Tin +
    ''' Q/(split·mCp); a cold one gives Tout = Tin − Q/(split·mCp). An mCp that cannot be a
    ''' denominator gives Null.
    ''' </summary>
    Private Function CalculateProcessTout() As Temperature
        If _ProcessStream Is Nothing Then Throw New NullReferenceException("ProcessStream is not defined ")
        If Unit Is Nothing Then Throw New NullReferenceException("UtilityExchanger is not defined ")
        If Not UnitUtil.AreValidNumbers(_ProcessStream.MCp, Unit.Duty, _ProcessStream.InitialTemperature) Then Return Temperature.Null
        Dim mCp As Decimal = _ProcessStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
        Dim tin As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
        Dim exchDuty As Decimal = Unit.Duty.Value(HeatLoad.Unit.KiloWatt)

        If Not UtilModule.IsValidDenominator(mCp) Then
            Return Temperature.Null
        End If

        Dim toutValue As Decimal
        If CType(_UtilityStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
            toutValue = (exchDuty / (SplitRatio * mCp)) + tin
        Else
            toutValue = tin - (exchDuty / (SplitRatio * mCp))
        End If

        Return New Temperature(toutValue, Temperature.Unit.Celsius)
    End Function 'CalculateProcessTout
    Private Function CalculateProcessToutWithSegment() As Temperature
        If _ProcessStream Is Nothing Then Throw New NullReferenceException("ProcessStream is not defined ")
        If Unit Is Nothing Then Throw New NullReferenceException("UtilityExchanger is not defined ")

        If Not UnitUtil.AreValidNumbers(Unit.Duty, _ProcessStream.InitialTemperature) Then
            Return Temperature.Null
        End If
        Dim tin As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
        Dim exchDuty As Decimal = Unit.Duty.Value(HeatLoad.Unit.KiloWatt)
        Dim calculatedIntermediatePartialDuty As Decimal = 0D
        Dim findTout As Decimal

        ' Forward walk from the segment that holds the inlet temperature. Example for a hot group
        ' [200→150 mCp 4, 150→100 mCp 2] with Tin 180 and Q 200: 180 − 50 = 130 passes 150, 120 kW
        ' is used up, then 150 − 80/2 = 110 is returned.
        Dim segment = _StreamGroup.FindSegmentByTemperature(_ProcessStream.InitialTemperature, True)
        Dim indexOfStartSegment As Integer = _StreamGroup.Segments.IndexOf(segment)
        If segment Is Nothing Then
            Return Temperature.Null
        End If

        For i As Integer = indexOfStartSegment To _StreamGroup.Segments.Count - 1
            Dim mcp As Decimal = _StreamGroup.Segments(i).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim inValue As Decimal = _StreamGroup.Segments(i).InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim outValue As Decimal = _StreamGroup.Segments(i).FinalTemperature.Value(Temperature.Unit.Celsius)

            If i = indexOfStartSegment Then
                'find the position between two enthalpie reference
                inValue = tin
            End If

            If CType(_StreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                findTout = inValue - ((exchDuty - calculatedIntermediatePartialDuty) / (SplitRatio * mcp))
                If Not findTout < outValue Then
                    Return New Temperature(findTout, Temperature.Unit.Celsius)
                End If
            Else 'Stream is cold
                findTout = ((exchDuty - calculatedIntermediatePartialDuty) / (SplitRatio * mcp)) + inValue
                If Not findTout > outValue Then
                    Return New Temperature(findTout, Temperature.Unit.Celsius)
                End If
            End If

            calculatedIntermediatePartialDuty += SplitRatio * mcp * Math.Abs(inValue - outValue)
        Next
        Return Temperature.Null
    End Function 'CalculateProcessTout

    ''' <summary>
    ''' Series resistances: 1/U = 1/h_process + 1/h_utility. For example, h values of 1 and 4 give U
    ''' = 0.8 kW/m²°C. When the process stream belongs to a group listed in the network, the group's
    ''' Htc replaces the stream's. A zero coefficient gives Null.
    ''' </summary>
    Private Function CalculateU() As HeatTransferCoefficient
        If (_UtilityStream Is Nothing) Then
            Return HeatTransferCoefficient.Null
        Else
            If (_ProcessStream Is Nothing) Then
                Return HeatTransferCoefficient.Null
            Else
                Dim hCoeffProcessStream As Decimal = _ProcessStream.Htc.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
                Dim hCoeffUtilityStream As Decimal = _UtilityStream.Htc.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
                If ((Not _ProcessStream.StreamGroupId.Equals(Guid.Empty)) And Network.NetworkItems.ContainsKey(_ProcessStream.StreamGroupId)) Then
                    Dim streamGroup As StreamGroup = CType(Network.NetworkItems.FirstOrDefault(Function(item) (item.Key.Equals(_ProcessStream.StreamGroupId))).Value, StreamGroup)
                    hCoeffProcessStream = streamGroup.Htc.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
                End If
                If Not UtilModule.IsValidDenominator(hCoeffProcessStream) Or Not UtilModule.IsValidDenominator(hCoeffUtilityStream) Then
                    Return HeatTransferCoefficient.Null
                End If
                Dim uValue As Decimal = (1 / ((1 / hCoeffProcessStream) + (1 / hCoeffUtilityStream)))
                Return New HeatTransferCoefficient(uValue, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            End If
        End If
    End Function
    ''' <summary>
    ''' Only on an OriginalNetwork: edits to Area or Duty are copied into the connector's
    ''' OriginalArea and OriginalDuty. These copies are the values that the later area rule and
    ''' back-calculation read.
    ''' </summary>
    Private Sub HandlePropertyChanged(sender As Object, e As PropertyChangedEventArgs)

        If Network Is Nothing Then
            Exit Sub
        End If
        Select Case e.PropertyName
            Case PROPERTY_AREA
                If TypeOf Network Is OriginalNetwork Then
                    _UtilityExchanger.OriginalArea = Area
                End If

            Case PROPERTY_DUTY
                If TypeOf Network Is OriginalNetwork Then
                    _UtilityExchanger.OriginalDuty = Duty
                End If

        End Select
    End Sub
    ''' <summary>
    ''' After the base disposal, the references to the process stream, the group and the connector
    ''' are dropped, so this instance no longer holds those network objects.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
        'Prevent serialization error if memory leaks
        Me._ProcessStream = Nothing
        _StreamGroup = Nothing
        _UtilityExchanger = Nothing
    End Sub
End Class
End Namespace
