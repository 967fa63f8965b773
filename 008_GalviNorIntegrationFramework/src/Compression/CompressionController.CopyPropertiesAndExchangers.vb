' Manages the compression utility's base and proposed models: it copies whole models or single
' compressors between them, reads compressor values and results, recalculates and validates all
' equipment, refreshes open cooling-system forms, and builds heat-exchanger records for heat
' recovery. The methods share the base model, the proposed model, the main controller, and the
' direct-extraction flag that is read while building compressor exchangers. Validation assigns the
' current heat recovery streams to each room before it recalculates. Exchanger generation adds
' compressor-stage exchangers first, then cooling-system exchangers. IsStageNotLinked decides
' which stages get their own unmatched exchanger and which are left to their cooling system's
' stream.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.Boiler
Imports GalviNor.Integration.Framework.Co_Generation
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatPump
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Compression

    Partial Public Class CompressionController
        Inherits AComplexUtilityController
        Implements ICompressionResultsBuilderToControllerTunnel

#Region "Constants"
#End Region 'Constants

        ''' <summary>
        ''' Rebuilds the base model from the proposed one, rewires the open forms to it, optionally
        ''' copies the proposed heat recovery streams to the base case, and then raises the
        ''' tree-changed and copy events.
        ''' </summary>
        Public Overrides Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean)
            ' Event handlers stay detached while the old base model is disposed and replaced, and
            ' are added back only once the new model exists.
            RemoveEventHandlers()
            'Clean Base Model
            If TypeOf (mobjModelBase) Is IDisposable Then
                DirectCast(mobjModelBase, IDisposable).Dispose()
            End If
            mobjModelBase = Nothing

            ' The new base model is constructed from the proposed model. It then gets the
            ' base-case (False) heat recovery streams, not the proposed ones.
            mobjModelBase = New CompressionModel(mobjModelProposed, Me)
            DirectCast(mobjModelBase.Room, CompressionRoom).Streams = _MainController.GetAllHeatRecoveryStreams(False)
            ' A copied base model must not compute relative to the base case, so the flag is
            ' cleared on every compressor. Equipment that is not a Compressor is left untouched.
            For Each BaseEquip As BaseEquipment In mobjModelBase.Equipments
                Dim compress As Compressor = TryCast(BaseEquip, Compressor)
                If compress Is Nothing Then
                    '
                Else
                    If compress.IsCalculBasedOnBaseCase Then
                        compress.IsCalculBasedOnBaseCase = False
                    End If
                End If
            Next
            For Each BaseEquip As BaseEquipment In mobjModelBase.Equipments
                Dim compress As Compressor = TryCast(BaseEquip, Compressor)
                If compress Is Nothing Then
                    '
                Else
                    If compress.IsCalculBasedOnBaseCase Then
                        compress.IsCalculBasedOnBaseCase = False
                    End If
                End If
            Next
            ' Handlers are reattached before the forms are refreshed and before any events are
            ' raised.
            AddEventHandlers()
            'Loop through all forms and refresh the model
            For Each ctrl As TD.SandDock.DockControl In OpenDockControls()
                If TypeOf ctrl Is TD.SandDock.TabbedDocument Then
                    Dim frm As TD.SandDock.TabbedDocument = DirectCast(ctrl, TD.SandDock.TabbedDocument)
                    For Each subControl As Control In frm.Controls
                        ' Only compression forms are inspected. A form can be both an equipment
                        ' form and a results form, so both checks run.
                        If TypeOf subControl Is ICompressionForm Then
                            If TypeOf subControl Is AEquipmentForm Then
                                Dim EquipForm As AEquipmentForm = DirectCast(subControl, AEquipmentForm)
                                ' An equipment form with no proposed equipment closes its whole
                                ' tabbed document. Exit For stops the scan of that document's
                                ' controls once it is closed.
                                If EquipForm.EquipmentProposed Is Nothing Then
                                    frm.Close()
                                    Exit For
                                End If
                            End If
                            If TypeOf subControl Is AResultsForm Then
                                ' Results forms keep a reference to the base model, so they are
                                ' pointed at the newly built instance.
                                DirectCast(subControl, AResultsForm).ModelBase = mobjModelBase
                            End If
                        End If
                    Next
                End If
            Next
            If CopyHeatRecovery Then
                'Only Copy Hr if CopyHeatRecovery is true

                Dim lstProposedHRStreamNames As List(Of String) = DirectCast(mobjModelProposed.Room, CompressionRoom).GetHeatRecoveryStreamNames
                For Each strHRStreamName As String In lstProposedHRStreamNames
                    _MainController.CopyStreamProposedToBase(strHRStreamName)
                Next
            End If

            ' Listeners are notified only after the models, forms and streams are all updated.
            RaiseControllerTreeChanged()
            RaiseEvent CopyProposedToBaseOccur()

        End Sub

        ''' <summary>
        ''' After the base class copies the equipment, a compressor in the proposed model is
        ''' replaced by a clone flagged to compute from the base case. Other equipment types end at
        ''' the base copy.
        ''' </summary>
        Public Overrides Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
            MyBase.CopyEquipmentBaseToProposed(EquipmentName, isBulkCopying)
            Dim orgCompressor As Compressor = TryCast(mobjModelProposed.Equipments.Find(EquipmentName), Compressor)
            If orgCompressor Is Nothing Then
                Exit Sub
            Else
                ' The clone is flagged and passed to UpdateEquipment with True, so the proposed
                ' compressor is updated instead of being edited in place.
                Dim coolWaterCompressor As Compressor = DirectCast(orgCompressor.Clone, Compressor)
                coolWaterCompressor.IsCalculBasedOnBaseCase = True
                UpdateEquipment(coolWaterCompressor, True)
            End If
        End Sub

        ''' <summary>
        ''' Mirror of CopyEquipmentBaseToProposed: the compressor now in the base model is replaced
        ''' by a clone whose base-case flag is cleared, and it is updated with False.
        ''' </summary>
        Public Overrides Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
            MyBase.CopyEquipmentProposedToBase(EquipmentName, isBulkCopying)
            Dim orgCompressor As Compressor = TryCast(mobjModelBase.Equipments.Find(EquipmentName), Compressor)
            If orgCompressor Is Nothing Then
                Exit Sub
            Else
                Dim coolWaterCompressor As Compressor = DirectCast(orgCompressor.Clone, Compressor)
                coolWaterCompressor.IsCalculBasedOnBaseCase = False
                UpdateEquipment(coolWaterCompressor, False)
            End If
        End Sub


