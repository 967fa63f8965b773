' Models a stream heated in steps through an ordered linked list of exchangers, where each
' exchanger's cold side starts at the temperature where the previous one ended. UpdateStream pulls
' the stream's inlet temperature, flow, type and substance from a controller tunnel, then carries
' flow and substance down the chain and lets equipment and IO exchangers update themselves. Change
' events from the exchangers collection, and temperature changes on the stream, both call
' UpdateTemperaturesOfEachExchangers to re-chain inlet temperatures and bounds. Validation fills a
' stack of ValidationItem and ends each pass with a name-only item that callers pop. Energy
' queries sum recovered heat and hot utility consumption, and custom XML methods read and write
' the stream.
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Combustion.Fuel
Imports System.Xml
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports GalviNor.Units
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.Stream.ValidationRules
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
Imports GalviNor.Combustion

Namespace HeatExchange.Stream
  ''' <summary>
  ''' XmlInclude tells XmlSerializer which derived stream types may appear wherever this type is
  ''' serialized.
  ''' </summary>
  <XmlInclude(GetType(BoilerStreams.FeedwaterLoopElement))>
  <XmlInclude(GetType(WaterStream))>
  <XmlInclude(GetType(BoilerStreams.FeedwaterStream))>
  <XmlInclude(GetType(BoilerStreams.MakeUpStream))>
  <XmlInclude(GetType(BoilerStreams.CondensateReturnStream))>
  <XmlInclude(GetType(FurnaceLoopElement))>
  <XmlInclude(GetType(CombustionAirStream))>
  <XmlInclude(GetType(FurnaceLoadStream))>
  <XmlInclude(GetType(OtherAirStream))>
  Public Class HeatRecoveryStream
    Inherits AStream

#Region "Constants"
    ''' <summary>
    ''' These names are matched by the Item indexer, raised as change notifications, and looked up
    ''' in ValidateEquipment, so they must stay equal to the property names.
    ''' </summary>
    Protected Const UtilityEfficiencyPropertyName As String = "UtilityEfficiency"
    Protected Const UtilityOperatingHoursName As String = "UtilityOperatingHours"

    'Xml Output string
    Protected Const STR_HEATRECOVERYSTREAM As String = "HeatRecoveryStream"
    ''' <summary>
    ''' Attribute written by WriteXml on the inner HeatRecoveryStream element and read back into
    ''' _XsiType by ReadXml.
    ''' </summary>
    Protected Const STR_XSITYPE As String = "xsitype"
    Protected Const STR_EXCHANGERS As String = "Exchangers"
    Protected Const STR_FUELTYPE As String = "FuelType"
    Protected Const STR_UTILITYEFFICIENCY As String = "UtilityEfficiency"
    Protected Const STR_UTILITYOPERATINGHOUR As String = "UtilityOperatingHours"
    ''' <summary>
    ''' Written only for FeedwaterStream instances; ReadXml stores it in
    ''' _SuperClassMakeUpPercentage.
    ''' </summary>
    Protected Const STR_MAKEUPPERCENTAGE As String = "MakeupPercentage"
