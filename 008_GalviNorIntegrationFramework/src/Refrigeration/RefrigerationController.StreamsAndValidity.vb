' Answers questions about refrigeration equipment and heat recovery streams in two parallel
' models, mobjModelBase and mobjModelProposed. Most methods pick one model with a boolean flag,
' look equipment up by name and test its runtime type before casting. GenerateUtilityEquipmentList
' and GenerateStreamLine resolve equipment to its heat recovery stream through
' _MainController.GetAllHeatRecoveryStreams, and the stream line puts DECIMAL_NULL_VALUE on any
' side that cannot be resolved. The validity checks (stream, oil cooling, compressor type,
' attached equipment) and the Contain* counters share those two models, and the CanShow* methods
' combine link tests with IsValidStream to answer the
' IRefrigerationResultsBuilderToControllerTunnel queries. CopyAsNewEquipment is the only member
' here that adds equipment.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.ModelContainer
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections

Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

#Region " Constants "

        'STR tags


#End Region


#Region " Methods "

#Region " Utility graphic (image) "
        ''' <summary>
        ''' Find all the equipments that are attached to the given stream or equipment.
        ''' </summary>
        ''' <param name="StreamName">the name of the stream or equipment.</param>
        ''' <param name="IsProposedCase">a boolean indicating if we need to return the stream linked with the proposed case or base case equipment.</param>
        ''' <returns>a list of equipment name</returns> 
        Public Overrides Function GenerateUtilityEquipmentList(ByVal StreamName As String, ByVal IsProposedCase As Boolean) As List(Of String)
            ' Desuperheaters matched on StreamName are collected here and handled only after the
            ' scan. The other members of their series are then pruned, whether they were added
            ' before or after them.
            Dim EquipmentsToRemove As New List(Of String)
            Dim Equipments As New List(Of String)

            'Obtains the proper model
            Dim Model As RefrigerationModel
            ' False selects the base model and True the proposed one. The same flag convention is
            ' used throughout this file.
            If (Not IsProposedCase) Then
                Model = mobjModelBase
            Else
                Model = mobjModelProposed
            End If

            ' Only IHeatRecoveryEquipment is considered. Compressors and other equipment never
            ' appear in the result.
            For Each Equip As BaseFramework.BaseEquipment In Model.Equipments
                If (TypeOf Equip Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment) Then
                    Dim heatRecoveryEquipment As HeatExchange.HeatRecovery.IHeatRecoveryEquipment = CType(Equip, HeatExchange.HeatRecovery.IHeatRecoveryEquipment)
                    ' Equipment with no stream assigned is listed whatever StreamName is, next to
                    ' equipment already on that stream. Only desuperheaters on the matching stream
                    ' are queued for pruning; unassigned desuperheaters are not.
                    If (IsNullOrEmptyString(heatRecoveryEquipment.StreamName)) Then
                        Equipments.Add(Equip.Name)
                    ElseIf (heatRecoveryEquipment.StreamName = StreamName) Then
                        Equipments.Add(Equip.Name)
                        If (TypeOf heatRecoveryEquipment Is Desuperheater) Then
                            EquipmentsToRemove.Add(Equip.Name)
                        End If
                    End If
                End If
            Next

            ' Example: if D1 matched the stream and GetDesuperheaterSeries(D1) returns {D1, D2,
            ' D3}, then D2 and D3 are removed and D1 stays. D1 can still go if it appears in the
            ' series of another matched desuperheater.
            For Each name As String In EquipmentsToRemove
                Dim DesuperheaterSerie As List(Of String) = Model.GetDesuperheaterSeries(name)
                ' A Nothing series means nothing is pruned for this desuperheater.
                If (DesuperheaterSerie IsNot Nothing) Then
                    For Each desuperheater As String In DesuperheaterSerie
                        ' The matched desuperheater itself is kept; only its series partners are
                        ' dropped.
                        If (desuperheater <> name) Then
                            If (Equipments.Contains(desuperheater)) Then Equipments.Remove(desuperheater)
                        End If
                    Next
                End If
            Next

            ' The list keeps the order of Model.Equipments, minus the pruned names.
            Return Equipments
        End Function

        ''' <summary>
        ''' Generates the stream line node list corresponding to a given stream type for the results tree.
        ''' </summary>
        ''' <param name="EquipmentName">The equipment name if an equipment should be taken into account, may also be a stream name.</param>
        ''' <param name="EquipmentType">The equipment type.</param>
        Public Function GenerateStreamLine(ByVal EquipmentName As String, ByVal EquipmentType As BaseFramework.BaseEquipmentType) As BaseFramework.CustomControl.AbstractLineNode
            ' The one unit variable is reassigned by each Select Case before its line is filled.
            ' For an EquipmentType not listed in those Select blocks, unit keeps its earlier
            ' value, which is Nothing for the first line.
            Dim unit As AUnit = Nothing
            Dim line As New BaseFramework.CustomControl.MeasureLineNode("")

            ' Plain-named variables hold the base case and the B-suffixed ones the proposed case.
            ' Each side is resolved on its own, so equipment present in only one model still fills
            ' that side.
            Dim stream As HeatRecoveryStream = Nothing
            Dim equip As BaseFramework.BaseEquipment = Nothing
            Dim exch As Exchanger.EquipmentExchanger = Nothing

            Dim streamB As HeatRecoveryStream = Nothing
            Dim equipB As BaseFramework.BaseEquipment = Nothing
            Dim exchB As Exchanger.EquipmentExchanger = Nothing

            ' Contains is checked before Find. When the name is absent, equip, stream and exch all
            ' stay Nothing.
            If mobjModelBase.Contains(EquipmentName) Then

                'Find the heat Exchanger and the stream
                equip = mobjModelBase.Equipments.Find(EquipmentName)
                ' TypeOf is False for Nothing and for equipment that is not heat recovery. In that
                ' case stream and exch stay Nothing and every base value falls back to
                ' DECIMAL_NULL_VALUE.
                If (TypeOf equip Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment) Then
                    ' The stream is found by the StreamName held on the equipment, not by
                    ' EquipmentName. The exchanger is then looked up inside that stream by
                    ' EquipmentName. The ?. operator leaves exch Nothing when the stream has no
                    ' such exchanger, in which case the name, initial temperature and flow still
                    ' fill but the final temperature and Tmax fall back.
                    stream = _MainController.GetAllHeatRecoveryStreams(False).Find(DirectCast(equip, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName)
                    If (stream IsNot Nothing) Then exch = stream.Exchangers.Find(EquipmentName)?.Value
                End If
            End If

            ' Same resolution as above, against the proposed model and the proposed stream
            ' collection (GetAllHeatRecoveryStreams(True)).
            If mobjModelProposed.Contains(EquipmentName) Then

                'Find the heat Exchanger and the stream
                equipB = mobjModelProposed.Equipments.Find(EquipmentName)
                If (TypeOf equipB Is HeatExchange.HeatRecovery.IHeatRecoveryEquipment) Then
                    ' A StreamName that matches no proposed stream leaves streamB Nothing, so
                    ' every proposed value becomes DECIMAL_NULL_VALUE.
                    streamB = _MainController.GetAllHeatRecoveryStreams(True).Find(DirectCast(equipB, HeatExchange.HeatRecovery.IHeatRecoveryEquipment).StreamName)

                    If (streamB IsNot Nothing) Then exchB = streamB.Exchangers.Find(EquipmentName)?.Value
                End If
            End If

            'Stream name
            Dim NameLine As New BaseFramework.CustomControl.StringLineNode With {
                .Topic = ResourcesUtil.GetString(STR_STREAM_NAME),
                .Unit = "",
                .UnitVisible = False,
                .DifferenceVisible = False}
            ' NameLine is the node returned. The four measure lines below are added as its
            ' children. A missing side shows FormatNumber(DECIMAL_NULL_VALUE) and is marked not
            ' linked.
            If (stream IsNot Nothing) Then
                NameLine.Base = stream.Name
                NameLine.BaseLinked = True
            Else
                NameLine.Base = FormatNumber(DECIMAL_NULL_VALUE)
                NameLine.BaseLinked = False
            End If

            ' The proposed name is set independently of the base name, so the two sides may show
            ' different streams.
            If (streamB IsNot Nothing) Then
                NameLine.Proposed = streamB.Name
                NameLine.ProposedLinked = True
            Else
                NameLine.Proposed = FormatNumber(DECIMAL_NULL_VALUE)
                NameLine.ProposedLinked = False
            End If

            'Initial temp
            Select Case EquipmentType
                ' The second argument to GetUnitFor depends on the equipment type. Oil cooler and
                ' subcooler share the same values, and each later line below advances every type's
                ' value by one (desuperheater 46 to 49, oil cooler and subcooler 47 to 50,
                ' supercharger 49 to 52).
                Case BaseFramework.BaseEquipmentType.DESUPERHEATER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 46)
                Case BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
                    'The refrigeration pattern is shared with subcooler and oil cooler actually
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 47)
                Case BaseFramework.BaseEquipmentType.SUBCOOLER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 47)
                Case BaseFramework.BaseEquipmentType.SUPERCHARGER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 49)
            End Select

            ' A fresh node is created for each measurement. It is attached to NameLine before it
            ' is filled, so later assignments still reach the returned tree.
            line = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            NameLine.Nodes.Add(line)

            line.Topic = ResourcesUtil.GetString(STR_PROCESS_STREAM_INIT_TEMP)
            line.DecimalPrecision = 1
            line.UnitsList = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1)
            ' unit is the display unit picked above, and the Value(unit) calls below convert into
            ' that same unit.
            line.Unit = unit

            If (stream IsNot Nothing) Then
                ' The initial temperature comes from the stream through
                ' GetExchangerTin(EquipmentName), so it needs only the stream and not the
                ' exchanger. The value is converted into unit and wrapped back with the same unit.
                line.Base = New Temperature(stream.GetExchangerTin(EquipmentName).Value(unit), unit)
            Else
                line.Base = New Temperature(DECIMAL_NULL_VALUE)
            End If

            If (streamB IsNot Nothing) Then
                line.Proposed = New Temperature(streamB.GetExchangerTin(EquipmentName).Value(unit), unit)
            Else
                line.Proposed = New Temperature(DECIMAL_NULL_VALUE)
            End If

            'Final temp
            Select Case EquipmentType
                Case BaseFramework.BaseEquipmentType.DESUPERHEATER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 47)
                Case BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
                    'The refrigeration pattern is shared with subcooler and oil cooler actually
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 48)
                Case BaseFramework.BaseEquipmentType.SUBCOOLER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 48)
                Case BaseFramework.BaseEquipmentType.SUPERCHARGER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 50)
            End Select

            line = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            NameLine.Nodes.Add(line)

            line.Topic = ResourcesUtil.GetString(STR_PROCESS_STREAM_FINAL_TEMP)
            line.DecimalPrecision = 1
            line.UnitsList = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit,
                                                   1)
            line.Unit = unit

            ' The final temperature comes from the exchanger's validated outlet temperature, so it
            ' needs exch. A stream without this exchanger shows DECIMAL_NULL_VALUE here even
            ' though the initial temperature is filled.
            If (exch IsNot Nothing) Then
                line.Base = New Temperature(exch.GetValidatedTemperatureOut.Value(unit), unit)
            Else
                line.Base = New Temperature(DECIMAL_NULL_VALUE)
            End If


            If (exchB IsNot Nothing) Then
                line.Proposed = New Temperature(exchB.GetValidatedTemperatureOut.Value(unit), unit)
            Else
                line.Proposed = New Temperature(DECIMAL_NULL_VALUE)
            End If

            'Tmax
            Select Case EquipmentType
                Case BaseFramework.BaseEquipmentType.DESUPERHEATER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 48)
                Case BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
                    'The refrigeration pattern is shared with subcooler and oil cooler actually
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 49)
                Case BaseFramework.BaseEquipmentType.SUBCOOLER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 49)
                Case BaseFramework.BaseEquipmentType.SUPERCHARGER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 51)
            End Select

            line = New BaseFramework.CustomControl.MeasureLineNode("Temperature")
            NameLine.Nodes.Add(line)

            line.Topic = ResourcesUtil.GetString(STR_TMAX_PROCESS_STREAM)
            line.DecimalPrecision = 1
            line.UnitsList = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit,
                                                   1)
            line.Unit = unit


            If (exch IsNot Nothing) Then
                ' Tmax is read from the exchanger's cold side, which is the side this line reports
                ' for the process stream.
                line.Base = New Temperature(exch.ColdSide.MaxTemperature.Value(unit), unit)
            Else
                line.Base = New Temperature(DECIMAL_NULL_VALUE)
            End If

            If (exchB IsNot Nothing) Then
                line.Proposed = New Temperature(exchB.ColdSide.MaxTemperature.Value(unit), unit)
            Else
                line.Proposed = New Temperature(DECIMAL_NULL_VALUE)
            End If

            'Flow rate
            Select Case EquipmentType
                Case BaseFramework.BaseEquipmentType.DESUPERHEATER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 49)
                Case BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
                    'The refrigeration pattern is shared with subcooler and oil cooler actually
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 50)
                Case BaseFramework.BaseEquipmentType.SUBCOOLER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 50)
                Case BaseFramework.BaseEquipmentType.SUPERCHARGER
                    unit = mobjUnitManager.GetUnitFor(EquipmentType, 52)
            End Select

            line = New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
            NameLine.Nodes.Add(line)

            line.Topic = ResourcesUtil.GetString(STR_PROCESS_STREAM_FLOW_RATE)
            line.DecimalPrecision = 1
            ' The mass flow line draws its selectable units from MassFlow's base unit rather than
            ' Temperature's.
            line.UnitsList = UnitUtil.GetUnitsList(MassFlow.Unit.BaseUnit,
                                                   5)
            line.Unit = unit

            If (stream IsNot Nothing) Then
                ' Flow rate is a stream property, so like the initial temperature it is filled
                ' whenever the stream is found.
                line.Base = New MassFlow(stream.FlowRate.Value(unit), unit)
            Else
                line.Base = New MassFlow(DECIMAL_NULL_VALUE)
            End If

            If (streamB IsNot Nothing) Then
                line.Proposed = New MassFlow(streamB.FlowRate.Value(unit), unit)
            Else
                line.Proposed = New MassFlow(DECIMAL_NULL_VALUE)
            End If


            ' NameLine, the root, is returned rather than line, which holds only the last child.
            Return NameLine
        End Function

        ''' <summary>
        ''' Determines recursively if given BranchEquipment is along the desuperheater serie that ends with TopDesuperheater.
        ''' </summary>
        ''' <param name="BranchEquipment">The equipment to verify, may be a Desuperheater or a Compressor.</param>
        ''' <param name="TopDesuperheater">The Desuperheater that end the serie.</param>
        ''' <param name="isProposedCase">Boolean value indicating which model it should look.</param>
        ''' <returns>Boolean value that indicates if the Desuperheater is in the desuperheater serie.</returns>
        ''' <remarks>The CondenserName property or the DesuperheaterName property should not contain the name of a compressor and a desuperheater.</remarks>
        Private Function IsBranchMemberOf(ByVal BranchEquipment As RefrigerationEquipment,
                                      ByVal TopDesuperheater As Desuperheater,
                                      ByVal isProposedCase As Boolean) As Boolean
            ' isProposedCase selects the model used to resolve the names in the chain.
            Dim model As RefrigerationModel

            If (isProposedCase) Then
                model = mobjModelProposed
            Else
                model = mobjModelBase
            End If

            ' A Nothing model gives False at the final Return.
            If (model IsNot Nothing) Then

                ' Desuperheaters chain through CondenserName, each naming either the next
                ' desuperheater or the end of the series. Example: D3.CondenserName = "D2" and
                ' D2.CondenserName = "D1", with D1 the top. D3 fails the direct test, the loop
                ' finds D2, and D2's CondenserName matches D1, so the result is True.
                If (TypeOf BranchEquipment Is Desuperheater) Then

                    Dim Desuph As Desuperheater = CType(BranchEquipment, Desuperheater)

                    ' An empty CondenserName means the desuperheater is not in any series, so it
                    ' cannot belong to TopDesuperheater's.
                    If (IsNullOrEmptyString(Desuph.CondenserName)) Then
                        Return False
                    Else
                        If (Desuph.CondenserName = TopDesuperheater.Name) Then
                            Return True
                        Else
                            Dim CurrentDesuperheater As Desuperheater = Desuph
                            Do
                                ' Each pass looks up the equipment named by the current
                                ' CondenserName. The walk stops with False when that name is not a
                                ' desuperheater in the model, or when the chain ends with an empty
                                ' CondenserName before reaching the top.
                                Dim Condenser As BaseFramework.BaseEquipment = model.Equipments.Find(CurrentDesuperheater.CondenserName)
                                If (TypeOf Condenser Is Desuperheater) Then
                                    CurrentDesuperheater = CType(Condenser, Desuperheater)
                                    If (CurrentDesuperheater Is Nothing) Then Exit Do
                                    If (CurrentDesuperheater.CondenserName = TopDesuperheater.Name) Then Return True
                                Else
                                    Exit Do
                                End If
                            Loop Until IsNullOrEmptyString(CurrentDesuperheater.CondenserName)
                        End If
                    End If

                ElseIf (TypeOf BranchEquipment Is Compressor) Then

                    ' A compressor belongs when its DesuperheaterName is the top itself. Otherwise
                    ' it belongs when the desuperheater it names chains up to the top through the
                    ' desuperheater branch above.
                    Dim Comp As Compressor = CType(BranchEquipment, Compressor)
                    If (IsNullOrEmptyString(Comp.DesuperheaterName)) Then
                        Return False
                    Else
                        If (Comp.DesuperheaterName = TopDesuperheater.Name) Then
                            Return True
                        Else
                            Dim CurrentCompressor As Compressor = Comp
                            ' This looks the DesuperheaterName up in the model and follows the
                            ' series of that desuperheater. A name not found, or one that is not
                            ' a desuperheater, gives False.
                            Dim FoundDesuperheater As BaseFramework.BaseEquipment = model.Equipments.Find(CurrentCompressor.DesuperheaterName)
                            If (TypeOf FoundDesuperheater Is Desuperheater) Then Return IsBranchMemberOf(CType(FoundDesuperheater, Desuperheater), TopDesuperheater, isProposedCase)
                        End If
                    End If

                End If
            End If
            ' Reached for a Nothing model, for equipment that is neither a Desuperheater nor a
            ' Compressor, and for every chain that does not reach TopDesuperheater.
            Return False
        End Function

        ''' <summary>
        ''' Check if a stream has been found in base or proposed case.
        ''' </summary>
        ''' <param name="baseEquip">the equipment of the base case</param>
        ''' <param name="proposedEquip">the equipment of the proposed case</param>
        ''' <returns>True if a stream has been found in base or proposed case, else it returns false</returns>
        Public Function IsValidStreamInfoList(ByVal baseEquip As HeatExchange.HeatRecovery.IHeatRecoveryEquipment, ByVal proposedEquip As HeatExchange.HeatRecovery.IHeatRecoveryEquipment) As Boolean
            ' Either side alone is enough. A Nothing side is skipped rather than failing the
            ' check.
            If (baseEquip IsNot Nothing) Then
                ' Only the presence of a stream name is tested here. Whether the named stream
                ' exists and is valid is a separate check in IsValidStream.
                If (Not IsNullOrEmptyString(baseEquip.StreamName)) Then Return True
            End If
            If (proposedEquip IsNot Nothing) Then
                If (Not IsNullOrEmptyString(proposedEquip.StreamName)) Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Check if a stream is valid
        ''' </summary>
        ''' <param name="StreamName">The name of the stream.</param>
        ''' <param name="IsProposed">a flag to indicate the proposed case.</param>
        ''' <returns>True if the stream is valid, else it returns false</returns>
        Private Function IsValidStream(ByVal StreamName As String, ByVal IsProposed As Boolean) As Boolean
            ' The name is looked up in the base or proposed stream collection. An unknown name
            ' gives False; otherwise the stream's own IsValid decides.
            Dim stream As HeatRecoveryStream = Nothing
            If (Not IsProposed) Then
                stream = _MainController.GetAllHeatRecoveryStreams(False).Find(StreamName)
                If (stream Is Nothing) Then Return False Else Return stream.IsValid
            Else
                stream = _MainController.GetAllHeatRecoveryStreams(True).Find(StreamName)
                If (stream Is Nothing) Then Return False Else Return stream.IsValid
            End If
        End Function

        ''' <summary>
        ''' Checks if the oil cooling type of the compressor is valid for the snapin.
        ''' </summary>
        ''' <param name="CompressorName">The compressor name.</param>
        ''' <param name="isProposedCase">Determines if we search for the compressor in base or proposed model.</param>
        ''' <returns>True if the oil cooling type is valid false otherwise.</returns>
        Public Function IsOilcoolingTypeValid(ByVal CompressorName As String, ByVal isProposedCase As Boolean) As Boolean
            ' True only when the compressor exists in the chosen model and its Oil_Cooling is
            ' ExternalCooler or Thermosiphon. A missing model, an unknown name or a non-compressor
            ' gives False.
            If (Not isProposedCase) Then
                If (mobjModelBase IsNot Nothing) Then
                    If (mobjModelBase.Contains(CompressorName)) Then
                        Dim CompFound As BaseFramework.BaseEquipment = mobjModelBase.Equipments.Find(CompressorName)
                        If (TypeOf CompFound Is Compressor) Then
                            Dim Comp As Compressor = CType(CompFound, Compressor)
                            ' Unlike the overload that takes a Compressor, this one never looks at
                            ' OilCoolerName, so any other cooling type is False here even when no
                            ' oil cooler is named.
                            If (Comp.Oil_Cooling = OilcoolingType.ExternalCooler Or Comp.Oil_Cooling = OilcoolingType.Thermosiphon) Then Return True
                        End If
                    End If
                End If
            Else
                If (mobjModelProposed IsNot Nothing) Then
                    If (mobjModelProposed.Contains(CompressorName)) Then
                        Dim CompFound As BaseFramework.BaseEquipment = mobjModelProposed.Equipments.Find(CompressorName)
                        If (TypeOf CompFound Is Compressor) Then
                            Dim Comp As Compressor = CType(CompFound, Compressor)
                            If (Comp.Oil_Cooling = OilcoolingType.ExternalCooler Or Comp.Oil_Cooling = OilcoolingType.Thermosiphon) Then Return True
                        End If
                    End If
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Checks if the oil cooling type of the compressor is valid for the snapin.
        ''' </summary>
        ''' <param name="Compressor">The compressor.</param>
        ''' <returns>True if the oil cooling type is valid false otherwise.</returns>
        Public Function IsOilcoolingTypeValid(ByVal Compressor As Compressor) As Boolean
            ' Accepts ExternalCooler and Thermosiphon outright. Any other cooling type passes only
            ' when OilCoolerName is empty, so a compressor without such cooling must not be linked
            ' to an oil cooler.
            Dim oilCooling As OilcoolingType = Compressor.Oil_Cooling
            Select Case oilCooling
                Case OilcoolingType.ExternalCooler, OilcoolingType.Thermosiphon
                    Return True
                Case Else
                    If (IsNullOrEmptyString(Compressor.OilCoolerName)) Then Return True
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' True only for a SingleScrew or TwinScrew compressor found by name in the chosen model. A
        ''' missing model, an unknown name or a non-compressor gives False.
        ''' </summary>
        Public Function IsCompressorTypeValid(ByVal CompressorName As String, ByVal isProposedCase As Boolean) As Boolean
            If (Not isProposedCase) Then
                If (mobjModelBase IsNot Nothing) Then
                    If (mobjModelBase.Contains(CompressorName)) Then
                        Dim CompFound As BaseFramework.BaseEquipment = mobjModelBase.Equipments.Find(CompressorName)
                        If (TypeOf CompFound Is Compressor) Then
                            Dim Comp As Compressor = CType(CompFound, Compressor)
                            ' Unlike the overload that takes a Compressor, Reciprocating is never
                            ' accepted here, whatever OilCoolerName holds.
                            If (Comp.CompressorType = CompressorType.SingleScrew Or Comp.CompressorType = CompressorType.TwinScrew) Then Return True
                        End If
                    End If
                End If
            Else
                If (mobjModelProposed IsNot Nothing) Then
                    If (mobjModelProposed.Contains(CompressorName)) Then
                        Dim CompFound As BaseFramework.BaseEquipment = mobjModelProposed.Equipments.Find(CompressorName)
                        If (TypeOf CompFound Is Compressor) Then
                            Dim Comp As Compressor = CType(CompFound, Compressor)
                            If (Comp.CompressorType = CompressorType.SingleScrew Or Comp.CompressorType = CompressorType.TwinScrew) Then Return True
                        End If
                    End If
                End If
            End If
            Return False
        End Function
        ''' <summary>
        ''' Checks if the compressor type of the compressor is valid for the snapin.
        ''' </summary>
        ''' <param name="Compressor">The compressor.</param>
        ''' <returns>True if the compressor type is valid false otherwise.</returns>
        Public Function IsCompressorTypeValid(ByVal Compressor As Compressor) As Boolean
            ' Screw compressors always pass. Example: a Reciprocating compressor with an empty
            ' OilCoolerName gives True, but with OilCoolerName "OC1" gives False. Every other type
            ' gives False.
            If (Compressor.CompressorType = CompressorType.SingleScrew Or Compressor.CompressorType = CompressorType.TwinScrew) Then
                Return True
            ElseIf (Compressor.CompressorType = CompressorType.Reciprocating) Then
                If (IsNullOrEmptyString(Compressor.OilCoolerName)) Then Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Checks if the refrigerant type of the compressor is valid for the snapin.
        ''' </summary>
        ''' <param name="Compressor">The compressor.</param>
        ''' <returns>True if the refrigerant type is valid false otherwise.</returns>
        Public Function IsRefrigerantTypeValid(ByRef Compressor As Compressor) As Boolean
            ' The result depends only on the three attached-equipment names, not on any
            ' refrigerant property. All three must be empty for True, so a single named
            ' desuperheater, subcooler or supercharger gives False.
            If (IsNullOrEmptyString(Compressor.DesuperheaterName) And
                IsNullOrEmptyString(Compressor.SubcoolerName) And
                IsNullOrEmptyString(Compressor.SuperchargerName)) Then
                Return True
            End If
            Return False
        End Function

        Private Function ContainMoreThanOneCompressor() As Boolean
            ' Compressors are counted per model, not summed. With one compressor in base and one
            ' in proposed the result is False; two in either model give True. Both models are
            ' dereferenced, so both must be set.
            If (mobjModelBase.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION).Count > 1 Or
                mobjModelProposed.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION).Count > 1) Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function ContainNoCompressor() As Boolean
            ' True only when both models have no compressor. One compressor in either model gives
            ' False.
            If (mobjModelBase.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION).Count = 0 And
                mobjModelProposed.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION).Count = 0) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' A results query for a single model, chosen by IsProposed, which defaults to the base
        ''' case when omitted.
        ''' </summary>
        Private Function CanShowPotentialResults(ByVal EquipmentName As String,
                                             ByVal EquipmentType As BaseFramework.BaseEquipmentType,
                                             Optional ByVal IsProposed As Boolean = False) As Boolean Implements IRefrigerationResultsBuilderToControllerTunnel.CanShowPotentialResults
            'Obtains the select Model
            Dim Model As RefrigerationModel
            If (Not IsProposed) Then
                Model = mobjModelBase
            Else
                Model = mobjModelProposed
            End If

            ' A model that is Nothing gives False.
            If (Model Is Nothing) Then Return False

            Select Case EquipmentType
                ' Desuperheaters and superchargers qualify when linked to a compressor or to a
                ' desuperheater.
                Case BaseFramework.BaseEquipmentType.DESUPERHEATER, BaseFramework.BaseEquipmentType.SUPERCHARGER
                    If (Model.IsLinkedWithCompressor(EquipmentName, EquipmentType) Or
                    Model.IsLinkedWithDesuperheater(EquipmentName, EquipmentType)) Then Return True
                ' Oil coolers and subcoolers qualify only through a compressor link. Any equipment
                ' type not listed falls through to False.
                Case BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION, BaseFramework.BaseEquipmentType.SUBCOOLER
                    If (Model.IsLinkedWithCompressor(EquipmentName, EquipmentType)) Then Return True
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Adds stream conditions to the link rules of CanShowPotentialResults. The equipment must
        ''' be NTU equipment whose stream is named and valid in the same case.
        ''' </summary>
        Private Function CanShowHeatRecoveryResults(ByVal EquipmentName As String,
                                                    ByVal EquipmentType As BaseFramework.BaseEquipmentType,
                                                    Optional ByVal IsProposed As Boolean = False) As Boolean Implements IRefrigerationResultsBuilderToControllerTunnel.CanShowHeatRecoveryResults

            'Obtains the select Model
            Dim Model As RefrigerationModel
            If (Not IsProposed) Then
                Model = mobjModelBase
            Else
                Model = mobjModelProposed
            End If

            If (Model Is Nothing) Then Return False

            ' Equipment is looked up through Model.Room.Equipments. A name that is not found, or
            ' equipment that is not INTUEquipment, gives False before the type switch is reached.
            Dim equip As BaseFramework.BaseEquipment = Model.Room.Equipments.Find(EquipmentName)
            If (Not TypeOf equip Is HeatExchange.HeatExchanger.NTU.INTUEquipment) Then Return False
            Dim exchanger As HeatExchange.HeatExchanger.NTU.INTUEquipment = DirectCast(equip, HeatExchange.HeatExchanger.NTU.INTUEquipment)

            Select Case EquipmentType
                Case BaseFramework.BaseEquipmentType.DESUPERHEATER, BaseFramework.BaseEquipmentType.SUPERCHARGER
                    ' And and AndAlso share precedence and group left to right. The link test and
                    ' the non-empty StreamName test are combined first, and IsValidStream runs
                    ' only when both pass.
                    If ((Model.IsLinkedWithCompressor(EquipmentName, EquipmentType) Or Model.IsLinkedWithDesuperheater(EquipmentName, EquipmentType)) And
                    Not IsNullOrEmptyString(exchanger.StreamName) AndAlso IsValidStream(exchanger.StreamName, IsProposed)) Then Return True
                Case BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION, BaseFramework.BaseEquipmentType.SUBCOOLER
                    ' Same stream conditions as above, with only the compressor link accepted for
                    ' oil coolers and subcoolers.
                    If (Model.IsLinkedWithCompressor(EquipmentName, EquipmentType) And Not IsNullOrEmptyString(exchanger.StreamName) AndAlso IsValidStream(exchanger.StreamName, IsProposed)) Then Return True
            End Select
            Return False
        End Function

        Public Function ContainAtLeastOneCompressor() As Boolean
            ' True when either model has at least one compressor. Both models are dereferenced, so
            ' both must be set.
            If (mobjModelBase.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION).Count > 0 Or
                mobjModelProposed.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION).Count > 0) Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function ContainAtLeastOneDesuperheater() As Boolean
            ' True when either model has at least one desuperheater.
            If (mobjModelBase.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.DESUPERHEATER).Count > 0 Or
                mobjModelProposed.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.DESUPERHEATER).Count > 0) Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function ContainAtLeastOneOilcooler() As Boolean
            ' True when either model has at least one refrigeration oil cooler.
            If (mobjModelBase.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION).Count > 0 Or
                mobjModelProposed.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION).Count > 0) Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function ContainAtLeastOneSubcooler() As Boolean
            ' True when either model has at least one subcooler.
            If (mobjModelBase.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.SUBCOOLER).Count > 0 Or
                mobjModelProposed.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.SUBCOOLER).Count > 0) Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function ContainAtLeastOneSupercharger() As Boolean
            ' True when either model has at least one supercharger.
            If (mobjModelBase.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.SUPERCHARGER).Count > 0 Or
                mobjModelProposed.Room.GetEquipmentNames(BaseFramework.BaseEquipmentType.SUPERCHARGER).Count > 0) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Sub CopyAsNewEquipment(ByVal EquipmentName As String)
            ' The source is looked up only in the base model and is treated as a Compressor. An
            ' unknown name does nothing.
            Dim sourceCompressor As Compressor = CType(mobjModelBase.Equipments.Find(EquipmentName), Compressor)
            If sourceCompressor IsNot Nothing Then
                ' The copy gets a name from GetNewEquipmentName and a fresh GUID, so it does not
                ' share either identity with the source.
                Dim NewName As String = GetNewEquipmentName(sourceCompressor.Name)
                Dim newCompressor As New Compressor(sourceCompressor, False) With {
                        .GUID = System.Guid.NewGuid,
                        .Name = NewName
                    }
                ' The copy is passed to UpdateEquipment before the event is raised and the
                ' equipment is shown, and those two calls receive only the new name.
                Me.UpdateEquipment(newCompressor, False, True)
                RaiseNewEquipmentCreated(NewName)
                Me.ShowEquipment(NewName)
            End If
        End Sub

#End Region

#End Region

    End Class

End Namespace