#Region "Public Method"
        ''' <summary>
        ''' Returns one compressor value as a Decimal, converted to Celsius, cfm or psiG. The
        ''' average air leak is returned without conversion. A missing compressor or an unhandled
        ''' property gives 0, and any exception gives Decimal.MaxValue.
        ''' </summary>
        Public Function GetCompressorProperty(ByVal PropertyDesired As enumCompressor, ByVal CompressorName As String, ByVal FromBaseCase As Boolean) As Decimal
            Try
                ' Initialize compressor proposed and base case
                Dim currentCompressorBase As Compressor = Nothing
                Dim currentCompressorProposed As Compressor = Nothing

                ' Despite the variable names, currentCompressorBase holds the compressor from the
                ' requested case, and currentCompressorProposed holds the one from the other case.
                If FromBaseCase = True Then ' Get base case
                    currentCompressorBase = DirectCast(mobjModelBase.Room.Equipments.Find(CompressorName), Compressor)
                    currentCompressorProposed = DirectCast(mobjModelProposed.Room.Equipments.Find(CompressorName), Compressor)

                Else ' Get proposed case
                    currentCompressorBase = DirectCast(mobjModelProposed.Room.Equipments.Find(CompressorName), Compressor)
                    currentCompressorProposed = DirectCast(mobjModelBase.Room.Equipments.Find(CompressorName), Compressor)
                End If

                ' Returning Nothing from a Decimal function yields 0, so a name missing from both
                ' models reads as 0.
                If currentCompressorBase Is Nothing And currentCompressorProposed Is Nothing Then
                    Return Nothing
                End If

                ' Only the requested-case compressor supplies values. For example, with
                ' FromBaseCase False and the compressor only in the base model, the check above
                ' passes but every case returns 0.
                Select Case PropertyDesired
                    Case enumCompressor.AmbiantAirGasTemperature
                        If currentCompressorBase Is Nothing Then
                            Return Nothing
                        Else

                            Return currentCompressorBase.AmbientAirTemperature.Value(Units.Temperature.Unit.Celsius)
                        End If
                    Case enumCompressor.AverageAirGasLeakPerc
                        If currentCompressorBase Is Nothing Then
                            Return Nothing
                        Else

                            Return currentCompressorBase.AverageAirLeak
                        End If
                    Case enumCompressor.AverageAirUsage
                        If currentCompressorBase Is Nothing Then
                            Return Nothing
                        Else
                            Return currentCompressorBase.CompressorResults.AverageAirIntake.Value(CType(AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit))
                        End If
                    Case enumCompressor.CompressorDischargePressure
                        If currentCompressorBase Is Nothing Then
                            Return Nothing
                        Else

                            Return currentCompressorBase.DischargePressure.Value(Pressure.Unit.psiG)
                        End If
                    Case enumCompressor.InitialPressure
                        If currentCompressorBase Is Nothing Then
                            Return Nothing
                        Else

                            Return currentCompressorBase.InitialPressure.Value(Pressure.Unit.psiG)
                        End If

                End Select
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                ' If the named equipment is not a Compressor, DirectCast throws, and the error is
                ' logged and reported as Decimal.MaxValue.
                Return Decimal.MaxValue
            End Try
            ' A PropertyDesired value with no case here falls through to 0.
            Return Nothing
        End Function

        ''' <summary>
        ''' Looks up the named equipment in the base room (IsProposed False) or in the proposed
        ''' room, and returns the stored results of that compressor.
        ''' </summary>
        Public Function GetCompressorResults(ByVal CompressorName As String, ByVal IsProposed As Boolean) As CompressorResults
            Try
                Dim currentCompressor As BaseEquipment
                Dim compressorParent As CompressionRoom
                If IsProposed = False Then
                    compressorParent = DirectCast(mobjModelBase.Room, CompressionRoom)
                Else
                    compressorParent = DirectCast(mobjModelProposed.Room, CompressionRoom)
                End If

                currentCompressor = compressorParent.Equipments.Find(CompressorName)

                If TypeOf currentCompressor Is Compressor Then
                    Dim compress As Compressor = DirectCast(currentCompressor, Compressor)

                    Return compress.CompressorResults

                Else
                    ' A missing name or a non-compressor gives an empty CompressorResults, the
                    ' same as an exception does, instead of Nothing.
                    Return New CompressorResults
                End If
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                Return New CompressorResults
            End Try
        End Function

        ''' <summary>
        ''' Recalculates every compressor and cooling system in the base model and then in the
        ''' proposed model, validates all their equipment onto one stack, and returns that stack.
        ''' </summary>
        Public Overrides Function ValidateAll(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            Dim BaseEquipment As BaseEquipment
            Dim ModelProposedEquipment As BaseEquipment
            Dim IsTmpStack As Boolean = False

            'CreateErrorList if required
            If ErrorStack Is Nothing Then
                ErrorStack = New Stack(Of ValidationItem)
                ' IsTmpStack records that this method owns the stack. Only an owned stack is sent
                ' to the error log at the end.
                IsTmpStack = True
            End If

            'Calculate the equipments after the modifications.
            'For each compressor and cooling system, we propagate the heat recovery.
            If mobjModelBase IsNot Nothing Then
                ' The room gets the base-case streams before any calculation, so the heat recovery
                ' results reflect the current streams.
                DirectCast(mobjModelBase.Room, CompressionRoom).Streams = _MainController.GetAllHeatRecoveryStreams(False)
                For Each BaseEquipment In mobjModelBase.Equipments
                    ' Select Case True runs the first branch whose TypeOf test holds. Equipment
                    ' that is neither type is validated without being recalculated.
                    Select Case True
                        Case TypeOf BaseEquipment Is Compressor
                            DirectCast(BaseEquipment, Compressor).CompressorResults = DirectCast(mobjModelBase.Room.CalculateEquipment(BaseEquipment.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
                        Case TypeOf BaseEquipment Is CoolingSystem
                            DirectCast(BaseEquipment, CoolingSystem).CoolingSystemResults = DirectCast(mobjModelBase.Room.CalculateEquipment(BaseEquipment.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
                    End Select
                    ' Every equipment is validated, not only the recalculated ones. Errors are
                    ' tagged with the base label and accumulate on the same stack.
                    ErrorStack = mobjModelBase.Room.ValidateEquipment(BaseEquipment.Name, ResourcesUtil.GetString(STR_BASE_SMALL), ErrorStack)
                Next
            End If
            If mobjModelProposed IsNot Nothing Then
                ' Same pass for the proposed model, using the proposed-case (True) streams and the
                ' proposed label.
                DirectCast(mobjModelProposed.Room, CompressionRoom).Streams = _MainController.GetAllHeatRecoveryStreams(True)
                For Each ModelProposedEquipment In mobjModelProposed.Equipments
                    Select Case True
                        Case TypeOf ModelProposedEquipment Is Compressor
                            DirectCast(ModelProposedEquipment, Compressor).CompressorResults = DirectCast(mobjModelProposed.Room.CalculateEquipment(ModelProposedEquipment.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
                        Case TypeOf ModelProposedEquipment Is CoolingSystem
                            DirectCast(ModelProposedEquipment, CoolingSystem).CoolingSystemResults = DirectCast(mobjModelProposed.Room.CalculateEquipment(ModelProposedEquipment.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
                    End Select
                    ErrorStack = mobjModelProposed.Room.ValidateEquipment(ModelProposedEquipment.Name, ResourcesUtil.GetString(STR_PROPOSED_SMALL), ErrorStack)
                Next
            End If
            ' A caller-supplied stack is returned without logging, so the caller decides what to
            ' do with the combined errors.
            If IsTmpStack Then
                _MainController.AddErrorLog(ErrorStack)
            End If
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Refreshes the compressor pick lists of every open cooling-system form for the base or
        ''' the proposed side only. Equipment types other than the two handled here do nothing.
        ''' </summary>
        Public Sub RefreshAllFormCheckedList(ByVal CheckedListType As BaseEquipmentType, ByVal IsProposed As Boolean)
            Select Case CheckedListType
                Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR

                    For Each ctrl As TD.SandDock.DockControl In OpenDockControls()
                        If TypeOf ctrl Is TD.SandDock.TabbedDocument Then
                            ' Only the first child control of each tabbed document is tested for a
                            ' cooling-system form.
                            If TypeOf ctrl.Controls(0) Is frmCoolingSystem Then
                                If IsProposed = False Then
                                    ' A compressor change can affect the aftercooler, intercooler
                                    ' and oil-cooler lists, so all three are refreshed.
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshBaseAftercooler_CompressorsList()
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshBaseIntercooler_CompressorsList()
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshBaseOilcooler_CompressorsList()
                                End If

                                If IsProposed = True Then
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshProposedAftercooler_CompressorsList()
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshProposedIntercooler_CompressorsList()
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshProposedOilcooler_CompressorsList()
                                End If
                            End If
                        End If
                    Next

                ' A centralized aftercooler change only affects the aftercooler list.
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    For Each ctrl As TD.SandDock.DockControl In OpenDockControls()
                        If TypeOf ctrl Is TD.SandDock.TabbedDocument Then
                            If TypeOf ctrl.Controls(0) Is frmCoolingSystem Then
                                If IsProposed = False Then
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshBaseAftercooler_CompressorsList()
                                End If

                                If IsProposed = True Then
                                    DirectCast(ctrl.Controls(0), frmCoolingSystem).RefreshProposedAftercooler_CompressorsList()
                                End If
                            End If
                        End If
                    Next

            End Select

        End Sub

        ''' <summary>
        ''' Casts a utility model to CompressionModel, or returns Nothing for any other model type.
        ''' </summary>
        Public Function CompressionModel(ByRef Model As AUtilityModel) As CompressionModel
            If TypeOf Model Is CompressionModel Then
                Return DirectCast(Model, CompressionModel)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Shared cast of any controller to CompressionController, returning Nothing when the
        ''' controller is of another type.
        ''' </summary>
        Public Overloads Shared Function Parse(ByVal Controller As IController) As CompressionController
            If TypeOf Controller Is CompressionController Then
                Return DirectCast(Controller, CompressionController)
            Else
                Return Nothing
            End If
        End Function
