#Region "imports"

Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports GalviNor.Util.Mathemathics.Mathemathics
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ValidationRules

#End Region 'imports

Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' Exchanger editor model. This model is set to convert the exchanger netork item to
    ''' a dynamic model than can be binded to the GUI.
    ''' </summary>
    Public Class ExchangerEditorCalculator
        Inherits UnitUnknownCalculator

#Region " Fields "
        Private _Exchanger As Exchanger
        Private _HotStream As Stream
        Private _ColdStream As Stream
        Private _HotStreamGroup As StreamGroup
        Private _ColdStreamGroup As StreamGroup
        Private _HotNextStreams As IEnumerable(Of Stream)
        Private _ColdNextStreams As IEnumerable(Of Stream)
        Private _HotPrevStreams As IEnumerable(Of Stream)
        Private _ColdPrevStreams As IEnumerable(Of Stream)
        Private _ExistingDT1 As DeltaTemperature
        Private _ExistingDT2 As DeltaTemperature
        Private _ColdTinBound As Units.Temperature
        Private _HotTinBound As Units.Temperature
        Private _ColdToutBound As Units.Temperature
        Private _HotToutBound As Units.Temperature
        Private _IsCalculating As Boolean = False
        Private _LastCalculationHashCode As Integer = 0

        ' Property names, and the names the Item lookup gives warnings and messages under.
        Private Const PROPERTY_AREA As String = "Area"
        Private Const PROPERTY_AREA_MESSAGE As String = "AreaMessage"
        Private Const PROPERTY_AREA_WARNING As String = "AreaWarning"
        Private Const PROPERTY_COLD_TIN As String = "ColdTin"
        Private Const PROPERTY_COLD_TIN_MESSAGE As String = "ColdTinMessage"
        Private Const PROPERTY_COLD_TIN_WARNING As String = "ColdTinWarning"
        Private Const PROPERTY_COLD_TOUT As String = "ColdTout"
        Private Const PROPERTY_COLD_TOUT_MESSAGE As String = "ColdToutMessage"
        Private Const PROPERTY_COLD_TOUT_WARNING As String = "ColdToutWarning"
        Private Const PROPERTY_DT As String = "DT"
        Private Const PROPERTY_DT_MESSAGE As String = "DTMessage"
        Private Const PROPERTY_DT_WARNING As String = "DTWarning"
        Private Const PROPERTY_DUTY_MESSAGE As String = "DutyMessage"
        Private Const PROPERTY_DUTY_WARNING As String = "DutyWarning"
        Private Const PROPERTY_EXISTING_DT1 As String = "ExistingDT1"
        Private Const PROPERTY_EXISTING_DT2 As String = "ExistingDT2"
        Private Const PROPERTY_HOT_TIN As String = "HotTin"
        Private Const PROPERTY_HOT_TIN_MESSAGE As String = "HotTinMessage"
        Private Const PROPERTY_HOT_TIN_WARNING As String = "HotTinWarning"
        Private Const PROPERTY_HOT_TOUT As String = "HotTout"
        Private Const PROPERTY_HOT_TOUT_MESSAGE As String = "HotToutMessage"
        Private Const PROPERTY_HOT_TOUT_WARNING As String = "HotToutWarning"
        Private Const PROPERTY_LMTD As String = "Lmtd"
#End Region 'Fields

#Region " Properties "

        ''' <summary>
        ''' Gets or sets the Area (A).
        ''' </summary>
        ''' <value>
        ''' The Area (A).
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public Property Area() As Units.Surface
            Get
                ' Returns Surface.Null when no exchanger is loaded, as after the protected
                ' constructor or when the unit id is not found. The setter has no such check and
                ' requires an exchanger.
                If _Exchanger Is Nothing Then
                    Return Surface.Null
                End If
                Return _Exchanger.Area
            End Get
            Set(ByVal value As Units.Surface)
                ' Nothing is replaced by Surface.Null, so Equals and Clone below always have an
                ' instance.
                If value Is Nothing Then value = Surface.Null
                If Not _Exchanger.Area.Equals(value) Then
                    _Exchanger.Area = value.Clone
                    ' The recalculation runs before the notification, so listeners read the solved
                    ' values. An equal value skips both.
                    Me.CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_AREA)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets the forced cold split ratio used by the model
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Private ReadOnly Property ColdSplitRatio() As Decimal
            Get
                Dim result As Decimal = Decimal.One
                ' Trunk streams, or no stream at all, carry the full flow, so the ratio is 1.
                If _ColdStream Is Nothing OrElse _ColdStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then Return result
                If IsValidNumber(_ColdStream.AbsoluteSplitRatio) Then
                    ' AbsoluteSplitRatio is a percentage, so 40 becomes 0.4. An invalid value
                    ' falls back to the full flow. The ratio scales mCp in every balance of this
                    ' class.
                    result = _ColdStream.AbsoluteSplitRatio / 100
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Get the cold stream related to the exchanger
        ''' </summary>
        ''' <value>Cold stream related to the exchanger</value>
        ''' <remarks></remarks>
        Public ReadOnly Property ColdStream() As Stream
            Get
                Return _ColdStream
            End Get
        End Property

        ''' <summary>
        ''' Gets the Id key associated with the cold stream.
        ''' </summary>
        ''' <value>
        ''' The Id key associated with the cold stream.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public ReadOnly Property ColdStreamId() As Guid
            Get
                If _ColdStream Is Nothing Then Return Guid.Empty
                Return _ColdStream.GUID
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the Tin cold.
        ''' </summary>
        ''' <value>
        ''' The Tin cold.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public Property ColdTin() As Units.Temperature
            Get
                ' Dereferences _ColdStream without a check, so a cold stream is required.
                Return _ColdStream.InitialTemperature
            End Get
            Set(ByVal value As Units.Temperature)
                ' Nothing is not replaced here. It would reach value.Clone unless Equals treats it
                ' as equal.
                If Not _ColdStream.InitialTemperature.Equals(value) Then
                    _ColdStream.InitialTemperature = value.Clone
                    Me.CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_COLD_TIN)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the ColdTinBound
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Property ColdTinBound() As Units.Temperature
            Get
                Return _ColdTinBound
            End Get
            Set(ByVal value As Units.Temperature)
                If value Is Nothing Then value = Units.Temperature.Null
                ' Bounds come from the network. Setting one only notifies and never triggers a
                ' recalculation.
                If value.Equals(_ColdTinBound) Then Return
                _ColdTinBound = value.Clone
                NotifyPropertyChanged("ColdTinBound")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Tout cold.
        ''' </summary>
        ''' <value>
        ''' The Tout cold.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public Property ColdTout() As Units.Temperature
            Get
                Return _ColdStream.FinalTemperature
            End Get
            Set(ByVal value As Units.Temperature)
                If Not _ColdStream.FinalTemperature.Equals(value) Then
                    _ColdStream.FinalTemperature = value.Clone
                    Me.CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_COLD_TOUT)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Gets or sets the ColdToutBound
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Property ColdToutBound() As Units.Temperature
            Get
                Return _ColdToutBound
            End Get
            Set(ByVal value As Units.Temperature)
                If value Is Nothing Then value = Units.Temperature.Null
                If value.Equals(_ColdToutBound) Then Return
                _ColdToutBound = value.Clone
                NotifyPropertyChanged("ColdToutBound")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the ExistingDT1.
        ''' </summary>
        ''' <value>
        ''' The ExistingDT1.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        Public Property ExistingDT1() As DeltaTemperature
            Get
                Return _ExistingDT1
            End Get
            Set(ByVal value As DeltaTemperature)
                ' Nothing is stored as DeltaTemperature.Null. Set by CalculateExistingDT, so every
                ' change is notified to the screen.
                If value Is Nothing Then value = DeltaTemperature.Null
                If Not value.Equals(_ExistingDT1) Then
                    _ExistingDT1 = value.Clone
                    NotifyPropertyChanged(PROPERTY_EXISTING_DT1)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the ExistingDT2.
        ''' </summary>
        ''' <value>
        ''' The ExistingDT2.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        Public Property ExistingDT2() As DeltaTemperature
            Get
                Return _ExistingDT2
            End Get
            Set(ByVal value As DeltaTemperature)
                If value Is Nothing Then value = DeltaTemperature.Null
                If Not value.Equals(_ExistingDT2) Then
                    _ExistingDT2 = value.Clone
                    NotifyPropertyChanged(PROPERTY_EXISTING_DT2)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets the forced hot split ratio used by the model
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Private ReadOnly Property HotSplitRatio() As Decimal
            Get
                Dim result As Decimal = Decimal.One
                If _HotStream Is Nothing OrElse _HotStream.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then Return result
                If IsValidNumber(_HotStream.AbsoluteSplitRatio) Then
                    result = _HotStream.AbsoluteSplitRatio / 100
                End If
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Get the hot stream related to the exchanger
        ''' </summary>
        ''' <value>Hot stream related to the exchanger</value>
        ''' <remarks></remarks>
        Public ReadOnly Property HotStream() As Stream
            Get
                Return _HotStream
            End Get
        End Property

        ''' <summary>
        ''' Gets the Id key associated with the hot stream.
        ''' </summary>
        ''' <value>
        ''' The Id key associated with the hot stream.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        Public ReadOnly Property HotStreamId() As Guid
            Get
                If _HotStream Is Nothing Then Return Guid.Empty
                Return _HotStream.GUID
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the Tin hot.
        ''' </summary>
        ''' <value>
        ''' The Tin hot.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public Property HotTin() As Units.Temperature
            Get
                Return _HotStream.InitialTemperature
            End Get
            Set(ByVal value As Units.Temperature)
                If Not _HotStream.InitialTemperature.Equals(value) Then
                    _HotStream.InitialTemperature = value.Clone
                    Me.CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_HOT_TIN)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the HotTinBound
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Property HotTinBound() As Units.Temperature
            Get
                Return _HotTinBound
            End Get
            Set(ByVal value As Units.Temperature)
                If value Is Nothing Then value = Units.Temperature.Null
                If value.Equals(_HotTinBound) Then Return
                _HotTinBound = value.Clone
                NotifyPropertyChanged("HotTinBound")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Tout hot.
        ''' </summary>
        ''' <value>
        ''' The Tout hot.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public Property HotTout() As Units.Temperature
            Get
                Return _HotStream.FinalTemperature
            End Get
            Set(ByVal value As Units.Temperature)
                If Not _HotStream.FinalTemperature.Equals(value) Then
                    _HotStream.FinalTemperature = value.Clone
                    Me.CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_HOT_TOUT)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the HotToutBound
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Property HotToutBound() As Units.Temperature
            Get
                Return _HotToutBound
            End Get
            Set(ByVal value As Units.Temperature)
                If value Is Nothing Then value = Units.Temperature.Null
                If value.Equals(_HotToutBound) Then Return
                _HotToutBound = value.Clone
                NotifyPropertyChanged("HotToutBound")
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets a flag indicating if the calculator is calculating.
        ''' </summary>
        ''' <value>
        ''' A flag indicating if the calculator is calculating.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public Property IsCalculating() As Boolean
            Get
                Return _IsCalculating
            End Get
            Set(ByVal value As Boolean)
                ' No change notification is raised. The flag only guards CalculateUnknowns against
                ' re-entry.
                If _IsCalculating <> value Then
                    _IsCalculating = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the LMTD (DT).
        ''' </summary>
        ''' <value>
        ''' The LMTD (DT).
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public Property Lmtd() As DeltaTemperature
            Get
                Return _Exchanger.Lmtd
            End Get
            Set(ByVal value As DeltaTemperature)
                If Not _Exchanger.Lmtd.Equals(value) Then
                    _Exchanger.Lmtd = value.Clone
                    Me.CalculateUnknowns()
                    NotifyPropertyChanged(PROPERTY_LMTD)
                End If
            End Set
        End Property


        ''' <summary>
        ''' Gets the heat transfer coefficient (htc).
        ''' </summary>
        ''' <value>
        ''' The heat transfer coefficient (htc).
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <XmlIgnore()> _
        Public ReadOnly Property U() As Units.HeatTransferCoefficient
            Get
                ' Recomputed from both groups' Htc on every read, so it follows changes to either
                ' group.
                Return CalculateU()
            End Get
        End Property

#End Region 'Properties

#Region " Constructor "

        ''' <summary>
        ''' Constructor a exchanger editor calculator without network.
        ''' </summary>
        Protected Sub New()
            ' With no network, streams and groups stay Nothing. ColdTin, HotTin and the other
            ' stream getters fail until they are set.
            MyBase.New(Nothing, Nothing)
            Me.Unknowns = New ExchangerEditorUknowns
            _ColdStream = Nothing
            _ColdStreamGroup = Nothing
            _HotStream = Nothing
            _HotStreamGroup = Nothing
            _ExistingDT1 = DeltaTemperature.Null
            _ExistingDT2 = DeltaTemperature.Null
            ' InitializeProperties is not called here, so the handler is attached directly.
            Me.AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Constructor a exchanger editor calculator to initialize a ExchangerEditorCalculator from specified Exchanger.
        ''' </summary>
        ''' <param name="network">Network holding the exchanger.</param>
        ''' <param name="exchangerId">Id of the exchanger to initialize the Exchanger editor calculator.</param>
        Public Sub New(ByVal network As ANetwork, ByVal exchangerId As Guid)
            MyBase.New(network, exchangerId)
            Me.Unknowns = New ExchangerEditorUknowns
            _ExistingDT1 = DeltaTemperature.Null
            _ExistingDT2 = DeltaTemperature.Null
            ' InitializeProperties also attaches the handler and stores the starting hash.
            Me.InitializeProperties()
        End Sub

        ''' <summary>
        ''' Copy constructor to initialize a ExchangerEditorCalculator from specified ExchangerEditorCalculator.
        ''' </summary>
        ''' <param name="copy">ExchangerEditorCalculator to be copied to initialize.</param>
        ''' <remarks>The procedure will create a copy of the reference ExchangerEditorCalculator. All change in the
        ''' ExchangerEditorCalculator will be done on the copy and will NOT have any impact on the reference ExchangerEditorCalculator.
        ''' The ExchangerEditorCalculator parameter has to be valid. No default value are set if property is invalid.</remarks>
        ''' <exception cref="NullReferenceException">Exception raise if the ExchangerEditorCalculator parameter specidied is null.</exception>
        Protected Sub New(ByVal copy As ExchangerEditorCalculator)
            'Init base class
            MyBase.New(copy)
            Me.Unknowns = copy.Unknowns.Clone
            Me.AddEventHandlers()
        End Sub

#End Region 'Constructor

