' Builds the cooling-system lists, the heat-recovery stream summary and the compressor-stage
' updates that the compression forms use, each for either the base or the proposed model. The
' IsProposed flag picks mobjModelBase or mobjModelProposed, and the rest of the method then works
' only on that model. Intercooler stages are named as the compressor name, a bracket resource
' string, the stage index and ")". Stage keys -1 and -2 are the after and oil cooler entries and
' never get a suffix. Edits go through UpdateEquipment, and link changes end with
' RefreshAllFormCheckedList so open forms reflect the new links.
#Region " Imports "

Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Xml.Serialization
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.LanguageResources

#End Region

Namespace Compression

    Partial Public Class CompressionController
        Inherits BaseFramework.Controller.AComplexUtilityController
        Implements ICompressionResultsBuilderToControllerTunnel

#Region " Constant "









#End Region

        ''' <summary>
        ''' Returns the compressors, or compressor stages for intercoolers, whose cooler of the
        ''' given EquipmentType is linked to CoolingSystemName, so the form can show them as
        ''' checked. Compressor names come from the room and are looked up in the model's equipment
        ''' list; names that resolve to Nothing are skipped. Other EquipmentType values add nothing,
        ''' and so does a compressor without the matching stage key, so the list may be empty.
        ''' </summary>
        Function GenerateCoolingSystem_CheckedCompressorsList(ByVal EquipmentType As BaseEquipmentType, ByVal CoolingSystemName As String, ByVal IsProposed As Boolean) As List(Of String)
            Dim myReturn As New List(Of String)
            Dim myModel As CompressionModel
            Dim myCompressorList As New List(Of String)

            ' The scenario chosen here is used for both the name list and the lookups, so base and
            ' proposed links are never mixed.
            If Not IsProposed Then
                myModel = Me.mobjModelBase
            Else
                myModel = Me.mobjModelProposed
            End If

            myCompressorList = myModel.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            For Each myCompresssorName As String In myCompressorList
                Dim myCompressor As Compressor = myModel.Equipments.Find(myCompresssorName)
                If Not myCompressor Is Nothing Then
                    Select Case EquipmentType
                        Case BaseEquipmentType.AFTERCOOLER
                            If myCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                If myCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = CoolingSystemName Then
                                    myReturn.Add(myCompressor.Name)
                                End If
                            End If
                        Case BaseEquipmentType.INTERCOOLER
                            ' A compressor adds one entry per intercooler stage linked to this
                            ' system, so one compressor can appear several times. For example,
                            ' compressor C with stages 1 and 3 linked gives C plus the bracket
                            ' text plus "1)", and C plus the bracket text plus "3)".
                            For Each myStageIndex As Integer In myCompressor.CompressorStage.Keys
                                ' Keys -1 and -2 hold the after and oil cooler stages, which
                                ' belong to other equipment types and must not be listed as
                                ' intercoolers.
                                If myStageIndex <> -1 And myStageIndex <> -2 Then
                                    If myCompressor.CompressorStage(myStageIndex).CoolingSystemName = CoolingSystemName Then
                                        myReturn.Add(myCompressor.Name & ResourcesUtil.GetString(STR_BRACKET_INTER) & myStageIndex.ToString() & ")")
                                    End If
                                End If
                            Next
                        Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                            If myCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                If myCompressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = CoolingSystemName Then
                                    myReturn.Add(myCompressor.Name)
                                End If
                            End If
                    End Select
                End If
            Next


            Return myReturn
        End Function

        ''' <summary>
        ''' Mirror of GenerateCoolingSystem_CheckedCompressorsList that returns the stages already
        ''' linked to a different cooling system, so the form can show them as unavailable. Entries
        ''' use the same name format as the checked list. A stage is added only when its
        ''' CoolingSystemName differs from CoolingSystemName and is not null or empty. Stages with
        ''' no link therefore appear in neither list and stay free to check.
        ''' </summary>
        Function GenerateCoolingSystem_DisabledCompressorsList(ByVal EquipmentType As BaseFramework.BaseEquipmentType, ByVal CoolingSystemName As String, ByVal IsProposed As Boolean) As System.Collections.Generic.List(Of String)
            Dim myReturn As New List(Of String)
            Dim myModel As CompressionModel
            Dim myCompressorList As New List(Of String)

            If Not IsProposed Then
                myModel = Me.mobjModelBase
            Else
                myModel = Me.mobjModelProposed
            End If

            myCompressorList = myModel.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            For Each myCompresssorName As String In myCompressorList
                Dim myCompressor As Compressor = myModel.Equipments.Find(myCompresssorName)
                If Not myCompressor Is Nothing Then
                    Select Case EquipmentType
                        Case BaseEquipmentType.AFTERCOOLER
                            If myCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                ' Both conditions are needed: a stage whose name is null or empty
                                ' also differs from CoolingSystemName, but it is unlinked rather
                                ' than taken.
                                If myCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName <> CoolingSystemName And Not Util.IsNullOrEmptyString(myCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName) Then
                                    myReturn.Add(myCompressor.Name)
                                End If
                            End If
                        Case BaseEquipmentType.INTERCOOLER
                            For Each myStageIndex As Integer In myCompressor.CompressorStage.Keys
                                ' Skips the after and oil cooler keys, as in the checked list.
                                If myStageIndex <> -1 And myStageIndex <> -2 Then
                                    If myCompressor.CompressorStage(myStageIndex).CoolingSystemName <> CoolingSystemName And Not Util.IsNullOrEmptyString(myCompressor.CompressorStage(myStageIndex).CoolingSystemName) Then
                                        myReturn.Add(myCompressor.Name & ResourcesUtil.GetString(STR_BRACKET_INTER) & myStageIndex.ToString() & ")")
                                    End If
                                End If
                            Next
                        Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                            If myCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                If myCompressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName <> CoolingSystemName And Not Util.IsNullOrEmptyString(myCompressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName) Then
                                    myReturn.Add(myCompressor.Name)
                                End If
                            End If
                    End Select
                End If
            Next

            Return myReturn
        End Function

        ''' <summary>
        ''' Builds a two-level display node for the heat-recovery stream that the named equipment
        ''' belongs to. The top row holds the stream name. Its four children hold inlet temperature,
        ''' outlet temperature, the cold side's maximum temperature and flow rate. Base and proposed
        ''' values are looked up on their own, so one side can be filled while the other is missing.
        ''' </summary>
        Public Function GenerateCoolingSystem_StreamLine(ByVal EquipmentName As String) As BaseFramework.CustomControl.AbstractLineNode


            Dim myStringLine As BaseFramework.CustomControl.StringLineNode
            Dim myMeasureLine As BaseFramework.CustomControl.MeasureLineNode
            Dim myStream As HeatExchange.Stream.HeatRecoveryStream = Nothing
            Dim myEquipment As BaseEquipment = Nothing
            Dim myExchanger As HeatExchange.Stream.Exchanger.EquipmentExchanger = Nothing
            Dim myProposedStream As HeatExchange.Stream.HeatRecoveryStream = Nothing
            Dim myProposedEquipment As BaseEquipment = Nothing
            Dim myProposedExchanger As HeatExchange.Stream.Exchanger.EquipmentExchanger = Nothing
            Dim myUnit As Units.AUnit = Nothing

            ' Equipment -> stream (by the equipment's StreamName among all base heat-recovery
            ' streams) -> exchanger (by equipment name in that stream). Each step runs only if the
            ' one before found something, so a missing stream also leaves the exchanger Nothing.
            If Me.mobjModelBase.Contains(EquipmentName) Then
                myEquipment = Me.mobjModelBase.Equipments.Find(EquipmentName)
                If TypeOf myEquipment Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment Then
                    myStream = Me._MainController.GetAllHeatRecoveryStreams(False).Find(CType(myEquipment, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName)
                    If Not myStream Is Nothing Then
                        Dim myExchangerNode As Util.Collections.LinkedListNode(Of HeatExchange.Stream.Exchanger.AHRExchanger) = myStream.Exchangers.Find(EquipmentName)
                        If Not myExchangerNode Is Nothing Then
                            myExchanger = CType(myExchangerNode.Value(), EquipmentExchanger)
                        End If
                    End If
                End If
            End If

            ' Same resolution against the proposed model, using GetAllHeatRecoveryStreams(True) so
            ' the proposed streams are searched.
            If Me.mobjModelProposed.Contains(EquipmentName) Then
                myProposedEquipment = Me.mobjModelProposed.Equipments.Find(EquipmentName)
                If TypeOf myProposedEquipment Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment Then
                    myProposedStream = Me._MainController.GetAllHeatRecoveryStreams(True).Find(CType(myProposedEquipment, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName)
                    If Not myProposedStream Is Nothing Then
                        Dim myExchangerNode As Util.Collections.LinkedListNode(Of HeatExchange.Stream.Exchanger.AHRExchanger) = myProposedStream.Exchangers.Find(EquipmentName)
                        If Not myExchangerNode Is Nothing Then
                            myProposedExchanger = CType(myExchangerNode.Value(), EquipmentExchanger)
                        End If
                    End If
                End If
            End If

            'Top node
            myStringLine = New BaseFramework.CustomControl.StringLineNode
            myStringLine.Topic = ResourcesUtil.GetString(STR_STREAM_NAME)
            myStringLine.Unit = ""
            myStringLine.UnitVisible = False
            myStringLine.DifferenceVisible = False
            ' BaseLinked is true only when a stream was found. Without one, the cell shows
            ' Decimal.MaxValue formatted to one decimal.
            If Not myStream Is Nothing Then
                myStringLine.Base = myStream.Name
                myStringLine.BaseLinked = True
            Else
                myStringLine.Base = Util.FormatNumber(Decimal.MaxValue, 1, Nothing)
                myStringLine.BaseLinked = False
            End If
            If Not myProposedStream Is Nothing Then
                myStringLine.Proposed = myProposedStream.Name
                myStringLine.ProposedLinked = True
            Else
                myStringLine.Proposed = Util.FormatNumber(Decimal.MaxValue, 1, Nothing)
                myStringLine.ProposedLinked = False
            End If

            'Temperature
            myUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HR_ProcessStreamInletTemperature)
            ' Inlet temperature is read from the stream for this equipment's exchanger position,
            ' so it needs only the stream, not the exchanger.
            myMeasureLine = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            myStringLine.Nodes.Add(myMeasureLine)
            myMeasureLine.Topic = ResourcesUtil.GetString(STR_PROCESS_STREAM_INIT_TEMP)
            myMeasureLine.Unit = myUnit
            myMeasureLine.DecimalPrecision = 1
            myMeasureLine.UnitsList = UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
            ' Each missing side is filled with Decimal.MaxValue in the unit type of the row.
            If Not myStream Is Nothing Then
                myMeasureLine.Base = New Units.Temperature(myStream.GetExchangerTin(EquipmentName))
            Else
                myMeasureLine.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If Not myProposedStream Is Nothing Then
                myMeasureLine.Proposed = New Units.Temperature(myProposedStream.GetExchangerTin(EquipmentName))
            Else
                myMeasureLine.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If

            'Temperature
            myUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HR_ProcessStreamOutletTemperature)
            myMeasureLine = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            myStringLine.Nodes.Add(myMeasureLine)
            myMeasureLine.Topic = ResourcesUtil.GetString(STR_PROCESS_STREAM_FINAL_TEMP)
            myMeasureLine.Unit = myUnit
            myMeasureLine.DecimalPrecision = 1
            myMeasureLine.UnitsList = UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
            ' Outlet temperature comes from the exchanger's validated value, so this row stays at
            ' Decimal.MaxValue when the stream exists but the equipment's exchanger was not found
            ' in it.
            If Not myExchanger Is Nothing Then
                myMeasureLine.Base = myExchanger.GetValidatedTemperatureOut
            Else
                myMeasureLine.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If Not myProposedExchanger Is Nothing Then
                myMeasureLine.Proposed = myProposedExchanger.GetValidatedTemperatureOut
            Else
                myMeasureLine.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If

            'Temperature
            myUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HR_TmaxProcessStream)
            myMeasureLine = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            myStringLine.Nodes.Add(myMeasureLine)
            myMeasureLine.Topic = ResourcesUtil.GetString(STR_TMAX_PROCESS_STREAM)
            myMeasureLine.Unit = myUnit
            myMeasureLine.DecimalPrecision = 1
            myMeasureLine.UnitsList = UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
            ' Tmax is the maximum temperature of the exchanger's cold side and, like the outlet
            ' row, depends on the exchanger rather than the stream.
            If Not myExchanger Is Nothing Then
                myMeasureLine.Base = myExchanger.ColdSide.MaxTemperature
            Else
                myMeasureLine.Base = New Units.Temperature(Decimal.MaxValue)
            End If
            If Not myProposedExchanger Is Nothing Then
                myMeasureLine.Proposed = myProposedExchanger.ColdSide.MaxTemperature
            Else
                myMeasureLine.Proposed = New Units.Temperature(Decimal.MaxValue)
            End If

            'Mass flow
            myUnit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, enumCoolingSystem.HR_ProcessStreamFlowRate)
            myMeasureLine = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            myStringLine.Nodes.Add(myMeasureLine)
            myMeasureLine.Topic = ResourcesUtil.GetString(STR_PROCESS_STREAM_FLOW_RATE)
            myMeasureLine.Unit = myUnit
            myMeasureLine.DecimalPrecision = 1
            myMeasureLine.UnitsList = UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 5)
            ' Flow rate is the stream's own FlowRate, wrapped in a MassFlow value.
            If Not myStream Is Nothing Then
                myMeasureLine.Base = New Units.MassFlow(myStream.FlowRate)
            Else
                myMeasureLine.Base = New Units.MassFlow(Decimal.MaxValue)
            End If
            If Not myProposedStream Is Nothing Then
                myMeasureLine.Proposed = New Units.MassFlow(myProposedStream.FlowRate)
            Else
                myMeasureLine.Proposed = New Units.MassFlow(Decimal.MaxValue)
            End If

            ' The children were added to myStringLine.Nodes as they were built, so returning the
            ' top node returns the whole tree.
            Return myStringLine

        End Function

        ''' <summary>
        ''' Only forwards to RaiseUpdateStream with the same arguments. Listeners decide what
        ''' refreshing a stream means.
        ''' </summary>
        Public Overrides Sub Update_Stream(ByVal StreamName As String, ByVal IsProposed As Boolean)
            Me.RaiseUpdateStream(StreamName, IsProposed)
        End Sub

        ''' <summary>
        ''' Stores Equipment in Model and raises tree-change events when the name was new. With
        ''' CheckIfEqual, an existing entry that already equals Equipment ends the call early, so
        ''' nothing is written and no event fires. Equality is checked only for Compressor,
        ''' CoolingSystem, CompressorStage and CentralizedAftercooler. Any other type is always
        ''' written through.
        ''' </summary>
        Public Overrides Sub UpdateEquipment(ByVal Equipment As BaseFramework.BaseEquipment, ByRef Model As BaseFramework.Model.AUtilityModel, Optional ByVal CheckIfEqual As Boolean = True)

            ' A null equipment is ignored without error.
            If Equipment Is Nothing Then Exit Sub

            Dim IsNew As Boolean = False
            ' Newness is decided by name only, before the update. An entry with the same name is
            ' therefore replaced, not added twice.
            If Not Model.Equipments.Contains(Equipment.Name) Then
                IsNew = True
            Else
                Dim myEquipment As BaseFramework.BaseEquipment = Model.Equipments.Find(Equipment.Name)
                ' Equals is called on the incoming object with the stored one as argument, using
                ' the first type in this chain that Equipment matches.
                If CheckIfEqual Then
                    If TypeOf Equipment Is Compressor Then
                        If CType(Equipment, Compressor).Equals(myEquipment) Then
                            Exit Sub
                        End If
                    ElseIf TypeOf Equipment Is CoolingSystem Then
                        If CType(Equipment, CoolingSystem).Equals(myEquipment) Then
                            Exit Sub
                        End If
                    ElseIf TypeOf Equipment Is CompressorStage Then
                        If CType(Equipment, CompressorStage).Equals(myEquipment) Then
                            Exit Sub
                        End If
                    ElseIf TypeOf Equipment Is CentralizedAftercooler Then
                        If CType(Equipment, CentralizedAftercooler).Equals(myEquipment) Then
                            Exit Sub
                        End If
                    End If
                End If

            End If
            Model.UpdateEquipment(Equipment)
            ' Only additions change the tree, so plain edits raise no ControllerTreeChanged.
            If IsNew Then
                Me.RaiseControllerTreeChanged()
                ' When the new item is a compressor and the controller does not contain more than
                ' one compressor, the main controller refreshes the disabled state of
                ' compressed-air room equipment. Both operands are evaluated because And does not
                ' short-circuit.
                If TypeOf Equipment Is Compressor And Not Me.ContainMoreThanOneCompressor Then
                    Me._MainController.RefreshDisabledEquipment(BaseEquipmentType.COMPRESSEDAIRROOM)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Sets the outlet temperature of one cooling stage, with Tout read as degrees Celsius.
        ''' StageName is split by the model into a compressor name and, for intercoolers, a stage
        ''' index. The edited compressor is then stored and validated, and any validation items are
        ''' sent to the error log. An unknown compressor, or a missing stage key, leaves the model
        ''' untouched. In that second case the unchanged clone is still passed on and validated.
        ''' </summary>
        Public Sub UpdateCompressorStageTout(ByVal StageName As String, ByVal EquipmentType As BaseEquipmentType, ByVal Tout As Decimal, ByVal IsProposed As Boolean)

            Dim myModel As CompressionModel
            Dim myStr As String = ""
            Dim myValidationStack As Stack(Of BaseFramework.ValidationItem)

            ' myStr is the scenario tag ("base" or "propose") that ValidateEquipment receives.
            If Not IsProposed Then
                myModel = CType(Me.mobjModelBase, CompressionModel)
                myStr = "base"
            Else
                myModel = CType(Me.mobjModelProposed, CompressionModel)
                myStr = "propose"
            End If

            Dim myCompressor As Compressor = myModel.Equipments.Find(myModel.ParseCompressorName(StageName))
            If Not myCompressor Is Nothing Then
                ' The change is made on the object returned by Clone, not on the instance held by
                ' the model. It then reaches the model only through UpdateEquipment.
                myCompressor = myCompressor.Clone
                Select Case EquipmentType
                    Case BaseEquipmentType.AFTERCOOLER
                        If myCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                            myCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).ToutCoolingStage = New Units.Temperature(Tout, Units.Temperature.Unit.Celsius)
                        End If
                    Case BaseEquipmentType.INTERCOOLER
                        ' Only intercoolers take their stage key from StageName. After and oil
                        ' coolers use the fixed index constants.
                        If myCompressor.CompressorStage.ContainsKey(myModel.ParseCompressorStageIndex(StageName)) Then
                            myCompressor.CompressorStage.Item(myModel.ParseCompressorStageIndex(StageName)).ToutCoolingStage = New Units.Temperature(Tout, Units.Temperature.Unit.Celsius)
                        End If
                    Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                        If myCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                            myCompressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage = New Units.Temperature(Tout, Units.Temperature.Unit.Celsius)
                        End If
                End Select

                ' Calls the UpdateEquipment overload that takes the scenario flag rather than a
                ' model, passing True for the third argument.
                Me.UpdateEquipment(myCompressor, IsProposed, True)

                ' Validation runs after the update, so it checks the compressor as it is now
                ' stored.
                myValidationStack = myModel.Room.ValidateEquipment(myCompressor.Name, myStr, Nothing)

                AddErrorLog(myValidationStack)
            End If
        End Sub

        ''' <summary>
        ''' Validates every stage of the compressor named in CompressorStageName, not only the stage
        ''' the name refers to. Each call to the room's ValidateCompressorStage receives the stack
        ''' built so far and returns it, so one stack gathers the items from all stages. If the name
        ''' does not resolve to a Compressor, including when Find returns Nothing, an empty stack is
        ''' returned.
        ''' </summary>
        Public Function ValidateCompressorStage(ByVal CompressorStageName As String, ByVal IsProposed As Boolean) As Stack(Of BaseFramework.ValidationItem)
            Dim myReturn As New Stack(Of BaseFramework.ValidationItem)
            Dim myCompressor As Compressor = Nothing
            Dim myCompressorBase As BaseEquipment
            Dim myProp As String = ""
            If Not IsProposed Then
                ' myProp is the localized base or proposed label handed to the room's validation
                ' for each item.
                myCompressorBase = Me.mobjModelBase.Room.Equipments.Find(CompressionModel(Me.mobjModelBase).ParseCompressorName(CompressorStageName))
                myProp = ResourcesUtil.GetString(STR_BASE_SMALL)
            Else
                myCompressorBase = Me.mobjModelProposed.Room.Equipments.Find(CompressionModel(Me.mobjModelProposed).ParseCompressorName(CompressorStageName))
                myProp = ResourcesUtil.GetString(STR_PROPOSED_SMALL)
            End If

            ' TypeOf is False for Nothing, so this check also covers a name that was not found.
            If TypeOf myCompressorBase Is Compressor Then
                myCompressor = CType(myCompressorBase, Compressor)
                'Validate each stage
                For Each i As Integer In myCompressor.CompressorStage.Keys
                    If Not IsProposed Then
                        myReturn = CType(Me.mobjModelBase.Room, CompressionRoom).ValidateCompressorStage(myCompressor.Name, i, myProp, myReturn)
                    Else
                        myReturn = CType(Me.mobjModelProposed.Room, CompressionRoom).ValidateCompressorStage(myCompressor.Name, i, myProp, myReturn)
                    End If
                Next
                Return myReturn
            End If
            Return myReturn
        End Function

        ''' <summary>
        ''' Lists the cooling entries of one compressor whose stage reports IsValid False. Entries
        ''' use the same naming as the cooling-system lists, so they can be matched against them. A
        ''' compressor whose oil cooler and after cooler are both invalid appears twice under its
        ''' bare name. An unknown or non-compressor name gives an empty list.
        ''' </summary>
        Public Function GenerateCompressorInvalidStageList(ByVal CompressorName As String, ByVal IsProposed As Boolean) As System.Collections.Generic.List(Of String)
            Dim myReturn As New List(Of String)
            Dim myCompressor As Compressor = Nothing
            Dim myCompressorBase As BaseEquipment

            If Not IsProposed Then
                myCompressorBase = Me.mobjModelBase.Room.Equipments.Find(CompressionModel(Me.mobjModelBase).ParseCompressorName(CompressorName))
            Else
                myCompressorBase = Me.mobjModelProposed.Room.Equipments.Find(CompressionModel(Me.mobjModelProposed).ParseCompressorName(CompressorName))
            End If

            If TypeOf myCompressorBase Is Compressor Then
                myCompressor = CType(myCompressorBase, Compressor)

                'Validate each stage
                For Each myStageIndex As Integer In myCompressor.CompressorStage.Keys
                    If Not myCompressor.CompressorStage(myStageIndex).IsValid Then
                        ' Stage -2 and -1 entries carry the bare compressor name. Any other key,
                        ' for example 2, gives the name plus the bracket text plus "2)".
                        Select Case myStageIndex
                            Case -2
                                'Oil cooler
                                myReturn.Add(myCompressor.Name)
                            Case -1
                                'After cooler
                                myReturn.Add(myCompressor.Name)
                            Case Else
                                'Inter cooler
                                myReturn.Add(myCompressor.Name & ResourcesUtil.GetString(STR_BRACKET_INTER) & myStageIndex.ToString() & ")")
                        End Select
                    End If
                Next
            End If
            Return myReturn
        End Function

        ''' <summary>
        ''' Marks the named cooling system in the chosen scenario for direct heat recovery, then
        ''' stores it through UpdateEquipment. The flag is set on the instance found in the room
        ''' rather than on a clone. Names that are missing or not a CoolingSystem are ignored.
        ''' </summary>
        Public Sub SetCoolingSystemToDirect(ByVal Name As String, ByVal IsProposed As Boolean)
            Dim myEq As BaseFramework.BaseEquipment
            Dim myCoolingSystem As CoolingSystem = Nothing
            If Not IsProposed Then
                myEq = Me.mobjModelBase.Room.Equipments.Find(Name)
            Else
                myEq = Me.mobjModelProposed.Room.Equipments.Find(Name)
            End If

            If TypeOf myEq Is CoolingSystem Then
                myCoolingSystem = CType(myEq, CoolingSystem)
                myCoolingSystem.IsDirectHeatRecovery = True
                Me.UpdateEquipment(myCoolingSystem, IsProposed, True)
            End If
        End Sub

        ''' <summary>
        ''' Passes a compressor link change to the chosen model's CompressorLinkUpdate, forwarding
        ''' IsProposed and EquipmentType, which defaults to NONE. It then refreshes the compressor
        ''' checked lists for that scenario, so forms pick up the new state right away.
        ''' </summary>
        Public Sub CompressorLinkChanged(ByVal CompressorName As String, ByVal EquipmentName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean, Optional ByVal EquipmentType As BaseFramework.BaseEquipmentType = BaseFramework.BaseEquipmentType.NONE)
            If Not IsProposed Then
                Me.CompressionModel(Me.mobjModelBase).CompressorLinkUpdate(CompressorName, EquipmentName, IsLinked, IsProposed, EquipmentType)
            Else
                Me.CompressionModel(Me.mobjModelProposed).CompressorLinkUpdate(CompressorName, EquipmentName, IsLinked, IsProposed, EquipmentType)
            End If
            Me.RefreshAllFormCheckedList(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, IsProposed)
        End Sub

        Public Sub CentralizedAftercoolerLinkChanged(ByVal CenteralizedAftercoolerName As String, ByVal equipmentName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean)

        End Sub

        ''' <summary>
        ''' Clears every link that points at the named equipment in the chosen scenario, then
        ''' refreshes the compressor, centralized aftercooler and aftercooler checked lists. Only
        ''' cooling systems have links removed here. Other equipment types go straight to the
        ''' refresh, and an unknown name returns before any refresh.
        ''' </summary>
        Public Sub UnlinkEveryEquipmentsOf(ByVal EquipmentName As String, ByVal IsProposed As Boolean)
            Dim myModel As CompressionModel

            If Not IsProposed Then
                myModel = Me.mobjModelBase
            Else
                myModel = Me.mobjModelProposed
            End If

            Dim myEquipment As BaseEquipment = myModel.Equipments.Find(EquipmentName)

            If myEquipment Is Nothing Then
                Exit Sub
            End If

            Select Case myEquipment.EquipmentType
                Case BaseEquipmentType.COOLINGSYSTEM
                    ' Every stage key is checked, including the after and oil cooler entries, so
                    ' all links to this cooling system are cleared. Stages are changed in place on
                    ' the model's compressors, without UpdateEquipment, so no update or tree
                    ' events are raised for them.
                    For Each myEq As BaseEquipment In myModel.Equipments
                        If TypeOf myEq Is Compressor Then
                            Dim myComp As Compressor = CType(myEq, Compressor)
                            'Loop through all stage
                            'For each stage, if cooling system name = name -> unlink
                            For Each myStageIndex As Integer In myComp.CompressorStage.Keys
                                If myComp.CompressorStage.Item(myStageIndex).CoolingSystemName = EquipmentName Then
                                    ' Unlinking means writing the text of localized string 903
                                    ' into CoolingSystemName, not clearing it.
                                    myComp.CompressorStage.Item(myStageIndex).CoolingSystemName = ResourcesUtil.GetString(903)
                                End If
                            Next
                        End If
                    Next
                Case Else
            End Select

            ' The refreshes run after all stages are rewritten, so the forms read the final link
            ' state.
            Me.RefreshAllFormCheckedList(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, IsProposed)
            Me.RefreshAllFormCheckedList(BaseEquipmentType.CENTRALIZEDAFTERCOOLER, IsProposed)
            Me.RefreshAllFormCheckedList(BaseEquipmentType.AFTERCOOLER, IsProposed)
        End Sub

    End Class

End Namespace
