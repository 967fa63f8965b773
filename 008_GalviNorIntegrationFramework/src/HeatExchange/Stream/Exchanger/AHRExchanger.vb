' Defines the shared base for heat-recovery exchanger stages that sit in a doubly linked chain
' through Next and Previous, each owning a cold-side stream whose property-change events go to
' OnPropertyChanged. Subclasses supply the hot side, the validated outlet temperature and the
' preheating check. The base derives recovered heat and the log-mean temperature difference from
' the stream temperatures. GetPreviousTemperature reads a stage's inlet from the preceding stage's
' outlet, so a chain must be linked before temperatures along it make sense. Equality and hashing
' cover the cold side and the swap flag but not the links, and disposing one stage disposes its
' neighbours in turn.
Imports System.ComponentModel
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Util.Mathemathics
Imports System.Xml.Serialization

Namespace HeatExchange.Stream.Exchanger
    Public MustInherit Class AHRExchanger

        Inherits AExchanger

#Region "Constants"
        Protected Const STR_IS_INVALID As Integer = 3202
        Protected Const STR_TEMP_OUT_FOR_THE_STAGE As Integer = 9409
        Protected Const STR_MUST_BE_HIGHER_THAN As Integer = 9418
        Protected Const STR_AND As Integer = 994
        Protected Const ColdSidePropertyName As String = "ColdSide "
        Protected Const FinalTemperaturePropertyName As String = "FinalTemperature"
#End Region

#Region "Variables"
        ''' <summary>
        ''' Kept in equality and hashing; the UpdateExchanger overrides clear it at the start of
        ''' each update.
        ''' </summary>
        Private _JustBeenSwapped As Boolean
        ''' <summary>
        ''' Links to neighbouring stages: the copy constructor does not copy them, XML serialization
        ''' skips them, and disposal follows them.
        ''' </summary>
        Private _Next As AHRExchanger
        Private _Previous As AHRExchanger
        ''' <summary>
        ''' Owned cold-side stream; the setter and constructors store clones, so no caller holds a
        ''' live reference into it.
        ''' </summary>
        Private _ColdSide As ExchangerStream
        Private disposedValue As Boolean
#End Region

#Region "Properties"

#Region "Abstract Properties"
        Public MustOverride ReadOnly Property HotSide As ExchangerStream
#End Region
#Region "Property ColdSide"
        Public Property ColdSide As ExchangerStream
            Get
                Return _ColdSide
            End Get
            Set(value As ExchangerStream)
                ' The value is cloned, so later edits to the caller's object don't reach this
                ' exchanger, and handlers are attached to the clone and its substance; value must
                ' not be Nothing because Clone is called on it.
                _ColdSide = DirectCast(value.Clone, ExchangerStream)
                Call AddEventHandlers()
                NotifyPropertyChanged(ColdSidePropertyName)
            End Set
        End Property

#End Region

#Region "Property JustBeenSwapped"
        Public Property JustBeenSwapped As Boolean
            Get
                Return _JustBeenSwapped
            End Get
            Set(value As Boolean)
                _JustBeenSwapped = value
            End Set
        End Property

#End Region

#Region "Property Next"
        ''' <summary>
        ''' Excluded from XML serialization, so a deserialized exchanger comes back unlinked and
        ''' Next and Previous must be set again to rebuild the chain.
        ''' </summary>
        <XmlIgnore()>
        Public Property [Next] As AHRExchanger
            Get
                Return _Next
            End Get
            Set(value As AHRExchanger)
                _Next = value
            End Set
        End Property

#End Region

#Region "Property Previous"
        <XmlIgnore()>
        Public Property Previous As AHRExchanger
            Get
                Return _Previous
            End Get
            Set(value As AHRExchanger)
                _Previous = value
            End Set
        End Property

#End Region

#End Region