#End Region 'Public Method

#Region "Exchanger Generator"


        ''' <summary>
        ''' Builds the extracted exchanger list for one case from the proposed model (IsProposed
        ''' True) or the base model.
        ''' </summary>
        Public Overrides Function GenerateHeatExchangers(ByVal IsProposed As Boolean) As HeatExchanger.ExchangerList

            Dim lstExchangers As New HeatExchanger.ExchangerList

            Dim currentModel As CompressionModel = Nothing
            If IsProposed Then
                currentModel = DirectCast(mobjModelProposed, CompressionModel)
            Else
                currentModel = DirectCast(mobjModelBase, CompressionModel)
            End If

            ' Both generators append to the same list, so compressor-stage exchangers come before
            ' cooling-system exchangers.
            GenerateCompressorExchangers(currentModel, lstExchangers, IsProposed)
            GenerateCoolingSystemExchangers(currentModel, lstExchangers, IsProposed)

            Return lstExchangers
        End Function

        ''' <summary>
        ''' Adds one matched exchanger for each cooling system that names a heat recovery stream,
        ''' when that stream exists and is valid in this case and the heat load and both
        ''' temperatures are valid numbers.
        ''' </summary>
        Private Sub GenerateCoolingSystemExchangers(ByVal Model As CompressionModel, ByVal Exchangers As HeatExchanger.ExchangerList, ByVal IsProposed As Boolean)
            Dim exchanger As New HeatExchanger.structExchanger

            Dim CoolingSystem As CoolingSystem = Nothing

            Dim availableHeatRecovery As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim initialTemperature As New Units.Temperature(0, Units.Temperature.Unit.Celsius)
            Dim finalTemperature As New Units.Temperature(0, Units.Temperature.Unit.Celsius)
            Dim hotStream As HeatRecoveryStream = Nothing
            Dim exchanger_CCS As Stream.Exchanger.AHRExchanger = Nothing

            For Each BaseEquip As BaseEquipment In Model.Equipments
                CoolingSystem = TryCast(BaseEquip, CoolingSystem)
                ' Non-cooling-system equipment matches this empty branch and simply moves on to
                ' the next item.
                If CoolingSystem Is Nothing Then

                ElseIf UtilModule.IsNullOrEmptyString(CoolingSystem.StreamName) Then
                    Continue For
                Else
                    ' Direct heat recovery takes the initial and final air temperatures. Otherwise
                    ' the cooling water inlet and outlet temperatures with heat recovery are used.
                    If CoolingSystem.IsDirectHeatRecovery Then
                        initialTemperature = DirectCast(CoolingSystem.InitialAirTemperature.Clone, Units.Temperature)
                        finalTemperature = DirectCast(CoolingSystem.FinalAirTemperature.Clone, Units.Temperature)
                    Else
                        initialTemperature = DirectCast(CoolingSystem.InletCoolingWaterTemperatureWithHR.Clone, Units.Temperature)
                        finalTemperature = DirectCast(CoolingSystem.OutletCoolingWaterTemperatureWithHR.Clone, Units.Temperature)
                    End If
                    availableHeatRecovery = DirectCast(CoolingSystem.HeatRecovery.Clone, HeatLoad)
                    hotStream = _MainController.GetHeatRecoveryStream(CoolingSystem.StreamName, IsProposed)
                    ' AndAlso stops at the first failed test, so hotStream.IsValid is only read
                    ' when the stream was found.
                    If Not hotStream Is Nothing AndAlso UnitUtil.AreValidNumbers(New AMeasure() {availableHeatRecovery, initialTemperature, finalTemperature}) = True AndAlso hotStream.IsValid Then
                        exchanger = New HeatExchanger.structExchanger(ResourcesUtil.GetString(STR_COMPRESSOR_COOLING_WATER), availableHeatRecovery, initialTemperature, finalTemperature, ResourcesUtil.GetString(974), Stream.StreamType.enumStreamType.UtilityWasteHeat, IsProposed, CoolingSystem.Name)

                        exchanger.ExchangerName = CoolingSystem.Name
                        ' These exchangers are tied to a stream, unlike the unmatched
                        ' compressor-stage exchangers.
                        exchanger.IsUnmatchedStream = False

                        ' Reset on each pass so that an exchanger found for an earlier cooling
                        ' system is never reused for this one.
                        exchanger_CCS = Nothing
                        If hotStream.Exchangers.Contains(CoolingSystem.Name) Then
                            exchanger_CCS = hotStream.Exchangers.Find(CoolingSystem.Name).Value
                        End If

                        If exchanger_CCS IsNot Nothing Then
                            ' When the stream already holds an exchanger keyed by this cooling
                            ' system's name, its GUID and its cold-side name, type and Celsius
                            ' temperatures are copied. Without one, those fields keep the
                            ' constructor's values.
                            exchanger.ExchangerId = exchanger_CCS.GUID

                            exchanger.ColdStreamName = hotStream.Name
                            exchanger.ColdFluidType = hotStream.StreamType
                            exchanger.ColdInitialTemperature = exchanger_CCS.ColdSide.InitialTemperature.Value(Units.Temperature.Unit.Celsius)
                            exchanger.ColdFinalTemperature = exchanger_CCS.ColdSide.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                        End If


                        exchanger.IsExtractedExchanger = True
                        exchanger.IsProposed = IsProposed
                        Exchangers.Add(exchanger)
                    End If
                End If

            Next
        End Sub
        ''' <summary>
        ''' Adds one unmatched exchanger for each compressor stage that IsStageNotLinked accepts.
        ''' Stage key -1 uses the final-stage and aftercooler values, key -2 uses the hot oil
        ''' values, and any other key uses the intercooler values.
        ''' </summary>
        Private Sub GenerateCompressorExchangers(ByVal Model As CompressionModel, ByVal Exchangers As HeatExchanger.ExchangerList, ByVal IsProposed As Boolean)
            Dim StageIndex As Integer = 0
            Dim compressorIndex As Integer = -1
            Dim compressor As Compressor = Nothing
            Dim availableHeatRecovery As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim initialTemperature As New Units.Temperature(0, Units.Temperature.Unit.Celsius)
            Dim finalTemperature As New Units.Temperature(0, Units.Temperature.Unit.Celsius)
            Dim stage As CompressorStage = Nothing
            Dim name As String = ""
            Dim exchanger As HeatExchanger.structExchanger
            For Each compressorName As String In Model.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
                ' Names come from the room, but the compressor is read from the model by index. A
                ' name not found there (-1) is skipped.
                compressorIndex = Model.IndexOf(compressorName)
                If compressorIndex > -1 Then
                    compressor = DirectCast(Model.Equipments(compressorIndex), Compressor)
                    ' The stage dictionary keys double as the stage selector: -1 for the final
                    ' stage, -2 for oil, and zero or more for intercooled stages.
                    For Each StageIndex In compressor.CompressorStage.Keys
                        stage = compressor.CompressorStage.Item(StageIndex)
                        ' Stages whose heat goes through a cooling system with a stream are left
                        ' to GenerateCoolingSystemExchangers.
                        If IsStageNotLinked(stage, compressor.Name, Model) Then
                            availableHeatRecovery = New HeatLoad(stage.QAirAverageLoad)
                            ' For the final stage, an oil-injected screw compressor starts from
                            ' its discharge temperature, while other types start from the stage's
                            ' part-load outlet temperature. The stage ends at the temperature
                            ' after the aftercooler.
                            If StageIndex = -1 Then
                                availableHeatRecovery = New HeatLoad(stage.QAirAverageLoad)

                                If compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                                    initialTemperature = New Units.Temperature(compressor.CompressorDischargeTemperature)
                                Else
                                    initialTemperature = New Units.Temperature(stage.ToutPartLoad)
                                End If
                                finalTemperature = New Units.Temperature(compressor.TemperatureAfterAftercooler)

                            Else
                                ' For oil, the heat comes from the compressor results. With direct
                                ' extraction set, the start is the discharge temperature,
                                ' otherwise it is the stage's cooling outlet temperature.
                                If StageIndex = -2 Then
                                    availableHeatRecovery = New HeatLoad(compressor.CompressorResults.EnergyAvailableInOil)
                                    If mboolDirectExtraction = True Then
                                        initialTemperature = New Units.Temperature(compressor.CompressorDischargeTemperature)
                                    Else
                                        initialTemperature = New Units.Temperature(stage.ToutCoolingStage)
                                    End If
                                Else
                                    ' Intercooled stages keep the air load set above. Their start
                                    ' follows the same direct-extraction and compressor-type
                                    ' rules, and they end at the temperature after the
                                    ' intercoolers.
                                    If mboolDirectExtraction = True Then
                                        If compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                                            initialTemperature = New Units.Temperature(compressor.CompressorDischargeTemperature)
                                        Else
                                            initialTemperature = New Units.Temperature(stage.ToutPartLoad)
                                        End If
                                    Else
                                        initialTemperature = New Units.Temperature(stage.ToutCoolingStage)
                                    End If
                                End If
                                finalTemperature = New Units.Temperature(compressor.TemperatureAfterIntercoolers)
                            End If
                            'Generate exchanger name.
                            name = compressor.Name
                            ' For example, a compressor named C1 with NbOfStage 3 gives C1 plus
                            ' the stage label plus 0 for key 0, and C1 plus the stage label plus 3
                            ' for key -1. Any other negative key keeps the bare compressor name.
                            If StageIndex >= 0 Then
                                name &= ResourcesUtil.GetString(STR_COMPRESSOR_STAGE) & StageIndex.ToString
                            ElseIf StageIndex = -2 Then
                                ' The oil stage's final temperature is replaced here by the oil
                                ' return temperature, overriding the intercooler value set above.
                                finalTemperature = New Units.Temperature(compressor.OilReturnTemperature)
                                name &= ResourcesUtil.GetString(STR_LABEL_HOTOIL)
                            ElseIf StageIndex = -1 Then
                                name &= ResourcesUtil.GetString(STR_COMPRESSOR_STAGE) & compressor.NbOfStage.ToString
                            End If
                            ' Stages with any invalid load or temperature produce no exchanger.
                            If UnitUtil.AreValidNumbers(New AMeasure() {availableHeatRecovery, initialTemperature, finalTemperature}) = True Then
                                'Generate exchanger
                                If IsAirCooling(Parser.CompressorCoolingToString(stage.CoolingType)) Then
                                    exchanger = New HeatExchanger.structExchanger(name & ResourcesUtil.GetString(STR_UNMATCHED_AIRCOOLING), availableHeatRecovery, initialTemperature, finalTemperature, ResourcesUtil.GetString(974), Stream.StreamType.enumStreamType.UtilityWasteHeat, IsProposed, compressor.Name)
                                Else
                                    exchanger = New HeatExchanger.structExchanger(name & ResourcesUtil.GetString(STR_UNMATCHED_WATERCOOLING), availableHeatRecovery, initialTemperature, finalTemperature, ResourcesUtil.GetString(974), Stream.StreamType.enumStreamType.UtilityWasteHeat, IsProposed, compressor.Name)
                                End If
                                exchanger.IsUnmatchedStream = True
                                ' Key -2 is recorded as compressor oil, and every other key as
                                ' compressor air.
                                If StageIndex = -2 Then
                                    exchanger.SystemSelection = enumSystemSelection.CompressorOil
                                Else
                                    exchanger.SystemSelection = enumSystemSelection.CompressorAir
                                End If
                                exchanger.IsExtractedExchanger = True
                                exchanger.IsProposed = IsProposed
                                Exchangers.Add(exchanger)
                            End If
                        End If
                    Next
                End If
            Next
        End Sub
        ''' <summary>
        ''' Returns True when a stage should get its own unmatched exchanger. That happens when the
        ''' stage names no cooling system, or when the stream setup of its cooling system leaves the
        ''' stage's heat unmatched.
        ''' </summary>
        Private Function IsStageNotLinked(ByVal Stage As CompressorStage, ByVal CompressorName As String, ByVal Model As CompressionModel) As Boolean
            If UtilModule.IsNullOrEmptyString(Stage.CoolingSystemName) Then
                Return True
            Else
                Dim index As Integer = Model.IndexOf(Stage.CoolingSystemName)
                If index > -1 Then
                    Dim coolingSystem As CoolingSystem = DirectCast(Model.Equipments(index), CoolingSystem)
                    If coolingSystem IsNot Nothing Then
                        Dim lstNotRequired As List(Of String) = coolingSystem.EquipmentNotRequiredList
                        ' For example, a compressor listed as not required on a cooling system
                        ' that has a stream gives True. A required compressor gives True only when
                        ' the cooling system has no stream name.
                        If lstNotRequired.Contains(CompressorName) Then
                            If Not UtilModule.IsNullOrEmptyString(coolingSystem.StreamName) Then
                                Return True
                            End If
                        Else
                            If UtilModule.IsNullOrEmptyString(coolingSystem.StreamName) Then
                                Return True
                            End If
                        End If
                    End If
                End If
                ' A cooling system name that is not found in the model also lands here and returns
                ' False.
                Return False
            End If
        End Function
        ''' <summary>
        ''' Compares the string forms of the cooling type, because the stage's cooling type is
        ''' converted with the same parser function before this call.
        ''' </summary>
        Private Function IsAirCooling(ByVal CoolingType As String) As Boolean
            Return CoolingType.Equals(Parser.CompressorCoolingToString(Parser.enumCoolingType.Air))
        End Function

        Private Function IsWaterCooling(ByVal CoolingType As String) As Boolean
            Return CoolingType.Equals(Parser.CompressorCoolingToString(Parser.enumCoolingType.Water))
        End Function
        ''' <summary>
        ''' Returns the direct heat recovery flag of the named cooling system. A name not found in
        ''' the model falls off the end and yields False.
        ''' </summary>
        Private Function IsCoolingSystemDirect(ByVal Model As CompressionModel, ByVal Name As String) As Boolean
            Dim index As Integer = Model.IndexOf(Name)
            If index > -1 Then
                Dim coolingSystem As CoolingSystem = DirectCast(Model.Equipments(index), CoolingSystem)
                If coolingSystem IsNot Nothing Then
                    Return coolingSystem.IsDirectHeatRecovery
                End If
            End If
        End Function
#End Region

    End Class
End Namespace
