' Holds one scenario's heat-recovery streams, either base or proposed, and keeps them consistent
' when they are added, renamed, deleted or recalculated. Streams are recalculated in linked
' groups: a feedwater loop (feedwater, make-up and condensate return) or a furnace loop (load,
' other air and combustion air). Each group is updated repeatedly until its flows and temperatures
' stop changing or a pass limit is reached. Recalculation, validation and lookups go through a
' controller accessor, and results go back to listeners through events. A shared serialization
' flag switches the collection properties between normal and manual-serialization behaviour.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_Room_Model
Imports System.Text
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports Constants = GalviNor.Integration.Framework.BaseFramework.Constants

Namespace HeatExchange.HeatRecovery
    ''' <summary>
    ''' This represent the Heat exchange Process
    ''' </summary>
    ''' <remarks></remarks>
    Public Class HeatRecoveryModel
        Inherits AEquipmentsModel

#Region " MEMBERS "
        ''' <summary>
        ''' Backing collection for both Equipments and Streams. The second constructor may swap it
        ''' for the collection of the controller's existing model, so two models can then share one
        ''' list.
        ''' </summary>
        Private marrStreams As New HeatRecoveryStreams
        ''' <summary>
        ''' Chooses base or proposed data in every controller call, recalculation and validation
        ''' label made by this model.
        ''' </summary>
        Private mboolIsProposed As Boolean
        ''' <summary>
        ''' Stays Nothing when the parameterless constructor is used; validation then still runs,
        ''' but its results are not passed to any error log.
        ''' </summary>
        Private mobjControllerAccessor As IHRModelToControllerTunnel
        ''' <summary>
        ''' Shared by every instance, so one call to SetManualSerialization changes Equipments,
        ''' Streams and ReconciliateLists for all models at once.
        ''' </summary>
        Protected Shared ManualSerialization As Boolean = False
#End Region

#Region " EVENTS "
        ''' <summary>
        ''' Raised after a stream is recalculated or its exchanger list changes, with this model as
        ''' the sender.
        ''' </summary>
        Public Delegate Sub StreamUpdatedEventHandler(ByRef stream As HeatRecoveryStream,
                                                      ByRef model As AEquipmentsModel)
        Public Event StreamUpdated As StreamUpdatedEventHandler

        ''' <summary>
        ''' Raised once per DeleteEquipment call with the requested name, even when a whole
        ''' feedwater loop was removed.
        ''' </summary>
        Public Delegate Sub StreamDeletedEventHandler(name As String, ByRef Model As HeatRecoveryModel)
        Public Event StreamDeleted As StreamDeletedEventHandler

        ''' <summary>
        ''' Carries the scenario flag so listeners can tell whether a base or a proposed stream was
        ''' renamed.
        ''' </summary>
        Public Delegate Sub StreamRenamedEventHandler(oldName As String,
                                                      newName As String,
                                                      isProposed As Boolean)
        Public Event StreamRenamed As StreamRenamedEventHandler

#End Region

#Region " PROPERTIES "

        Public Overrides Property Equipments As BaseFramework.BaseEquipmentList
            Get
                ' During manual serialization the generic view is hidden, so a serializer reading
                ' it gets Nothing and the typed Streams property is used instead.
                If ManualSerialization Then Return Nothing
                Return marrStreams
            End Get
            Set(value As BaseFramework.BaseEquipmentList)
                If ManualSerialization Then Exit Property
                ' Throws InvalidCastException if the list is not a HeatRecoveryStreams.
                marrStreams = DirectCast(value, HeatRecoveryStreams)
            End Set
        End Property

        Public Property Streams As HeatRecoveryStreams
            Get
                Return marrStreams
            End Get
            Set(value As HeatRecoveryStreams)
                ' Outside manual serialization the setter refuses to run, so normal code cannot
                ' replace or merge the list this way.
                If ManualSerialization = False Then Throw New InvalidOperationException("Operation valid only during Serialization")
                ' Merges rather than replaces: a stream whose name is already present is skipped,
                ' so the first copy of a duplicate name is kept.
                For Each stream As HeatRecoveryStream In value
                    If Not marrStreams.Contains(stream.Name) Then
                        marrStreams.Add(stream)
                    End If
                Next
            End Set
        End Property

#End Region

#Region " ENUM "

#End Region

#Region "CONSTRUCTIONS"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Reuses the stream list of the controller's current base or proposed model when one
        ''' exists, so a new model starts from that model's streams rather than from an empty list.
        ''' </summary>
        Public Sub New(ByRef controllerAccessor As IHRModelToControllerTunnel,
                       isProposed As Boolean)

            Me.New()
            mboolIsProposed = isProposed
            mobjControllerAccessor = controllerAccessor
            ' Other accessor types leave the list empty.
            If TypeOf controllerAccessor Is HeatRecoveryController Then
                Dim model As HeatRecoveryModel = Nothing
                If isProposed Then
                    model = DirectCast(DirectCast(controllerAccessor, HeatRecoveryController).ModelProposed, HeatRecoveryModel)
                Else
                    model = DirectCast(DirectCast(controllerAccessor, HeatRecoveryController).ModelBase, HeatRecoveryModel)
                End If
                If model IsNot Nothing Then
                    marrStreams = model.marrStreams
                End If
            End If
        End Sub

#End Region

#Region " PUBLIC FUNCTIONS "
        ''' <summary>
        ''' Returns False instead of throwing when the collection is Nothing.
        ''' </summary>
        Public Overrides Function Contains(equipmentName As String) As Boolean
            If Me.marrStreams Is Nothing Then
                Return False
            End If
            Return Me.marrStreams.Contains(equipmentName)
        End Function

        ''' <summary>
        ''' Recalculates the three streams of one feedwater loop in turn until their flows settle.
        ''' Make-up and condensate return are updated before feedwater, and each update can read the
        ''' others through GetHeatRecoveryStream.
        ''' </summary>
        Private Sub ConvergingFeedwaterLoopFlow(ByRef feedwater As FeedwaterStream, ByRef makeUp As MakeUpStream, ByRef condensateReturn As CondensateReturnStream)
            ' Any missing member stops the method, because the loop can only settle when all three
            ' streams are present.
            If feedwater Is Nothing Or makeUp Is Nothing Or condensateReturn Is Nothing Then
                Exit Sub
            End If
            Dim loopTurn As Integer = 0
            Dim prevFeedwaterFlow As MassFlow = MassFlow.Null()
            Dim prevMakeUpFlow As MassFlow = MassFlow.Null()
            Dim prevCondensateReturnFlow As MassFlow = MassFlow.Null()
            Dim areAllFlowEq As Boolean = False
            ' A feedwater stream with no exchangers has no last cold-side flow to compare, so
            ' nothing is recalculated.
            If feedwater.Exchangers.Last Is Nothing Then Exit Sub
            Do
                loopTurn += 1
                ' Snapshots are cloned so the comparison is made against the values before this
                ' pass and not against the same objects after UpdateStream.
                prevMakeUpFlow = DirectCast(makeUp.FlowRate.Clone(), MassFlow)
                prevFeedwaterFlow = DirectCast(feedwater.Exchangers.Last.Value.ColdSide.FlowRate.Clone(), MassFlow)
                prevCondensateReturnFlow = DirectCast(condensateReturn.FlowRate.Clone(), MassFlow)
                makeUp.UpdateStream(mobjControllerAccessor, AddressOf GetHeatRecoveryStream, mboolIsProposed)
                condensateReturn.UpdateStream(mobjControllerAccessor, AddressOf GetHeatRecoveryStream, mboolIsProposed)
                feedwater.UpdateStream(mobjControllerAccessor, AddressOf GetHeatRecoveryStream, mboolIsProposed)

                ' Caps the work at 11 update passes: on the eleventh pass loopTurn becomes 11, the
                ' streams are updated once more, and the method exits before any comparison.
                If loopTurn > 10 Then
                    Exit Sub
                End If
                ' The first pass has no earlier result to compare with, so at least two passes
                ' always run. For example, if the flows do not change after the first update, the
                ' loop stops at loopTurn 2.
                If loopTurn >= 2 Then
                    If prevFeedwaterFlow.Equals(feedwater.Exchangers.Last.Value.ColdSide.FlowRate) _
                    And prevMakeUpFlow.Equals(makeUp.FlowRate) _
                    And prevCondensateReturnFlow.Equals(condensateReturn.FlowRate) Then
                        'All stmFlowReqs are equal, no need to continue update, exit Sub
                        areAllFlowEq = True
                    End If
                End If
            Loop Until areAllFlowEq = True
        End Sub

        ''' <summary>
        ''' For each boiler heat-recovery exchanger on actualStream, finds a cold-side maximum
        ''' temperature that agrees with the loop flows, then restores the chosen final temperature
        ''' and passes the previous exchanger's flow requirement to the exchanger.
        ''' </summary>
        Private Sub ConvergingBoilerHeatRecoveryEquipmentTMax(ByRef actualStream As FeedwaterLoopElement, ByRef feedwater As FeedwaterStream, ByRef makeUp As MakeUpStream, ByRef condensateReturn As CondensateReturnStream)
            If feedwater Is Nothing Or makeUp Is Nothing Or condensateReturn Is Nothing Then
                Exit Sub
            End If

            ' Declared outside the exchanger loop, so the pass limit applies to the whole stream:
            ' once more than 10 passes have run, each later exchanger gets only a single pass.
            Dim turnCount As Integer = 0
            For Each stmExchanger As AHRExchanger In actualStream.Exchangers

                If TypeOf stmExchanger Is EquipmentExchanger Then
                    If TypeOf DirectCast(stmExchanger, EquipmentExchanger).Equipment Is IBoilerHeatRecoveryEquipment Then
                        Dim exch As EquipmentExchanger = DirectCast(stmExchanger, EquipmentExchanger)

                        ' The cold-side final temperature before convergence, to be restored after
                        ' the inner loop. A direct-contact economizer replaces it with the
                        ' computed maximum temperature.
                        Dim bestCFinalTemp As Temperature = exch.ColdSide.FinalTemperature.Clone
                        ' The flow requirement coming from the exchanger before this one. For an
                        ' economizer it is increased below by the economizer's own stream flow and
                        ' then used as this exchanger's cold-side flow.
                        Dim prevStmFlowReq As MassFlow = actualStream.GetPreviousExchangerFlow(stmExchanger.GUID)

                        ' -------------------------------------------------------------------------------------------------------------------------------
                        If TypeOf exch.Equipment Is IEconomizer Then
                            ' The economizer is looked up again through the controller for the
                            ' current scenario. When the lookup returns Nothing, neither the
                            ' temperature nor the flow adjustment is applied.
                            Dim econ As IEconomizer = mobjControllerAccessor.GetHeatingEquipment(exch.Equipment.Name, mboolIsProposed)

                            If Not econ Is Nothing AndAlso econ.EconomizerType = enumEconomizerType.DirectContact Then
                                bestCFinalTemp = mobjControllerAccessor.CalculateMaxTemperature(actualStream.Name, stmExchanger.Name, mboolIsProposed)
                            End If

                            If Not econ Is Nothing Then
                                prevStmFlowReq = prevStmFlowReq.Add(New MassFlow() {econ.StreamFlowrate})
                                stmExchanger.ColdSide.FlowRate = prevStmFlowReq
                            End If
                        End If

                        ' -------------------------------------------------------------------------------------------------------------------------------

                        ' Check for converging flow
                        Dim FFlowRate As MassFlow
                        Dim MFlowRate As MassFlow
                        Dim CtempPrev As Temperature

                        ' These two clones are not read later in the method.
                        FFlowRate = DirectCast(feedwater.FlowRate.Clone, MassFlow)
                        MFlowRate = DirectCast(makeUp.FlowRate.Clone, MassFlow)

                        ' Each pass sets the outlet to the current maximum temperature, settles
                        ' the loop flows against it, and then recomputes the maximum temperature
                        ' and the stream flow. The loop stops when the maximum temperature,
                        ' rounded to four decimals in Celsius, stays the same between passes.
                        Do
                            turnCount += 1
                            CtempPrev = exch.ColdSide.MaxTemperature.Clone

                            'Convert cold side temperature here to set outlet temperture for lower 
                            exch.ColdSide.FinalTemperature = exch.ColdSide.MaxTemperature.Clone
                            ' Settling the loop here lets the new maximum temperature reflect
                            ' flows that were computed with this exchanger's trial outlet.
                            ConvergingFeedwaterLoopFlow(feedwater, makeUp, condensateReturn)
                            exch.ColdSide.MaxTemperature = mobjControllerAccessor.CalculateMaxTemperature(actualStream.Name, stmExchanger.Name, mboolIsProposed)

                            ' A new or just-reordered exchanger takes the converged maximum as its
                            ' outlet. If it is last in the chain, that value also becomes the
                            ' stream's final temperature. The flags are then cleared so this
                            ' happens only once.
                            If exch.JustBeenCreated Or exch.JustBeenSwapped Then
                                exch.ColdSide.FinalTemperature = exch.ColdSide.MaxTemperature.Clone
                                If exch.[Next] Is Nothing Then
                                    actualStream.FinalTemperature = exch.ColdSide.MaxTemperature.Clone
                                End If

                                exch.JustBeenSwapped = False
                                exch.JustBeenCreated = False
                            End If

                            exch.ColdSide.FlowRate = mobjControllerAccessor.CalculateStreamFlowrate(actualStream, mboolIsProposed)

                            ' Exits once turnCount reaches 11, even when the temperature has not
                            ' settled.
                            If turnCount > 10 Then
                                Exit Do
                            End If

                        Loop Until Math.Round(CtempPrev.Value(Temperature.Unit.Celsius), 4).Equals(Math.Round(exch.ColdSide.MaxTemperature.Value(Temperature.Unit.Celsius), 4))
                        ' -------------------------------------------------------------------------------------------------------------------------------
                        ' TRICK USED TO NOT OVERLOAD EQUIPMENT
                        exch.ColdSide.FinalTemperature = bestCFinalTemp.Clone
                        ' Only the last exchanger in the chain sets the stream's final
                        ' temperature.
                        If exch.[Next] Is Nothing Then
                            actualStream.FinalTemperature = exch.ColdSide.FinalTemperature.Clone
                        End If
                        ' Once the final temperature is FIXED to PROCESS convergence flow for the others exchanger 
                        ' based on the current flow at this actual Exchanger STREAM flow requiremenets
                        ConvergingFeedwaterLoopFlow(feedwater, makeUp, condensateReturn)

                        ' Process only if not the actual last exchanger i.e. not the HP BOILER OR LP by-pass
                        If TypeOf exch Is BoilerEquipmentExchanger Then
                            ' To be sure that for CONVERGING PURPOSE ALLLLLLLLLLLLLLLLL boiler exchanger max temps are ok
                            ' Okay to recalculate Max temp but not sure that it is better or same problem for process TMax and TOUT
                            ' So decided to "KISS"
                            Dim maxTemp = mobjControllerAccessor.CalculateMaxTemperature(actualStream.Name, stmExchanger.Name, mboolIsProposed)

                            ' Boiler equipment exchangers receive the flow requirement computed
                            ' above, which for an economizer already includes its own stream flow.
                            exch.UpdateExchanger(Me.mboolIsProposed, prevStmFlowReq, Me.mobjControllerAccessor)
                        End If
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' A name that is not found is ignored with no events.
        ''' </summary>
        Public Overrides Sub DeleteEquipment(equipmentName As String)
            Dim stream As BaseEquipment = Me.marrStreams.Find(equipmentName)
            If stream Is Nothing Then Exit Sub
            ' Any member of a feedwater loop removes all three members, found by the names stored
            ' on the element, so a loop is never left partly deleted.
            If TypeOf stream Is FeedwaterLoopElement Then
                Dim feedwatertoDelete = DirectCast(Me.marrStreams.Find(DirectCast(stream, FeedwaterLoopElement).FeedwaterName), FeedwaterLoopElement)
                Dim makeuptoDelete = DirectCast(Me.marrStreams.Find(DirectCast(stream, FeedwaterLoopElement).MakeUpName), FeedwaterLoopElement)
                Dim condensateReturntoDelete = DirectCast(Me.marrStreams.Find(DirectCast(stream, FeedwaterLoopElement).CondensateReturnName), FeedwaterLoopElement)
                Me.marrStreams.Remove(feedwatertoDelete)
                Me.marrStreams.Remove(makeuptoDelete)
                Me.marrStreams.Remove(condensateReturntoDelete)
            Else
                Me.marrStreams.Remove(stream)
            End If
            RaiseEvent StreamDeleted(equipmentName, Me)
            OnEquipmentChanged(New EquipmentChangedEventArgs(equipmentName, EquipmentChanged.Removed))
        End Sub
        ''' <summary>
        ''' Builds one exchanger record for each other-heat-recovery or hot-utility exchanger on
        ''' each valid stream. These records describe the energy each exchanger adds to the stream's
        ''' cold side. Other exchanger types and invalid streams produce no record.
        ''' </summary>
        Public Function GenerateHeatExchangers(isProposed As Boolean) As ExchangerList
            Dim exchList As New ExchangerList()
            Dim exch = New structExchanger()
            Dim CountHighPressHU As Integer = 0
            Dim CountOtherHR As Integer = 0
            For Each stm As HeatRecoveryStream In marrStreams
                ' Both counters restart for every stream, so name suffixes are only unique within
                ' one stream.
                CountHighPressHU = 0
                CountOtherHR = 0
                If stm.IsValid = True Then
                    For Each StmExchanger As AHRExchanger In stm.Exchangers
                        If TypeOf StmExchanger Is OtherHeatRecoveryExchanger _
                        Or TypeOf StmExchanger Is HotUtilityExchanger Then
                            Dim InitialTemperature As Temperature = DirectCast(StmExchanger.ColdSide.InitialTemperature.Clone, Temperature)
                            Dim FinalTemperature As Temperature = DirectCast(StmExchanger.ColdSide.FinalTemperature.Clone, Temperature)
                            ' The energy comes from the stream for this exchanger's GUID, not from
                            ' the exchanger itself.
                            Dim Energy As HeatLoad = DirectCast(stm.GetExchangerEnergy(StmExchanger.GUID).Clone, HeatLoad)

                            ' Fixed values of 1000 °C and 999 °C are passed as the record's
                            ' maximum and minimum temperatures. They are not taken from the
                            ' exchanger.
                            Dim MaxTemperature As Temperature = New Temperature(1000, Temperature.Unit.Celsius)
                            Dim MinTemperature As Temperature = New Temperature(999, Temperature.Unit.Celsius)

                            exch = New structExchanger(StmExchanger.Name, Energy, MaxTemperature, MinTemperature, ResourcesUtil.GetString(937), StreamType.enumStreamType.HotUtility, isProposed, stm.Name)
                            If TypeOf StmExchanger Is OtherHeatRecoveryExchanger Then
                                exch.ExchangerName = ResourcesUtil.GetString(937) & " - " & stm.Name
                            Else
                                exch.ExchangerName = ResourcesUtil.GetString(1101) & " - " & stm.Name
                            End If

                            exch.ExchangerId = StmExchanger.GUID
                            exch.ColdStreamName = stm.Name
                            exch.ColdInitialTemperature = InitialTemperature.Value(Temperature.Unit.Celsius)
                            exch.ColdFinalTemperature = FinalTemperature.Value(Temperature.Unit.Celsius)
                            exch.ColdFluidType = stm.StreamType
                            ' Combustion air is reported as process gas.
                            If exch.ColdFluidType = StreamType.enumStreamType.CombustionAir Then
                                exch.ColdFluidType = StreamType.enumStreamType.ProcessGas
                            End If
                            exch.IsExtractedExchanger = True
                            exch.IsUnmatchedStream = False
                            exch.IsProposed = isProposed
                            ' Every matching exchanger after the first of its kind on a stream
                            ' gets a numbered suffix. For example, three other-heat-recovery
                            ' exchangers on stream S1 are named "<text> - S1", "<text> - S1 (1)"
                            ' and "<text> - S1 (2)".
                            If TypeOf StmExchanger Is OtherHeatRecoveryExchanger Then
                                If CountOtherHR > 0 Then
                                    exch.ExchangerName = String.Format("{0} ({1})", exch.ExchangerName, CountOtherHR.ToString)
                                End If
                                CountOtherHR += 1
                            ElseIf TypeOf StmExchanger Is HotUtilityExchanger Then
                                If CountHighPressHU > 0 Then
                                    exch.ExchangerName = String.Format("{0} ({1})", exch.ExchangerName, CountHighPressHU.ToString)
                                End If
                                CountHighPressHU += 1
                            End If

                            exchList.Add(exch)
                        End If
                    Next
                End If
            Next
            Return exchList
        End Function

        ''' <summary>
        ''' An explicit condensate return name takes priority. Otherwise the name is built from the
        ''' feedwater name. If both are empty, or the stream found is not a condensate return, the
        ''' result is Nothing.
        ''' </summary>
        Public Function GetCondensateReturnStream(Optional condensateReturnName As String = "", Optional feedwaterName As String = "") As CondensateReturnStream
            Dim stream As HeatRecoveryStream = Nothing
            If Not UtilModule.IsNullOrEmptyString(condensateReturnName) Then
                stream = Me.Equipments.Of(Of HeatRecoveryStream).GetEquipment(condensateReturnName)
                ' TypeOf is False for Nothing, so a missing stream also returns Nothing.
                If Not TypeOf stream Is CondensateReturnStream Then
                    Return Nothing
                End If
            ElseIf Not UtilModule.IsNullOrEmptyString(feedwaterName) Then
                stream = Me.Equipments.Of(Of HeatRecoveryStream).GetEquipment(BoilerStreams.CondensateReturnStream.GenerateCondensateReturnName(feedwaterName))
                If Not TypeOf stream Is CondensateReturnStream Then
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
            Return stream
        End Function

        ''' <summary>
        ''' Returns Nothing both when the name is missing and when the stream has another type.
        ''' </summary>
        Public Function GetFeedwaterStream(name As String) As FeedwaterStream
            Dim stream = DirectCast(Me.Equipments.Of(Of HeatRecoveryStream).GetEquipment(name), HeatRecoveryStream)
            If Not TypeOf stream Is FeedwaterStream Then
                Return Nothing
            End If
            Return stream
        End Function

        ''' <summary>
        ''' The hash follows the stream collection, so models sharing one collection hash the same.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            If Me.marrStreams Is Nothing Then
                Return 0
            End If
            Return marrStreams.GetHashCode()
        End Function

        ''' <summary>
        ''' Passed as a delegate to every UpdateStream call, so each stream can read its sibling
        ''' streams by name during recalculation. Non-stream equipment and missing names give
        ''' Nothing.
        ''' </summary>
        Public Function GetHeatRecoveryStream(name As String) As HeatRecoveryStream
            Dim stream = marrStreams.Find(name)
            If Not TypeOf stream Is HeatRecoveryStream Then
                Return Nothing
            End If
            Return DirectCast(stream, HeatRecoveryStream)
        End Function

        ''' <summary>
        ''' Same lookup rules as GetCondensateReturnStream, using the make-up name or a make-up name
        ''' built from the feedwater name.
        ''' </summary>
        Public Function GetMakeUpStream(Optional makeUpName As String = "", Optional feedwaterName As String = "") As MakeUpStream
            Dim stream As HeatRecoveryStream = Nothing
            If Not UtilModule.IsNullOrEmptyString(makeUpName) Then
                stream = Me.Equipments.Of(Of HeatRecoveryStream).GetEquipment(makeUpName)
                If Not TypeOf stream Is MakeUpStream Then
                    Return Nothing
                End If
            ElseIf Not UtilModule.IsNullOrEmptyString(feedwaterName) Then
                stream = Me.Equipments.Of(Of HeatRecoveryStream).GetEquipment(BoilerStreams.MakeUpStream.GenerateMakeUpName(feedwaterName))
                If Not TypeOf stream Is MakeUpStream Then
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
            Return stream
        End Function
        ''' <summary>
        ''' Does nothing when the list is missing, newName is already used, newName is empty, or
        ''' oldName is not found, so names stay unique.
        ''' </summary>
        Public Overrides Sub RenameEquipment(oldName As String, newName As String)
            If Me.marrStreams Is Nothing Then
                Exit Sub
            End If
            If Me.marrStreams.Contains(newName) Then
                Exit Sub
            End If
            If UtilModule.IsNullOrEmptyString(newName) Then
                Exit Sub
            End If
            Dim stream = Me.marrStreams.Find(oldName)
            If stream Is Nothing Then Exit Sub
            ' Renaming a feedwater stream cascades: its make-up and condensate return are renamed
            ' to names built from the new feedwater name. Each recursive call raises its own
            ' rename event, updates exchanger references and raises its own change notification.
            If TypeOf stream Is FeedwaterStream Then
                Dim feedwaterToEdit = DirectCast(stream, FeedwaterLoopElement)
                ' The siblings are found before the feedwater's name changes, so the lookup uses
                ' the names the element reports before the rename.
                Dim makeupToedit = DirectCast(Me.marrStreams.Find(DirectCast(stream, FeedwaterLoopElement).MakeUpName), FeedwaterLoopElement)
                Dim condensateReturnToEdit = DirectCast(Me.marrStreams.Find(DirectCast(stream, FeedwaterLoopElement).CondensateReturnName), FeedwaterLoopElement)

                feedwaterToEdit.Name = newName

                RaiseEvent StreamRenamed(oldName, newName, mboolIsProposed)

                If makeupToedit IsNot Nothing Then Me.RenameEquipment(makeupToedit.Name, MakeUpStream.GenerateMakeUpName(newName))
                If condensateReturnToEdit IsNot Nothing Then Me.RenameEquipment(condensateReturnToEdit.Name, CondensateReturnStream.GenerateCondensateReturnName(newName))
            Else
                stream.Name = newName
                RaiseEvent StreamRenamed(oldName, newName, mboolIsProposed)
            End If

            ' Exchangers that refer to other streams by name are updated on every stream, so
            ' connections follow the renamed stream.
            For Each stmToRename In Me.marrStreams
                For Each stmExchanger As AHRExchanger In stmToRename.Exchangers
                    If TypeOf stmExchanger Is IOExchanger Then
                        For i As Integer = 0 To CType(stmExchanger, IOExchanger).StreamNames.Count - 1
                            If CType(stmExchanger, IOExchanger).StreamNames(i).Equals(oldName) Then
                                CType(stmExchanger, IOExchanger).StreamNames(i) = newName
                            End If
                        Next
                    End If
                Next
            Next
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(stream, EquipmentChanged.Renamed))
        End Sub

        ''' <summary>
        ''' Renames an exchanger on every stream that holds it and raises StreamUpdated for each
        ''' such stream. The change notification is raised even when no stream held the exchanger.
        ''' </summary>
        Public Sub RenameStreamExchanger(oldName As String, newName As String)
            If UtilModule.IsNullOrEmptyString(oldName) Or UtilModule.IsNullOrEmptyString(newName) Then
                Exit Sub
            End If

            For Each stream As HeatRecoveryStream In marrStreams
                If stream.Exchangers.Contains(oldName) Then
                    stream.Exchangers.Rename(oldName, newName)
                    RaiseEvent StreamUpdated(stream, Me)
                End If
            Next
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(newName, EquipmentChanged.Renamed))
        End Sub

        ''' <summary>
        ''' An unknown stream name is ignored. Otherwise the change notification is raised before
        ''' StreamUpdated.
        ''' </summary>
        Public Sub RemoveExchangerFrom(exchangerName As String, streamName As String)
            Dim stream As HeatRecoveryStream = marrStreams.Find(streamName)
            If stream Is Nothing Then
                Exit Sub
            End If
            stream.Exchangers.Remove(exchangerName)
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(exchangerName, EquipmentChanged.Removed))
            RaiseEvent StreamUpdated(stream, Me)
        End Sub

        ''' <summary>
        ''' Removes the exchanger from every stream that has it. The final notification carries no
        ''' name.
        ''' </summary>
        Public Sub RemoveExchangerFromAllStreams(exchangerName As String)
            For Each stream As HeatRecoveryStream In marrStreams
                If stream.Exchangers.Contains(exchangerName) Then
                    stream.Exchangers.Remove(exchangerName)
                    RaiseEvent StreamUpdated(stream, Me)
                End If
            Next
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(EquipmentChanged.Removed))
        End Sub

        ''' <summary>
        ''' Replaces any stream with the same name by the result of Clone, so the stored object is
        ''' not the argument. It then recalculates the stream's loop, validates it and raises
        ''' notifications.
        ''' </summary>
        Public Overrides Sub UpdateEquipment(equipment As BaseEquipment)
            If equipment Is Nothing Then Exit Sub
            If Me.Equipments.Contains(equipment.Name) Then
                Me.Equipments.RemoveAt(Me.Equipments.IndexOf(equipment.Name))
            End If
            equipment = DirectCast(equipment.Clone(), BaseEquipment)
            Me.Equipments.Add(equipment)
            ' Loop members recalculate their whole loop by the stored feedwater or furnace name.
            ' Any other stream is recalculated alone.
            If TypeOf equipment Is FeedwaterLoopElement Then

                UpdateFeedwaterLoop(DirectCast(equipment, BoilerStreams.FeedwaterLoopElement).FeedwaterName)
            ElseIf TypeOf equipment Is FurnaceStreams.FurnaceLoopElement Then
                UpdateFurnaceLoop(DirectCast(equipment, FurnaceStreams.FurnaceLoopElement).FurnaceName)
            Else
                ' The equipment must be a HeatRecoveryStream here and at the StreamUpdated raise
                ' below, or DirectCast throws InvalidCastException.
                DirectCast(equipment, HeatRecoveryStream).UpdateStream(mobjControllerAccessor, AddressOf GetHeatRecoveryStream, mboolIsProposed)
            End If

            Me.ValidateEquipment(equipment)
            OnEquipmentChanged(New EquipmentChangedEventArgs(equipment, EquipmentChanged.Updated))
            RaiseEvent StreamUpdated(DirectCast(equipment, HeatRecoveryStream), Me)
        End Sub

        ''' <summary>
        ''' Needs all three members of the loop, found from the feedwater name. If any one is
        ''' missing, nothing is recalculated or validated.
        ''' </summary>
        Private Sub UpdateFeedwaterLoop(feedwaterName As String)
            Dim feedwaterStmToEdit = Me.GetFeedwaterStream(feedwaterName)
            Dim makeUpStmToEdit = Me.GetMakeUpStream(, feedwaterName)
            Dim condensateReturnStmToEdit = Me.GetCondensateReturnStream(, feedwaterName)

            If feedwaterStmToEdit Is Nothing Or makeUpStmToEdit Is Nothing Or condensateReturnStmToEdit Is Nothing Then
                Return
            End If

            ' When boiler heat-recovery equipment is on any member, each member holding such
            ' equipment is converged in the order make-up, condensate return, feedwater. Each of
            ' those calls also settles the loop flows. Without such equipment only the flows are
            ' settled.
            If feedwaterStmToEdit.ContainBoilerHeatRecoveryEquipment _
                Or makeUpStmToEdit.ContainBoilerHeatRecoveryEquipment _
                Or condensateReturnStmToEdit.ContainBoilerHeatRecoveryEquipment Then
                If makeUpStmToEdit.ContainBoilerHeatRecoveryEquipment Then
                    ConvergingBoilerHeatRecoveryEquipmentTMax(makeUpStmToEdit, feedwaterStmToEdit, makeUpStmToEdit, condensateReturnStmToEdit)
                End If

                If condensateReturnStmToEdit.ContainBoilerHeatRecoveryEquipment Then
                    ConvergingBoilerHeatRecoveryEquipmentTMax(condensateReturnStmToEdit, feedwaterStmToEdit, makeUpStmToEdit, condensateReturnStmToEdit)
                End If

                If feedwaterStmToEdit.ContainBoilerHeatRecoveryEquipment Then
                    ConvergingBoilerHeatRecoveryEquipmentTMax(feedwaterStmToEdit, feedwaterStmToEdit, makeUpStmToEdit, condensateReturnStmToEdit)
                End If
            Else
                ConvergingFeedwaterLoopFlow(feedwaterStmToEdit, makeUpStmToEdit, condensateReturnStmToEdit)
            End If

            ' Validation results go to the controller's error log when there is a controller.
            ' Otherwise validation still runs and its results are dropped.
            If mobjControllerAccessor IsNot Nothing Then
                mobjControllerAccessor.AddErrorLog(CType(feedwaterStmToEdit, IValidateEquipment).ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                mobjControllerAccessor.AddErrorLog(CType(makeUpStmToEdit, IValidateEquipment).ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                mobjControllerAccessor.AddErrorLog(CType(condensateReturnStmToEdit, IValidateEquipment).ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
            Else
                CType(feedwaterStmToEdit, IValidateEquipment).ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                CType(makeUpStmToEdit, IValidateEquipment).ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                CType(condensateReturnStmToEdit, IValidateEquipment).ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
            End If
        End Sub
        ''' <summary>
        ''' Members are found by names built from the furnace name, and a missing member is skipped.
        ''' Load and other-air streams are updated once, before combustion air.
        ''' </summary>
        Private Sub UpdateFurnaceLoop(furnaceName As String)
            Dim loadStmToEdit As FurnaceLoadStream = CType(Me.GetHeatRecoveryStream(FurnaceLoadStream.GenerateFurnaceLoadName(furnaceName)), FurnaceLoadStream)
            Dim otherAirStmToEdit As OtherAirStream = CType(Me.GetHeatRecoveryStream(OtherAirStream.GenerateOtherAirName(furnaceName)), OtherAirStream)
            Dim combustionAirStmToEdit As CombustionAirStream = CType(Me.GetHeatRecoveryStream(CombustionAirStream.GenerateCombustionAirName(furnaceName)), CombustionAirStream)

            Dim prevCAFlowRate As MassFlow = MassFlow.Null()
            Dim prevHeatRecovered As HeatLoad = HeatLoad.Null()

            Dim counter As Integer = 0

            If loadStmToEdit IsNot Nothing Then
                loadStmToEdit.UpdateStream(Me.mobjControllerAccessor, AddressOf GetHeatRecoveryStream, Me.mboolIsProposed)
            End If
            If otherAirStmToEdit IsNot Nothing Then
                ' no need tp update this stream because it do not contain any heat recovery equipment but it do not hurts to do it (so i will keep it for the future)
                otherAirStmToEdit.UpdateStream(Me.mobjControllerAccessor, AddressOf GetHeatRecoveryStream, Me.mboolIsProposed)
            End If
            Console.Out.WriteLine()
            ' Combustion air is updated until both its flow in kg/s and its recovered heat in kW
            ' stay the same to four decimals between passes. It writes a trace line to the console
            ' on each pass.
            If combustionAirStmToEdit IsNot Nothing Then
                Do
                    Console.Out.WriteLine()
                    counter += 1
                    prevCAFlowRate = DirectCast(combustionAirStmToEdit.FlowRate.Clone(), MassFlow)
                    prevHeatRecovered = FurnaceCombustionFlowrateCalculation.CalculateHeatRecovered(combustionAirStmToEdit)
                    combustionAirStmToEdit.UpdateStream(Me.mobjControllerAccessor, AddressOf GetHeatRecoveryStream, Me.mboolIsProposed)
                    Console.Out.WriteLine("PrevFlowRate : " & UnitUtil.FormatNumber(prevCAFlowRate) & "  - CurrentFlowRate : " & UnitUtil.FormatNumber(combustionAirStmToEdit.FlowRate) & "  - Iteration #" & UtilModule.FormatNumber(counter))
                    Console.Out.WriteLine("PrevHeatRecovered : " & UnitUtil.FormatNumber(prevHeatRecovered) & "  - CurrentHeatRecovered : " & UnitUtil.FormatNumber(combustionAirStmToEdit.HeatRecovered()))
                    ' At most 46 updates: when counter reaches 46 the update runs and the loop
                    ' exits before the convergence test.
                    If counter > 45 Then
                        Exit Do
                    End If
                Loop Until combustionAirStmToEdit.FlowRate.Value(MassFlow.Unit.KiloPerSecond, 4).Equals(prevCAFlowRate.Value(MassFlow.Unit.KiloPerSecond, 4)) _
                    And FurnaceCombustionFlowrateCalculation.CalculateHeatRecovered(combustionAirStmToEdit).Value(HeatLoad.Unit.KiloWatt, 4).Equals(prevHeatRecovered.Value(HeatLoad.Unit.KiloWatt, 4))
            End If
        End Sub
        ''' <summary>
        ''' Recalculates each stream through UpdateEquipment and then adds its validation results to
        ''' the stack. A new stack is created when none is given, and the same stack is returned.
        ''' </summary>
        Public Overrides Function ValidateAll(Optional errorStack As Stack(Of BaseFramework.ValidationItem) = Nothing) As Stack(Of BaseFramework.ValidationItem)
            If errorStack Is Nothing Then
                errorStack = New Stack(Of BaseFramework.ValidationItem)()
            End If
            For Each stream As HeatRecoveryStream In Me.marrStreams
                UpdateEquipment(stream)
                errorStack = stream.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False), errorStack)
            Next
            Return errorStack
        End Function

        ''' <summary>
        ''' Unvalidatable equipment is skipped. A loop member validates every sibling it can find by
        ''' its stored names, rather than only itself.
        ''' </summary>
        Private Sub ValidateEquipment(ByRef equipment As BaseEquipment)
            Dim validatableEquipment As IValidateEquipment = TryCast(equipment, IValidateEquipment)
            If validatableEquipment Is Nothing Then
                Return
            End If

            If TypeOf validatableEquipment Is FeedwaterLoopElement Then
                ' The typed getters return Nothing when a stored name points to a stream of
                ' another type, and that sibling is then skipped.
                Dim makeUp = Me.GetMakeUpStream(DirectCast(validatableEquipment, FeedwaterLoopElement).MakeUpName)
                Dim condensateReturn = Me.GetCondensateReturnStream(DirectCast(validatableEquipment, FeedwaterLoopElement).CondensateReturnName)
                Dim feedwater = Me.GetFeedwaterStream(DirectCast(validatableEquipment, FeedwaterLoopElement).FeedwaterName)

                If makeUp IsNot Nothing Then
                    If mobjControllerAccessor IsNot Nothing Then
                        mobjControllerAccessor.AddErrorLog(makeUp.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                    Else
                        makeUp.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                    End If
                End If

                If condensateReturn IsNot Nothing Then
                    If mobjControllerAccessor IsNot Nothing Then
                        mobjControllerAccessor.AddErrorLog(condensateReturn.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                    Else
                        condensateReturn.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                    End If
                End If

                If feedwater IsNot Nothing Then
                    If mobjControllerAccessor IsNot Nothing Then
                        mobjControllerAccessor.AddErrorLog(feedwater.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                    Else
                        feedwater.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                    End If
                End If

            ElseIf TypeOf validatableEquipment Is FurnaceLoopElement Then
                ' CType throws InvalidCastException if a stored furnace name resolves to a stream
                ' of a different type.
                Dim loadStm = CType(Me.GetHeatRecoveryStream(DirectCast(validatableEquipment, FurnaceLoopElement).FurnaceLoadName), FurnaceLoadStream)
                Dim otherAirStm = CType(Me.GetHeatRecoveryStream(DirectCast(validatableEquipment, FurnaceLoopElement).OtherAirName), OtherAirStream)
                Dim combustionAirStm = CType(Me.GetHeatRecoveryStream(DirectCast(validatableEquipment, FurnaceLoopElement).CombustionAirName), CombustionAirStream)

                If loadStm IsNot Nothing Then
                    If mobjControllerAccessor IsNot Nothing Then
                        mobjControllerAccessor.AddErrorLog(loadStm.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                    Else
                        loadStm.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                    End If
                End If

                If otherAirStm IsNot Nothing Then
                    If mobjControllerAccessor IsNot Nothing Then
                        mobjControllerAccessor.AddErrorLog(otherAirStm.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                    Else
                        otherAirStm.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                    End If
                End If

                If combustionAirStm IsNot Nothing Then
                    If mobjControllerAccessor IsNot Nothing Then
                        mobjControllerAccessor.AddErrorLog(combustionAirStm.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                    Else
                        combustionAirStm.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                    End If
                End If

            Else
                If mobjControllerAccessor IsNot Nothing Then
                    mobjControllerAccessor.AddErrorLog(validatableEquipment.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False)))
                Else
                    validatableEquipment.ValidateEquipment(Constants.BaseProposedToString(mboolIsProposed, False))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Must be switched on before deserializing and off afterwards, because the setting is
        ''' shared by all models.
        ''' </summary>
        Public Shared Sub SetManualSerialization(Value As Boolean)
            ManualSerialization = Value
        End Sub

        ''' <summary>
        ''' Used only during manual serialization. It turns each entry whose XsiType names a
        ''' specific stream class, but whose object is not that class, into an instance of that
        ''' class built from the entry. Entries with any other XsiType are left as they are.
        ''' </summary>
        Public Sub ReconciliateLists()
            If ManualSerialization = False Then Exit Sub
            ' Entries are replaced at the same index and none are removed, so the list keeps its
            ' length and order.
            For i As Integer = marrStreams.Count - 1 To 0 Step -1
                Select Case marrStreams(i).XsiType
                    Case "FeedwaterStream"
                        If TypeOf marrStreams(i) IsNot FeedwaterStream Then marrStreams(i) = New FeedwaterStream(marrStreams(i))
                    Case "MakeUpStream"
                        If TypeOf marrStreams(i) IsNot MakeUpStream Then marrStreams(i) = New MakeUpStream(marrStreams(i))
                    Case "CondensateReturnStream"
                        If TypeOf marrStreams(i) IsNot CondensateReturnStream Then marrStreams(i) = New CondensateReturnStream(marrStreams(i))
                    Case "CombustionAirStream"
                        If TypeOf marrStreams(i) IsNot CombustionAirStream Then marrStreams(i) = New CombustionAirStream(marrStreams(i))
                    Case "FurnaceLoadStream"
                        If TypeOf marrStreams(i) IsNot FurnaceLoadStream Then marrStreams(i) = New FurnaceLoadStream(marrStreams(i))
                    Case "OtherAirStream"
                        If TypeOf marrStreams(i) IsNot OtherAirStream Then marrStreams(i) = New OtherAirStream(marrStreams(i))
                End Select
            Next
        End Sub
#End Region

    End Class

End Namespace
