' Computes the single unknown of an energy connector in a pinch network: either its duty or the
' outlet temperature of its process stream, derived from the stream's other values.
' InitializeProperties looks up the connector, its process stream and that stream's group in the
' network's item table. The Tin and Tout setters write straight into that stream object and then
' call CalculateUnknowns. CalculateUnknowns chooses the segmented or the plain formula depending
' on whether the stream group has segments, and afterwards refreshes TinBound and ToutBound from
' the network. The IsCalculating flag stops the re-entry that happens when a computed Tout is
' assigned back through its own setter, and the default Item property serves validation text by
' column name.
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ValidationRules
Imports GalviNor.Util.UtilModule


Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' EnergyEditor  delegates for the calculation of the Model layer
    ''' The EnergyEditor has one unknown: Duty OR TOut
    ''' </summary>
    Public Class EnergyEditorCalculator
        Inherits UnitUnknownCalculator

        ''' <summary>
        ''' With no network and an empty id, no stream is looked up, so Tin and Tout, which read
        ''' _ProcessStream directly, need a bound stream that this constructor does not provide.
        ''' </summary>
        Protected Sub New()
            MyBase.New(Nothing, Guid.Empty)
            Me.Unknowns = New EnergyUnknowns()
            _ProcessStream = Nothing
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' The energy id is the key InitializeProperties uses in Network.NetworkItems to find the
        ''' connector and, through it, the stream and stream group.
        ''' </summary>
        Public Sub New(ByVal network As ANetwork, ByVal energyId As System.Guid)
            MyBase.New(network, energyId)
            Me.Unknowns = New EnergyUnknowns()
            InitializeProperties()
        End Sub

        ''' <summary>
        ''' Unknowns is cloned so the copy's choice of unknown can change without affecting the
        ''' source; _ProcessStream, _Energy and _StreamGroup are not assigned in this constructor.
        ''' </summary>
        Protected Sub New(ByVal copy As EnergyEditorCalculator)
            MyBase.New(copy)

            Me.Unknowns = copy.Unknowns.Clone()

            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Re-entrancy guard that is true while CalculateUnknowns assigns Duty or Tout; it is
        ''' transient and kept out of XML serialization.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property IsCalculating() As Boolean = False

        ''' <summary>
        ''' ProcessStream that is associated with the Energy
        ''' </summary>
        Public ReadOnly Property ProcessStream() As Stream
            Get
                Return _ProcessStream
            End Get
        End Property

        ''' <summary>
        ''' Process Stream Id
        ''' </summary>
        Public ReadOnly Property ProcessStreamId() As Guid
            Get
                ' Guid.Empty means no stream; CalculateUnknowns and InitializeProperties pass this
                ' id to the network bound lookups.
                If _ProcessStream Is Nothing Then
                    Return Guid.Empty
                Else
                    Return _ProcessStream.GUID
                End If
            End Get
        End Property

        ''' <summary>
        ''' SplitRatio of the Energy, ProcessStream's splitRatio
        ''' </summary>
        Private ReadOnly Property SplitRatio() As Decimal
            Get
                ' The stream's AbsoluteSplitRatio is a percentage, so 25 becomes 0.25. With no
                ' stream or an invalid ratio the factor stays 1 and duties are unscaled; for
                ' example, 2 kW/°C over 40 °C at ratio 25 gives 0.25 × 80 = 20 kW.
                Dim absoluteSplitRatio As Decimal = 1
                If _ProcessStream Is Nothing Then
                    Return absoluteSplitRatio
                End If

                If IsValidNumber(_ProcessStream.AbsoluteSplitRatio) Then
                    absoluteSplitRatio = _ProcessStream.AbsoluteSplitRatio / 100
                End If
                Return absoluteSplitRatio
            End Get
        End Property

        ''' <summary>
        ''' The stream found in the network; the Tin and Tout setters write into this object rather
        ''' than keeping their own values.
        ''' </summary>
        Private _ProcessStream As Stream

        ' Property names, and the names the Item lookup gives warnings and messages under.
        Private Const PROPERTY_DUTY_MESSAGE As String = "DutyMessage"
        Private Const PROPERTY_DUTY_WARNING As String = "DutyWarning"
        Private Const PROPERTY_TIN As String = "Tin"
        Private Const PROPERTY_TIN_MESSAGE As String = "TinMessage"
        Private Const PROPERTY_TIN_WARNING As String = "TinWarning"
        Private Const PROPERTY_TOUT As String = "Tout"
        Private Const PROPERTY_TOUT_MESSAGE As String = "ToutMessage"
        Private Const PROPERTY_TOUT_WARNING As String = "ToutWarning"

        ''' <summary>
        ''' Energy, for each Energy Editor the (equivalent) Unit
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Private _Energy As EnergyConnector

        ''' <summary>
        ''' Stream Group, ProcessStream's StreamGroup
        ''' </summary>
        Private _StreamGroup As StreamGroup

        ''' <summary>
        ''' Reads and writes the stream's InitialTemperature. An equal value skips both
        ''' recalculation and notification. The value is cloned so later changes to the caller's
        ''' instance do not reach the stream, and recalculation runs before the notification so
        ''' listeners see the updated unknown.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property Tin() As Temperature
            Get
                Return _ProcessStream.InitialTemperature
            End Get
            Set(ByVal value As Temperature)
                If Not _ProcessStream.InitialTemperature.Equals(value) Then
                    _ProcessStream.InitialTemperature = value.Clone()
                    CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_TIN)
                End If
            End Set
        End Property

        <Xml.Serialization.XmlIgnore()> _
        Private _TinBound As Temperature

        <Xml.Serialization.XmlIgnore()> _
        Public Property TinBound() As Temperature
            Get
                Return _TinBound
            End Get
            Set(ByVal value As Temperature)
                ' Nothing is normalised to Temperature.Null, so after any set _TinBound holds an
                ' object and the Equals check has something to compare against; setting an equal
                ' value raises no notification.
                If value Is Nothing Then
                    value = Temperature.Null()
                End If
                If value.Equals(_TinBound) Then
                    Return
                End If
                _TinBound = value.Clone()
                NotifyPropertyChanged("TinBound")
            End Set
        End Property

        ''' <summary>
        ''' Works like Tin on FinalTemperature. When Tout is the unknown, CalculateUnknowns assigns
        ''' it here, and the nested CalculateUnknowns call returns at once because IsCalculating is
        ''' still set.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Property Tout() As Temperature
            Get
                Return _ProcessStream.FinalTemperature
            End Get
            Set(ByVal value As Temperature)
                If Not _ProcessStream.FinalTemperature.Equals(value) Then
                    _ProcessStream.FinalTemperature = value.Clone()
                    CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_TOUT)
                End If
            End Set
        End Property

        <Xml.Serialization.XmlIgnore()> _
        Private _ToutBound As Temperature
        <Xml.Serialization.XmlIgnore()> _
        Public Property ToutBound() As Temperature
            Get
                Return _ToutBound
            End Get
            Set(ByVal value As Temperature)
                ' Same rules as TinBound: Nothing becomes Temperature.Null, and an equal value is
                ' ignored without notification.
                If value Is Nothing Then
                    value = Temperature.Null()
                End If
                If value.Equals(_ToutBound) Then
                    Return
                End If
                _ToutBound = value.Clone()
                NotifyPropertyChanged("ToutBound")
            End Set
        End Property

        ''' <summary>
        ''' Only calls RemoveEventHandlers, which is empty, so no handlers are attached and repeated
        ''' calls have no effect.
        ''' </summary>
        Protected Overrides Sub AddEventHandlers()
            RemoveEventHandlers()


        End Sub

        ''' <summary>
        ''' Calculate the Unknown(Duty or Tout)
        ''' Modify the unknown variable if the Unknown Flag is on
        ''' </summary>
        ''' <remarks>This will trigger whenever the value from the editor changes and fires the property event when the editor value of the 
        '''         Unknown variable is changed</remarks>
        Public Overrides Sub CalculateUnknowns()
            ' Stops the nested call made when the Duty or Tout assignment below goes through a
            ' setter that recalculates.
            If IsCalculating Then
                Return
            End If

            If _ProcessStream Is Nothing Then
                Return
            End If

            Try
                ' Computes only when exactly one unknown flag is set; with zero or several flags
                ' the values stay as they are, while Finally still refreshes the bounds.
                If Not Unknowns.CountFlagsOn() = 1 Then
                    Return
                End If
                IsCalculating = True
                ' Segmented streams have a different MCp per temperature range, so the duty and
                ' the outlet temperature must be summed or walked segment by segment.
                If _StreamGroup.ContainsSegments() Then
                    If Unknowns.IsOn(EnergyUnknowns.Unknown.Duty) Then
                        Duty = CalculateDutyWithSegment()
                    ElseIf Unknowns.IsOn(EnergyUnknowns.Unknown.TOut) Then
                        Tout = CalculateToutWithSegment()
                    End If
                Else
                    If Unknowns.IsOn(EnergyUnknowns.Unknown.Duty) Then
                        Duty = CalculateDuty()
                    ElseIf Unknowns.IsOn(EnergyUnknowns.Unknown.TOut) Then
                        Tout = CalculateTout()
                    End If
                End If

                IsCalculating = False
            Catch ex As Exception
                IsCalculating = False
            Finally
                ' Runs on every path past the stream null check, including the early return and
                ' exceptions, so the bounds always reflect the network after an edit.
                If Network IsNot Nothing Then
                    TinBound = Network.GetStreamTinBound(ProcessStreamId)
                    ToutBound = Network.GetStreamToutBound(ProcessStreamId)
                End If
            End Try
        End Sub

        Public Overrides Function Clone() As Object
            Return New EnergyEditorCalculator(Me)
        End Function

        ''' <summary>
        ''' Two calculators are equal only when they share the same UnitId and the base comparison
        ''' also succeeds; any other type gives False.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            Dim energyEditorCalculatorOther As EnergyEditorCalculator = TryCast(other, EnergyEditorCalculator)
            If energyEditorCalculatorOther Is Nothing Then
                Return False
            End If

            If Not Me.UnitId.Equals(energyEditorCalculatorOther.UnitId) Then
                Return False
            End If

            Return MyBase.Equals(other)
        End Function


        Public Overrides Function GetColdStream() As Stream
            If ProcessStream Is Nothing Then
                Return Nothing
            End If
            ' The stream must be a PinchStream for this cast. It is returned only when classified
            ' Cold; hot or undefined streams give Nothing.
            If CType(ProcessStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
                Return ProcessStream
            End If
            Return Nothing
        End Function


        ''' <summary>
        ''' XORs the base hash, the stream's hash (if a stream is bound) and the UnitId hash, so
        ''' with no stream that term simply drops out.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = MyBase.GetHashCode()
            If _ProcessStream IsNot Nothing Then
                hash = hash Xor _ProcessStream.GetHashCode()
            End If
            hash = hash Xor Me.UnitId.GetHashCode()

            Return hash
        End Function

        Public Overrides Function GetHotStream() As Stream
            If ProcessStream Is Nothing Then
                Return Nothing
            End If
            ' Mirror of GetColdStream: the stream is returned only when classified Hot.
            If CType(ProcessStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                Return ProcessStream
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Lookups are chained: the unit by UnitId, then the stream by the connector's StreamId,
        ''' then the group by the stream's StreamGroupId. IsInitializingProperties is reset on the
        ''' early exit as well, and bounds are fetched only when a stream was found.
        ''' </summary>
        Protected Overrides Sub InitializeProperties()
            If Network Is Nothing Then
                Return
            End If
            IsInitializingProperties = True

            Network.NetworkItems.TryGetValue(UnitId, Unit)
            If Unit Is Nothing Then
                IsInitializingProperties = False
                Return
            End If
            ' The connector's StreamId is the only link from the unit to its process stream.
            _Energy = TryCast(Unit, EnergyConnector)
            Network.NetworkItems.TryGetValue(_Energy.StreamId, _ProcessStream)
            If _ProcessStream IsNot Nothing Then
                Network.NetworkItems.TryGetValue(_ProcessStream.StreamGroupId, _StreamGroup)
                TinBound = Network.GetStreamTinBound(ProcessStreamId)
                ToutBound = Network.GetStreamToutBound(ProcessStreamId)
            End If

            AddEventHandlers()

            IsInitializingProperties = False
        End Sub

        ''' <summary>
        ''' An energy editor never treats Tin as unknown; the group id is ignored.
        ''' </summary>
        Public Overrides Function IsTinUnknown(ByVal streamGroupId As Object) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' True exactly when the TOut flag is on, whatever streamGroupId is passed.
        ''' </summary>
        Public Overrides Function IsToutUnknown(ByVal streamGroupId As Object) As Boolean
            If Unknowns.IsOn(EnergyUnknowns.Unknown.TOut) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The bare property name returns the rule's error, the Warning suffix its warning and the
        ''' Message suffix its message; unrecognised names return an empty string. PROPERTY_DUTY and
        ''' PROPERTY_UNKNOWNS are not declared in this class.
        ''' </summary>
        Default Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
            Get
                Select Case columnName
                    Case PROPERTY_TIN
                        Return EnergyTinRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_TOUT
                        Return EnergyToutRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_DUTY
                        Return EnergyDutyRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_UNKNOWNS
                        Return EnergyUnknownsRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_TIN_WARNING
                        Return EnergyTinRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_TOUT_WARNING
                        Return EnergyToutRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_DUTY_WARNING
                        Return EnergyDutyRule.GetValidator().ValidateWarning(Me)
                    Case "UnknownsWarning"
                        Return EnergyUnknownsRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_TIN_MESSAGE
                        Return EnergyTinRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_TOUT_MESSAGE
                        Return EnergyToutRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_DUTY_MESSAGE
                        Return EnergyDutyRule.GetValidator().ValidateMessage(Me)
                    Case "UnknownsMessage"
                        Return EnergyUnknownsRule.GetValidator().ValidateMessage(Me)
                End Select
                Return String.Empty
            End Get
        End Property

        Protected Overrides Sub RemoveEventHandlers()

        End Sub

        ''' <summary>
        ''' Null arguments throw. Calls are ignored when no stream is bound or the GUIDs differ; a
        ''' matching call goes through the Tin setter, so recalculation and notification still
        ''' happen.
        ''' </summary>
        Public Overrides Sub SetStreamTin(ByVal stream As Stream, ByVal newTin As Temperature)
            If stream Is Nothing Then
                Throw New ArgumentNullException
            End If
            If newTin Is Nothing Then
                Throw New ArgumentNullException
            End If
            If _ProcessStream Is Nothing Then
                Return
            End If
            If Not stream.GUID = _ProcessStream.GUID Then
                Return
            End If

            Tin = CType(newTin.Clone(), Temperature)

        End Sub

        ''' <summary>
        ''' Same checks as SetStreamTin; a matching call goes through the Tout setter.
        ''' </summary>
        Public Overrides Sub SetStreamTout(ByVal stream As Stream, ByVal newTout As Temperature)
            If stream Is Nothing Then
                Throw New ArgumentNullException
            End If
            If newTout Is Nothing Then
                Throw New ArgumentNullException
            End If
            If _ProcessStream Is Nothing Then
                Return
            End If
            If Not stream.GUID = _ProcessStream.GUID Then
                Return
            End If

            Tout = CType(newTout.Clone(), Temperature)

        End Sub

        ''' <summary>
        ''' Duty = split ratio × MCp × |Tin − Tout| in kW, with temperatures in °C and MCp in kW/°C;
        ''' Abs lets one formula cover hot and cold streams. For example, MCp 3, Tin 150, Tout 90
        ''' gives 180 kW, or 90 kW at split ratio 50. Any invalid input gives HeatLoad.Null.
        ''' </summary>
        Private Function CalculateDuty() As HeatLoad
            If _ProcessStream Is Nothing Then
                Return HeatLoad.Null
            End If
            If Not UnitUtil.AreValidNumbers(_ProcessStream.InitialTemperature, _
                                    _ProcessStream.FinalTemperature, _
                                    _ProcessStream.MCp) Then
                Return HeatLoad.Null
            End If
            Dim initialTemperature As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim finalTemperature As Decimal = _ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
            Dim MCp As Decimal = _ProcessStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

            Dim calculatedDuty As Decimal = MCp * Math.Abs(initialTemperature - finalTemperature)

            Return New HeatLoad(SplitRatio * calculatedDuty, HeatLoad.Unit.KiloWatt)
        End Function


        ''' <summary>
        ''' Sums MCp × span over the segments found between the stream's Tin and Tout, with each
        ''' segment's ends clipped to that range. Example for a hot stream: Tin 200, Tout 100,
        ''' segments 250→150 at MCp 2 and 150→50 at MCp 4 give 2 × 50 + 4 × 50 = 300 kW before the
        ''' split ratio. An empty segment list gives 0 kW, and any invalid segment value gives Null.
        ''' </summary>
        Private Function CalculateDutyWithSegment() As HeatLoad
            If Not UnitUtil.AreValidNumbers(_ProcessStream.InitialTemperature, _
                                    _ProcessStream.FinalTemperature) Then
                Return HeatLoad.Null
            End If
            Dim segments As IEnumerable(Of Stream) = _StreamGroup.FindSegmentsByTemperatures(_ProcessStream.InitialTemperature, _
                                                                                             _ProcessStream.FinalTemperature)
            Dim initialTemperature As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim finalTemperature As Decimal = _ProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
            Dim calculatedDuty As Decimal
            calculatedDuty = 0
            For number As Integer = 0 To segments.Count - 1
                Dim MCp As Decimal = segments(number).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                Dim Tinitial As Decimal = segments(number).InitialTemperature.Value(Temperature.Unit.Celsius)
                Dim Tfinal As Decimal = segments(number).FinalTemperature.Value(Temperature.Unit.Celsius)
                If Not UtilModule.AreValidNumbers(MCp, Tinitial, Tfinal) Then
                    Return HeatLoad.Null
                End If
                ' For a hot stream, temperatures fall: a segment start above Tin is lowered to Tin
                ' and an end below Tout is raised to Tout. The cold branch clips the opposite way.
                If CType(_ProcessStream, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                    If (Tinitial > initialTemperature) Then
                        Tinitial = initialTemperature
                    End If
                    If (Tfinal < finalTemperature) Then
                        Tfinal = finalTemperature
                    End If
                Else

                    If (Tinitial < initialTemperature) Then
                        Tinitial = initialTemperature
                    End If
                    If (Tfinal > finalTemperature) Then
                        Tfinal = finalTemperature
                    End If
                End If

                ' The first segment is measured from the stream's Tin and the last up to the
                ' stream's Tout; a single segment takes the first branch, where Tfinal is already
                ' clipped to Tout, so its whole span is counted.
                If number = 0 Then
                    calculatedDuty = calculatedDuty + MCp * Math.Abs(initialTemperature - Tfinal)
                ElseIf number = segments.Count - 1 Then
                    calculatedDuty = calculatedDuty + MCp * Math.Abs(Tinitial - finalTemperature)
                Else
                    calculatedDuty = calculatedDuty + MCp * Math.Abs(Tinitial - Tfinal)
                End If
            Next
            Return New HeatLoad(SplitRatio * calculatedDuty, HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Inverts the duty formula: for a hot stream Tout = Tin − Duty / (split × MCp), otherwise
        ''' Tin plus that amount. For example, a cold stream with Tin 20, Duty 120 and MCp 4 at
        ''' split 1 gives 50 °C.
        ''' </summary>
        Private Function CalculateTout() As Temperature

            If _ProcessStream Is Nothing OrElse _
                Unit Is Nothing Then
                Return Temperature.Null
            End If
            If Not UnitUtil.AreValidNumbers(Unit.Duty, _
                                    _ProcessStream.InitialTemperature, _
                                    _ProcessStream.MCp) Then
                Return Temperature.Null
            End If

            Dim initialTemperature As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim MCp As Decimal = _ProcessStream.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim duty As Decimal = Unit.Duty.Value(HeatLoad.Unit.KiloWatt)

            ' Rejects a zero or invalid product before it is used as the divisor below.
            If Not IsValidDenominator(MCp * SplitRatio) Then
                Return Temperature.Null
            End If
            Dim calculatedTemperature As Decimal
            If CType(_StreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                calculatedTemperature = initialTemperature - duty / (SplitRatio * MCp)
            Else
                calculatedTemperature = duty / (SplitRatio * MCp) + initialTemperature
            End If

            Return New Temperature(calculatedTemperature, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Walks the segments from the one containing Tin, turning the duty still left into a
        ''' temperature change at each segment's MCp. Using the hot example from the duty sum, with
        ''' Tin 200 and duty 300: the first segment gives 200 − 300/2 = 50, below its end of 150, so
        ''' it uses up 100 kW; the next gives 150 − 200/4 = 100 °C, which lies within it.
        ''' </summary>
        Private Function CalculateToutWithSegment() As Temperature
            If _ProcessStream Is Nothing Then
                ' These exceptions are caught by CalculateUnknowns, which leaves Tout unchanged.
                Throw New NullReferenceException("ProcessStream is not defined ")
            End If
            If Unit Is Nothing Then
                Throw New NullReferenceException("Energy is not defined ")
            End If

            If Not UnitUtil.AreValidNumbers(Unit.Duty, _
                                    _ProcessStream.InitialTemperature) Then
                Return Temperature.Null
            End If

            Dim initialTemperature As Decimal = _ProcessStream.InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim duty As Decimal = Unit.Duty.Value(HeatLoad.Unit.KiloWatt)

            Dim tmpDuty As Decimal
            tmpDuty = 0
            'get segment where tin is (if Hot TIn>TOut and if Cold TIn<Tout)

            Dim gitSegment As Stream = _StreamGroup.FindSegmentByTemperature(_ProcessStream.InitialTemperature, True)

            ' Segments before the one holding Tin lie outside the stream's span, so the loop
            ' starts at this index.
            Dim number As Integer = _StreamGroup.Segments.IndexOf(gitSegment)
            If gitSegment Is Nothing Then
                Return Temperature.Null
            End If
            Dim calculatedTemperature As Decimal
            For i As Integer = number To _StreamGroup.Segments.Count - 1
                Dim MCp As Decimal = _StreamGroup.Segments(i).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                Dim Tinitial As Decimal = _StreamGroup.Segments(i).InitialTemperature.Value(Temperature.Unit.Celsius)
                Dim Tfinal As Decimal = _StreamGroup.Segments(i).FinalTemperature.Value(Temperature.Unit.Celsius)
                ' Only the part of the first segment from the stream's Tin onward takes part in
                ' the heat transfer.
                If (i = number) Then
                    Tinitial = initialTemperature
                End If
                If CType(_StreamGroup, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
                    calculatedTemperature = Tinitial - (duty - tmpDuty) / (SplitRatio * MCp)
                    ' A result at or above the segment's end means the remaining duty is used up
                    ' inside this segment; for a cold stream the test is at or below the end.
                    If calculatedTemperature >= Tfinal Then
                        Return New Temperature(calculatedTemperature, Temperature.Unit.Celsius)
                    End If
                Else
                    calculatedTemperature = (duty - tmpDuty) / (SplitRatio * MCp) + Tinitial
                    If calculatedTemperature <= Tfinal Then
                        Return New Temperature(calculatedTemperature, Temperature.Unit.Celsius)
                    End If
                End If
                ' The whole segment was used up, so its duty, scaled by the same split ratio, is
                ' taken off what is left for the following segments.
                tmpDuty = tmpDuty + SplitRatio * MCp * Math.Abs(Tinitial - Tfinal)
            Next
            ' Reached when the duty is more than all remaining segments can absorb.
            Return Temperature.Null
        End Function

        ''' <summary>
        ''' After base disposal, only the references to network objects are dropped; the objects
        ''' themselves are not disposed here.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)

            MyBase.Dispose(disposing)

            _ProcessStream = Nothing
            _Energy = Nothing
            _StreamGroup = Nothing
        End Sub


    End Class
End Namespace