#Region "Constructor"
        ''' <summary>
        ''' Default stage: the cold side is named after the exchanger and gets a cloned water
        ''' substance from the inventory; every other non-copy constructor starts here and then
        ''' overwrites fields.
        ''' </summary>
        Protected Sub New()
            MyBase.New()
            _ColdSide = New ExchangerStream(Me.Name)
            _ColdSide.Substance = SubstancesInventory.GetInventory().GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water).Clone
            _JustBeenSwapped = False
            _Next = Nothing
            _Previous = Nothing
            Call AddEventHandlers()
        End Sub

        Protected Sub New(ByVal name As String, ByVal temperatureOut As Units.Temperature)
            Me.New()
            Me.Name = name
            _ColdSide.Name = Name
            _ColdSide.FinalTemperature = DirectCast(temperatureOut.Clone, Units.Temperature)
            ' This repeats the subscription made in Me.New(), but AddEventHandlers removes each
            ' handler before adding it, so the handler is never doubled.
            Call AddEventHandlers()
        End Sub

        Protected Sub New(ByVal name As String, ByVal temperatureOut As Units.Temperature, ByVal flow As Units.MassFlow)
            Me.New()
            Me.Name = name
            _ColdSide.Name = Name
            _ColdSide.FinalTemperature = DirectCast(temperatureOut.Clone, Units.Temperature)
            _ColdSide.FlowRate = DirectCast(flow.Clone, Units.MassFlow)
            Call AddEventHandlers()
        End Sub

        ''' <summary>
        ''' StreamTin and StreamTout become the cold side's minimum inlet and maximum outlet; a
        ''' Nothing substance falls back to a water clone, otherwise the given one is cloned.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal temperatureOut As Units.Temperature, ByVal flow As Units.MassFlow, ByVal streamTin As Units.Temperature, ByVal streamTout As Units.Temperature, ByVal substance As ASubstance)
            Me.New()
            Me.Name = name
            _ColdSide.Name = Name
            _ColdSide.FinalTemperature = DirectCast(temperatureOut.Clone, Units.Temperature)
            _ColdSide.FlowRate = DirectCast(flow.Clone, Units.MassFlow)
            _ColdSide.MinInitialTemperature = DirectCast(streamTin.Clone, Units.Temperature)
            _ColdSide.MaxFinalTemperature = DirectCast(streamTout.Clone, Units.Temperature)
            If substance Is Nothing Then
                _ColdSide.Substance = SubstancesInventory.GetInventory().GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water).Clone
            Else
                _ColdSide.Substance = DirectCast(substance.Clone, ASubstance)
            End If
            ' Needed because the substance may have been replaced after Me.New() subscribed to the
            ' water one, and the replacement must be watched too.
            Call AddEventHandlers()
        End Sub

        ''' <summary>
        ''' With Nothing it returns right after the base copy, leaving _ColdSide Nothing; otherwise
        ''' it clones the cold side and copies the name and swap flag, while Next and Previous stay
        ''' Nothing, so the copy is unlinked.
        ''' </summary>
        Protected Sub New(ByVal exchanger As AHRExchanger)
            MyBase.New(exchanger)
            If exchanger Is Nothing Then
                Return
            End If
            Me.Name = exchanger.Name
            _ColdSide = DirectCast(exchanger.ColdSide.Clone, ExchangerStream)
            _JustBeenSwapped = exchanger.JustBeenSwapped
            Call AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Removing before adding keeps exactly one subscription per source however often this
        ''' runs; a missing stream or substance is skipped.
        ''' </summary>
        Protected Sub AddEventHandlers()
            If _ColdSide IsNot Nothing Then
                RemoveHandler _ColdSide.PropertyChanged, AddressOf OnPropertyChanged
                AddHandler _ColdSide.PropertyChanged, AddressOf OnPropertyChanged
                If _ColdSide.Substance IsNot Nothing Then
                    RemoveHandler _ColdSide.Substance.PropertyChanged, AddressOf OnPropertyChanged
                    AddHandler _ColdSide.Substance.PropertyChanged, AddressOf OnPropertyChanged
                End If
            End If
        End Sub
#End Region

#Region "Functions"

        ''' <summary>
        ''' Chain links are not compared, so two stages at different positions with equal cold
        ''' sides, flags and base data are equal.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean
            Dim Exchanger As AHRExchanger
            Dim BaseValue As Boolean
            Exchanger = TryCast(other, AHRExchanger)
            If Exchanger Is Nothing Then
                Return False
            ElseIf Not _ColdSide.Equals(Exchanger.ColdSide) Then
                Return False
            ElseIf Not _JustBeenSwapped.Equals(Exchanger.JustBeenSwapped) Then
                Return False
            Else
                BaseValue = MyBase.Equals(Exchanger)
                Return BaseValue
            End If
        End Function

        ''' <summary>
        ''' Hash starts at 0 and XORs the base, cold-side and flag hashes, the same parts Equals
        ''' checks, so equal exchangers hash alike when those parts do.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim Hash As Integer
            Dim MyBaseHash As Integer
            MyBaseHash = MyBase.GetHashCode
            Hash = Hash Xor MyBaseHash
            Hash = Hash Xor _ColdSide.GetHashCode
            Hash = Hash Xor _JustBeenSwapped.GetHashCode
            Return Hash
        End Function

        ''' <summary>
        ''' A first stage takes its inlet from the cold side's minimum initial temperature, a later
        ''' one from the previous stage's cold-side outlet; a clone is returned so callers can
        ''' change it without touching either stream.
        ''' </summary>
        Public Function GetPreviousTemperature() As Units.Temperature
            If _Previous Is Nothing Then
                Return DirectCast(_ColdSide.MinInitialTemperature.Clone, Units.Temperature)
            Else
                Return DirectCast(_Previous.ColdSide.FinalTemperature.Clone, Units.Temperature)
            End If
        End Function

        Public MustOverride Function GetValidatedTemperatureOut() As Units.Temperature

        Public MustOverride Function IsAvailableForPreheating() As Boolean

        ''' <summary>
        ''' Null when there is no cold side or any of flow, Cp, outlet or inlet temperature is
        ''' invalid; otherwise the load is built from those four values.
        ''' </summary>
        Public Overridable Function HeatRecovered() As Units.HeatLoad
            If _ColdSide Is Nothing Then
                Return Units.HeatLoad.Null
            ElseIf Not Units.UnitUtil.AreValidNumbers(_ColdSide.FlowRate, _ColdSide.Substance.Cp, _ColdSide.FinalTemperature, _ColdSide.InitialTemperature) Then
                Return Units.HeatLoad.Null
            End If
            Return New Units.HeatLoad(_ColdSide.FlowRate, _ColdSide.Substance.Cp, _ColdSide.FinalTemperature, _ColdSide.InitialTemperature)
        End Function

        Public Function Lmtd() As Units.DeltaTemperature
            ' A missing stream or any invalid end temperature yields a Null difference instead of
            ' reaching the calculation.
            If Not Util.UtilModule.AreNotNothing(ColdSide, HotSide) Then
                Return Units.DeltaTemperature.Null
            ElseIf Not Units.UnitUtil.AreValidNumbers(ColdSide.InitialTemperature, ColdSide.FinalTemperature, HotSide.InitialTemperature, HotSide.FinalTemperature) Then
                Return Units.DeltaTemperature.Null
            End If

            ' All four temperatures are read in one unit, looked up from the Celsius symbol with
            ' the base unit as second argument, and passed as hot-in, hot-out, cold-in, cold-out.
            Dim TempUnit As Units.Temperature.Unit = DirectCast(Units.UnitUtil.SymbolToUnit((Units.Temperature.Unit.Celsius).Symbol, Units.Temperature.Unit.BaseUnit), Units.Temperature.Unit)
            Dim HotSideInitTemp As Decimal = HotSide.InitialTemperature.Value(TempUnit)
            Dim ColdSideInitTemp As Decimal = ColdSide.InitialTemperature.Value(TempUnit)
            Dim HotSideFinalTemp As Decimal = HotSide.FinalTemperature.Value(TempUnit)
            Dim ColdSideFinalTemp As Decimal = ColdSide.FinalTemperature.Value(TempUnit)

            Return New Units.DeltaTemperature(Mathemathics.LMTD(HotSideInitTemp, HotSideFinalTemp, ColdSideInitTemp, ColdSideFinalTemp))
        End Function

        ''' <summary>
        ''' Only the cold side is validated. IsValid becomes False whenever the returned stack is
        ''' non-empty, including items the caller passed in, so one shared stack marks every later
        ''' exchanger invalid once any error exists.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal nameStream As String, Optional ByVal errorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
            Dim Valid As Boolean = True
            If errorStack Is Nothing Then
                errorStack = New Stack(Of BaseFramework.ValidationItem)
            End If
            errorStack = _ColdSide.ValidateEquipment(nameStream, errorStack)
            If errorStack.Count > 0 Then
                Valid = False
            End If
            Me.IsValid = Valid
            Return errorStack
        End Function
#End Region

#Region "IDisposable Support"

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)

            ' The flag is set before neighbours are disposed, so when a neighbour's disposal walks
            ' back to this stage it stops at once instead of recursing.
            If Not disposedValue Then

                disposedValue = True

                MyBase.Dispose(disposing)

                ' Disposing one stage disposes Next and Previous and, through them, the rest of
                ' the chain in both directions, plus the owned cold side.
                If disposing Then
                    If _Next IsNot Nothing Then
                        _Next.Dispose()
                    End If
                    If _Previous IsNot Nothing Then
                        _Previous.Dispose()
                    End If
                    _ColdSide.Dispose()
                End If

                _Next = Nothing
                _Previous = Nothing
                _ColdSide = Nothing

            End If

            disposedValue = True

        End Sub


#End Region

    End Class

End Namespace