#Region " Methods "

        ''' <summary>
        ''' Subscribe to the propert changed event to handle the effect of setting a new value
        ''' for Area and Duty property
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub AddEventHandlers()
            ' RemoveHandler with an absent handler does nothing, so repeated calls never subscribe
            ' twice.
            Me.RemoveEventHandlers()
            AddHandler Me.PropertyChanged, AddressOf Me.HandlePropertyChanged
        End Sub

        ''' <summary>
        ''' calculage exising delta T
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CalculateExistingDT()
            ' Without both streams the differences are meaningless and are cleared.
            If _HotStream Is Nothing OrElse _ColdStream Is Nothing Then
                Me.ExistingDT1 = DeltaTemperature.Null
                Me.ExistingDT2 = DeltaTemperature.Null
                Return
            End If
            If UnitUtil.AreValidNumbers(New AMeasure() {_HotStream.InitialTemperature, _
                                               _ColdStream.FinalTemperature}) Then
                ' DT1 is hot inlet - cold outlet, and DT2 further down is hot outlet - cold inlet,
                ' both in C. Example: hot 150->90 and cold 60->120 give 30 and 30. A negative
                ' value is kept as it is.
                Me.ExistingDT1 = New DeltaTemperature(_HotStream.InitialTemperature.Value(Temperature.Unit.Celsius) _
                - _ColdStream.FinalTemperature.Value(Temperature.Unit.Celsius), DeltaTemperature.Unit.Celsius)
            Else
                Me.ExistingDT1 = DeltaTemperature.Null
            End If
            If UnitUtil.AreValidNumbers(New AMeasure() {_HotStream.FinalTemperature, _
                                               _ColdStream.InitialTemperature}) Then
                Me.ExistingDT2 = New DeltaTemperature(_HotStream.FinalTemperature.Value(Temperature.Unit.Celsius) _
                - _ColdStream.InitialTemperature.Value(Temperature.Unit.Celsius), DeltaTemperature.Unit.Celsius)
            Else
                Me.ExistingDT2 = DeltaTemperature.Null
            End If
        End Sub

        ''' <summary>
        ''' Calculates the unknowns of the exchanger editor.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub CalculateUnknowns()
            ' The hash combines the base hash with the hot and cold stream hashes. If it matches
            ' the value stored after the last run, nothing has changed, so the whole solve is
            ' skipped, including the existing-DT refresh.
            Dim hashCode As Integer = Me.GetHashCode
            If _LastCalculationHashCode = hashCode Then Return
            ' Existing DTs are refreshed before the re-entry guard. Nested calls from the setters
            ' below therefore still keep DT1 and DT2 in step with each temperature written during
            ' the solve.
            CalculateExistingDT()
            Try
                ' Setting temperatures, Area or Lmtd below goes through setters that call back
                ' into this method, and this guard turns those nested calls into no-ops. Because
                ' the Return sits inside the Try, the Finally block still runs for them and stores
                ' the new hash.
                If Me.IsCalculating = True Then Return
                ' Six quantities (area, duty and four temperatures) are tied by the hot balance,
                ' the cold balance and the rate equation, so exactly three must be unknown. Any
                ' other count leaves the entered values as they are, but Finally still refreshes
                ' the bounds and stores the hash.
                If Me.Unknowns.CountFlagsOn <> 3 Then Return
                ' Set before anything is written, so every setter fired from here on returns at
                ' the guard above. The copy made next records which unknowns are still unsolved in
                ' this pass, while Me.Unknowns keeps the three the user chose for the next edit.
                Me.IsCalculating = True
                ' Create a copy of the unknown.
                Dim unknownsCopy As ExchangerEditorUknowns = Me.Unknowns.Clone
                ' Without both stream groups there are no segments and no heat transfer
                ' coefficient to work with. The flag is cleared here because this Return skips the
                ' normal reset after Lmtd.
                If _HotStreamGroup Is Nothing OrElse _ColdStreamGroup Is Nothing Then
                    Me.IsCalculating = False
                    Return
                End If
                'Check if segments are present
                If (_HotStreamGroup.ContainsSegments Or _ColdStreamGroup.ContainsSegments) AndAlso _
                    (Me.Unknowns.AreOn(ExchangerUknownsType.Duty, ExchangerUknownsType.ToutHot, ExchangerUknownsType.ToutCold) _
                    Or Me.Unknowns.AreOn(ExchangerUknownsType.Duty, ExchangerUknownsType.ToutHot, ExchangerUknownsType.TinCold) _
                    Or Me.Unknowns.AreOn(ExchangerUknownsType.Duty, ExchangerUknownsType.TinHot, ExchangerUknownsType.TinCold) _
                    Or Me.Unknowns.AreOn(ExchangerUknownsType.Duty, ExchangerUknownsType.TinHot, ExchangerUknownsType.ToutCold)) Then
                    'Deal with different case of segments calculation

                    Dim exchangerResolved As Boolean = False
                    ' Duty unknown together with one temperature of each stream (Area known) has
                    ' no closed form once either stream changes mCp from segment to segment. The
                    ' four such combinations search over segment ranges; every other combination
                    ' uses the sequential solver below, even with segments. Case 1 has both
                    ' outlets unknown: the hot range grows to i and the cold range to j, starting
                    ' from the segments holding each known inlet.
                    If Me.Unknowns.AreOn(ExchangerUknownsType.ToutHot, ExchangerUknownsType.ToutCold) Then
                        ' Case 1
                        Dim hotFitStreamInit As Stream = Me._HotStreamGroup.FindSegmentByTemperature(Me.HotTin, True)
                        Dim coldFitStreamInit As Stream = Me._ColdStreamGroup.FindSegmentByTemperature(Me.ColdTin, True)
                        Dim initialHotFitSegmentIndex As Integer = _HotStreamGroup.Segments.IndexOf(hotFitStreamInit)
                        Dim initialColdFitSegmentInex As Integer = _ColdStreamGroup.Segments.IndexOf(coldFitStreamInit)
                        For i As Integer = initialHotFitSegmentIndex To _HotStreamGroup.Segments.Count - 1
                            ' Exit For below leaves only the inner loop, so this check stops the
                            ' outer loop once a pair of ranges has been accepted.
                            If exchangerResolved Then Exit For
                            For j As Integer = initialColdFitSegmentInex To _ColdStreamGroup.Segments.Count - 1
                                Dim hotRange As SegmentsRange = New SegmentsRange(initialHotFitSegmentIndex, Math.Max(i, initialHotFitSegmentIndex))
                                Dim coldRange As SegmentsRange = New SegmentsRange(initialColdFitSegmentInex, Math.Max(j, initialColdFitSegmentInex))
                                Dim qResult As HeatLoad = CalculateQWithSegments_Case1(hotRange, coldRange)
                                Dim hotToutResult As Temperature = CalculateHotToutWithSegments(hotRange)
                                Dim coldToutResult As Temperature = CalculateColdToutWithSegments(coldRange)
                                ' A pair is accepted only when the stored outlets lie inside the
                                ' last segment of each range and on the correct side of their
                                ' inlets. The first pair accepted wins, and duty and both outlets
                                ' are written together.
                                If UnitUtil.AreValidNumbers(New AMeasure() {Me.HotTout, Me.ColdTout}) Then
                                    If Me.HotTout >= _HotStreamGroup.Segments(i).FinalTemperature _
                                    And Me.HotTout < _HotStreamGroup.Segments(i).InitialTemperature _
                                    And Me.HotTout < Me.HotTin _
                                    And Me.ColdTout <= _ColdStreamGroup.Segments(j).FinalTemperature _
                                    And Me.ColdTout > _ColdStreamGroup.Segments(j).InitialTemperature _
                                    And Me.ColdTout > Me.ColdTin Then
                                        exchangerResolved = True
                                        Me.Duty = qResult
                                        Me.HotTout = hotToutResult
                                        Me.ColdTout = coldToutResult
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                        ' No pair of ranges fitted, so the unknown outlets are cleared rather than
                        ' left at values inconsistent with the area. Duty is cleared after the
                        ' case block.
                        If Not exchangerResolved Then
                            Me.HotTout = Temperature.Null
                            Me.ColdTout = Temperature.Null
                        End If
                    ElseIf Me.Unknowns.AreOn(ExchangerUknownsType.ToutHot, ExchangerUknownsType.TinCold) Then
                        ' Case 2
                        Dim hotFitStreamInit As Stream = Me._HotStreamGroup.FindSegmentByTemperature(Me.HotTin, True)
                        ' Case 2: hot outlet and cold inlet unknown. The hot range grows upward
                        ' from the segment holding HotTin, and the cold range grows downward from
                        ' the segment holding ColdTout.
                        Dim coldFitStreamInit As Stream = Me._ColdStreamGroup.FindSegmentByTemperature(Me.ColdTout, False)
                        Dim initialHotFitSegmentIndex As Integer = _HotStreamGroup.Segments.IndexOf(hotFitStreamInit)
                        Dim initialColdFitSegmentInex As Integer = _ColdStreamGroup.Segments.IndexOf(coldFitStreamInit)
                        For i As Integer = initialHotFitSegmentIndex To _HotStreamGroup.Segments.Count - 1
                            If exchangerResolved Then Exit For
                            For j As Integer = initialColdFitSegmentInex To 0 Step -1
                                Dim hotRange As SegmentsRange = New SegmentsRange(initialHotFitSegmentIndex, Math.Max(i, initialHotFitSegmentIndex))
                                ' This expression reduces to j, a range running downward from the
                                ' start segment. Example: start index 3 and j = 1 give 3 - (3 - 1)
                                ' = 1, so the range is [3,1].
                                Dim coldRange As SegmentsRange = New SegmentsRange(initialColdFitSegmentInex, (initialColdFitSegmentInex - (initialColdFitSegmentInex - j)))
                                Dim qResult As HeatLoad = CalculateQWithSegments_Case2(hotRange, coldRange)
                                Dim hotToutResult As Temperature = CalculateHotToutWithSegments(hotRange)
                                Dim coldTinResult As Temperature = CalculateColdTinWithSegments(coldRange)
                                If UnitUtil.AreValidNumbers(New AMeasure() {Me.HotTout, Me.ColdTin}) Then
                                    If Me.HotTout >= _HotStreamGroup.Segments(i).FinalTemperature _
                                    And Me.HotTout < _HotStreamGroup.Segments(i).InitialTemperature _
                                    And Me.HotTout < Me.HotTin _
                                    And Me.ColdTin >= _ColdStreamGroup.Segments(j).InitialTemperature _
                                    And Me.ColdTin < _ColdStreamGroup.Segments(j).FinalTemperature _
                                    And Me.ColdTin < Me.ColdTout Then
                                        exchangerResolved = True
                                        Me.Duty = qResult
                                        Me.HotTout = hotToutResult
                                        Me.ColdTin = coldTinResult
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                        If Not exchangerResolved Then
                            Me.HotTout = Temperature.Null
                            Me.ColdTin = Temperature.Null
                        End If
                    ElseIf Me.Unknowns.AreOn(ExchangerUknownsType.TinHot, ExchangerUknownsType.TinCold) Then
                        ' Case 3
                        Dim hotFitStreamDEnd As Stream = Me._HotStreamGroup.FindSegmentByTemperature(Me.HotTout, False)
                        ' Case 3: both inlets unknown. Both ranges grow downward from the segments
                        ' holding the known outlets.
                        Dim coldFitStreamDEnd As Stream = Me._ColdStreamGroup.FindSegmentByTemperature(Me.ColdTout, False)
                        Dim initialHotFitSegmentIndex As Integer = _HotStreamGroup.Segments.IndexOf(hotFitStreamDEnd)
                        Dim initialColdFitSegmentInex As Integer = _ColdStreamGroup.Segments.IndexOf(coldFitStreamDEnd)
                        For i As Integer = initialHotFitSegmentIndex To 0 Step -1
                            If exchangerResolved Then Exit For
                            For j As Integer = initialColdFitSegmentInex To 0 Step -1
                                Dim hotRange As SegmentsRange = New SegmentsRange(initialHotFitSegmentIndex, (initialHotFitSegmentIndex - (initialHotFitSegmentIndex - i)))
                                Dim coldRange As SegmentsRange = New SegmentsRange(initialColdFitSegmentInex, (initialColdFitSegmentInex - (initialColdFitSegmentInex - j)))
                                Dim qResult As HeatLoad = CalculateQWithSegments_Case3(hotRange, coldRange)
                                Dim hotTinResult As Temperature = CalculateHotTinWithSegments(hotRange)
                                Dim coldTinResult As Temperature = CalculateColdTinWithSegments(coldRange)
                                If UnitUtil.AreValidNumbers(New AMeasure() {Me.HotTin, Me.ColdTin}) Then
                                    If Me.HotTin <= _HotStreamGroup.Segments(i).InitialTemperature _
                                    And Me.HotTin > _HotStreamGroup.Segments(i).FinalTemperature _
                                    And Me.HotTin > Me.HotTout _
                                    And Me.ColdTin >= _ColdStreamGroup.Segments(j).InitialTemperature _
                                    And Me.ColdTin < _ColdStreamGroup.Segments(j).FinalTemperature _
                                    And Me.ColdTin < Me.ColdTout Then
                                        exchangerResolved = True
                                        Me.Duty = qResult
                                        Me.HotTin = hotTinResult
                                        Me.ColdTin = coldTinResult
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                        If Not exchangerResolved Then
                            Me.HotTin = Temperature.Null
                            Me.ColdTin = Temperature.Null
                        End If
                    ElseIf Me.Unknowns.AreOn(ExchangerUknownsType.TinHot, ExchangerUknownsType.ToutCold) Then
                        'Case 4
                        Dim hotFitStreamDEnd As Stream = Me._HotStreamGroup.FindSegmentByTemperature(Me.HotTout, False)
                        ' Case 4: hot inlet and cold outlet unknown. The hot range grows downward
                        ' from the segment holding HotTout, and the cold range grows upward from
                        ' the one holding ColdTin.
                        Dim coldFitStreamInit As Stream = Me._ColdStreamGroup.FindSegmentByTemperature(Me.ColdTin, True)
                        Dim initialHotFitSegmentIndex As Integer = _HotStreamGroup.Segments.IndexOf(hotFitStreamDEnd)
                        Dim initialColdFitSegmentInex As Integer = _ColdStreamGroup.Segments.IndexOf(coldFitStreamInit)
                        For i As Integer = initialHotFitSegmentIndex To 0 Step -1
                            If exchangerResolved Then Exit For
                            For j As Integer = initialColdFitSegmentInex To _ColdStreamGroup.Segments.Count - 1
                                Dim hotRange As SegmentsRange = New SegmentsRange(initialHotFitSegmentIndex, (initialHotFitSegmentIndex - (initialHotFitSegmentIndex - i)))
                                Dim coldRange As SegmentsRange = New SegmentsRange(initialColdFitSegmentInex, Math.Max(j, initialColdFitSegmentInex))
                                Dim qResult As HeatLoad = CalculateQWithSegments_Case4(hotRange, coldRange)
                                Dim hotTinResult As Temperature = CalculateHotTinWithSegments(hotRange)
                                Dim coldToutResult As Temperature = CalculateColdToutWithSegments(coldRange)
                                If UnitUtil.AreValidNumbers(New AMeasure() {Me.HotTin, Me.ColdTout}) Then
                                    If Me.HotTin <= _HotStreamGroup.Segments(i).InitialTemperature _
                                    And Me.HotTin > _HotStreamGroup.Segments(i).FinalTemperature _
                                    And Me.HotTin > Me.HotTout _
                                    And Me.ColdTout <= _ColdStreamGroup.Segments(j).FinalTemperature _
                                    And Me.ColdTout > _ColdStreamGroup.Segments(j).InitialTemperature _
                                    And Me.ColdTout > Me.ColdTin Then
                                        exchangerResolved = True
                                        Me.Duty = qResult
                                        Me.HotTin = hotTinResult
                                        Me.ColdTout = coldToutResult
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                        If Not exchangerResolved Then
                            Me.HotTin = Temperature.Null
                            Me.ColdTout = Temperature.Null
                        End If
                    End If
                    ' Duty is cleared along with the unknown temperatures, so the screen never
                    ' shows a duty without the temperatures that would produce it.
                    If Not exchangerResolved Then
                        Me.Duty = HeatLoad.Null
                    End If
                Else
                    ' This loop must execute only 3 times.
                    For i As Integer = 1 To 3
                        ' Surface area is unknown.
                        If unknownsCopy.IsOn(ExchangerUknownsType.Area) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.TinCold, _
                                                    ExchangerUknownsType.ToutCold, ExchangerUknownsType.TinHot, _
                                                    ExchangerUknownsType.ToutHot) Then     ' we know everything but A
                            ' Each pass of the three-pass loop solves at most one unknown: the
                            ' first branch whose inputs are all known. The ElseIf order therefore
                            ' decides dependencies. Example with Area, Duty and HotTout unknown:
                            ' pass 1 takes Duty from the fully known cold stream, pass 2 takes
                            ' HotTout from Duty and HotTin, and pass 3 takes Area. Area needs duty
                            ' and all four temperatures, so it can only be solved once the other
                            ' two are cleared from the copy.
                            Me.Area = Me.CalculateA(Me.Duty, Me.ColdTin, Me.ColdTout, Me.HotTin, Me.HotTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.Area)

                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.TinHot, ExchangerUknownsType.ToutHot) _
                            And Not _HotStreamGroup.ContainsSegments Then  ' we know the Q of the stream
                            ' Duty comes from the hot stream's own balance when both its
                            ' temperatures are known. CalculateQ applies the hot split ratio
                            ' because HotTin is above HotTout.
                            Me.Duty = Me.CalculateQ(Me._HotStream.MCp, Me.HotTin, Me.HotTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.TinCold, ExchangerUknownsType.ToutCold) _
                            And Not _ColdStreamGroup.ContainsSegments Then  ' we know the Q of the stream
                            Me.Duty = Me.CalculateQ(Me._ColdStream.MCp, Me.ColdTin, Me.ColdTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)
                            '*************** Segments related *****************************
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                         And unknownsCopy.AreOff(ExchangerUknownsType.TinHot, ExchangerUknownsType.ToutHot) _
                         And _HotStreamGroup.ContainsSegments Then  ' we know the Q of the stream
                            ' We have segments we use the calculate with segments
                            Me.Duty = Me.CalculateQWithSegments(_HotStreamGroup.FindSegmentsByTemperatures(Me.HotTin, Me.HotTout), Me.HotTin, Me.HotTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                         And unknownsCopy.AreOff(ExchangerUknownsType.TinCold, ExchangerUknownsType.ToutCold) _
                         And _ColdStreamGroup.ContainsSegments Then  ' we know the Q of the stream
                            ' We have segments we use the calculate with segments
                            Me.Duty = Me.CalculateQWithSegments(_ColdStreamGroup.FindSegmentsByTemperatures(Me.ColdTin, Me.ColdTout), Me.ColdTin, Me.ColdTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)
                            '*************** Segments related *****************************
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.TinHot) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.ToutHot) _
                            And Not _HotStreamGroup.ContainsSegments Then ' we know the tout of the hot stream
                            ' HotTin = HotTout + Q / (ratio x mCp), using the stream's single mCp.
                            ' Segmented groups take the walking version further down.
                            Me.HotTin = Me.CalculateHotTin(Me._HotStream.MCp, Me.Duty, Me.HotTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.TinHot)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.ToutHot) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.TinHot) _
                            And Not _HotStreamGroup.ContainsSegments Then ' we know the tin of the hot stream
                            Me.HotTout = Me.CalculateHotTout(Me._HotStream.MCp, Me.Duty, Me.HotTin)
                            unknownsCopy.SetOff(ExchangerUknownsType.ToutHot)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.TinCold) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.ToutCold) _
                            And Not _ColdStreamGroup.ContainsSegments Then ' we know the tout of the cold stream
                            Me.ColdTin = Me.CalculateColdTin(Me._ColdStream.MCp, Me.Duty, Me.ColdTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.TinCold)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.ToutCold) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.TinCold) _
                            And Not _ColdStreamGroup.ContainsSegments Then ' we know the tin of the cold stream
                            Me.ColdTout = Me.CalculateColdTout(Me._ColdStream.MCp, Me.Duty, Me.ColdTin)
                            unknownsCopy.SetOff(ExchangerUknownsType.ToutCold)


                            '*************** Segments related *****************************
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.TinHot) _
                           And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.ToutHot) _
                           And _HotStreamGroup.ContainsSegments Then ' we know the tout of the hot stream
                            ' With segments, the inlet is found by walking from the segment
                            ' holding the known outlet, so each segment's own mCp is used.
                            Me.HotTin = Me.CalculateHotTinWithSegments(Me.Duty, Me.HotTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.TinHot)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.ToutHot) _
                          And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.TinHot) _
                          And _HotStreamGroup.ContainsSegments Then ' we know the tin of the hot stream
                            Me.HotTout = Me.CalculateHotToutWithSegments(Me.Duty, Me.HotTin)
                            unknownsCopy.SetOff(ExchangerUknownsType.ToutHot)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.TinCold) _
                          And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.ToutCold) _
                          And _ColdStreamGroup.ContainsSegments Then ' we know the tout of the cold stream
                            Me.ColdTin = Me.CalculateColdTinWithSegments(Me.Duty, Me.ColdTout)
                            unknownsCopy.SetOff(ExchangerUknownsType.TinCold)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.ToutCold) _
                          And unknownsCopy.AreOff(ExchangerUknownsType.Duty, ExchangerUknownsType.TinCold) _
                          And _ColdStreamGroup.ContainsSegments Then ' we know the tin of the cold stream
                            Me.ColdTout = Me.CalculateColdToutWithSegments(Me.Duty, Me.ColdTin)
                            unknownsCopy.SetOff(ExchangerUknownsType.ToutCold)
                            'We know the area, the entry or the exit of the hot and cold streams
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Area, ExchangerUknownsType.TinCold, ExchangerUknownsType.TinHot) _
                            And Not Me._ColdStreamGroup.ContainsSegments _
                            And Not Me._HotStreamGroup.ContainsSegments Then

                            ' Duty is unknown with one temperature of each stream, Area is known,
                            ' and neither group has segments. The segment-range solvers are reused
                            ' with the single range (0, 0): the temperatures fall back to the
                            ' streams' own Tin and Tout, and mCp is read from segment 0 of each
                            ' group. Index 0 must exist in both Segments lists, otherwise the
                            ' indexer throws and the outer Catch ends the pass. The two
                            ' temperatures are then solved from Duty in the following passes. This
                            ' is the Case 1 combination, with both outlets unknown.
                            Me.Duty = Me.CalculateQWithSegments_Case1(New SegmentsRange(0, 0), New SegmentsRange(0, 0))
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)

                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Area, ExchangerUknownsType.ToutCold, ExchangerUknownsType.TinHot) _
                            And Not Me._ColdStreamGroup.ContainsSegments _
                            And Not Me._HotStreamGroup.ContainsSegments Then
                            ' Case 2 combination: hot outlet and cold inlet unknown.
                            Me.Duty = Me.CalculateQWithSegments_Case2(New SegmentsRange(0, 0), New SegmentsRange(0, 0))
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Area, ExchangerUknownsType.ToutCold, ExchangerUknownsType.ToutHot) _
                            And Not Me._ColdStreamGroup.ContainsSegments _
                            And Not Me._HotStreamGroup.ContainsSegments Then
                            ' Case 3 combination: both inlets unknown.
                            Me.Duty = Me.CalculateQWithSegments_Case3(New SegmentsRange(0, 0), New SegmentsRange(0, 0))
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)
                        ElseIf unknownsCopy.IsOn(ExchangerUknownsType.Duty) _
                            And unknownsCopy.AreOff(ExchangerUknownsType.Area, ExchangerUknownsType.TinCold, ExchangerUknownsType.ToutHot) _
                            And Not Me._ColdStreamGroup.ContainsSegments _
                            And Not Me._HotStreamGroup.ContainsSegments Then
                            ' Case 4 combination: hot inlet and cold outlet unknown.
                            Me.Duty = Me.CalculateQWithSegments_Case4(New SegmentsRange(0, 0), New SegmentsRange(0, 0))
                            unknownsCopy.SetOff(ExchangerUknownsType.Duty)
                        End If
                    Next
                End If
                ' Lmtd is written while IsCalculating is still True, so the nested
                ' CalculateUnknowns from the Lmtd setter returns at the guard. The flag is cleared
                ' only afterwards.
                Me.Lmtd = Me.CalculateLmtd

                Me.IsCalculating = False
            Catch calculatorEx As Exception
                ' Any failure ends the solve quietly, keeping whatever values were already
                ' written. The flag is reset so the next edit can calculate again.
                Me.IsCalculating = False
            Finally
                ' This runs on every exit, including the early Returns, so the bounds always
                ' follow the network's current limits for both streams.
                If Me.Network IsNot Nothing Then
                    ColdTinBound = Me.Network.GetStreamTinBound(ColdStreamId)
                    ColdToutBound = Me.Network.GetStreamToutBound(ColdStreamId)
                    HotTinBound = Me.Network.GetStreamTinBound(HotStreamId)
                    HotToutBound = Me.Network.GetStreamToutBound(HotStreamId)
                End If
                ' Stored even after a failure or an early return. The same state is therefore not
                ' attempted again until a stream hash, or whatever the base hash covers, changes.
                _LastCalculationHashCode = Me.GetHashCode
            End Try
        End Sub

        ''' <summary>
        ''' Clones the ExchangerEditorCalculator.
        ''' </summary>
        ''' <returns>
        ''' a copy of the ExchangerEditorCalculator.
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function Clone() As Object
            Return New ExchangerEditorCalculator(Me)
        End Function

        ''' <summary>
        ''' Calculates the ExchangerEditorCalculator equals another object.
        ''' </summary>
        ''' <param name="other">
        ''' The other object to test with the ExchangerEditorCalculator.
        ''' </param>
        ''' <returns>
        ''' True if both are equals, false otherwise.
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function Equals(other As Object) As Boolean
            Dim ec As ExchangerEditorCalculator = TryCast(other, ExchangerEditorCalculator)
            If ec Is Nothing Then Return False
            ' Two calculators are equal only for the same exchanger unit and when the base
            ' comparison also holds.
            If Not Me.UnitId.Equals(ec.UnitId) Then Return False
            Return MyBase.Equals(other)
        End Function

        ''' <summary>
        ''' Gets the Cold stream
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetColdStream() As Stream
            Return ColdStream
        End Function

        ''' <summary>
        ''' Gets the hash code for the ExchangerEditorCalculator.
        ''' </summary>
        ''' <returns>
        ''' The hash code.
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetHashCode() As Integer
            ' Also serves as the change detector in CalculateUnknowns. Any change to either
            ' stream's hash forces a new solve.
            Dim hashcode As Integer = MyBase.GetHashCode
            If _HotStream IsNot Nothing Then hashcode = hashcode Xor _HotStream.GetHashCode
            If _ColdStream IsNot Nothing Then hashcode = hashcode Xor _ColdStream.GetHashCode
            Return hashcode
        End Function

        ''' <summary>
        ''' Gets the Hot stream
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHotStream() As Stream
            Return HotStream
        End Function

        ''' <summary>
        ''' Initialize missing properties of the exchanger
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeProperties()
            Try
                If Me.Network Is Nothing Then Exit Sub
                ' This prevent calculation while initializing
                Me.IsInitializingProperties = True
                ' Me.Unit is passed ByRef, so VB copies the found value back into the property
                ' after the call.
                Me.Network.NetworkItems.TryGetValue(Me.UnitId, Me.Unit)
                _Exchanger = TryCast(Me.Unit, Exchanger)
                If Not Unit Is Nothing Then
                    ' The cold stream is found through the exchanger's To connector and the hot
                    ' stream through From.
                    _ColdStream = Me.Network.FindStreamByStreamLabelConnector(_Exchanger.To)
                    _HotStream = Me.Network.FindStreamByStreamLabelConnector(_Exchanger.From)
                End If
                If Not _ColdStream Is Nothing Then
                    ' A group that is not found leaves the field Nothing, which stops
                    ' CalculateUnknowns at its group check.
                    Me.Network.NetworkItems.TryGetValue(_ColdStream.StreamGroupId, Me._ColdStreamGroup)
                    _ColdPrevStreams = Me.Network.FindPreviousStreams(_ColdStream)
                    _ColdNextStreams = Me.Network.FindNextStreams(_ColdStream)
                    Me.ColdTinBound = Me.Network.GetStreamTinBound(Me.ColdStreamId)
                    Me.ColdToutBound = Me.Network.GetStreamToutBound(Me.ColdStreamId)

                End If
                If Not _HotStream Is Nothing Then
                    Me.Network.NetworkItems.TryGetValue(_HotStream.StreamGroupId, _HotStreamGroup)
                    _HotPrevStreams = Me.Network.FindPreviousStreams(_HotStream)
                    _HotNextStreams = Me.Network.FindNextStreams(_HotStream)
                    Me.HotTinBound = Me.Network.GetStreamTinBound(Me.HotStreamId)
                    Me.HotToutBound = Me.Network.GetStreamToutBound(Me.HotStreamId)
                End If
                Me.CalculateExistingDT()
                Me.AddEventHandlers()
                ' Storing the hash here makes the first CalculateUnknowns with no edit return
                ' immediately.
                _LastCalculationHashCode = Me.GetHashCode
            Catch
                ' Rethrown as it is. Finally still clears IsInitializingProperties.
                Throw
            Finally
                Me.IsInitializingProperties = False
            End Try
        End Sub

        ''' <summary>
        ''' Tests if the Tin associated with the specified stream group is unknown.
        ''' </summary>
        ''' <param name="streamGroupId">The id of the stream group.</param>
        ''' <returns><c>true</c> if the Tin associated with the specified stream group is unknown; otherwise <c>false</c>.</returns>
        ''' <remarks></remarks>
        Public Overrides Function IsTinUnknown(streamGroupId As Object) As Boolean
            ' Any id other than the cold group's is treated as the hot group. A cold group is
            ' required, and CType throws when the id is not a Guid.
            If _ColdStreamGroup.GUID = CType(streamGroupId, Guid) Then
                If Me.Unknowns.IsOn(ExchangerUknownsType.TinCold) Then Return True
            Else
                If Me.Unknowns.IsOn(ExchangerUknownsType.TinHot) Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Tests if the Tout associated with the specified stream group is unknown.
        ''' </summary>
        ''' <param name="streamGroupId">The id of the stream group.</param>
        ''' <returns><c>true</c> if the Tout associated with the specified stream group is unknown; otherwise <c>false</c>.</returns>
        ''' <remarks></remarks>
        Public Overrides Function IsToutUnknown(streamGroupId As Object) As Boolean
            If _ColdStreamGroup.GUID = CType(streamGroupId, Guid) Then
                If Me.Unknowns.IsOn(ExchangerUknownsType.ToutCold) Then Return True
            Else
                If Me.Unknowns.IsOn(ExchangerUknownsType.ToutHot) Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Gets the error message for the property with the given name.
        ''' </summary>
        ''' <value>
        ''' The error message for the property.
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        Default Public Overrides ReadOnly Property Item _
          (ByVal columnName As String) _
          As String
            Get
                ' Each name selects one rule. The Warning and Message suffixes choose which result
                ' of that rule is returned, and unlisted names return an empty string.
                Select Case (columnName)
                    Case PROPERTY_HOT_TIN
                        Return ExchangerHotTinRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_HOT_TOUT
                        Return ExchangerHotToutRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_COLD_TIN
                        Return ExchangerColdTinRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_COLD_TOUT
                        Return ExchangerColdToutRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_DUTY
                        Return ExchangerDutyRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_AREA
                        Return ExchangerAreaRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_DT
                        Return ExchangerDTRule.GetValidator().ValidateError(Me)
                    Case "Unknowns"
                        Return ExchangerUnknownsRule.GetValidator().ValidateError(Me)
                    Case PROPERTY_HOT_TIN_WARNING
                        Return ExchangerHotTinRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_HOT_TOUT_WARNING
                        Return ExchangerHotToutRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_COLD_TIN_WARNING
                        Return ExchangerColdTinRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_COLD_TOUT_WARNING
                        Return ExchangerColdToutRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_DUTY_WARNING
                        Return ExchangerDutyRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_AREA_WARNING
                        Return ExchangerAreaRule.GetValidator().ValidateWarning(Me)
                    Case PROPERTY_DT_WARNING
                        Return ExchangerDTRule.GetValidator().ValidateWarning(Me)
                    Case "UnknownsWarning"
                        Return ExchangerUnknownsRule.GetValidator.ValidateWarning(Me)
                    Case PROPERTY_HOT_TIN_MESSAGE
                        Return ExchangerHotTinRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_HOT_TOUT_MESSAGE
                        Return ExchangerHotToutRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_COLD_TIN_MESSAGE
                        Return ExchangerColdTinRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_COLD_TOUT_MESSAGE
                        Return ExchangerColdToutRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_DUTY_MESSAGE
                        Return ExchangerDutyRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_AREA_MESSAGE
                        Return ExchangerAreaRule.GetValidator().ValidateMessage(Me)
                    Case PROPERTY_DT_MESSAGE
                        Return ExchangerDTRule.GetValidator().ValidateMessage(Me)
                    Case "UnknownsMessage"
                        Return ExchangerUnknownsRule.GetValidator().ValidateMessage(Me)
                    Case Else
                        Return ""
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Detach event handle from the propert changed event
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub RemoveEventHandlers()
            RemoveHandler Me.PropertyChanged, AddressOf Me.HandlePropertyChanged
        End Sub

        ''' <summary>
        ''' Set the tin of the specified stream.
        ''' </summary>
        ''' <param name="stream">Stream to update Tin property.</param>
        ''' <param name="newTin">Tin value to set.</param>
        ''' <remarks></remarks>
        ''' <exception cref="System.ArgumentNullException">Exception raise is stream null reference is specified.</exception>
        Public Overrides Sub SetStreamTin(ByVal stream As Stream, ByVal newTin As Units.Temperature)
            ' Null arguments throw. A missing stream on this exchanger is silently ignored.
            If stream Is Nothing Then Throw (New System.ArgumentNullException)
            If newTin Is Nothing Then Throw (New System.ArgumentNullException)
            If _HotStream Is Nothing Or _ColdStream Is Nothing Then Return
            ' Streams are matched by GUID. A stream matching neither side is ignored, and a match
            ' goes through the property setter, so the unknowns are recalculated.
            If stream.GUID = _HotStream.GUID Then
                Me.HotTin = newTin.Clone
            ElseIf stream.GUID = _ColdStream.GUID Then
                Me.ColdTin = newTin.Clone
            End If
        End Sub

        ''' <summary>
        ''' Set the tout of the specified stream.
        ''' </summary>
        ''' <param name="stream">Stream to update Tout property.</param>
        ''' <param name="newTout">Tout value to set.</param>
        ''' <remarks></remarks>
        ''' <exception cref="System.ArgumentNullException">Exception raise is stream null reference is specified.</exception>
        Public Overrides Sub SetStreamTout(ByVal stream As Stream, ByVal newTout As Units.Temperature)
            If stream Is Nothing Then Throw (New System.ArgumentNullException)
            If newTout Is Nothing Then Throw (New System.ArgumentNullException)
            If _HotStream Is Nothing Or _ColdStream Is Nothing Then Return
            If stream.GUID = _HotStream.GUID Then
                Me.HotTout = newTout.Clone
            ElseIf stream.GUID = _ColdStream.GUID Then
                Me.ColdTout = newTout.Clone
            End If
        End Sub

        ''' <summary>
        ''' Calculates A knowing q coldTin coldTout hotTin and hotTout.
        ''' </summary>
        ''' <param name="q">q parameter.</param>
        ''' <param name="coldTin">coldTin parameter</param>
        ''' <param name="coldTout">coldTout parameter.</param>
        ''' <param name="hotTin">hotTin parameter.</param>
        ''' <param name="hotTout">hotTout parameter.</param>
        ''' <returns>The value of A.</returns>
        ''' <remarks>
        ''' </remarks>
        ''' <exception cref="System.DivideByZeroException">Exception raise when a division by 0 ocurred.</exception>
        ''' <exception cref="System.ArithmeticException">Exception raise when something is wrong in arithmetic operation.</exception>
        Private Function CalculateA(ByVal q As HeatLoad, ByVal coldTin As Units.Temperature, ByVal coldTout As _
                                    Units.Temperature, ByVal hotTin As Units.Temperature, ByVal hotTout As _
                                    Units.Temperature) As Units.Surface
            Try
                ' An area that cannot be computed is marked with the sentinel -1 rather than Null.
                If Not UnitUtil.AreValidNumbers(New AMeasure() {q, coldTin, coldTout, hotTin, hotTout}) Then _
                    Return New Surface(-1)

                Dim thin As Decimal = hotTin.Value(Temperature.Unit.Celsius)
                Dim tcin As Decimal = coldTin.Value(Temperature.Unit.Celsius)
                Dim thout As Decimal = hotTout.Value(Temperature.Unit.Celsius)
                Dim tcout As Decimal = coldTout.Value(Temperature.Unit.Celsius)
                ' A temperature cross, or a zero approach at either end, has no finite area and
                ' also returns -1. A zero difference counts as infeasible here, while
                ' CalculateLmtd accepts it.
                If (thin <= tcout) Or (thout <= tcin) Then Return New Surface(-1)
                ' deltaA is the hot-inlet end and deltaB the hot-outlet end. This is the
                ' counter-current pairing also used for ExistingDT1 and ExistingDT2.
                Dim deltaA As Decimal = (thin - tcout)
                Dim deltaB As Decimal = (thout - tcin)
                Dim surfaceValue As Decimal
                ' With equal differences the mean is that difference itself. The cube-root form
                ' gives the same value, since dA x dA x 2dA / 2 = dA^3.
                If deltaA = deltaB Then
                    surfaceValue = q.Value(HeatLoad.Unit.KiloWatt) / _
                        (Me.U.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius) * deltaA)
                Else
                    ' Cube-root approximation of the log mean temperature difference. It needs no
                    ' logarithm and stays defined when the two differences are close. Both
                    ' differences are positive here, so the Double root never sees a negative
                    ' base. Example: dA 20, dB 10 give 20 x 10 x 30 / 2 = 3000, cube root 14.42 C
                    ' (log mean 14.43). With Q 144.2 kW and U 1 kW/m2C the area is about 10 m2.
                    Dim R As Decimal = CType(((deltaA * deltaB * (deltaA + deltaB)) / 2) ^ (1 / 3), Decimal)
                    surfaceValue = q.Value(HeatLoad.Unit.KiloWatt) / _
                        (Me.U.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius) * R)
                End If
                Return New Surface(surfaceValue, Surface.Unit.SquareMetre)
            Catch dividezeroEx As DivideByZeroException
                Throw
            Catch ex As ArithmeticException
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Calculates ColdTin knowing mCp Q and tout.
        ''' </summary>
        ''' <param name="mCp">mCp parameter.</param>
        ''' <param name="q">q parameter.</param>
        ''' <param name="tout">tout parameter.</param>
        ''' <returns>The value of coldTin.</returns>
        ''' <remarks>Use when no Cp are fragmented into segments</remarks>
        Private Function CalculateColdTin(ByVal mCp As HeatCapacityFlowRate, ByVal q As HeatLoad, ByVal tout As Units.Temperature) As Units.Temperature
            If Not UnitUtil.AreValidNumbers(New AMeasure() {mCp, q, tout}) Then _
                Return Temperature.Null

            If Not UnitUtil.IsValidDenominator(mCp, HeatCapacityFlowRate.Unit.KiloWattPerCelsius) Then _
                Return Temperature.Null
            ' A zero split ratio means no flow through this branch. The outlet is returned
            ' unchanged instead of dividing by zero.
            If Me.ColdSplitRatio = 0 Then Return tout.Clone
            ' Tin = Tout - Q / (ratio x mCp). Example: Q 100 kW, mCp 5 kW/C and ratio 0.4 put Tin
            ' 100/2 = 50 C below Tout.
            Return New Temperature(tout.Value(Temperature.Unit.Celsius) - _
                                   (q.Value(HeatLoad.Unit.KiloWatt) / (Me.ColdSplitRatio * _
                                                                       mCp.Value(HeatCapacityFlowRate.Unit. _
                                                                                 KiloWattPerCelsius))), _
                                   Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates ColdTin knowing Q and ColdTout.
        ''' </summary>
        ''' <param name="q">Amount of heat.</param>
        ''' <param name="toutcold">ColdTout.</param>
        ''' <returns>ColdTin or <c>Units.Temperature.Null</c> if cannot be calculated.</returns>
        ''' <remarks>
        ''' Use if the cold stream includes segments.
        ''' </remarks>
        Private Function CalculateColdTinWithSegments(ByVal q As HeatLoad, _
                                                      ByVal toutcold As Units.Temperature) As Units.Temperature
            ' Walks downward from the segment holding toutcold and spends the duty segment by
            ' segment, each with its own mCp, until the remaining duty fits inside one segment.
            If Not UnitUtil.AreValidNumbers(New AMeasure() {q, toutcold}) Then Return Temperature.Null
            Dim coldLoop As IList(Of Stream) = _ColdStreamGroup.Segments
            'Initialize the result
            Dim coldTin As Decimal = -1
            'Find the initial segment in the cold stream
            Dim coldFitStreamDEnd As Stream = _ColdStreamGroup.FindSegmentByTemperature(toutcold, False)
            'Initialize the variable sums
            Dim sumQCold As Decimal = Decimal.Zero
            'Find the index of the initial segment in the cold segments
            Dim initialColdFitSegmentIndex As Integer = _ColdStreamGroup.Segments.IndexOf(coldFitStreamDEnd)
            ' -1 from IndexOf means no segment holds toutcold.
            If initialColdFitSegmentIndex = -1 Then Return Temperature.Null
            For c As Integer = initialColdFitSegmentIndex To 0 Step -1
                ' Get parameters for the cold stream
                Dim mCpCold As Decimal = coldLoop(c).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                Dim loopTFinalCold As Decimal = coldLoop(c).FinalTemperature.Value(Temperature.Unit.Celsius)
                Dim loopTInitialCold As Decimal = coldLoop(c).InitialTemperature.Value(Temperature.Unit.Celsius)
                ' Check the parameters of the cold stream
                If Not AreValidNumbers(New Decimal() {mCpCold, loopTInitialCold, loopTFinalCold}) Then Return Temperature.Null
                ' Check if any forced cold split ratio set.
                If Not IsValidDenominator(mCpCold) Then Return Temperature.Null
                If Not IsValidDenominator(Me.ColdSplitRatio) Then Return Temperature.Null
                'Test if the first segment is the initial segment in the loop
                If c = initialColdFitSegmentIndex Then
                    ' The first segment starts from toutcold itself, later ones from their own
                    ' final temperature. sumQCold is the duty already absorbed in the segments
                    ' above.
                    coldTin = toutcold.Value(Temperature.Unit.Celsius) - ((q.Value(HeatLoad.Unit.KiloWatt) - sumQCold) / _
                                                                          (Me.ColdSplitRatio * mCpCold))
                Else
                    coldTin = loopTFinalCold - ((q.Value(HeatLoad.Unit.KiloWatt) - sumQCold) / (Me.ColdSplitRatio * mCpCold))
                End If
                ' Check if the Tin of the current stream is in the range of its Tin and Tout
                If Not (coldTin < loopTInitialCold) Then Exit For
                'Count the q of the stream
                If c = initialColdFitSegmentIndex Then
                    ' Reached only when the inlet would fall below this segment's start, so the
                    ' whole span up to the starting point is counted before stepping to the
                    ' previous segment. Example: segments 20->60 (mCp 2) and 60->100 (mCp 4),
                    ' toutcold 90, q 200, ratio 1. Segment 1 gives 90 - 200/4 = 40, which is below
                    ' 60, so 4 x 30 = 120 is counted. Segment 0 then gives 60 - 80/2 = 20, which
                    ' fits.
                    sumQCold += Me.CalculateQ(coldLoop(c).MCp, coldLoop(c).InitialTemperature, toutcold).Value(HeatLoad.Unit.KiloWatt)
                Else
                    sumQCold += Me.CalculateQ(coldLoop(c).MCp, coldLoop(c).InitialTemperature, _
                                              coldLoop(c).FinalTemperature).Value(HeatLoad.Unit.KiloWatt)
                End If
            Next
            ' If segment 0 still cannot absorb the duty, the last value lies below the group's
            ' first initial temperature and is returned as it is.
            Return New Units.Temperature(coldTin, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates ColdTout knowing mCp Q and Tin.
        ''' </summary>
        ''' <param name="mCp">mCp parameter.</param>
        ''' <param name="q">q parameter.</param>
        ''' <param name="tin">tin parameter.</param>
        ''' <returns>The value of coldTout.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateColdTout(ByVal mCp As HeatCapacityFlowRate, ByVal q As HeatLoad, ByVal tin As _
                                           Units.Temperature) As Units.Temperature
            If Not UnitUtil.AreValidNumbers(New AMeasure() {mCp, q, tin}) Then _
                Return Temperature.Null
            If Not UnitUtil.IsValidDenominator(mCp, HeatCapacityFlowRate.Unit.KiloWattPerCelsius) _
                Then Return Temperature.Null
            If Me.ColdSplitRatio = 0 Then Return tin.Clone
            Return New Temperature(q.Value(HeatLoad.Unit.KiloWatt) / (Me.ColdSplitRatio * mCp.Value( _
                                       HeatCapacityFlowRate.Unit.KiloWattPerCelsius)) + _
                      tin.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates ColdTout knowing Q and ColdTIn.
        ''' </summary>
        ''' <param name="q">Amount of heat.</param>
        ''' <param name="tincold">ColdTin.</param>
        ''' <returns>ColdTout or <c>Units.Temperature.Null</c> if cannot be calculated.</returns>
        ''' <remarks>
        ''' Use if the cold stream includes segments.
        ''' </remarks>
        Private Function CalculateColdToutWithSegments(ByVal q As HeatLoad, _
                                                       ByVal tincold As Units.Temperature) As Units.Temperature

            ' Mirror of CalculateColdTinWithSegments, walking upward from the segment holding
            ' tincold.
            If Not UnitUtil.AreValidNumbers(New AMeasure() {q, tincold}) Then Return Temperature.Null
            Dim coldLoop As IList(Of Stream) = _ColdStreamGroup.Segments
            'Initialize the result
            Dim coldTout As Decimal = -1
            'Find the initial segment in the cold stream
            Dim coldFitStreamInit As Stream = _ColdStreamGroup.FindSegmentByTemperature(tincold, True)
            'Initialize the variable sums
            Dim sumQCold As Decimal = Decimal.Zero
            'Find the index of the initial segment in the cold segments
            Dim initialColdFitSegmentIndex As Integer = _ColdStreamGroup.Segments.IndexOf(coldFitStreamInit)
            If initialColdFitSegmentIndex = -1 Then Return Temperature.Null
            For c As Integer = initialColdFitSegmentIndex To coldLoop.Count - 1
                ' Get parameters for the cold stream
                Dim mCpCold As Decimal = coldLoop(c).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                Dim loopTInitialCold As Decimal = coldLoop(c).InitialTemperature.Value(Temperature.Unit.Celsius)
                Dim loopTFinalCold As Decimal = coldLoop(c).FinalTemperature.Value(Temperature.Unit.Celsius)
                ' Check the parameters of the cold stream
                If Not AreValidNumbers(New Decimal() {mCpCold, loopTInitialCold, loopTFinalCold}) Then Return Temperature.Null
                'Check if parameters are not null
                ' Check if any forced cold split ratio set.
                If Not IsValidDenominator(mCpCold) Then Return Temperature.Null
                If Not IsValidDenominator(Me.ColdSplitRatio) Then Return Temperature.Null
                'Test if the first segment is the initial segment in the loop
                If c = initialColdFitSegmentIndex Then
                    coldTout = (q.Value(HeatLoad.Unit.KiloWatt) - sumQCold) / (Me.ColdSplitRatio * mCpCold) + _
                    tincold.Value(Temperature.Unit.Celsius)
                Else
                    coldTout = ((q.Value(HeatLoad.Unit.KiloWatt) - sumQCold) / (Me.ColdSplitRatio * mCpCold) + _
                    loopTInitialCold)
                End If
                ' Check if the Tout of the current stream is in the range of its Tin and Tout
                If Not (coldTout > loopTFinalCold) Then Exit For
                'Count the q of the stream
                If c = initialColdFitSegmentIndex Then
                    ' Example: segments 20->60 (mCp 2) and 60->100 (mCp 4), tincold 40, q 100.
                    ' Segment 0 gives 40 + 50 = 90, past 60, so 2 x 20 = 40 is counted. Segment 1
                    ' gives 60 + 60/4 = 75.
                    sumQCold += Me.CalculateQ(coldLoop(c).MCp, tincold, coldLoop(c).FinalTemperature).Value(HeatLoad.Unit.KiloWatt)
                Else
                    sumQCold += Me.CalculateQ(coldLoop(c).MCp, coldLoop(c).InitialTemperature, _
                                              coldLoop(c).FinalTemperature).Value(HeatLoad.Unit.KiloWatt)
                End If
            Next
            ' If the last segment cannot take the duty, the value lies above the group's final
            ' temperature and is returned as it is.
            Return New Units.Temperature(coldTout, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates HotTin knowing mCp Q and Tout.
        ''' </summary>
        ''' <param name="mCp">mCp parameter.</param>
        ''' <param name="q">q parameter.</param>
        ''' <param name="tout">tout parameter.</param>
        ''' <returns>The value of hotTin.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateHotTin(ByVal mCp As HeatCapacityFlowRate, ByVal q As HeatLoad, ByVal tout As _
                                         Units.Temperature) As Units.Temperature
            If Not UnitUtil.AreValidNumbers(New AMeasure() {mCp, q, tout}) Then _
                Return Temperature.Null
            If Not UnitUtil.IsValidDenominator(mCp, HeatCapacityFlowRate.Unit.KiloWattPerCelsius) _
                Then Return Temperature.Null
            ' A zero split ratio returns the outlet unchanged, avoiding the division.
            If Me.HotSplitRatio = 0 Then Return tout.Clone
            Return New Temperature(q.Value(HeatLoad.Unit.KiloWatt) / (HotSplitRatio * mCp.Value(HeatCapacityFlowRate.Unit. _
                                                                                                KiloWattPerCelsius)) + _
                                   tout.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates HotTin knowing Q and HotTout.
        ''' </summary>
        ''' <param name="q">Amount of heat.</param>
        ''' <param name="touthot">HotTout.</param>
        ''' <returns>HotTin or <c>Units.Temperature.Null</c> if cannot be calculated.</returns>
        ''' <remarks>
        ''' Use if the hot stream includes segments.
        ''' </remarks>
        Private Function CalculateHotTinWithSegments(ByVal q As HeatLoad, _
                                                     ByVal touthot As Units.Temperature) As Units.Temperature
            ' Walks downward from the segment holding touthot. Example: segments 200->150 (mCp 2)
            ' and 150->100 (mCp 3), touthot 120, q 150. Segment 1 gives 120 + 50 = 170, past 150,
            ' so 3 x 30 = 90 is counted. Segment 0 gives 150 + 60/2 = 180.
            If Not UnitUtil.AreValidNumbers(New AMeasure() {q, touthot}) Then Return Temperature.Null
            Dim hotLoop As IList(Of Stream) = _HotStreamGroup.Segments

            'Initialize the result
            Dim hotTin As Decimal = -1
            'Find the initial segment in the hot stream
            Dim hotFitStreamDEnd As Stream = _HotStreamGroup.FindSegmentByTemperature(touthot, False)
            'Initialize the var sums
            Dim sumQHot As Decimal = Decimal.Zero
            'Find the index of the initial segment in the hot segments
            Dim initialHotFitSegmentIndex As Integer = _HotStreamGroup.Segments.IndexOf(hotFitStreamDEnd)
            If initialHotFitSegmentIndex = -1 Then Return Temperature.Null
            For h As Integer = initialHotFitSegmentIndex To 0 Step -1
                ' Get parameters for the hot stream
                Dim mCpHot As Decimal = hotLoop(h).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                Dim loopTFinalHot As Decimal = hotLoop(h).FinalTemperature.Value(Temperature.Unit.Celsius)
                Dim loopTInitialHot As Decimal = hotLoop(h).InitialTemperature.Value(Temperature.Unit.Celsius)
                ' Check the parameters of the hot stream
                If Not AreValidNumbers(New Decimal() {mCpHot, loopTInitialHot, loopTFinalHot}) Then Return Temperature.Null

                'Check if parameters are not null
                If Not IsValidDenominator(mCpHot) Then Return Temperature.Null
                ' Check if any forced hot split ratio set.
                If Not IsValidDenominator(Me.HotSplitRatio) Then Return Temperature.Null
                'Test if the first segment is the initial segment in the loop
                If h = initialHotFitSegmentIndex Then
                    hotTin = ((q.Value(HeatLoad.Unit.KiloWatt) - sumQHot) / (Me.HotSplitRatio * mCpHot) + _
                              touthot.Value(Temperature.Unit.Celsius))
                Else
                    hotTin = ((q.Value(HeatLoad.Unit.KiloWatt) - sumQHot) / (Me.HotSplitRatio * mCpHot) + _
                              loopTFinalHot)
                End If
                ' Check if the Tin of the current stream is in the range of its Tin and Tout
                If Not (hotTin > loopTInitialHot) Then Exit For
                'Count the q of the stream
                If h = initialHotFitSegmentIndex Then
                    sumQHot += Me.CalculateQ(hotLoop(h).MCp, hotLoop(h).InitialTemperature, touthot).Value(HeatLoad.Unit.KiloWatt)
                Else
                    sumQHot += Me.CalculateQ(hotLoop(h).MCp, hotLoop(h).InitialTemperature, _
                                              hotLoop(h).FinalTemperature).Value(HeatLoad.Unit.KiloWatt)
                End If
            Next
            Return New Units.Temperature(hotTin, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates HotTout knowing Q and HotTin.
        ''' </summary>
        ''' <param name="q">Amount of heat.</param>
        ''' <param name="hottin">HotTin.</param>
        ''' <returns>HotTout or <c>Units.Temperature.Null</c> if cannot be calculated.</returns>
        ''' <remarks>
        ''' Use if the hot stream includes segments.
        ''' </remarks>
        Private Function CalculateHotToutWithSegments(ByVal q As HeatLoad, _
                                                      ByVal hottin As Units.Temperature) As Units.Temperature
            ' Walks upward from the segment holding hottin. Example: same segments, hottin 180, q
            ' 150. Segment 0 gives 180 - 75 = 105, below 150, so 2 x 30 = 60 is counted. Segment 1
            ' gives 150 - 90/3 = 120.
            If Not UnitUtil.AreValidNumbers(New AMeasure() {q, hottin}) Then Return Temperature.Null
            Dim hotLoop As IList(Of Stream) = _HotStreamGroup.Segments
            'Initialize the result
            Dim hotTout As Decimal = -1
            'Find the initial segment in the hot stream
            Dim hotFitStreamInit As Stream = _HotStreamGroup.FindSegmentByTemperature(hottin, True)
            'Initialize the var sums
            Dim sumQHot As Decimal = Decimal.Zero
            'Find the index of the initial segment in the hot segments
            Dim initialHotFitSegmentIndex As Integer = _HotStreamGroup.Segments.IndexOf(hotFitStreamInit)
            If initialHotFitSegmentIndex = -1 Then Return Temperature.Null
            For h As Integer = initialHotFitSegmentIndex To hotLoop.Count - 1
                ' Get parameters for the hot stream
                Dim mCpHot As Decimal = hotLoop(h).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                Dim loopTInitialHot As Decimal = hotLoop(h).InitialTemperature.Value(Temperature.Unit.Celsius)
                Dim loopTFinalHot As Decimal = hotLoop(h).FinalTemperature.Value(Temperature.Unit.Celsius)
                ' Check the parameters of the hot stream
                If Not AreValidNumbers(New Decimal() {mCpHot, loopTInitialHot, loopTFinalHot}) Then Return Temperature.Null

                'Check if parameters are not null 
                ' Check if any forced hot split ratio set.
                If Not IsValidDenominator(mCpHot) Then Return Temperature.Null
                If Not IsValidDenominator(Me.HotSplitRatio) Then Return Temperature.Null
                'Test if the first segment is the initial segment in the loop
                If h = initialHotFitSegmentIndex Then
                    hotTout = hottin.Value(Temperature.Unit.Celsius) - ((q.Value(HeatLoad.Unit.KiloWatt) - sumQHot) / _
                                                                           (Me.HotSplitRatio * mCpHot))
                Else
                    hotTout = loopTInitialHot - ((q.Value(HeatLoad.Unit.KiloWatt) - sumQHot) / (Me.HotSplitRatio * mCpHot))
                End If
                ' Check if the Tout of the current stream is in the range of its Tin and Tout
                If Not (hotTout < loopTFinalHot) Then Exit For
                'Count the q of the stream
                If h = initialHotFitSegmentIndex Then
                    sumQHot += Me.CalculateQ(hotLoop(h).MCp, hottin, hotLoop(h).FinalTemperature).Value(HeatLoad.Unit.KiloWatt)
                Else
                    sumQHot += Me.CalculateQ(hotLoop(h).MCp, hotLoop(h).InitialTemperature, _
                                              hotLoop(h).FinalTemperature).Value(HeatLoad.Unit.KiloWatt)
                End If
            Next
            Return New Units.Temperature(hotTout, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates HotTout knowing mCp Q and Tin.
        ''' </summary>
        ''' <param name="mCp">mCp parameter.</param>
        ''' <param name="q">q parameter.</param>
        ''' <param name="tin">tin parameter.</param>
        ''' <returns>The value of hotTout.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateHotTout(ByVal mCp As HeatCapacityFlowRate, ByVal q As HeatLoad, ByVal tin As _
                                          Units.Temperature) As Units.Temperature
            If Not UnitUtil.AreValidNumbers(New AMeasure() {mCp, q, tin}) Then _
                Return Temperature.Null
            If Not UnitUtil.IsValidDenominator(mCp, HeatCapacityFlowRate.Unit.KiloWattPerCelsius) _
                Then Return Temperature.Null
            ' A zero split ratio returns the inlet unchanged, avoiding the division.
            If Me.HotSplitRatio = 0 Then Return tin.Clone
            Return New Temperature(tin.Value(Temperature.Unit.Celsius) - _
                                   (q.Value(HeatLoad.Unit.KiloWatt) / (HotSplitRatio * mCp.Value _
                                                                           (HeatCapacityFlowRate.Unit. _
                                                                            KiloWattPerCelsius))), _
                                   Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates Log Mean Temperature Difference.
        ''' </summary>
        ''' <returns>The value of LMTD.</returns>
        ''' <remarks>
        ''' </remarks>
        ''' <exception cref="System.ArithmeticException">Exception raise when something is wrong in arithmetic operation.</exception>
        Private Function CalculateLmtd() As DeltaTemperature
            ' Reads the streams directly, so it reflects temperatures the solver has just written.
            If Me._HotStream Is Nothing Or Me._ColdStream Is Nothing Then Return _
                DeltaTemperature.Null
            Dim THin As Decimal = Me._HotStream.InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim THOut As Decimal = Me._HotStream.FinalTemperature.Value(Temperature.Unit.Celsius)
            Dim TCin As Decimal = Me._ColdStream.InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim TCOut As Decimal = Me._ColdStream.FinalTemperature.Value(Temperature.Unit.Celsius)
            If Not AreValidNumbers(New Decimal() {THin, THOut, TCin, TCOut}) Then _
                Return DeltaTemperature.Null

            ' Check if we can calculate the LMTD.
            If (THin < TCOut) Or (THOut < TCin) Then Return DeltaTemperature.Null
            ' Counter-current end differences. A zero difference passes the check above and yields
            ' zero through the cube-root form.
            Dim dt_a = THin - TCOut
            Dim dt_b = THOut - TCin
            ' Avoid divide by 0 exception: dt_a - dt_b = 0.
            If Math.Round(dt_a, 6) = Math.Round(dt_b, 6) Then
                Return New DeltaTemperature(dt_a, DeltaTemperature.Unit.Celsius)
            End If
            ' The same cube-root approximation as CalculateA. Example: dt_a 30 and dt_b 10 give
            ' 6000, cube root 18.17 C (log mean 18.20).
            Dim tmp As Decimal = ((dt_a * dt_b * (dt_a + dt_b)) / 2)
            If tmp < 0 Then
                tmp = tmp * -1
                ' Decimal ^ is evaluated in Double, where a negative base gives NaN. The root is
                ' taken of the magnitude and the sign restored.
                Dim result As Decimal = (tmp ^ (1 / 3))
                result *= -1
                Return New DeltaTemperature(result, DeltaTemperature.Unit.Celsius)
            Else
                Return New DeltaTemperature((tmp ^ (1 / 3)), DeltaTemperature.Unit.Celsius)
            End If
        End Function

        ''' <summary>
        ''' Calculate the total Q for the specified stream at the specified physical conditions.
        ''' </summary>
        ''' <param name="segmentsRange">Interval of segments (contains the first and last segments)</param>
        ''' <param name="stream">The stream to calculate.</param>
        ''' <param name="tin">The initial absolute corresponding to the range of segment</param>
        ''' <returns>The total Q in the range within
        ''' <paramref name="tin"></paramref> and final temperature..
        ''' <para>
        ''' Note that:
        ''' </para>
        ''' <list type="bullet">
        ''' <item>Return a Q based on the sign of calculated DT (+ is heated, - is cooled)</item>
        ''' <item>Only the Final temp of the last stream in the range and initial temp of the first stream </item>
        ''' </list></returns>
        ''' <remarks></remarks>
        Private Function CalculateTotalQ_Case1(ByVal segmentsRange As SegmentsRange, ByVal stream As StreamGroup, ByVal tin As Temperature) As HeatLoad
            ' Sums mCp x |dT| over segments From..To in ascending order, with the first segment's
            ' initial temperature replaced by tin. From greater than To runs no iteration and
            ' returns zero. -1 at either end returns Null.
            Dim totalQ As Decimal = 0D
            If segmentsRange.From = -1 Or segmentsRange.To = -1 Then Return HeatLoad.Null
            For segIndex As Integer = segmentsRange.From To segmentsRange.To
                Dim seg As Stream = stream.Segments(segIndex)
                Dim tInit As Decimal = seg.InitialTemperature.Value(Temperature.Unit.Celsius)
                Dim tFinal As Decimal = seg.FinalTemperature.Value(Temperature.Unit.Celsius)
                Dim mCp As Decimal = seg.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                If segIndex = segmentsRange.From Then tInit = tin.Value(Temperature.Unit.Celsius)
                If Not AreValidNumbers(New Decimal() {mCp, tInit, tFinal}) Then Return HeatLoad.Null
                ' Abs keeps every term non-negative for hot and cold groups alike.
                totalQ += mCp * (Math.Abs(tInit - tFinal))
            Next
            ' The group must be a PinchStream, otherwise the cast throws. Undefined groups take
            ' the cold split ratio.
            If CType(stream, PinchStream).IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                totalQ *= Me.HotSplitRatio
            Else
                totalQ *= Me.ColdSplitRatio
            End If

            Return New HeatLoad(totalQ, HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Calculate the total Q for the specified stream at the specified physical conditions.
        ''' </summary>
        ''' <param name="segmentsRange">Interval of segments (contains the first and last segments) </param>
        ''' <param name="stream">The stream to calculate.</param>
        ''' <param name="tout">The final absolute corresponding to the range of segment</param>
        ''' <returns>The total Q in the range of temperature between initial temperature and
        ''' <paramref name="tout"></paramref>.
        ''' <para>
        ''' Note that:
        ''' </para>
        ''' <list type="bullet">
        ''' <item>Return a Q based on the sign of calculated DT (+ is heated, - is cooled)</item>
        ''' <item>Only the Final temp of the last stream in the range and initial temp of the first stream </item>
        ''' </list></returns>
        ''' <remarks></remarks>
        Private Function CalculateTotalQ_Case2(ByVal segmentsRange As SegmentsRange, ByVal stream As StreamGroup, ByVal tout As Temperature) As HeatLoad
            ' Walks From down to To with Step -1, with the first segment's final temperature
            ' replaced by tout. From less than To runs no iteration and returns zero.
            Dim totalQ As Decimal = 0D
            If segmentsRange.From = -1 Or segmentsRange.To = -1 Then Return HeatLoad.Null
            For segIndex As Integer = segmentsRange.From To segmentsRange.To Step -1
                Dim seg As Stream = stream.Segments(segIndex)
                Dim tFinal As Decimal = seg.FinalTemperature.Value(Temperature.Unit.Celsius)
                Dim tInit As Decimal = seg.InitialTemperature.Value(Temperature.Unit.Celsius)
                Dim mCp As Decimal = seg.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
                If segIndex = segmentsRange.From Then tFinal = tout.Value(Temperature.Unit.Celsius)
                If Not AreValidNumbers(New Decimal() {mCp, tFinal, tInit}) Then Return HeatLoad.Null
                totalQ += mCp * (Math.Abs(tFinal - tInit))
            Next
            If CType(stream, PinchStream).IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
                totalQ *= Me.HotSplitRatio
            Else
                totalQ *= Me.ColdSplitRatio
            End If
            Return New HeatLoad(totalQ, HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Calculates Q knowing mCp, tout and tin.
        ''' </summary>
        ''' <param name="mCp">mCp parameter.</param>
        ''' <param name="tin">tin parameter.</param>
        ''' <param name="tout">tout parameter.</param>
        ''' <returns>The value of Q.</returns>
        ''' <remarks>Use only on a stream that have no segments. In the other case see
        ''' <code>CalculateQWithSegments(ByVal segments As IEnumerable(Of Stream), ByVal tin As Units.Temperature, ByVal tout As Units.Temperature)</code>
        ''' </remarks>
        Private Function CalculateQ(ByVal mCp As HeatCapacityFlowRate, ByVal tin As Units.Temperature, ByVal tout As Units.Temperature) As HeatLoad
            ' The side is inferred from the temperatures: falling takes the hot ratio, rising or
            ' equal takes the cold ratio. Example: mCp 5, 150->100, hot ratio 0.4 give 0.4 x 5 x
            ' 50 = 100 kW.
            If Not UnitUtil.AreValidNumbers(New AMeasure() {mCp, tin, tout}) Then Return HeatLoad.Null
            Dim splitRatio As Decimal = Decimal.One
            If tin > tout Then 'it's a hot stream
                splitRatio = Me.HotSplitRatio
            Else
                splitRatio = Me.ColdSplitRatio
            End If
            Return New HeatLoad(splitRatio * mCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius) _
                    * Math.Abs(tin.Value(Temperature.Unit.Celsius) - tout.Value(Temperature.Unit.Celsius)), HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' segments must be ordered from the one holding tin to the one holding tout. The first
        ''' runs from tin, the last ends at tout, and the middle ones count their full span.
        ''' Example: 200-&gt;150 (mCp 2) and 150-&gt;100 (mCp 3), tin 180, tout 120 give 60 + 90 =
        ''' 150 kW times the hot ratio.
        ''' </summary>
        Private Function CalculateQWithSegments(ByVal segments As IEnumerable(Of Stream), ByVal tin As Units.Temperature, ByVal tout As Units.Temperature) As HeatLoad
            If segments Is Nothing Then Return HeatLoad.Null
            If Not UnitUtil.AreValidNumbers(New AMeasure() {tin, tout}) Then Return HeatLoad.Null
            Dim sumQ As Decimal = 0D
            Dim dt As Decimal = -1
            Dim coefficient As Decimal
            For i As Integer = 0 To segments.Count - 1
                Dim effectiveSegment As Stream = segments(i)
                If Not UnitUtil.AreValidNumbers(New AMeasure() {effectiveSegment.MCp, effectiveSegment.InitialTemperature, effectiveSegment.FinalTemperature}) Then Return HeatLoad.Null
                ' A single segment holds both ends, so only tin - tout counts.
                If i = 0 And i = segments.Count - 1 Then
                    dt = Math.Abs(tin.Value(Temperature.Unit.Celsius) - tout.Value(Temperature.Unit.Celsius))
                ElseIf i = 0 Then
                    dt = Math.Abs(tin.Value(Temperature.Unit.Celsius) - effectiveSegment.FinalTemperature.Value(Temperature.Unit.Celsius))
                ElseIf i = segments.Count - 1 Then
                    dt = Math.Abs(effectiveSegment.InitialTemperature.Value(Temperature.Unit.Celsius) - tout.Value(Temperature.Unit.Celsius))
                Else
                    dt = Math.Abs(effectiveSegment.InitialTemperature.Value(Temperature.Unit.Celsius) - effectiveSegment.FinalTemperature.Value(Temperature.Unit.Celsius))
                End If
                sumQ += effectiveSegment.MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius) * dt
            Next
            coefficient = Decimal.One
            If tin > tout Then 'it's a hot stream
                coefficient = Me.HotSplitRatio
            Else
                coefficient = Me.ColdSplitRatio
            End If

            Return New HeatLoad(coefficient * sumQ, HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Calculates U from the heat transfer coefficients of both stream groups.
        ''' </summary>
        ''' <returns>U value.</returns>
        ''' <remarks></remarks>
        ''' <exception cref="System.ArithmeticException">Exception raise when something is wrong in arithmetic operation.</exception>
        Private Function CalculateU() As HeatTransferCoefficient
            ' Returns -1 when a group is missing. CalculateA and FunctionOfQ multiply by whatever
            ' this returns.
            If Me._HotStreamGroup Is Nothing Or Me._ColdStreamGroup Is Nothing Then Return _
                New HeatTransferCoefficient(-1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            Return HeatTransferCoefficient.CalculateU(Me._HotStreamGroup.Htc, Me._ColdStreamGroup.Htc)
        End Function

        ''' <summary>
        ''' Calculates cold Tin with Tinhot, DeltaTmin Q mCpHot mCpcold knowing Tincold and Toutcold.
        ''' </summary>
        ''' <returns>Tin cold value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateColdTinWithSegments(ByVal coldSegmentsRange As SegmentsRange) As Units.Temperature
            ' From is the segment holding ColdTout, and To is at or below it.
            If Not coldSegmentsRange.IsValidRange Then Return Temperature.Null
            ' Counts the whole segments from From down to To + 1, the first one cut at ColdTout.
            ' The rest of the duty is taken in segment To.
            Dim coldTotalQ As Decimal = Me.CalculateTotalQ_Case2(New SegmentsRange(coldSegmentsRange.From, coldSegmentsRange.To + 1), Me._ColdStreamGroup, Me.ColdTout).Value(HeatLoad.Unit.KiloWatt)
            Dim coldTinMin As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).FinalTemperature.Value(Temperature.Unit.Celsius)
            Dim coldMcp As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim qValue As Decimal = Me.Duty.Value(HeatLoad.Unit.KiloWatt)
            ' A single segment has no whole segments before it.
            If coldSegmentsRange.From = coldSegmentsRange.To Then coldTotalQ = 0D
            If Not AreValidNumbers(New Decimal() {coldTotalQ, coldTinMin, coldMcp, qValue}) Then Return Temperature.Null
            If Not IsValidDenominator(coldMcp) Then Return Temperature.Null
            If Not IsValidDenominator(Me.ColdSplitRatio) Then Return Temperature.Null
            If coldSegmentsRange.From = coldSegmentsRange.To Then
                'Only one segment
                Return New Temperature(Me.ColdTout.Value(Temperature.Unit.Celsius) - ((qValue - coldTotalQ) / (Me.ColdSplitRatio * coldMcp)), Temperature.Unit.Celsius)
            End If
            ' Example: segments 20->60 (mCp 2) and 60->100 (mCp 4), ColdTout 90, Duty 200, range
            ' [1,0]. coldTotalQ = 4 x 30 = 120, giving Tin = 60 - 80/2 = 20.
            Return New Temperature(coldTinMin - ((qValue - coldTotalQ) / (Me.ColdSplitRatio * coldMcp)), Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates cold Tout with Tinhot, DeltaTmin Q mCpHot mCpcold knowing Tincold and Tout.
        ''' </summary>
        ''' <returns>Tout cold value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateColdToutWithSegments(ByVal coldSegmentsRange As SegmentsRange) As Units.Temperature
            If Not coldSegmentsRange.IsValidRange Then Return Temperature.Null
            ' Counts the whole segments from From up to To - 1, the first one starting at ColdTin.
            Dim coldTotalQ As Decimal = Me.CalculateTotalQ_Case1(New SegmentsRange(coldSegmentsRange.From, coldSegmentsRange.To - 1), Me._ColdStreamGroup, Me.ColdTin).Value(HeatLoad.Unit.KiloWatt)
            Dim coldToutMin As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim coldMcp As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim qValue As Decimal = Me.Duty.Value(HeatLoad.Unit.KiloWatt)
            ' Besides covering the single-segment case, this replaces the Null that
            ' CalculateTotalQ_Case1 returns when To - 1 is -1 for the range [0,0].
            If coldSegmentsRange.From = coldSegmentsRange.To Then coldTotalQ = 0D
            If Not AreValidNumbers(New Decimal() {coldTotalQ, coldToutMin, coldMcp, qValue}) Then Return Temperature.Null
            If Not IsValidDenominator(coldMcp) Then Return Temperature.Null
            If Not IsValidDenominator(Me.ColdSplitRatio) Then Return Temperature.Null

            If coldSegmentsRange.From = coldSegmentsRange.To Then
                'Only one segment
                Return New Temperature(((qValue - coldTotalQ) / (Me.ColdSplitRatio * coldMcp)) + Me.ColdTin.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)
            End If
            ' Example: segments 20->60 (mCp 2) and 60->100 (mCp 4), ColdTin 40, Duty 100, range
            ' [0,1]. coldTotalQ = 2 x 20 = 40, giving Tout = 60 + 60/4 = 75.
            Return New Temperature(((qValue - coldTotalQ) / (Me.ColdSplitRatio * coldMcp)) + coldToutMin, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculate equation of Dt knowing cst parameters for form dt = parm1 * Q + param 2.
        ''' </summary>
        ''' <param name="alpha">Coefficient of Q var.</param>
        ''' <param name="beta">Constant part of the equation.</param>
        ''' <param name="Q">The q whe want to know the Dt.</param>
        ''' <returns>Dt value or -1 if cannot be calculated.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateDT(ByVal alpha As Decimal, ByVal beta As Decimal, ByVal Q As Decimal) As Object
            If Not AreValidNumbers(New Decimal() {alpha, beta, Q}) Then _
                Return -1D
            ' A linear end difference, alpha x Q + beta. It returns Object, so callers rely on
            ' implicit conversion to Decimal. It returns -1 when an input is not a valid number.
            Return (alpha * Q) + beta
        End Function

        ''' <summary>
        ''' Calculates hot Tin with Tinhot, DeltaTmin, Q, mCpHot, mCpcold knowing Tincold and Toutcold.
        ''' </summary>
        ''' <returns>Tin Hot value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateHotTinWithSegments(ByVal hotSegmentsRange As SegmentsRange) As Units.Temperature
            If Not hotSegmentsRange.IsValidRange Then Return Temperature.Null
            Dim hotTotalQ As Decimal = Me.CalculateTotalQ_Case2(New SegmentsRange(hotSegmentsRange.From, hotSegmentsRange.To + 1), Me._HotStreamGroup, Me.HotTout).Value(HeatLoad.Unit.KiloWatt)
            Dim hotTinMin As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).FinalTemperature.Value(Temperature.Unit.Celsius)
            Dim hotMcp As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim qValue As Decimal = Me.Duty.Value(HeatLoad.Unit.KiloWatt)
            If hotSegmentsRange.From = hotSegmentsRange.To Then hotTotalQ = 0D
            If Not AreValidNumbers(New Decimal() {hotTotalQ, hotTinMin, hotMcp, qValue}) Then Return Temperature.Null
            If Not IsValidDenominator(hotMcp) Then Return Temperature.Null
            If Not IsValidDenominator(Me.HotSplitRatio) Then Return Temperature.Null
            If hotSegmentsRange.From = hotSegmentsRange.To Then
                'Only one segment
                Return New Temperature(((qValue - hotTotalQ) / (Me.HotSplitRatio * hotMcp)) + Me.HotTout.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)
            End If
            ' Example: segments 200->150 (mCp 2) and 150->100 (mCp 3), HotTout 120, Duty 150,
            ' range [1,0]. hotTotalQ = 3 x 30 = 90, giving Tin = 60/2 + 150 = 180.
            Return New Temperature(((qValue - hotTotalQ) / (Me.HotSplitRatio * hotMcp)) + hotTinMin, Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates hot Tout with Tinhot, DeltaTmin, Q, mCpHot, mCpcold knowing Tin hot and Tout cold.
        ''' </summary>
        ''' <returns>Tout Hot value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateHotToutWithSegments(ByVal hotSegmentsRange As SegmentsRange) As Units.Temperature
            If Not hotSegmentsRange.IsValidRange Then Return Temperature.Null
            Dim hotTotalQ As Decimal = Me.CalculateTotalQ_Case1(New SegmentsRange(hotSegmentsRange.From, hotSegmentsRange.To - 1), Me._HotStreamGroup, Me.HotTin).Value(HeatLoad.Unit.KiloWatt)
            Dim hotToutMin As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).InitialTemperature.Value(Temperature.Unit.Celsius)
            Dim hotMcp As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim qValue As Decimal = Me.Duty.Value(HeatLoad.Unit.KiloWatt)
            ' Besides covering the single-segment case, this replaces the Null that
            ' CalculateTotalQ_Case1 returns when To - 1 is -1 for the range [0,0].
            If hotSegmentsRange.From = hotSegmentsRange.To Then hotTotalQ = 0D
            If Not AreValidNumbers(New Decimal() {hotTotalQ, hotToutMin, hotMcp, qValue}) Then Return Temperature.Null
            If Not IsValidDenominator(hotMcp) Then Return Temperature.Null
            If Not IsValidDenominator(Me.HotSplitRatio) Then Return Temperature.Null
            If hotSegmentsRange.From = hotSegmentsRange.To Then
                'Only one segment
                Return New Temperature(Me.HotTin.Value(Temperature.Unit.Celsius) - ((qValue - hotTotalQ) / (Me.HotSplitRatio * hotMcp)), Temperature.Unit.Celsius)
            End If
            ' Example: segments 200->150 (mCp 2) and 150->100 (mCp 3), HotTin 180, Duty 150, range
            ' [0,1]. hotTotalQ = 2 x 30 = 60, giving Tout = 150 - 90/3 = 120.
            Return New Temperature(hotToutMin - ((qValue - hotTotalQ) / (Me.HotSplitRatio * hotMcp)), Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Calculates Q  with Tinhot,Toutcold,Toutcold,mcpHot,mcpcold,A,U where the unknowns are tin and tout of both streamgroup.
        ''' </summary>
        ''' <param name="hotSegmentsRange">Range of segments of the hot stream.</param>
        ''' <param name="coldSegmentsRange">Range of segments of the cold stream.</param>
        ''' <returns>Q value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' Conditions:
        ''' Thot_init  is Tin of the hot stream
        ''' Thot_out   is Tout of the hot stream
        ''' Tcold_init is Tin of the cold stream
        ''' Tcold_out  is Tout of the cold stream
        ''' Q1        is the amount of energy of the hot stream at Thot_init,Thot_out
        ''' Q2   is the amount of energy of the cold stream at Tcold_int,Tcold_out
        ''' Alpha1   is the coefficient of Q1 for express the value from all stream
        ''' Alpha2   is the coefficient of Q1 for express the value from all stream
        ''' -Beta1  is the equation where Q1 is missing and already known
        ''' -Beta2  is the equation where Q2 is missing and already known
        ''' Omega1   is : Alpha1*Q1+Beta1
        ''' Omega2   is : Alpha2*Q2+Beta2
        ''' Q=Q1=Q2
        ''' No segments in the intermediary
        ''' The temperature are in range of sets of segments
        ''' </remarks>
        Private Function CalculateQWithSegments_Case1(ByVal hotSegmentsRange As SegmentsRange, ByVal coldSegmentsRange As SegmentsRange) As HeatLoad
            'Initialize Q hos
            Dim qHos As Decimal = 0D
            ' Solves Q = U x A x R(w1, w2). Each end difference w is linear in Q over the chosen
            ' ranges (w = alpha x Q + beta), and R is the cube-root mean used by CalculateA. qHos
            ' and qCos are the duties of the whole segments before the last segment of each range,
            ' counted from the known inlets.
            Dim qCos As Decimal = 0D
            If Not hotSegmentsRange.IsValidRange Or Not coldSegmentsRange.IsValidRange Then Return HeatLoad.Null
            'Calculating Qcos the HOS from the last segment to the beginning of the selected range Q1
            If Not (hotSegmentsRange.From = hotSegmentsRange.To) Then _
                qHos = Me.CalculateTotalQ_Case1(New SegmentsRange(hotSegmentsRange.From, hotSegmentsRange.To - 1), Me._HotStreamGroup, Me.HotTin).Value(HeatLoad.Unit.KiloWatt)
            If Not (coldSegmentsRange.From = coldSegmentsRange.To) Then _
                qCos = Me.CalculateTotalQ_Case1(New SegmentsRange(coldSegmentsRange.From, coldSegmentsRange.To - 1), Me._ColdStreamGroup, Me.ColdTin).Value(HeatLoad.Unit.KiloWatt)
            ' tHin is the start temperature of the last hot segment in the range, or HotTin when
            ' the range is a single segment. The same rule gives tCout on the cold side.
            Dim tHin As Decimal = -1
            'Define Thin depending on its location in the range, start or final range
            If hotSegmentsRange.From = hotSegmentsRange.To Then
                'Thin is the end of the range of segment.
                If UnitUtil.IsValidNumber(Me.HotTin) Then tHin = Me.HotTin.Value(Temperature.Unit.Celsius)
            Else
                If UnitUtil.IsValidNumber(Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).InitialTemperature) Then
                    tHin = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).InitialTemperature.Value(Temperature.Unit.Celsius)
                End If
            End If
            'Calculate to Hos mcp
            Dim mCPh1 As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

            'Calculate the cold side temperature
            Dim tCout As Decimal = -1
            'Define it depending on its location in the range, start or final range
            If coldSegmentsRange.From = coldSegmentsRange.To Then
                'It is the end of the range of segment.
                If UnitUtil.IsValidNumber(Me.ColdTin) Then tCout = Me.ColdTin.Value(Temperature.Unit.Celsius)
            Else
                'It is the begining of the range of segment
                If UnitUtil.IsValidNumber(Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).InitialTemperature) Then
                    tCout = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).InitialTemperature.Value(Temperature.Unit.Celsius)
                End If
            End If
            'Calculate to Cos mcp
            Dim mCPc2 As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim A As Decimal = Area.Value(Surface.Unit.SquareMetre)
            'Find Tincos
            Dim tCin As Decimal = ColdTin.Value(Temperature.Unit.Celsius)
            ' tHout is loaded from HotTin and tCin from ColdTin: in this case both inlets are
            ' known.
            Dim tHout As Decimal = HotTin.Value(Temperature.Unit.Celsius)
            ' These are the duties each group could deliver from its known inlet to the end of the
            ' group. The smaller one is passed to SolveWithNewton together with the bounds.
            Dim qHosTot As Decimal = Me.CalculateTotalQ_Case1(New SegmentsRange(hotSegmentsRange.From, Me._HotStreamGroup.Segments.Count - 1), Me._HotStreamGroup, Me.HotTin).Value(HeatLoad.Unit.KiloWatt)
            Dim qCosTot As Decimal = Me.CalculateTotalQ_Case1(New SegmentsRange(coldSegmentsRange.From, Me._ColdStreamGroup.Segments.Count - 1), Me._ColdStreamGroup, Me.ColdTin).Value(HeatLoad.Unit.KiloWatt)
            Dim qMin As Decimal = Math.Min(qCosTot, qHosTot)
            Dim alpha1 As Decimal = -1
            Dim alpha2 As Decimal = -1
            Dim beta1 As Decimal = -1
            Dim beta2 As Decimal = -1
            ' w1 is the hot-inlet end: HotTin minus the cold outlet, where the cold outlet = tCout
            ' + (Q - qCos) / (rc x mCpc). Its slope is therefore -1 / (rc x mCpc).
            If AreValidNumbers(New Decimal() {Me.ColdSplitRatio, mCPc2}) Then _
            alpha1 = ((-1) / (Me.ColdSplitRatio * mCPc2))
            If AreValidNumbers(New Decimal() {tHout, qCos, Me.ColdSplitRatio, mCPc2, tCout}) Then _
                beta1 = tHout + (qCos / (Me.ColdSplitRatio * mCPc2)) - tCout
            ' w2 is the hot-outlet end: the hot outlet minus ColdTin, where the hot outlet = tHin
            ' - (Q - qHos) / (rh x mCph).
            If AreValidNumbers(New Decimal() {Me.HotSplitRatio, mCPh1}) Then _
            alpha2 = ((-1) / (Me.HotSplitRatio * mCPh1))
            If AreValidNumbers(New Decimal() {tHin, qHos, Me.HotSplitRatio, mCPh1, tCin}) Then _
                 beta2 = tHin + (qHos / (Me.HotSplitRatio * mCPh1)) - tCin
            ' Example with single segments: HotTin 150, ColdTin 30, mCp hot 2 and cold 4, ratios
            ' 1. Then alpha1 = -0.25, beta1 = 120, alpha2 = -0.5, beta2 = 120. At Q 100 the ends
            ' are 95 and 70. w2 reaches zero at Q 240, which becomes the upper bound.
            Dim qMins As Decimal = Me.CalculateQMin(alpha1, beta1, alpha2, beta2)
            Dim qMaxs As Decimal = Me.CalculateQMax(alpha1, beta1, alpha2, beta2)
            Return New HeatLoad(SolveWithNewton(AddressOf Me.FunctionOfQ, AddressOf Me.DerivativeFunctionOfQ, qMin, qMins, qMaxs, New Decimal() {alpha1, beta1, alpha2, beta2}), HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Calculates Q  with Tinhot,Toutcold,Toutcold,mcpHot,mcpcold,A,U where the unknowns are tin and tout of both streamgroup.
        ''' </summary>
        ''' <param name="hotSegmentsRange">Range of segments of the hot stream.</param>
        ''' <param name="coldSegmentsRange">Range of segments of the cold stream.</param>
        ''' <returns>Q value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' See <c>CalculateQWithSegments_Case1</c> for the conditions.
        ''' </remarks>
        Private Function CalculateQWithSegments_Case2(ByVal hotSegmentsRange As SegmentsRange, ByVal coldSegmentsRange As SegmentsRange) As HeatLoad
            Dim qHos As Decimal = 0D
            Dim qCos As Decimal = 0D
            If Not hotSegmentsRange.IsValidRange Or Not coldSegmentsRange.IsValidRange Then Return HeatLoad.Null
            'Calculating Qcos the HOS from the last segment to the beginning of the selected range Q1
            If Not (hotSegmentsRange.From = hotSegmentsRange.To) Then _
                qHos = Me.CalculateTotalQ_Case1(New SegmentsRange(hotSegmentsRange.From, hotSegmentsRange.To - 1), Me._HotStreamGroup, Me.HotTin).Value(HeatLoad.Unit.KiloWatt)
            If Not (coldSegmentsRange.From = coldSegmentsRange.To) Then _
                qCos = Me.CalculateTotalQ_Case2(New SegmentsRange(coldSegmentsRange.From, coldSegmentsRange.To + 1), Me._ColdStreamGroup, Me.ColdTout).Value(HeatLoad.Unit.KiloWatt)
            Dim tHin As Decimal = -1
            'Define Thin depending on its location in the range, start or final range
            If hotSegmentsRange.From = hotSegmentsRange.To Then
                'Thin is the end of the range of segment.
                tHin = Me.HotTin.Value(Temperature.Unit.Celsius)
            Else
                tHin = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).InitialTemperature.Value(Temperature.Unit.Celsius)
            End If
            'Calculate to Hos mcp
            Dim mCPh1 As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

            'Calculate Toutcos
            Dim tCout As Decimal = -1
            'Define TCout depending on its location in the range, start or final range
            If coldSegmentsRange.From = coldSegmentsRange.To Then
                'Tcout is the end of the range of segment.
                If UnitUtil.IsValidNumber(Me.ColdTout) Then tCout = Me.ColdTout.Value(Temperature.Unit.Celsius)
            Else
                If UnitUtil.IsValidNumber(Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).FinalTemperature) Then
                    tCout = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).FinalTemperature.Value(Temperature.Unit.Celsius)
                End If
            End If
            'Calculate to Cos mcp
            Dim mCPc2 As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim A As Decimal = Area.Value(Surface.Unit.SquareMetre)
            ' tCin is loaded from ColdTout, so the hot-inlet end pairs HotTin with ColdTout. Both
            ' are known, so that end does not move with Q.
            Dim tCin As Decimal = ColdTout.Value(Temperature.Unit.Celsius)

            Dim tHout As Decimal = HotTin.Value(Temperature.Unit.Celsius)
            Dim qHosTot As Decimal = Me.CalculateTotalQ_Case1(New SegmentsRange(hotSegmentsRange.From, Me._HotStreamGroup.Segments.Count - 1), Me._HotStreamGroup, Me.HotTin).Value(HeatLoad.Unit.KiloWatt)
            Dim qCosTot As Decimal = Me.CalculateTotalQ_Case2(New SegmentsRange(coldSegmentsRange.From, 0), Me._ColdStreamGroup, Me.ColdTout).Value(HeatLoad.Unit.KiloWatt)
            Dim qMin As Decimal = Math.Min(qCosTot, qHosTot)
            ' Zero slope: w1 stays at HotTin - ColdTout whatever the duty.
            Dim alpha1 As Decimal = 0
            Dim alpha2 As Decimal = -1
            Dim beta1 As Decimal = -1
            Dim beta2 As Decimal = -1

            If AreValidNumbers(New Decimal() {tHout, tCin}) Then beta1 = tHout - tCin

            ' w2 = hot outlet - cold inlet. Both move with Q, so the slope is 1 / (rc x mCpc) - 1
            ' / (rh x mCph).
            If AreValidNumbers(New Decimal() {Me.ColdSplitRatio, mCPc2, Me.HotSplitRatio, mCPh1}) Then _
                alpha2 = (Decimal.One / (Me.ColdSplitRatio * mCPc2)) - (Decimal.One / (Me.HotSplitRatio * mCPh1))

            If AreValidNumbers(New Decimal() {qHos, Me.HotSplitRatio, mCPh1, qCos, Me.ColdSplitRatio, mCPc2, tHin, tCout}) _
                Then beta2 = qHos / (Me.HotSplitRatio * mCPh1) - qCos / (Me.ColdSplitRatio * mCPc2) + tHin - tCout

            Dim qMins As Decimal = Me.CalculateQMin(alpha1, beta1, alpha2, beta2)
            Dim qMaxs As Decimal = Me.CalculateQMax(alpha1, beta1, alpha2, beta2)
            Return New HeatLoad(SolveWithNewton(AddressOf Me.FunctionOfQ, AddressOf Me.DerivativeFunctionOfQ, qMin, qMins, qMaxs, New Decimal() {alpha1, beta1, alpha2, beta2}), HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Calculates Q  with Tinhot,Toutcold,Toutcold,mcpHot,mcpcold,A,U where the unknowns are tin and tout of both streamgroup.
        ''' </summary>
        ''' <param name="hotSegmentsRange">Range of segments of the hot stream .</param>
        ''' <param name="coldSegmentsRange">Range of segments of the cold stream .</param>
        ''' <returns>Q value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' See <c>CalculateQWithSegments_Case1</c> for the conditions.
        ''' </remarks>
        Private Function CalculateQWithSegments_Case3(ByVal hotSegmentsRange As SegmentsRange, ByVal coldSegmentsRange As SegmentsRange) As HeatLoad
            Dim qHos As Decimal = 0D
            Dim qCos As Decimal = 0D
            If Not hotSegmentsRange.IsValidRange Or Not coldSegmentsRange.IsValidRange Then Return HeatLoad.Null
            'Calculating Qcos the HOS from the last segment to the beginning of the selected range Q1
            If Not (hotSegmentsRange.From = hotSegmentsRange.To) Then _
                qHos = Me.CalculateTotalQ_Case2(New SegmentsRange(hotSegmentsRange.From, hotSegmentsRange.To + 1), Me._HotStreamGroup, Me.HotTout).Value(HeatLoad.Unit.KiloWatt)
            If Not (coldSegmentsRange.From = coldSegmentsRange.To) Then _
                qCos = Me.CalculateTotalQ_Case2(New SegmentsRange(coldSegmentsRange.From, coldSegmentsRange.To + 1), Me._ColdStreamGroup, Me.ColdTout).Value(HeatLoad.Unit.KiloWatt)
            Dim tHin As Decimal = -1
            'Define Thin depending on its location in the range, start or final range
            If hotSegmentsRange.From = hotSegmentsRange.To Then
                'Thin is the end of the range of segment.
                If UnitUtil.IsValidNumber(Me.HotTout) Then tHin = Me.HotTout.Value(Temperature.Unit.Celsius)
            Else
                If UnitUtil.IsValidNumber(Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).FinalTemperature) Then
                    tHin = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).FinalTemperature.Value(Temperature.Unit.Celsius)
                End If
            End If
            'Calculate to Hos mcp
            Dim mCPh1 As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

            'Calculate Toutcos
            Dim tCout As Decimal = -1
            'Define TCout depending on its location in the range, start or final range
            If coldSegmentsRange.From = coldSegmentsRange.To Then
                'Tcout is the end of the range of segment.
                If UnitUtil.IsValidNumber(Me.ColdTout) Then tCout = Me.ColdTout.Value(Temperature.Unit.Celsius)
            Else
                If UnitUtil.IsValidNumber(Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).FinalTemperature) Then
                    tCout = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).FinalTemperature.Value(Temperature.Unit.Celsius)
                End If
            End If
            'Calculate to Cos mcp
            Dim mCPc2 As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim A As Decimal = Area.Value(Surface.Unit.SquareMetre)
            'Find Tincos
            Dim tCin As Decimal = ColdTout.Value(Temperature.Unit.Celsius)
            ' tCin holds ColdTout and tHout holds HotTout, because both outlets are known in this
            ' case.
            Dim tHout As Decimal = HotTout.Value(Temperature.Unit.Celsius)
            Dim qHosTot As Decimal = Me.CalculateTotalQ_Case2(New SegmentsRange(hotSegmentsRange.From, 0), Me._HotStreamGroup, Me.HotTout).Value(HeatLoad.Unit.KiloWatt)
            Dim qCosTot As Decimal = Me.CalculateTotalQ_Case2(New SegmentsRange(coldSegmentsRange.From, 0), Me._ColdStreamGroup, Me.ColdTout).Value(HeatLoad.Unit.KiloWatt)
            Dim qMin As Decimal = Math.Min(qCosTot, qHosTot)
            Dim alpha1 As Decimal = -1
            Dim alpha2 As Decimal = -1
            Dim beta1 As Decimal = -1
            Dim beta2 As Decimal = -1
            ' w1 = hot inlet - ColdTout, where the hot inlet = tHin + (Q - qHos) / (rh x mCph), so
            ' w1 rises with Q.
            If AreValidNumbers(New Decimal() {Me.HotSplitRatio, mCPh1}) Then _
            alpha1 = Decimal.One / (Me.HotSplitRatio * mCPh1)
            If AreValidNumbers(New Decimal() {tHin, tCin, qHos, Me.HotSplitRatio, mCPh1}) Then _
                beta1 = tHin - tCin - qHos / (Me.HotSplitRatio * mCPh1)
            If AreValidNumbers(New Decimal() {Me.ColdSplitRatio, mCPc2}) Then _
            alpha2 = (Decimal.One / (Me.ColdSplitRatio * mCPc2))
            If AreValidNumbers(New Decimal() {tHout, tCout, qCos, Me.ColdSplitRatio, mCPc2}) Then _
            beta2 = tHout - tCout - (qCos / (Me.ColdSplitRatio * mCPc2))
            Dim qMins As Decimal = Me.CalculateQMin(alpha1, beta1, alpha2, beta2)
            Dim qMaxs As Decimal = Me.CalculateQMax(alpha1, beta1, alpha2, beta2)
            Return New HeatLoad(SolveWithNewton(AddressOf Me.FunctionOfQ, AddressOf Me.DerivativeFunctionOfQ, qMin, qMins, qMaxs, New Decimal() {alpha1, beta1, alpha2, beta2}), HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Calculates Q  with Tinhot,Toutcold,Toutcold,mcpHot,mcpcold,A,U where the unknowns are tin and tout of both streamgroup.
        ''' </summary>
        ''' <param name="hotSegmentsRange">Range of segments of the hot stream .</param>
        ''' <param name="coldSegmentsRange">Range of segments of the cold stream .</param>
        ''' <returns>Q value or <c>Unit.DeltaTempeature.Null</c>  if cannot be calculated.</returns>
        ''' <remarks>
        ''' See <c>CalculateQWithSegments_Case1</c> for the conditions.
        ''' </remarks>
        Private Function CalculateQWithSegments_Case4(ByVal hotSegmentsRange As SegmentsRange, ByVal coldSegmentsRange As SegmentsRange) As HeatLoad
            Dim qHos As Decimal = 0D
            Dim qCos As Decimal = 0D

            If Not hotSegmentsRange.IsValidRange Or Not coldSegmentsRange.IsValidRange Then Return HeatLoad.Null
            'Calculating Qcos the HOS from the last segment to the beginning of the selected range Q1
            If Not (hotSegmentsRange.From = hotSegmentsRange.To) Then _
                qHos = Me.CalculateTotalQ_Case2(New SegmentsRange(hotSegmentsRange.From, hotSegmentsRange.To + 1), Me._HotStreamGroup, Me.HotTout).Value(HeatLoad.Unit.KiloWatt)
            If Not (coldSegmentsRange.From = coldSegmentsRange.To) Then _
                qCos = Me.CalculateTotalQ_Case1(New SegmentsRange(coldSegmentsRange.From, coldSegmentsRange.To - 1), Me._ColdStreamGroup, Me.ColdTin).Value(HeatLoad.Unit.KiloWatt)
            Dim tHin As Decimal = -1
            'Define Thin depending on its location in the range, start or final range
            If hotSegmentsRange.From = hotSegmentsRange.To Then
                'Thin is the end of the range of segment.
                If UnitUtil.IsValidNumber(Me.HotTout) Then tHin = Me.HotTout.Value(Temperature.Unit.Celsius)
            Else
                If UnitUtil.IsValidNumber(Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).FinalTemperature) Then
                    tHin = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).FinalTemperature.Value(Temperature.Unit.Celsius)
                End If
            End If
            'Calculate to Hos mcp
            Dim mCPh1 As Decimal = Me._HotStreamGroup.Segments.Item(hotSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            'Calculate Toutcos
            Dim tCout As Decimal = -1
            'Define TCout depending on its location in the range, start or final range
            If coldSegmentsRange.From = coldSegmentsRange.To Then
                'Tcout is the end of the range of segment.
                If UnitUtil.IsValidNumber(Me.ColdTin) Then tCout = Me.ColdTin.Value(Temperature.Unit.Celsius)
            Else
                If UnitUtil.IsValidNumber(Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).InitialTemperature) Then
                    tCout = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).InitialTemperature.Value(Temperature.Unit.Celsius)
                End If
            End If

            'Calculate to Cos mcp
            Dim mCPc2 As Decimal = Me._ColdStreamGroup.Segments.Item(coldSegmentsRange.To).MCp.Value(HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
            Dim A As Decimal = Area.Value(Surface.Unit.SquareMetre)
            'Find Tincos
            Dim tCin As Decimal = ColdTin.Value(Temperature.Unit.Celsius)
            Dim tHout As Decimal = HotTout.Value(Temperature.Unit.Celsius)
            Dim qHosTot As Decimal = Me.CalculateTotalQ_Case2(hotSegmentsRange, Me._HotStreamGroup, Me.HotTout).Value(HeatLoad.Unit.KiloWatt)
            Dim qCosTot As Decimal = Me.CalculateTotalQ_Case1(coldSegmentsRange, Me._ColdStreamGroup, Me.ColdTin).Value(HeatLoad.Unit.KiloWatt)
            Dim qMin As Decimal = Math.Min(qCosTot, qHosTot)
            Dim alpha1 As Decimal = -1
            Dim alpha2 As Decimal = -1
            Dim beta1 As Decimal = -1
            Dim beta2 As Decimal = -1
            ' w1 = hot inlet - cold outlet. Both rise with Q, giving the slope 1 / (rh x mCph) - 1
            ' / (rc x mCpc).
            If AreValidNumbers(New Decimal() {Me.HotSplitRatio, mCPh1, Me.ColdSplitRatio, mCPc2}) Then _
            alpha1 = (Decimal.One / (Me.HotSplitRatio * mCPh1)) - (Decimal.One / (Me.ColdSplitRatio * mCPc2))

            If AreValidNumbers(New Decimal() {qCos, Me.ColdSplitRatio, mCPc2, qHos, Me.HotSplitRatio, mCPh1, tHin, tCout}) Then _
                beta1 = (qCos / (Me.ColdSplitRatio * mCPc2)) - (qHos / (Me.HotSplitRatio * mCPh1)) + tHin - tCout

            ' The hot-outlet end pairs HotTout with ColdTin. Both are known, so w2 is fixed.
            alpha2 = 0

            If AreValidNumbers(New Decimal() {tHout, tCin}) Then beta2 = tHout - tCin

            Dim qMins As Decimal = Me.CalculateQMin(alpha1, beta1, alpha2, beta2)
            Dim qMaxs As Decimal = Me.CalculateQMax(alpha1, beta1, alpha2, beta2)
            Dim soltionF As Decimal = SolveWithNewton(AddressOf Me.FunctionOfQ, AddressOf Me.DerivativeFunctionOfQ, qMin, qMins, qMaxs, New Decimal() {alpha1, beta1, alpha2, beta2})
            Return New HeatLoad(soltionF, HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' Calculate Q= f(Q).
        ''' </summary>
        ''' <param name="q">Q to calculate.</param>
        ''' <param name="params">Additionnal parameter to perform the calculation.</param>
        ''' <returns>The value of Q calculated.</returns>
        ''' <remarks>
        ''' This is the function used by the Newton-Raphson method.
        ''' </remarks>
        Private Function FunctionOfQ(ByVal q As Decimal, ByVal ParamArray params() As Decimal) As Decimal
            ' Residual q - U x A x R(w1, w2). A root is a duty consistent with both stream
            ' balances and the rate equation. params must be ordered {alpha1, beta1, alpha2,
            ' beta2}.
            Dim A As Decimal = Me.Area.Value(Surface.Unit.SquareMetre)
            Dim alpha1 As Decimal = params(0)
            Dim alpha2 As Decimal = params(2)
            Dim beta1 As Decimal = params(1)
            Dim beta2 As Decimal = params(3)
            If Not AreValidNumbers(New Decimal() {alpha1, alpha2, beta1, beta2, A}) Then _
                Return Decimal.Zero
            Try
                Dim omega1 As Decimal = CalculateDT(alpha1, beta1, q)
                Dim omega2 As Decimal = CalculateDT(alpha2, beta2, q)
                Dim tmp As Decimal = ((omega1 * omega2 * (omega1 + omega2)) / 2)
                Dim result As Decimal
                ' A signed cube root. The Decimal ^ operator is evaluated in Double, where a
                ' negative base with a fractional exponent gives NaN. Taking the root of the
                ' magnitude and restoring the sign keeps the residual real and continuous when an
                ' end difference goes negative during iteration.
                If tmp < 0 Then
                    result = ((-tmp) ^ (1.0 / 3))
                    result = -result
                Else
                    result = tmp ^ (1.0 / 3)
                End If
                Return (q - (U.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius) * A * result))
            Catch ex As Exception
                ' Failures, such as a Double result too large for Decimal, return zero.
                Return Decimal.Zero
            End Try
        End Function

        ''' <summary>
        ''' Calculate derivative Q= f'(Q).
        ''' </summary>
        ''' <param name="q">Q to calculate.</param>
        ''' <param name="params">Additionnal parameter to perform the calculation.</param>
        ''' <returns>The value of derivative Q calculated.</returns>
        ''' <remarks>
        ''' This is the derivative function used by the Newton-Raphson method.
        ''' </remarks>
        Private Function DerivativeFunctionOfQ(ByVal q As Decimal, ByVal ParamArray params() As Decimal) As Decimal
            Dim A As Decimal = Me.Area.Value(Surface.Unit.SquareMetre)
            Dim alpha1 As Decimal = params(0)
            Dim beta1 As Decimal = params(1)
            Dim alpha2 As Decimal = params(2)
            Dim beta2 As Decimal = params(3)
            Try
                Dim omega1 As Decimal = CalculateDT(alpha1, beta1, q)
                Dim omega2 As Decimal = CalculateDT(alpha2, beta2, q)
                ' theta1 and theta2 recompute w1 and w2. theta3 is w1 + w2. Each is then raised to
                ' a signed 2/3 power, for the same NaN reason as in FunctionOfQ.
                Dim theta1 As Decimal = (alpha1 * q) + beta1
                Dim theta2 As Decimal = (alpha2 * q) + beta2
                Dim theta3 As Decimal = (alpha1 + alpha2) * q + beta2 + beta1
                If theta1 < 0 Then
                    theta1 = -theta1
                    theta1 = theta1 ^ (2.0 / 3)
                    theta1 = -theta1
                Else
                    theta1 = theta1 ^ (2.0 / 3)
                End If
                If theta2 < 0 Then
                    theta2 = -theta2
                    theta2 = theta2 ^ (2.0 / 3)
                    theta2 = -theta2
                Else
                    theta2 = theta2 ^ (2.0 / 3)
                End If
                If theta3 < 0 Then
                    theta3 = -theta3
                    theta3 = theta3 ^ (2.0 / 3)
                    theta3 = -theta3
                Else
                    theta3 = theta3 ^ (2.0 / 3)
                End If
                ' The numerator is d/dQ of w1 x w2 x (w1 + w2), expanded in powers of Q. The ^
                ' operators and the Double literal make the expression evaluate in Double before
                ' it is stored as Decimal. Any theta at zero makes the denominator zero, and
                ' converting the non-finite result to Decimal throws.
                Dim S As Decimal = (((3 * alpha1 * alpha2 ^ 2 + 3 * alpha1 ^ 2 * alpha2) * q ^ 2 + ((4 * alpha1 * alpha2 + 2 * alpha1 ^ 2) * beta2 + (2 * alpha2 ^ 2 + 4 * alpha1 * alpha2) * beta1) * q + alpha1 * beta2 ^ 2 + 2 * (alpha2 + alpha1) * beta1 * beta2 + alpha2 * beta1 ^ 2) / ((3.7797631496846193 * theta1 * theta2 * theta3)))

                Return (1 - (U.Value(HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius) * A * S))
            Catch ex As Exception
                Return Decimal.Zero
            End Try
        End Function

        ''' <summary>
        ''' Calculate Qmin based on cases 2 streams relation between qhot qcold denominated waterHotQ qwaterColdQ.
        ''' </summary>
        ''' <param name="alpha1">Denominator of the equation of Q1.</param>
        ''' <param name="beta1">Constant part of the equation for the Q1.</param>
        ''' <param name="alpha2">Denominator of the equation of Q2.</param>
        ''' <param name="beta2">Constant part of the equation for the Q2.</param>
        ''' <returns>The value of Qmin.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateQMin(ByVal alpha1 As Decimal, ByVal beta1 As Decimal, ByVal alpha2 As Decimal, ByVal beta2 As Decimal) As Decimal
            ' An end difference with a positive slope is negative below Q = -beta / alpha. The
            ' larger of the two crossings is therefore the lowest duty that keeps both ends
            ' positive. A non-positive slope gives no crossing and uses -1 instead.
            If Not AreValidNumbers(New Decimal() {alpha1, beta1, alpha2, beta2}) Then _
                Return -1
            Dim q1pos As Decimal = 0
            If alpha1 > 0 Then
                q1pos = CType(-beta1 / alpha1, Decimal)
            Else
                q1pos = -1
            End If
            Dim q2pos As Decimal = 0
            If alpha2 > 0 Then
                q2pos = CType(-beta2 / alpha2, Decimal)
            Else
                q2pos = -1
            End If
            If (IsValidNumber(q1pos)) And (IsValidNumber(q2pos)) Then
                Return Math.Max(q1pos, q2pos)
            ElseIf (Not IsValidNumber(q2pos)) Then
                Return q1pos
            Else
                Return q2pos
            End If
        End Function

        ''' <summary>
        ''' Inclusive segment indices. From is the segment holding the known temperature and To the
        ''' far end, which is lower than From for ranges walking toward the group's start. -1 is
        ''' IndexOf's not-found value.
        ''' </summary>
        Private Structure SegmentsRange
            Sub New(ByVal fromIndex As Integer, ByVal toIndex As Integer)
                Me.From = fromIndex
                Me.To = toIndex
            End Sub

            Public Property From As Integer
            Public Property [To] As Integer
            Public Overrides Function ToString() As String
                Return String.Format("[{0},{1}]", Me.From.ToString(), Me.To.ToString())
            End Function

            Public Function IsValidRange() As Boolean
                ' Not binds more loosely than =, so this reads Not (From = -1) And Not (To = -1).
                If Not Me.From = -1 And Not Me.To = -1 Then Return True
                Return False
            End Function

        End Structure

        ''' <summary>
        ''' Calculate Qmax based on cases 2 streams relation between qhot qcold denominated waterHotQ qwaterColdQ.
        ''' </summary>
        ''' <param name="alpha1">Denominator of the equation of Q1.</param>
        ''' <param name="beta1">Constant part of the equation for the Q1.</param>
        ''' <param name="alpha2">Denominator of the equation of Q2.</param>
        ''' <param name="beta2">Constant part of the equation for the Q2.</param>
        ''' <returns>The value of Q max.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function CalculateQMax(ByVal alpha1 As Decimal, ByVal beta1 As Decimal, ByVal alpha2 As Decimal, ByVal beta2 As Decimal) As Decimal
            ' An end difference with a negative slope reaches zero at Q = -beta / alpha. The
            ' smaller crossing is therefore the highest duty that keeps both ends positive.
            ' Example: crossings 480 and 240 give 240.
            If Not AreValidNumbers(New Decimal() {alpha1, beta1, alpha2, beta2}) Then _
                Return -1
            Dim q1neg As Decimal = 0
            If alpha1 < 0 Then
                q1neg = CType(-beta1 / alpha1, Decimal)
            Else
                q1neg = -1
            End If
            Dim q2neg As Decimal = 0
            If alpha2 < 0 Then
                q2neg = CType(-beta2 / alpha2, Decimal)
            Else
                q2neg = -1
            End If
            If (IsValidNumber(q1neg)) And (IsValidNumber(q2neg)) Then
                Return Math.Min(q1neg, q2neg)
            ElseIf (Not IsValidNumber(q2neg)) Then
                Return q1neg
            Else
                Return q2neg
            End If
        End Function

        ''' <summary>
        ''' Handle the effect of setting a new value for Area and Duty properties.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub HandlePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
            ' Without a network nothing is mirrored.
            If Me.Network Is Nothing Then Exit Sub
            Select Case (e.PropertyName)
                Case PROPERTY_AREA
                    ' Only an OriginalNetwork keeps OriginalArea and OriginalDuty in step with
                    ' edits. Other networks leave them as they were.
                    If TypeOf (Me.Network) Is OriginalNetwork Then
                        Me._Exchanger.OriginalArea = Me.Area
                    End If
                Case PROPERTY_DUTY
                    If TypeOf (Me.Network) Is OriginalNetwork Then
                        Me._Exchanger.OriginalDuty = Me.Duty
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Finalizes the ExchangerEditorCalculator.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The base is disposed first, then every reference into the network is dropped.
            MyBase.Dispose(disposing)
            _ColdStream = Nothing
            _ColdStreamGroup = Nothing
            _ColdNextStreams = Nothing
            _ColdPrevStreams = Nothing
            _Exchanger = Nothing
            _HotStream = Nothing
            _HotStreamGroup = Nothing
            _HotNextStreams = Nothing
            _HotPrevStreams = Nothing
        End Sub

#End Region 'Methods

    End Class

End Namespace
