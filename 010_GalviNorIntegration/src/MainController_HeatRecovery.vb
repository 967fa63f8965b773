' Links heat-recovery streams to the utility controllers (boiler, refrigeration, thermal
' equipment, compression) and keeps each exchanger's NTU calculator in step with those streams.
' Query methods collect exchangers and equipment names from the child controllers. Stream
' accessors create the heat recovery controller on first use, then read its base or proposed
' model. When a stream changes, HeatRecoveryStreamUpdated rebuilds the calculator of each
' exchanger on it and then notifies the utility controllers. The public UpdateNTUCalculator
' resolves the base and proposed NTU equipment and their streams, and the private overload fills
' an NTUCalculator from them, using -1 wherever an input is missing.
#Region "Imports"

Imports GalviNor.Integration.Framework
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework.DevelopmentMode
Imports System.Xml.Serialization

#End Region

Partial Public Class MainController
    Inherits BaseMainController

#Region "Members"

#End Region
#Region "Methods"

    ''' <summary>
    ''' Only children that are AUtilityController contribute, in the order GetAllControllers yields
    ''' them. Other controller kinds are skipped, so with no utility controllers the result is an
    ''' empty list.
    ''' </summary>
    Public Overrides Function GenerateAvailableHeatingEquipments(ByVal IsProposed As Boolean) As List(Of GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger.AHRExchanger)

        Dim ResultList As List(Of GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger.AHRExchanger) = New List(Of GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger.AHRExchanger)()
        Dim UtilityController As AUtilityController

        For Each Controller As AMainControllerChild In GetAllControllers()

            If (TypeOf Controller Is AUtilityController) Then
                UtilityController = DirectCast(Controller, AUtilityController)
                ResultList.AddRange(UtilityController.GenerateAvailableHeatingEquipments(IsProposed))
            End If
        Next

        Return ResultList
    End Function

    ''' <summary>
    ''' Names come from the boiler, refrigeration, thermal equipment and compression controllers in
    ''' that order, and any controller that has not been created is skipped. The OtherHeatRecovery
    ''' label is appended after them, so the list always holds at least that one entry.
    ''' </summary>
    Public Overrides Function GenerateHeatingEquipmentList(ByVal EquipmentName As String, ByVal IsProposed As Boolean) As List(Of String)

        Dim ResultList As List(Of String) = New List(Of String)()

        If (mobjBoilerController IsNot Nothing) Then
            ResultList.AddRange(mobjBoilerController.GenerateUtilityEquipmentList(EquipmentName, IsProposed))
        End If

        If (mobjRefrigerationController IsNot Nothing) Then
            ResultList.AddRange(mobjRefrigerationController.GenerateUtilityEquipmentList(EquipmentName, IsProposed))
        End If

        If (mobjThermalEquipmentController IsNot Nothing) Then
            ResultList.AddRange(mobjThermalEquipmentController.GenerateUtilityEquipmentList(EquipmentName, IsProposed))
        End If

        If (mobjCompressionController IsNot Nothing) Then
            ResultList.AddRange(mobjCompressionController.GenerateUtilityEquipmentList(EquipmentName, IsProposed))
        End If

        'Add hr stream equipments to list
        ResultList.Add(Parser.HeatRecoveryStepToString(Framework.BaseFramework.Parser.enumHeatRecoveryStep.OtherHeatRecovery))

        Return ResultList
    End Function

    ''' <summary>
    ''' The heat recovery controller is created on demand. Unlike GetAllHeatRecoveryStreams, there
    ''' is no Nothing check on the chosen model, so that model must already exist when this is
    ''' called.
    ''' </summary>
    Public Overrides Function GenerateHeatRecoveryStreamsNames(ByVal IsProposed As Boolean) As List(Of String)

        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()

        If (IsProposed = False) Then
            Return mobjHeatRecoveryController.ModelBase.Equipments.NameList()
        Else
            Return mobjHeatRecoveryController.ModelProposed.Equipments.NameList()
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty collection, when the requested model has not been built, so
    ''' callers must check before iterating.
    ''' </summary>
    Public Overrides Function GetAllHeatRecoveryStreams(ByVal IsProposed As Boolean) As GalviNor.Integration.Framework.HeatExchange.Stream.HeatRecoveryStreams

        If (mobjHeatRecoveryController Is Nothing) Then
            InitializeHeatRecoveryController()
        End If

        If (IsProposed = False) Then
            If mobjHeatRecoveryController.ModelBase Is Nothing Then Return Nothing
            Return mobjHeatRecoveryController.ModelBase.Equipments
        Else
            If mobjHeatRecoveryController.ModelProposed Is Nothing Then Return Nothing
            Return mobjHeatRecoveryController.ModelProposed.Equipments
        End If
    End Function

    ''' <summary>
    ''' Lookup by name is delegated to the heat recovery controller, with IsProposed selecting the
    ''' base or proposed model.
    ''' </summary>
    Public Overrides Function GetHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean) As GalviNor.Integration.Framework.HeatExchange.Stream.HeatRecoveryStream

        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()

        Return mobjHeatRecoveryController.GetEquipment(Name, IsProposed)
    End Function

    ''' <summary>
    ''' NTU calculators are refreshed before any utility controller is notified, so the notified
    ''' controllers see calculators already rebuilt from this stream. A Nothing stream skips the
    ''' refresh but is still passed on to the controllers.
    ''' </summary>
    Public Overrides Sub HeatRecoveryStreamUpdated(ByVal Name As String, ByVal Stream As HeatExchange.Stream.HeatRecoveryStream, ByVal IsProposed As Boolean)

        Dim NTUExch_Node As GalviNor.Util.Collections.LinkedListNode(Of HeatExchange.Stream.Exchanger.AHRExchanger)

        'Update NTUCalculators

        If (Stream IsNot Nothing) Then
            ' Walks the stream's linked list of exchangers from First, following Next until it
            ' returns Nothing.
            NTUExch_Node = Stream.Exchangers.First

            While (NTUExch_Node IsNot Nothing)

                ' The exchanger name is the key: the public UpdateNTUCalculator looks it up among
                ' the utility controllers. An exchanger whose name no controller owns is left
                ' without an update and without an error.
                UpdateNTUCalculator(NTUExch_Node.Value.Name)

                NTUExch_Node = NTUExch_Node.Next
            End While
        End If

        For Each Controller As AMainControllerChild In GetAllControllers()

            If (TypeOf Controller Is AUtilityController) Then
                DirectCast(Controller, AUtilityController).OnHeatRecoveryStreamUpdated(Name, Stream, IsProposed)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the division from the named stream only, in the model selected by IsProposed.
    ''' </summary>
    Public Overrides Sub RemoveDivisionFrom(ByVal DivisionName As String, ByVal StreamName As String, ByVal IsProposed As Boolean)
        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
        mobjHeatRecoveryController.RemoveDivisionFrom(DivisionName, StreamName, IsProposed)
    End Sub

    ''' <summary>
    ''' Same as RemoveDivisionFrom, but applied to every stream of the selected model.
    ''' </summary>
    Public Overrides Sub RemoveDivisionFromAllStream(ByVal DivisionName As String, ByVal IsProposed As Boolean)

        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
        mobjHeatRecoveryController.RemoveDivisionFromAllStreams(DivisionName, IsProposed)
    End Sub

    ''' <summary>
    ''' Forwards the rename to the heat recovery controller's RenameStreamDivision for the selected
    ''' model.
    ''' </summary>
    Public Overrides Sub RenameStreamExchanger(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean)

        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
        mobjHeatRecoveryController.RenameStreamDivision(OldName, NewName, IsProposed)
    End Sub

    ''' <summary>
    ''' The name is passed to every utility controller that exists, with the boiler controller last.
    ''' The heat recovery controller is not asked, because streams are shown through
    ''' ShowHeatRecoveryStream.
    ''' </summary>
    Public Overrides Sub ShowHeatRecoveryEquipment(ByVal EquipmentName As String)

        If (mobjRefrigerationController IsNot Nothing) Then
            mobjRefrigerationController.ShowEquipment(EquipmentName)
        End If

        If (mobjThermalEquipmentController IsNot Nothing) Then
            mobjThermalEquipmentController.ShowEquipment(EquipmentName)
        End If

        If (mobjCompressionController IsNot Nothing) Then
            mobjCompressionController.ShowEquipment(EquipmentName)
        End If

        If (mobjBoilerController IsNot Nothing) Then
            mobjBoilerController.ShowEquipment(EquipmentName)
        End If
    End Sub

    ''' <summary>
    ''' Shows the named stream through the heat recovery controller, creating that controller first
    ''' if needed.
    ''' </summary>
    Public Overrides Sub ShowHeatRecoveryStream(ByVal Name As String)

        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
        mobjHeatRecoveryController.ShowEquipment(Name)
    End Sub

    ''' <summary>
    ''' Resolves the name in the chosen model and hands off to the stream overload. DirectCast lets
    ''' a Nothing result through as Nothing but throws if the equipment found is not a
    ''' HeatRecoveryStream.
    ''' </summary>
    Public Overrides Sub UpdateHeatRecoveryStream(ByVal StreamName As String, ByVal IsProposed As Boolean)
        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()

        If (IsProposed = False) Then
            UpdateHeatRecoveryStream(DirectCast(mobjHeatRecoveryController.ModelBase.GetEquipment(StreamName), HeatExchange.Stream.HeatRecoveryStream), IsProposed)
        Else
            UpdateHeatRecoveryStream(DirectCast(mobjHeatRecoveryController.ModelProposed.GetEquipment(StreamName), HeatExchange.Stream.HeatRecoveryStream), IsProposed)
        End If
    End Sub

    ''' <summary>
    ''' The controller is told the utility model changed before UpdateEquipment runs, so the stream
    ''' update works against the refreshed utility data.
    ''' </summary>
    Public Overrides Sub UpdateHeatRecoveryStream(ByVal Stream As HeatExchange.Stream.HeatRecoveryStream, ByVal IsProposed As Boolean)
        If (mobjHeatRecoveryController Is Nothing) Then InitializeHeatRecoveryController()
        mobjHeatRecoveryController.OnUtilityModelChanged()
        mobjHeatRecoveryController.UpdateEquipment(Stream, IsProposed, False)
    End Sub

    ''' <summary>
    ''' Entry point for rebuilding one equipment's NTU calculator. The name is passed through
    ''' SanitizeBlowdownName for the controller and equipment lookups. The unsanitized EquipmentName
    ''' is still what the private overload and the validation logs receive.
    ''' </summary>
    Public Overrides Sub UpdateNTUCalculator(ByVal EquipmentName As String)
        Dim _base_exch As BaseEquipment = Nothing
        Dim _proposed_exch As BaseEquipment = Nothing
        Dim _base_hr_stream As HeatExchange.Stream.HeatRecoveryStream = Nothing
        Dim _proposed_hr_stream As HeatExchange.Stream.HeatRecoveryStream = Nothing
        Dim _utility_controller As IController = Nothing
        Dim _sanitized_equipment_name As String = ""

        _sanitized_equipment_name = BoilerRoomStringFunctions.SanitizeBlowdownName(EquipmentName)
        _utility_controller = FindEquipmentController(_sanitized_equipment_name)

        ' Returns silently when no controller owns the equipment; no calculator is changed and
        ' nothing is logged.
        If (_utility_controller Is Nothing) Then Return


        ' The owning controller must implement IBaseProposedController, or DirectCast throws. Base
        ' equipment may legitimately be Nothing.
        _base_exch = DirectCast(_utility_controller, IBaseProposedController).GetEquipment(_sanitized_equipment_name, False)
        _proposed_exch = DirectCast(_utility_controller, IBaseProposedController).GetEquipment(_sanitized_equipment_name, True)

        ' The calculator lives on the proposed equipment, so without it there is nothing to
        ' update.
        If _proposed_exch Is Nothing Then Return

        ' A blowdown is handled as two separate heat sources, flash and liquid. Each gets its own
        ' calculator, stream lookup and validation, in that order.
        If TypeOf (_proposed_exch) Is Blowdown Then
            ' CType turns a missing base equipment into Nothing, which is why later steps check
            ' _base_bd before using it.
            Dim _base_bd As Blowdown = CType(_base_exch, Blowdown)
            Dim _proposed_bd As Blowdown = CType(_proposed_exch, Blowdown)
            Dim _base_NTU_equip As INTUEquipment = Nothing
            Dim _proposed_NTU_equip As INTUEquipment = Nothing

            ' GetEquipmentNTU is called with True as its last argument for the flash pass, and
            ' again with False for the liquid pass further down.
            _base_NTU_equip = mobjBoilerController.Project.BaseBoilerroom.GetEquipmentNTU(_sanitized_equipment_name, False, True)
            _proposed_NTU_equip = mobjBoilerController.Project.ProposedBoilerroom.GetEquipmentNTU(_sanitized_equipment_name, True, True)

            ' When a blowdown side is missing, its stream stays Nothing, and the overload then
            ' writes -1 into the matching stream fields.
            If _base_bd IsNot Nothing Then _base_hr_stream = GetHeatRecoveryStream(_base_bd.BlowdownFlash.StreamName, False)
            If _proposed_bd IsNot Nothing Then _proposed_hr_stream = GetHeatRecoveryStream(_proposed_bd.BlowdownFlash.StreamName, True)

            ' Is2PhasesHx is False here, so the base stream inlet temperature is read directly
            ' from the stream rather than back-calculated.
            _proposed_bd.BlowdownFlash.NTUCalculator = UpdateNTUCalculator( _
                EquipmentName, _
                _base_NTU_equip, _
                _proposed_NTU_equip, _
                _base_hr_stream, _
                _proposed_hr_stream, _
                False)

            ' Validation runs only when both base and proposed blowdowns exist and both have a
            ' flash stream name. Otherwise the calculator is stored without being validated.
            If _base_bd IsNot Nothing And _proposed_bd IsNot Nothing Then
                If Not UtilModule.IsNullOrEmptyString(_base_bd.BlowdownFlash.StreamName) And Not UtilModule.IsNullOrEmptyString(_proposed_bd.BlowdownFlash.StreamName) Then
                    AddErrorLog(_proposed_bd.BlowdownFlash.NTUCalculator.Validate(EquipmentName))
                End If
            End If

            _base_NTU_equip = mobjBoilerController.Project.BaseBoilerroom.GetEquipmentNTU(_sanitized_equipment_name, False, False)
            _proposed_NTU_equip = mobjBoilerController.Project.ProposedBoilerroom.GetEquipmentNTU(_sanitized_equipment_name, True, False)

            ' The stream variables are reused from the flash pass and overwritten here when the
            ' matching blowdown exists.
            If _base_bd IsNot Nothing Then _base_hr_stream = GetHeatRecoveryStream(_base_bd.BlowdownLiquid.StreamName, False)
            If _proposed_bd IsNot Nothing Then _proposed_hr_stream = GetHeatRecoveryStream(_proposed_bd.BlowdownLiquid.StreamName, True)

            _proposed_bd.BlowdownLiquid.NTUCalculator = UpdateNTUCalculator( _
              EquipmentName, _
              _base_NTU_equip, _
              _proposed_NTU_equip, _
              _base_hr_stream, _
              _proposed_hr_stream, _
              False)

            If _base_bd IsNot Nothing And _proposed_bd IsNot Nothing Then
                If Not UtilModule.IsNullOrEmptyString(_base_bd.BlowdownLiquid.StreamName) And Not UtilModule.IsNullOrEmptyString(_proposed_bd.BlowdownLiquid.StreamName) Then
                    AddErrorLog(_proposed_bd.BlowdownLiquid.NTUCalculator.Validate(EquipmentName))
                End If
            End If
        Else
            Dim _base_NTUEquip As INTUEquipment = Nothing
            Dim _proposed_NTUEquip As INTUEquipment = Nothing

            ' By default the NTU view is the equipment itself, when it implements INTUEquipment.
            If TypeOf _base_exch Is INTUEquipment Then _base_NTUEquip = DirectCast(_base_exch, INTUEquipment)
            If TypeOf _proposed_exch Is INTUEquipment Then _proposed_NTUEquip = DirectCast(_proposed_exch, INTUEquipment)
            ' For boiler-room equipment, this replaces whatever lines above produced with
            ' GetEquipmentNTU results, even Nothing. The lookup here uses the unsanitized name.
            If TypeOf _utility_controller Is BoilerRoomController Then
                _base_NTUEquip = DirectCast(_utility_controller, BoilerRoomController).Project.BaseBoilerroom.GetEquipmentNTU(EquipmentName, False, True)
                _proposed_NTUEquip = DirectCast(_utility_controller, BoilerRoomController).Project.ProposedBoilerroom.GetEquipmentNTU(EquipmentName, True, True)
            End If
            ' Each side's stream is found through its own NTU equipment's StreamName, so base and
            ' proposed may sit on differently named streams.
            If _base_NTUEquip IsNot Nothing Then _base_hr_stream = GetHeatRecoveryStream(_base_NTUEquip.StreamName, False)
            If _proposed_NTUEquip IsNot Nothing Then _proposed_hr_stream = GetHeatRecoveryStream(_proposed_NTUEquip.StreamName, True)

            If _proposed_NTUEquip Is Nothing Then
                ' Nothing can hold a calculator; the missing NTU equipment is logged below.
            ElseIf TypeOf (_proposed_exch) Is Desuperheater Then
                ' A Desuperheater built from the proposed equipment, with Tout set to the T2_SatRC
                ' temperature in Celsius, is what feeds the calculator inputs. The resulting
                ' calculator is still stored on _proposed_NTUEquip.
                Dim _proposed_Desuperheater As INTUEquipment = New Desuperheater(_proposed_exch)
                _proposed_Desuperheater.Tout = New Units.Temperature(CType(_proposed_exch, Desuperheater).T2_SatRC.Value(Units.Temperature.Unit.Celsius), Units.Temperature.Unit.Celsius)
                ' The two-phase flag is True when the base equipment is a Desuperheater or an
                ' Economizer. TypeOf on Nothing yields False, so a missing base gives False.
                _proposed_NTUEquip.NTUCalculator = UpdateNTUCalculator(EquipmentName, _
                    _base_NTUEquip, _
                    _proposed_Desuperheater, _
                    _base_hr_stream, _
                    _proposed_hr_stream, _
                    TypeOf _base_NTUEquip Is Desuperheater Or TypeOf _base_NTUEquip Is Economizer)
            Else
                _proposed_NTUEquip.NTUCalculator = UpdateNTUCalculator(EquipmentName, _
                    _base_NTUEquip, _
                    _proposed_NTUEquip, _
                    _base_hr_stream, _
                    _proposed_hr_stream, _
                    TypeOf _base_NTUEquip Is Desuperheater Or TypeOf _base_NTUEquip Is Economizer)
            End If

            ' Validation needs both sides with non-empty stream names and runs only when
            ' UseNTUMethod is set. If both exist but a stream name is empty, nothing is logged.
            If _base_NTUEquip IsNot Nothing And _proposed_NTUEquip IsNot Nothing Then
                If Not UtilModule.IsNullOrEmptyString(_base_NTUEquip.StreamName) And Not UtilModule.IsNullOrEmptyString(_proposed_NTUEquip.StreamName) Then
                    If _proposed_NTUEquip.UseNTUMethod Then AddErrorLog(_proposed_NTUEquip.NTUCalculator.Validate(EquipmentName))
                End If
            Else
                ' Reached when either side's NTU equipment is missing. A single ValidationItem
                ' naming the equipment is pushed onto a stack, because AddErrorLog takes a stack.
                Dim log As Stack(Of BaseFramework.ValidationItem) = New Stack(Of ValidationItem)

                log.Push(New ValidationItem(EquipmentName, CType(-1, BaseEquipmentType)))

                AddErrorLog(log)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a new calculator from the proposed equipment's current one, then overwrites four
    ''' input groups in order: base equipment, base stream, proposed stream, proposed equipment. Any
    ''' input that cannot be determined is set to -1.
    ''' </summary>
    Private Overloads Function UpdateNTUCalculator(ByVal EquipmentName As String, _
                                         ByVal BaseEquip As HeatExchange.HeatExchanger.NTU.INTUEquipment, _
                                         ByVal ProposedEquip As HeatExchange.HeatExchanger.NTU.INTUEquipment, _
                                         ByVal BaseStream As HeatExchange.Stream.HeatRecoveryStream, _
                                         ByVal ProposedStream As HeatExchange.Stream.HeatRecoveryStream, _
                                         Optional ByVal Is2PhasesHx As Boolean = False) As NTUCalculator

        ' Without proposed equipment, an empty calculator is returned and none of the inputs below
        ' are set.
        If ProposedEquip Is Nothing Then Return New NTUCalculator()

        Dim _NTUCalculator As NTUCalculator = New NTUCalculator(ProposedEquip.NTUCalculator)
        Dim _base_exch As Exchanger.AHRExchanger = Nothing
        Dim _proposed_exch As Exchanger.AHRExchanger = Nothing

        If _NTUCalculator Is Nothing Then _NTUCalculator = New NTUCalculator()
        ' A missing base equipment sets all four of its fields to -1.
        If BaseEquip Is Nothing Then
            _NTUCalculator.BaseEquipTin = New Units.Temperature(-1)
            _NTUCalculator.BaseEquipTout = New Units.Temperature(-1)
            _NTUCalculator.BaseEquipFlowRate = CDec(-1)
            _NTUCalculator.BaseEquipCp = New Units.SpecificHeat(-1)
        Else
            _NTUCalculator.BaseEquipTin = New Units.Temperature(BaseEquip.Tin)
            _NTUCalculator.BaseEquipTout = New Units.Temperature(BaseEquip.Tout)
            _NTUCalculator.BaseEquipFlowRate = BaseEquip.Flowrate
            _NTUCalculator.BaseEquipCp = New Units.SpecificHeat(BaseEquip.Cp)
        End If

        If BaseStream Is Nothing Then
            _NTUCalculator.BaseStreamTin = New Units.Temperature(-1)
            _NTUCalculator.BaseStreamCp = New Units.SpecificHeat(-1)
            _NTUCalculator.BaseStreamFlowRate = CDec(-1)
        Else
            ' If the base stream has no exchanger with this name, BaseStreamFlowRate is never
            ' assigned and keeps whatever the constructor gave it.
            If BaseStream.Exchangers.Contains(EquipmentName) Then _base_exch = BaseStream.Exchangers.Find(EquipmentName).Value

            ' In the condensing two-phase case, the base stream inlet is back-calculated from the
            ' exchanger's cold-side final temperature. VB And is not short-circuiting, so
            ' IsExchangerCondensing runs even when Is2PhasesHx is False.
            If Is2PhasesHx And IsExchangerCondensing(EquipmentName, BaseEquip, BaseStream) Then
                If BaseEquip IsNot Nothing And _base_exch IsNot Nothing Then
                    If UtilModule.AreValidNumbers(BaseEquip.Flowrate) And Units.UnitUtil.AreValidNumbers(_base_exch.ColdSide.FlowRate, _base_exch.ColdSide.FinalTemperature, BaseEquip.Tin, BaseEquip.Tout, BaseEquip.Cp, BaseStream.Substance.Cp) Then
                        ' Guards the division by cold-side flow times stream Cp. A zero or invalid
                        ' product falls back to -1.
                        If UtilModule.IsValidDenominator(_base_exch.ColdSide.FlowRate.Value(Units.MassFlow.Unit.KiloPerSecond) * BaseStream.Substance.Cp.Value(Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then
                            ' Tin equals final temperature minus Q/(m*cp). Example: a 50 kW load,
                            ' 2 kg/s and 4.18 kJ/kgC give a rise of about 5.98 C, so a 60 C final
                            ' temperature yields about 54.02 C.
                            _NTUCalculator.BaseStreamTin = New Units.Temperature(_base_exch.ColdSide.FinalTemperature.Value(Units.Temperature.Unit.Celsius) - ((New Units.HeatLoad(BaseEquip.Flowrate, BaseEquip.Cp, BaseEquip.Tin, BaseEquip.Tout)).Value(Units.HeatLoad.Unit.KiloWatt) / (_base_exch.ColdSide.FlowRate.Value(Units.MassFlow.Unit.KiloPerSecond) * BaseStream.Substance.Cp.Value(Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius))), Units.Temperature.Unit.Celsius)
                        Else
                            _NTUCalculator.BaseStreamTin = New Units.Temperature(-1)
                        End If
                    Else
                        _NTUCalculator.BaseStreamTin = New Units.Temperature(-1)
                    End If
                Else
                    _NTUCalculator.BaseStreamTin = New Units.Temperature(-1)
                End If
            Else
                ' Otherwise the inlet temperature seen by this exchanger comes from the stream
                ' itself.
                _NTUCalculator.BaseStreamTin = BaseStream.GetExchangerTin(EquipmentName)
            End If

            ' Cp is cloned, so later changes on the calculator's copy do not reach the stream's
            ' substance.
            _NTUCalculator.BaseStreamCp = BaseStream.Substance.Cp.Clone()

            If _base_exch IsNot Nothing Then _NTUCalculator.BaseStreamFlowRate = _base_exch.ColdSide.FlowRate.Value(Units.MassFlow.Unit.KiloPerSecond)
        End If

        If ProposedStream Is Nothing Then
            _NTUCalculator.ProposedStreamTin = New Units.Temperature(-1)
            _NTUCalculator.ProposedStreamCp = New Units.SpecificHeat(-1)
            _NTUCalculator.ProposedStreamFlowRate = CDec(-1)
        Else
            ' Same name lookup as on the base side; a missing exchanger leaves
            ' ProposedStreamFlowRate unassigned.
            If ProposedStream.Exchangers.Contains(EquipmentName) Then _proposed_exch = ProposedStream.Exchangers.Find(EquipmentName).Value

            _NTUCalculator.ProposedStreamTin = ProposedStream.GetExchangerTin(EquipmentName)
            _NTUCalculator.ProposedStreamCp = ProposedStream.Substance.Cp.Clone()

            If _proposed_exch IsNot Nothing Then _NTUCalculator.ProposedStreamFlowRate = _proposed_exch.ColdSide.FlowRate.Value(Units.MassFlow.Unit.KiloPerSecond)

            If UtilModule.AreValidNumbers(_NTUCalculator.ProposedStreamFlowRate, _NTUCalculator.ProposedStreamTin.Value(Units.Temperature.Unit.Celsius), ProposedEquip.Flowrate) And Units.UnitUtil.AreValidNumbers(ProposedStream.FinalTemperature, ProposedEquip.Cp, ProposedStream.Substance.Cp, ProposedEquip.Tin, ProposedEquip.Tout) Then
                ' Picks the heat load side. If the stream's final temperature is above the
                ' equipment inlet, say 70 C against 65 C, the equipment-side load is used.
                ' Otherwise the load comes from the stream's flow and Cp between its inlet and
                ' final temperatures.
                If ProposedEquip IsNot Nothing AndAlso ProposedStream.FinalTemperature > ProposedEquip.Tin Then
                    _NTUCalculator.ProposedQStream = (New Units.HeatLoad(ProposedEquip.Flowrate, ProposedEquip.Cp, ProposedEquip.Tin, ProposedEquip.Tout)).Value(Units.HeatLoad.Unit.KiloWatt)
                Else
                    _NTUCalculator.ProposedQStream = (New Units.HeatLoad(_NTUCalculator.ProposedStreamFlowRate, ProposedStream.Substance.Cp, ProposedStream.FinalTemperature, _NTUCalculator.ProposedStreamTin)).Value(Units.HeatLoad.Unit.KiloWatt)
                End If
            Else
                ' -1 marks the proposed stream load as unknown when any input failed the validity
                ' checks.
                _NTUCalculator.ProposedQStream = -1
            End If
        End If

        ' The proposed equipment fields are written last and unconditionally, so they always
        ' reflect ProposedEquip whatever happened on the stream side.
        _NTUCalculator.ProposedEquipTin = New Units.Temperature(ProposedEquip.Tin)
        _NTUCalculator.ProposedEquipTout = New Units.Temperature(ProposedEquip.Tout)

        _NTUCalculator.ProposedEquipFlowRate = ProposedEquip.Flowrate
        _NTUCalculator.ProposedEquipCp = New Units.SpecificHeat(ProposedEquip.Cp)
        _NTUCalculator.CanCondense = ProposedEquip.CanCondense

        Return _NTUCalculator
    End Function

#End Region

End Class