#End Region
#Region "Members"

    ' Default values
    Dim Water As Substance.ASubstance = SubstancesInventory.GetInventory.GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water)
    ''' <summary>
    ''' Passed to ResourcesUtil.GetString as a resource key in ValidateExchangers.
    ''' </summary>
    Const STR_DIRECT_ECONOMIZER_NO_LOOP_NEED_WATER As String = "*Direct contact economizer with no loop has to be mixed with a water stream*"

    ' Variables that define the items in the stream.
    Private _Exchangers As Exchangers
    ''' <summary>
    ''' Set to 85 by the parameterless constructor.
    ''' </summary>
    Private _UtilityEfficiency As Decimal
    ''' <summary>
    ''' 8760 is 24 hours times 365 days, so a new stream runs all year unless changed.
    ''' </summary>
    Private _UtilityOperatingHours As Decimal = 8760
    ''' <summary>
    ''' Compared in Equals and hashed in GetHashCode; WriteXml stores it through ToString and
    ''' ReadXml finds it again with Fuels.SearchFuel.
    ''' </summary>
    Private _FuelType As AFuel

#End Region
#Region "Properties"
    ''' <summary>
    ''' The property is ReadOnly, yet ReadXml and the copy constructor replace the whole collection,
    ''' and each replacement re-attaches the change handler.
    ''' </summary>
    Public ReadOnly Property Exchangers() As Exchangers
      Get
        Return _Exchangers
      End Get
    End Property

    Public Property FuelType() As AFuel
      Get
        Return _FuelType
      End Get
      Set(ByVal value As AFuel)
        _FuelType = value
        NotifyPropertyChanged(STR_FUELTYPE)
      End Set
    End Property

    Public Property UtilityEfficiency() As Decimal
      Get
        Return _UtilityEfficiency
      End Get
      Set(ByVal value As Decimal)
        _UtilityEfficiency = value
        NotifyPropertyChanged(UtilityEfficiencyPropertyName)
      End Set
    End Property
    Public Property UtilityOperatingHours() As Decimal
      Get
        Return _UtilityOperatingHours
      End Get
      Set(ByVal value As Decimal)
        _UtilityOperatingHours = value
        NotifyPropertyChanged(UtilityOperatingHoursName)
      End Set
    End Property
#End Region
#Region "Construction"
    Protected _XsiType As String = STR_HEATRECOVERYSTREAM
    ''' <summary>
    ''' Receives the make-up percentage from older XML in ReadXml; it stays Nothing when no such
    ''' element was read.
    ''' </summary>
    Protected Friend _SuperClassMakeUpPercentage = Nothing
    Public ReadOnly Property XsiType As String
      Get
        Return _XsiType
      End Get
    End Property

    ''' <summary>
    ''' Starts with an empty exchanger list, 85 efficiency and natural gas; operating hours come
    ''' from the field initializer (8760).
    ''' </summary>
    Public Sub New()
      _Exchangers = New Exchangers
      _UtilityEfficiency = 85
      _FuelType = Fuels.NaturalGas
      AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Create a hot utility exchanger with the final temperature of the stream.
    ''' </summary>
    ''' <param name="name"></param>
    Public Sub New(name As String)
      ' MyClass.New runs this class's parameterless constructor even for derived types, so the
      ' list and defaults exist before the utility exchanger is added.
      MyClass.New()
      MyBase.Name = name

      ' The single hot utility exchanger spans the stream's current initial to final temperature,
      ' so a newly named stream starts fully heated by the utility.
      Dim utilityExchanger As HotUtilityExchanger = New HotUtilityExchanger(New Temperature(FinalTemperature),
                                                                              New MassFlow(FlowRate),
                                                                              InitialTemperature,
                                                                              FinalTemperature,
                                                                              Nothing)
      _Exchangers.AddLast(utilityExchanger)
      ' Repeats the subscription made by the parameterless constructor; AddEventHandlers removes
      ' before adding, so only one handler stays attached.
      AddEventHandlers()
    End Sub

    Public Sub New(stream As HeatRecoveryStream)
      MyBase.New(stream)
      ' With a Nothing source, only the base copy and the field initializers apply, and
      ' _Exchangers stays Nothing.
      If stream Is Nothing Then Return
      _Exchangers = stream.Exchangers.Clone
      _UtilityEfficiency = stream.UtilityEfficiency
      _UtilityOperatingHours = stream.UtilityOperatingHours
      _FuelType = stream.FuelType
      AddEventHandlers()
    End Sub

#End Region
#Region "Methods"


    ''' <summary>
    ''' Called from each constructor and from ReadXml after a new list is read; the remove-then-add
    ''' keeps exactly one subscription per collection.
    ''' </summary>
    Private Sub AddEventHandlers()
      If _Exchangers IsNot Nothing Then
        RemoveHandler _Exchangers.PropertyChanged, AddressOf OnPropertyChanged
        AddHandler _Exchangers.PropertyChanged, AddressOf OnPropertyChanged
      End If
    End Sub
    ''' <summary>
    ''' Walks from the first exchanger up to the named one, validating each exchanger on the way and
    ''' requiring cold-side final temperatures never to drop. Example: initial 20, A ends at 40, B
    ''' at 35, asking for C gives False at B because 40 &gt; 35. An unknown name also gives False.
    ''' </summary>
    Public Overridable Function AllPreviousExchangersValid(actualExchangerName As String) As Boolean
      Dim node As LinkedListNode(Of AHRExchanger) = Exchangers.First
      Dim initTempExchanger As Temperature = InitialTemperature
      While node IsNot Nothing
        If node.Value.Name.Equals(actualExchangerName) Then
          Return True
        End If
        ' Validation runs here as a side effect, so each earlier exchanger's IsValid is refreshed
        ' before it is read.
        node.Value.ValidateEquipment("")
        If Not node.Value.IsValid Then
          Return False
        End If
        ' The running temperature starts at the stream inlet and then becomes each exchanger's
        ' outlet, so any cooling step fails the check.
        If initTempExchanger > node.Value.ColdSide.FinalTemperature Then
          Return False
        End If
        initTempExchanger = node.Value.ColdSide.FinalTemperature
        node = node.Next
      End While
      Return False
    End Function

    ''' <summary>
    ''' Builds a HeatRecoveryStream through the copy constructor, so a derived type keeps its own
    ''' type only if it overrides Clone.
    ''' </summary>
    Public Overrides Function Clone() As Object
      Return New HeatRecoveryStream(Me)
    End Function

    Public Function ContainHotUtilityExchanger() As Boolean
      If _Exchangers Is Nothing Then Return False
      Dim node As LinkedListNode(Of AHRExchanger) = _Exchangers.First
      While node IsNot Nothing
        ' The TypeOf test also matches subclasses of HotUtilityExchanger.
        If node.Value IsNot Nothing AndAlso TypeOf node.Value Is HotUtilityExchanger Then
          Return True
        End If
        node = node.Next
      End While
      Return False
    End Function

    ''' <summary>
    ''' Check if all the heat recovered in the stream are Ok.
    ''' The exchanger value could be negative even when our control in the view is good, because the control use
    ''' the value valid for GUI. But sometimes,the value write to form seem to be good, but can't be read as a good value.
    ''' e.g the value '+' can be writen in the form but can't be read as an AMeasure value.
    ''' </summary>
    ''' <returns>bool</returns>
    ''' <remarks></remarks>
    Public Function ExchangersAreValid() As Boolean
      ' The returned stack is not used. The answer is IsValid, which ValidateExchangers sets to
      ' False on any exchanger error or on the water rule, and otherwise leaves as it was.
      Dim errorstack As Stack(Of ValidationItem) = ValidateExchangers("")
      Return IsValid
    End Function

    Public Overrides Function Equals(other As Object) As Boolean
      ' Anything that is not a HeatRecoveryStream, including Nothing, compares unequal.
      Dim otherHRStream As HeatRecoveryStream = TryCast(other, HeatRecoveryStream)
      If otherHRStream Is Nothing Then
        Return False
      End If
      If Not _UtilityEfficiency.Equals(otherHRStream.UtilityEfficiency) Then
        Return False
      End If
      If Not _UtilityOperatingHours.Equals(otherHRStream.UtilityOperatingHours) Then
        Return False
      End If
      If Not _FuelType.Equals(otherHRStream.FuelType) Then
        Return False
      End If
      ' List equality is left to the Exchangers type's own Equals.
      If Not _Exchangers.Equals(otherHRStream.Exchangers) Then
        Return False
      End If

      Return MyBase.Equals(otherHRStream)
    End Function

    ''' <summary>
    ''' True only when the list has a first node and its value is a MixedExchanger or a subclass; an
    ''' empty or missing list gives False.
    ''' </summary>
    Public Function FirstExchangerIsMixed() As Boolean
      If Exchangers Is Nothing Then Return False
      If Exchangers.First Is Nothing Then Return False
      If Exchangers.First.Value Is Nothing Then Return False
      If TypeOf Exchangers.First.Value Is MixedExchanger Then Return True
      Return False
    End Function

    ''' <summary>
    ''' XORs the base hash with the list, efficiency and fuel hashes; operating hours are not part
    ''' of the hash.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
      Dim hashCode As Integer
      hashCode = hashCode Xor MyBase.GetHashCode
      hashCode = hashCode Xor _Exchangers.GetHashCode
      hashCode = hashCode Xor _UtilityEfficiency.GetHashCode
      hashCode = hashCode Xor _FuelType.GetHashCode
      Return hashCode
    End Function

    ''' <summary>
    ''' Return the heat absorbed 
    ''' </summary>
    ''' <param name="exchangerName">The exchanger name from we want the absorbed heat</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetExchangerEnergy(exchangerName As String) As HeatLoad

      ' Looks up by name; an unknown name returns HeatLoad.Null rather than raising.
      Dim exchanger As LinkedListNode(Of AHRExchanger) = Exchangers.Find(exchangerName)
      If exchanger Is Nothing Then Return HeatLoad.Null()

      ' A hot utility exchanger reports the utility energy it consumes, while every other
      ' exchanger reports the heat it recovered.
      If TypeOf exchanger.Value Is HotUtilityExchanger Then
        Return DirectCast(exchanger.Value, HotUtilityExchanger).HotUtilityConsumption
      End If
      Return exchanger.Value.HeatRecovered

    End Function

    Public Overridable Function GetExchangerEnergy(exchangerId As Guid) As HeatLoad

      Dim exchanger As LinkedListNode(Of AHRExchanger) = Exchangers.Find(exchangerId)
      If exchanger Is Nothing Then Return HeatLoad.Null()

      If TypeOf exchanger.Value Is HotUtilityExchanger Then
        Return DirectCast(exchanger.Value, HotUtilityExchanger).HotUtilityConsumption
      End If

      Return exchanger.Value.HeatRecovered

    End Function

    ''' <summary>
    ''' The inlet of an exchanger is the cold-side outlet of the one before it, or the stream inlet
    ''' for the first. Example: inlet 15, A ends at 60, so B's inlet is 60 and A's is 15.
    ''' Decimal.MaxValue marks an exchanger not in the list.
    ''' </summary>
    Public Overridable Function GetExchangerTin(exchanger As AHRExchanger) As Temperature

      Dim pickedExchanger As LinkedListNode(Of AHRExchanger) = _Exchangers.Find(exchanger)

      If pickedExchanger Is Nothing Then Return New Temperature(Decimal.MaxValue)
      If pickedExchanger.Previous Is Nothing Then Return InitialTemperature
      Return pickedExchanger.Previous.Value.ColdSide.FinalTemperature

    End Function

    ''' <summary>
    ''' Finds the node by name and then defers to the object overload, which searches the list
    ''' again.
    ''' </summary>
    Public Overridable Function GetExchangerTin(exchangerName As String) As Temperature

      Dim pickedExchanger As LinkedListNode(Of AHRExchanger) = _Exchangers.Find(exchangerName)

      If pickedExchanger Is Nothing Then Return New Temperature(Decimal.MaxValue)
      Return GetExchangerTin(pickedExchanger.Value)

    End Function

    Public Overridable Function GetExchangerTin(exchangerId As Guid) As Temperature

      Dim pickedExchanger As LinkedListNode(Of AHRExchanger) = _Exchangers.Find(exchangerId)

      If pickedExchanger Is Nothing Then Return New Temperature(Decimal.MaxValue)
      Return GetExchangerTin(pickedExchanger.Value)

    End Function

    ''' <summary>
    ''' An empty list falls back to the stream's own flow; otherwise the last cold side's flow is
    ''' used, which UpdateStream may have raised with economizer flows.
    ''' </summary>
    Public Overridable Function GetLastExchangerFlow() As MassFlow
      If Exchangers.Last Is Nothing OrElse Exchangers.Last.Value Is Nothing Then Return FlowRate
      Return Exchangers.Last.Value.ColdSide.FlowRate
    End Function

    Public Overridable Function GetLastExchangerSubstance() As ASubstance
      If Exchangers.Last Is Nothing OrElse Exchangers.Last.Value Is Nothing Then Return Substance
      Return Exchangers.Last.Value.ColdSide.Substance
    End Function

    ''' <summary>
    ''' Gives the flow entering the exchanger: the stream flow for the first one, the previous cold
    ''' side's flow otherwise, and Decimal.MaxValue when the id is not in the list. UpdateStream
    ''' starts its flow sum from this value.
    ''' </summary>
    Public Overridable Function GetPreviousExchangerFlow(exchangerId As Guid) As MassFlow

      Dim pickedExchanger As LinkedListNode(Of AHRExchanger) = _Exchangers.Find(exchangerId)

      If pickedExchanger Is Nothing Then Return New MassFlow(Decimal.MaxValue)
      If pickedExchanger.Previous Is Nothing Then Return FlowRate
      Return pickedExchanger.Previous.Value.ColdSide.FlowRate
    End Function

    ''' <summary>
    ''' Same chaining as GetExchangerTin, but it uses the previous exchanger's
    ''' GetValidatedTemperatureOut instead of its raw final temperature.
    ''' </summary>
    Public Overridable Function GetValidatedExchangerTin(exchangerName As String) As Temperature

      Dim pickedExchanger As LinkedListNode(Of AHRExchanger) = _Exchangers.Find(exchangerName)

      If pickedExchanger Is Nothing Then Return New Temperature(Decimal.MaxValue)
      If pickedExchanger.Previous Is Nothing Then Return InitialTemperature
      Return pickedExchanger.Previous.Value.GetValidatedTemperatureOut
    End Function


    Public Overridable Function HeatRecovered() As HeatLoad
      Try
        ' An invalid exchanger set returns the Decimal.MaxValue sentinel instead of a partial sum.
        If ExchangersAreValid() = False Then
          Return New HeatLoad(Decimal.MaxValue)
        End If
        ' Every addition is made in kilowatts, so exchangers holding other units are converted
        ' before they are summed.
        Dim heatRecoveredUnit As HeatLoad.Unit = TryCast(UnitUtil.SymbolToUnit(HeatLoad.Unit.KiloWatt.Symbol, HeatLoad.Unit.BaseUnit), HeatLoad.Unit)
        Dim heatRecoveredInStream As New HeatLoad(0, heatRecoveredUnit)
        For Each exchanger As AHRExchanger In Exchangers
          ' Values that are not valid numbers are skipped. Example: 100 kW, an invalid value and
          ' 50 kW give 150 kW.
          If UnitUtil.IsValidNumber(exchanger.HeatRecovered) Then
            ' Returns the cumulative heat recovered.
            heatRecoveredInStream = New HeatLoad(heatRecoveredInStream.Value(heatRecoveredUnit) + exchanger.HeatRecovered.Value(heatRecoveredUnit), heatRecoveredUnit)
          End If
        Next
        Return heatRecoveredInStream
      Catch ex As ArithmeticException
        ExceptionAppend(ex)
        Return New HeatLoad(Decimal.MaxValue)
      End Try
    End Function


    ''' <summary>
    ''' Sums in kilowatts the consumption of hot utility exchangers only, skipping values that are
    ''' not valid numbers; an empty list gives 0 kW.
    ''' </summary>
    Public Function HotUtilityUsage() As HeatLoad
      Dim hotUtilityConsumption As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      Dim node As LinkedListNode(Of AHRExchanger) = Exchangers.First
      While node IsNot Nothing
        If TypeOf node.Value Is HotUtilityExchanger Then
          If UnitUtil.IsValidNumber(DirectCast(node.Value, HotUtilityExchanger).HotUtilityConsumption) Then
            hotUtilityConsumption = hotUtilityConsumption.Add(DirectCast(node.Value, HotUtilityExchanger).HotUtilityConsumption)
          End If
        End If
        node = node.Next
      End While
      Return hotUtilityConsumption
    End Function

    ''' <summary>
    ''' Expects at least one exchanger, because the first exchanger's cold-side inlet is read before
    ''' the loop.
    ''' </summary>
    Public Function HotUtilityUsageWithoutRecup() As HeatLoad
      Dim hotUtilityConsumption As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      Dim node As LinkedListNode(Of AHRExchanger) = Exchangers.First
      Dim nodum As LinkedListNode(Of AHRExchanger) = Exchangers.First
      ' The first exchanger's inlet is the common lower temperature for every utility exchanger's
      ' load.
      Dim tHeatRequired As Temperature = node.Value.ColdSide.InitialTemperature
      While nodum IsNot Nothing
        If TypeOf nodum.Value Is HotUtilityExchanger Then
          If UnitUtil.IsValidNumber(DirectCast(nodum.Value, HotUtilityExchanger).HotUtilityConsumption) Then
            ' Uses the utility exchanger's own outlet as the other bound, so the load covers
            ' everything from the stream start up to that outlet.
            Dim tHeatAvailable As Temperature = DirectCast(nodum.Value, HotUtilityExchanger).ColdSide.FinalTemperature

            hotUtilityConsumption = hotUtilityConsumption.Add(DirectCast(nodum.Value, HotUtilityExchanger).ColdSideHeatLoad(tHeatAvailable, tHeatRequired))
          End If
        End If
        nodum = nodum.Next
      End While
      Return hotUtilityConsumption
    End Function

    Public Function HotUtilityUsageWithRecup() As HeatLoad
      Dim hotUtilityConsumption As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
      Dim node As LinkedListNode(Of AHRExchanger) = Exchangers.First
      Dim nodum As LinkedListNode(Of AHRExchanger) = Exchangers.First
      ' Same walk as HotUtilityUsageWithoutRecup, and it also needs at least one exchanger.
      Dim tHeatRequired As Temperature = node.Value.ColdSide.InitialTemperature
      While nodum IsNot Nothing
        If TypeOf nodum.Value Is HotUtilityExchanger Then
          If UnitUtil.IsValidNumber(DirectCast(nodum.Value, HotUtilityExchanger).HotUtilityConsumption) Then
            ' This variant passes the utility exchanger's own cold-side inlet instead of its
            ' outlet to ColdSideHeatLoad.
            Dim tHeatAvailable As Temperature = DirectCast(nodum.Value, HotUtilityExchanger).ColdSide.InitialTemperature

            hotUtilityConsumption = hotUtilityConsumption.Add(DirectCast(nodum.Value, HotUtilityExchanger).ColdSideHeatLoad(tHeatAvailable, tHeatRequired))
          End If
        End If
        nodum = nodum.Next
      End While
      Return hotUtilityConsumption
    End Function
    ''' <summary>
    ''' Check if THIS LAST stream is subject to a mix of streams,
    ''' no matter if the exchanger Name is for any reason inconsistent 
    ''' </summary>
    ''' <param name="streamName">the stream in question being mixed</param>
    ''' <returns>True if the stream in parameter is on of the mixing in this stream to control</returns>
    ''' <remarks></remarks>
    Public Function IsResultingFromAMixOf(streamName As String) As Boolean
      ' Only MixedExchanger entries are inspected; the match is on the stream names each mixer
      ' lists, not on exchanger names.
      For Each exchanger As AHRExchanger In Exchangers
        Dim test As MixedExchanger = TryCast(exchanger, MixedExchanger)
        If test IsNot Nothing Then
          If test.StreamNames.Contains(streamName) Then Return True
        End If
      Next
      Return False
    End Function

    Default Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
      Get
        ' Returns an error message for the column; ValidateEquipment treats a null or empty string
        ' as no error. Names other than the two utility properties go to the base indexer.
        Select Case columnName
          Case UtilityEfficiencyPropertyName
            Return UtilityEfficiencyRule.GetValidator().ValidateError(Me)
          Case UtilityOperatingHoursName
            Return UtilityOperatingHoursRule.GetValidator().ValidateError(Me)
          Case Else
            Return MyBase.Item(columnName)
        End Select
      End Get
    End Property

    ''' <summary>
    ''' Update the references elements of model in itself to give the same access in controller
    ''' </summary>
    ''' <param name="controllerAccessor">The nested updater class in heatRecoveryController</param>
    Public Overridable Sub UpdateStream(controllerAccessor As Tunnel.IHRModelToControllerTunnel, getHeatRecoveryStreamDelegate As HeatRecoveryDelegates.GetHeatRecoveryStreamDelegate, isProposed As Boolean)
      ' A Nothing accessor leaves the stream untouched, and IsUpdating is never set.
      If controllerAccessor Is Nothing Then Return
      IsUpdating = True
      ' Swapped temperatures are settled first, so the final temperature read from the last
      ' exchanger below already reflects the swap.
      UpdateSwappedExchangers()
      InitialTemperature = controllerAccessor.GetStreamInitialTemperature(Me, isProposed)
      FlowRate = controllerAccessor.CalculateStreamFlowrate(Me, isProposed)
      StreamType = controllerAccessor.GetStreamType(Me, isProposed)
      Substance = controllerAccessor.GetStreamSubstance(Me, isProposed)


      ' Clones keep the stream's own FlowRate and Substance objects from being handed to the first
      ' exchanger.
      Dim flowRateWorkingVariable As MassFlow = FlowRate.Clone
      Dim substanceWorkingVariable As ASubstance = Substance.Clone
      ' When the last node exists but holds Nothing, FinalTemperature is left as it was.
      If Exchangers.Last IsNot Nothing AndAlso Exchangers.Last.Value IsNot Nothing Then
        FinalTemperature = Exchangers.Last.Value.ColdSide.FinalTemperature.Clone
      ElseIf Exchangers.Last Is Nothing Then
        FinalTemperature = InitialTemperature.Clone
      End If
      For Each Exchanger As AHRExchanger In Exchangers
        ' Each exchanger receives the flow and substance leaving the previous one, carried in the
        ' working variables updated at the end of the loop.
        Exchanger.ColdSide.FlowRate = flowRateWorkingVariable
        Exchanger.ColdSide.Substance = substanceWorkingVariable

        If TypeOf Exchanger Is EquipmentExchanger Then

          Dim hotEquipExchanger As EquipmentExchanger = DirectCast(Exchanger, EquipmentExchanger)
          ' The sum starts from the flow entering this exchanger and grows by the economizer's own
          ' flow below.
          Dim extraFlowSum As MassFlow = GetPreviousExchangerFlow(Exchanger.GUID)
          If TypeOf hotEquipExchanger.Equipment Is IHeatRecoveryEquipment Then
            Dim equipment As IHeatRecoveryEquipment = DirectCast(hotEquipExchanger.Equipment, IHeatRecoveryEquipment)
            equipment.StreamName = Name
            If TypeOf hotEquipExchanger.Equipment Is Boiler_Room.Economizer_System.IEconomizer Then
              ' The economizer is fetched again from the controller by name for the chosen case,
              ' instead of using the instance held by the exchanger.
              Dim checkEcon As Boiler_Room.Economizer_System.IEconomizer = controllerAccessor.GetHeatingEquipment(hotEquipExchanger.Equipment.Name, isProposed)
              If checkEcon IsNot Nothing Then
                If checkEcon.EconomizerType = Boiler_Room.Economizer_System.enumEconomizerType.DirectContact Then
                  ' A direct contact economizer's outlet is set to the controller's maximum
                  ' temperature for this stream and exchanger.
                  Exchanger.ColdSide.FinalTemperature = controllerAccessor.CalculateMaxTemperature(Name, Exchanger.Name, isProposed)
                End If
              End If
              If checkEcon IsNot Nothing Then
                ' Adding the economizer flow also raises the flow of every later exchanger,
                ' through the working variable. Example: 10 kg/s entering plus 2 kg/s of
                ' economizer flow gives 12 kg/s here and downstream.
                extraFlowSum = extraFlowSum.Add(checkEcon.StreamFlowrate)
                Exchanger.ColdSide.FlowRate = extraFlowSum.Clone
              End If
            End If
          End If
          ' With no economizer, extraFlowSum is just the entering flow.
          hotEquipExchanger.UpdateExchanger(isProposed, extraFlowSum, controllerAccessor)

        ElseIf TypeOf Exchanger Is NonEquipmentExchanger Then
        ElseIf TypeOf Exchanger Is IOExchanger Then
          Dim IOexch As IOExchanger = DirectCast(Exchanger, IOExchanger)
          IOexch.UpdateExchanger(Substance.Cp.Clone, getHeatRecoveryStreamDelegate)
          'Heat recovery the mixed exchanger has got different inlet and outlet in the stream definition
          '  While the heat recovery stream it self hase equalities. So it must be updated.
          If TypeOf Exchanger Is MixedExchanger And Exchanger.Equals(Exchangers.First.Value) Then
            InitialTemperature = Exchanger.ColdSide.FinalTemperature.Clone
            FlowRate = Exchanger.ColdSide.FlowRate.Clone
            Substance = Exchanger.ColdSide.Substance.Clone
          End If
        End If
        ' Cloned so the next exchanger gets its own objects rather than this cold side's.
        flowRateWorkingVariable = Exchanger.ColdSide.FlowRate.Clone
        substanceWorkingVariable = Exchanger.ColdSide.Substance.Clone
      Next
      ' Read again because the exchanger updates above may have moved the last outlet temperature.
      If Exchangers.Last IsNot Nothing AndAlso Exchangers.Last.Value IsNot Nothing Then
        FinalTemperature = Exchangers.Last.Value.ColdSide.FinalTemperature.Clone
      End If
      IsUpdating = False
    End Sub


    ''' <summary>
    ''' Gives every exchanger the stream inlet as its minimum inlet and the stream outlet as its
    ''' maximum outlet, and chains inlets: the first gets the stream inlet, each other gets the
    ''' previous outlet. A value is assigned only when it differs.
    ''' </summary>
    Private Sub UpdateTemperaturesOfEachExchangers()

      For Each exch As AHRExchanger In Exchangers
        If Not exch.ColdSide.MinInitialTemperature.Equals(InitialTemperature) Then
          exch.ColdSide.MinInitialTemperature = InitialTemperature.Clone
        End If
        If Not exch.ColdSide.MaxFinalTemperature.Equals(FinalTemperature) Then
          exch.ColdSide.MaxFinalTemperature = FinalTemperature.Clone
        End If
        If exch.Previous Is Nothing Then
          If Not exch.ColdSide.InitialTemperature.Equals(Me.InitialTemperature) Then
            exch.ColdSide.InitialTemperature = Me.InitialTemperature.Clone
          End If
        Else
          If Not exch.ColdSide.InitialTemperature.Equals(exch.Previous.ColdSide.FinalTemperature) Then
            exch.ColdSide.InitialTemperature = exch.Previous.ColdSide.FinalTemperature.Clone
          End If
        End If
      Next
    End Sub

    ''' <summary>
    ''' Takes the first two exchangers flagged JustBeenSwapped, in list order, and exchanges their
    ''' outlet temperatures; with fewer than two flags nothing changes, and any further flagged
    ''' exchangers are ignored.
    ''' </summary>
    Private Sub UpdateSwappedExchangers()
      Dim firstExchanger As AHRExchanger = Nothing
      Dim secondExchanger As AHRExchanger = Nothing
      For Each exchanger As AHRExchanger In Exchangers
        If exchanger.JustBeenSwapped Then
          If firstExchanger Is Nothing Then
            firstExchanger = exchanger
          ElseIf secondExchanger Is Nothing Then
            secondExchanger = exchanger
          End If
        End If
      Next
      If firstExchanger Is Nothing Or secondExchanger Is Nothing Then Return

      ' Both outlets are cloned before either is written, so the second assignment does not read
      ' the already overwritten value.
      Dim tempFirst As Temperature = firstExchanger.ColdSide.FinalTemperature.Clone
      Dim tempSecond As Temperature = secondExchanger.ColdSide.FinalTemperature.Clone
      ' BE CAREFUL: if the stream is changed
      If TypeOf firstExchanger Is NonEquipmentExchanger Then
        firstExchanger.ColdSide.FinalTemperature = tempSecond.Clone
        firstExchanger.JustBeenSwapped = False
      End If
      If TypeOf secondExchanger Is NonEquipmentExchanger Then
        secondExchanger.ColdSide.FinalTemperature = tempFirst.Clone
        secondExchanger.JustBeenSwapped = False
      End If
    End Sub

    ''' <summary>
    ''' Validate the stream information
    ''' </summary>
    ''' <returns>a stack of validatable item.</returns>
    Public Overrides Function ValidateEquipment(nameSuffix As String, Optional ByVal errorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
      ' The suffix is wrapped before use, so "Proposed" becomes " (Proposed)", and the wrapped
      ' form is what the base and the exchangers receive.
      nameSuffix = " (" & nameSuffix & ")"
      ' Errors already in the caller's stack are counted here, so only items added by this call
      ' decide validity.
      Dim initialStackSize As Integer = 0
      If errorStack IsNot Nothing Then
        initialStackSize = errorStack.Count
      End If
      Dim errorMessage As String = Nothing
      errorStack = MyBase.ValidateEquipment(nameSuffix, errorStack)
      If (errorStack.Count > 0) Then '0 instead of 1 to avoid the empty element
        errorStack.Pop()
      End If
      errorMessage = Item(UtilityEfficiencyPropertyName)
      If Not errorMessage.IsNullOrEmptyString() Then
        errorStack.Push(New ValidationItem(Name & nameSuffix, errorMessage, enumSeverity.Errors, 101))
      End If
      errorMessage = Item(UtilityOperatingHoursName)
      If Not errorMessage.IsNullOrEmptyString() Then
        errorStack.Push(New ValidationItem(Name & nameSuffix, errorMessage, enumSeverity.Errors, -1))
      End If
      ' Exchangers are validated only when the base and the two utility rules added nothing.
      If errorStack.Count = initialStackSize Then
        errorStack = ValidateExchangers(nameSuffix, errorStack)
        If (errorStack.Count > 0) Then '0 instead of 1 to avoid the empty element
          errorStack.Pop()
        End If
      End If

      ' Valid only when, after the trailing items are popped, the stack is back to its starting
      ' size.
      If errorStack.Count = initialStackSize Then
        IsValid = True
      Else
        IsValid = False
      End If
      ' The name-only item is pushed whether the stream is valid or not, and callers pop it as
      ' this method does at the two Pop calls above.
      errorStack.Push(New ValidationItem(Name & nameSuffix))
      Return errorStack
    End Function

    ''' <summary>
    ''' Stops at the first exchanger that adds items to the stack. The water rule marks the stream
    ''' invalid with an info item but lets the walk go on.
    ''' </summary>
    Private Function ValidateExchangers(nameSuffix As String, Optional ByVal errorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
      If errorStack Is Nothing Then errorStack = New Stack(Of ValidationItem)
      Dim currentNode As LinkedListNode(Of AHRExchanger) = _Exchangers.First
      Dim initialSize As Integer = 0
      While currentNode IsNot Nothing
        initialSize = errorStack.Count
        errorStack = currentNode.Value.ValidateEquipment(Name & nameSuffix, errorStack)
        If Not errorStack.Count.Equals(initialSize) Then
          IsValid = False
          'This is an invalid stream
          'therefore we dont need to go further in the validation.
          Exit While
        End If
        If TypeOf currentNode.Value Is EquipmentExchanger Then
          Dim pickedEquipExchanger As EquipmentExchanger = DirectCast(currentNode.Value, EquipmentExchanger)
          If TypeOf pickedEquipExchanger.Equipment Is Boiler_Room.Economizer_System.IDirectEconomizer Then
            If Not DirectCast(pickedEquipExchanger.Equipment, Boiler_Room.Economizer_System.IDirectEconomizer).HasLoop Then
              ' The check uses the stream's Substance, not the exchanger's, against the
              ' inventory's liquid water.
              If Not Substance.Equals(Water) Then
                errorStack.Push(New ValidationItem(Name & nameSuffix, ResourcesUtil.GetString(STR_DIRECT_ECONOMIZER_NO_LOOP_NEED_WATER), enumSeverity.Infos, BaseFramework.BaseEquipmentType.HEAT_RECOVERY_STREAM))
                IsValid = False
              End If
            End If
          End If
        End If
        currentNode = currentNode.Next
      End While
      errorStack.Push(New ValidationItem(Name & nameSuffix))
      Return errorStack

    End Function
#End Region
#Region "XML Serialization"


    Public Overrides Sub ReadXml(reader As System.Xml.XmlReader)
      Dim startElement As String = reader.Name
      Dim doRead As Boolean = True
      ' doRead is always True at this point, so the reader always steps off the element it started
      ' on.
      If doRead Then reader.Read()
      ' After that Read, the reader sits on the inner HeatRecoveryStream element that WriteXml
      ' opens, which carries the xsitype attribute.
      If reader.HasAttributes Then
        _XsiType = reader.GetAttribute(STR_XSITYPE)
        reader.Read()
      End If
      While Not reader.EOF
        Select Case reader.NodeType
          Case XmlNodeType.Element
            Select Case reader.Name
              Case STR_ASTREAM
                ' The base reader advances the reader itself, so doRead is cleared to skip the
                ' extra Read at the end of the loop.
                MyBase.ReadXml(reader)
                doRead = False
              Case STR_EXCHANGERS
                ' Steps inside the Exchangers element that WriteXml writes, onto the serializer's
                ' own root element.
                reader.Read()
                Dim Serializer As New XmlSerializer(GetType(Exchangers))
                _Exchangers = Serializer.Deserialize(reader)
                ' The collection was replaced, so the change handler must be attached to the new
                ' one.
                AddEventHandlers()
                doRead = True
              Case STR_FUELTYPE
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  ' WriteXml stores the fuel by its name.
                  If reader.HasValue Then _FuelType = Fuels.SearchFuel(reader.Value)
                  reader.Read()
                End If
                doRead = True
              Case UtilityEfficiencyPropertyName
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  ' Decimal.TryParse sets the value to zero when the text cannot be parsed.
                  If reader.HasValue Then Decimal.TryParse(reader.Value, _UtilityEfficiency)
                  reader.Read()
                End If
                doRead = True
              ' UtilityOperatingHours has no case here, matching WriteXml, so it keeps its
              ' constructor value.
              Case STR_MAKEUPPERCENTAGE ' For version retro-compatility
                If Not reader.IsEmptyElement Then
                  reader.Read()
                  If reader.HasValue Then Decimal.TryParse(reader.Value, _SuperClassMakeUpPercentage)
                  reader.Read()
                End If
                doRead = True
            End Select
        End Select
        ' Elements with no case are passed over one node at a time through this Read.
        If doRead Then reader.Read()
        If Not doRead Then doRead = True
        ' Reaching a node named like the element ReadXml started on ends the loop, and the two
        ' Reads move past it before control returns.
        If reader.Name = startElement Then
          reader.Read()
          reader.Read()
          Exit While
        End If
      End While
    End Sub

    ''' <summary>
    ''' Everything sits inside a HeatRecoveryStream element: the base content, the exchangers in
    ''' their own element, the fuel name, the efficiency, and the make-up percentage for feedwater
    ''' streams only.
    ''' </summary>
    Public Overrides Sub WriteXml(writer As System.Xml.XmlWriter)
      writer.WriteStartElement(STR_HEATRECOVERYSTREAM)
      writer.WriteAttributeString(STR_XSITYPE, _XsiType)
      MyBase.WriteXml(writer)

      writer.WriteStartElement(STR_EXCHANGERS)
      Dim exchangersSerializer As New XmlSerializer(GetType(Exchangers))
      exchangersSerializer.Serialize(writer, _Exchangers)
      writer.WriteEndElement()

      writer.WriteStartElement(STR_FUELTYPE)
      writer.WriteValue(_FuelType.ToString)
      writer.WriteEndElement()

      writer.WriteStartElement(UtilityEfficiencyPropertyName)
      writer.WriteValue(_UtilityEfficiency)
      writer.WriteEndElement()


      If TypeOf Me Is BoilerStreams.FeedwaterStream Then
        writer.WriteStartElement(STR_MAKEUPPERCENTAGE)
        writer.WriteValue(DirectCast(Me, BoilerStreams.FeedwaterStream).MakeUpPercentage)
        writer.WriteEndElement()
      End If

      writer.WriteEndElement()
    End Sub

#End Region
#Region "Notify Property Changed"
    Public Overrides Sub OnPropertyChanged(ByVal sender As Object,
                                           ByVal e As System.ComponentModel.PropertyChangedEventArgs)
      ' Every change, including those raised by the exchangers collection, re-chains exchanger
      ' temperatures before the notification is forwarded.
      UpdateTemperaturesOfEachExchangers()
      ' Send notification
      MyBase.OnPropertyChanged(sender, e)
    End Sub
    Protected Overrides Sub OnTemperatureChanged()
      MyBase.OnTemperatureChanged()
      ' Runs after the base has handled the change, so the stream's new inlet and outlet are the
      ' ones pushed to the exchangers.
      UpdateTemperaturesOfEachExchangers()
    End Sub
#End Region

    ''' <summary>
    ''' The stream fields whose units the information panel edits, numbered as the unit manager's
    ''' stream fields.
    ''' </summary>
    Public Enum enumStreamField
      ''' <summary>
      ''' The values are taken from enumAStream, so the numbering matches the base stream fields.
      ''' </summary>
      Flowrate = enumAStream.FlowRate
      Substance_Cp = enumAStream.Cp
    End Enum

  End Class
End Namespace
