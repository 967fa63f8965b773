' Builds result rows that compare a base model against a proposed model, each row a
' MeasureLineNode holding a Base and a Proposed quantity, a unit, a list of selectable units and a
' display precision. BuildLine is the entry point. It finds the named equipment in either model
' through the controller tunnel, picks a builder by the equipment's runtime type, and only then
' casts the integer field to that builder's enumeration. Compressor fields go through
' BuildCompressorResult to one line builder per field, and some builders return a parent row whose
' Nodes hold detail rows per compression stage or per power figure. When a compressor is missing
' from one model, most rows fill that side with Decimal.MaxValue, and a Nothing tunnel makes
' BuildLine return Nothing.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Namespace Compression
    Partial Public Class CompressionResultsBuilder
        Inherits AResultsBuilder

        ''' <summary>
        ''' Source of the two models being compared. When it is Nothing, BuildLine and
        ''' GetEquipmentType return Nothing without touching either model.
        ''' </summary>
        Private mobjControllerTunnel As ICompressionResultsBuilderToControllerTunnel

        ''' <summary>
        ''' The unit manager is handed to the AResultsBuilder constructor and later read through
        ''' mobjUnitManager for each row's unit. The tunnel is stored for every later lookup. Both
        ''' parameters are ByRef, but this constructor only reads them.
        ''' </summary>
        Public Sub New(ByRef UnitManager As AUnitManager, ByRef ControllerTunnel As ICompressionResultsBuilderToControllerTunnel)
            MyBase.New(UnitManager)
            mobjControllerTunnel = ControllerTunnel
        End Sub

        ''' <summary>
        ''' The same Field integer means different things depending on the equipment type, because
        ''' it is cast to enumCompressor, enumCoolingSystem or enumResultsSummary only after the
        ''' type is known. With the default empty name, or any name found in neither model,
        ''' GetEquipmentType returns Nothing and no type matches. Field is then read as a
        ''' results-summary field over both whole models.
        ''' </summary>
        Public Overrides Function BuildLine(ByVal Field As Integer, Optional ByVal EquipmentName As String = "") As AbstractLineNode
            If mobjControllerTunnel Is Nothing Then Return Nothing

            ' Both lookups run on every call, but only the compressor branch uses them. Either may
            ' be Nothing when the equipment exists in only one model.
            Dim objBase As BaseEquipment = mobjControllerTunnel.ModelBase.GetEquipment(EquipmentName)
            Dim objProposed As BaseEquipment = mobjControllerTunnel.ModelProposed.GetEquipment(EquipmentName)

            ' GetType(...).Equals compares exact runtime types, so an object whose type derives
            ' from Compressor without being Compressor itself would not match here.
            ' GetEquipmentType is evaluated again for the second test.
            If GetType(Compressor).Equals(Me.GetEquipmentType(EquipmentName)) Then 'Compressor results
                Return BuildCompressorResult(CType(Field, enumCompressor), objBase, objProposed)

            ElseIf GetType(CoolingSystem).Equals(Me.GetEquipmentType(EquipmentName)) Then 'Cooling system

                ' The cooling system builder receives only the name, not the equipment objects
                ' looked up above.
                Return BuildCoolingSystemResult(EquipmentName, CType(Field, enumCoolingSystem))

            Else 'Result summary 
                ' Summary rows receive the two complete models rather than single pieces of
                ' equipment.
                Return BuildResultSummaryResult(CType(Field, enumResultsSummary), mobjControllerTunnel.ModelBase, mobjControllerTunnel.ModelProposed)
            End If
        End Function

        ''' <summary>
        ''' Resolves a name to the runtime type of its equipment and prefers the base model, so when
        ''' both models hold the name, the base object's type wins. It returns Nothing when the
        ''' tunnel is absent or neither model has the name.
        ''' </summary>
        Private Function GetEquipmentType(ByVal Name As String) As Type
            If mobjControllerTunnel Is Nothing Then Return Nothing

            Dim objEquipment As BaseEquipment = mobjControllerTunnel.ModelBase.GetEquipment(Name)
            If objEquipment Is Nothing Then 'Not found in base model, try proposed model
                objEquipment = mobjControllerTunnel.ModelProposed.GetEquipment(Name)
            End If

            If objEquipment Is Nothing Then
                Return Nothing
            Else
                Return objEquipment.GetType
            End If

        End Function

        ''' <summary>
        ''' Routes a compressor field to its line builder. The objects arrive as Object and are
        ''' passed to builders declared with Compressor parameters. Either may be Nothing when the
        ''' compressor exists in only one model. A field with no Case below returns Nothing.
        ''' </summary>
        Private Function BuildCompressorResult(ByVal Field As enumCompressor, ByRef ObjectBase As Object, ByRef ObjectProposed As Object) As AbstractLineNode

            ' Returns early only when both objects are present and neither is a Compressor. If
            ' either side is Nothing, dispatch continues.
            If Not TypeOf ObjectBase Is Compressor And ObjectBase IsNot Nothing And _
            Not TypeOf ObjectProposed Is Compressor And ObjectProposed IsNot Nothing Then
                Return Nothing
            End If

            Select Case Field
                Case enumCompressor.Result_AirDeliveryCFM
                    Return BuildCompressor_AirDeliveryLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_FullLoadAirDeliveryCFM
                    Return BuildCompressor_FullLoadAirDeliveryLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_DischargeTemperature
                    Return BuildCompressor_DischargeTemperatureLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_PowerUsage
                    Return BuildCompressor_PowerUsageLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_EnergyAvailableInAir
                    Return BuildCompressor_EnergyAvailableInAirLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_CoolingWaterAirFlowRate
                    Return BuildCompressor_CoolingWaterAirFlowRateLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_EnergyAvailableInOil
                    Return BuildCompressor_EnergyAvailableInOilLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_ElectricityCost
                    Return BuildCompressor_ElectricityCostLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_ElectricityCO2Emissions
                    Return BuildCompressor_ElectricityCO2EmissionsLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_OilFlowRate
                    Return BuildCompressor_OilFlowRateLine(ObjectBase, ObjectProposed)
                Case enumCompressor.Result_SpecificPowerUsage
                    Return BuildCompressor_SpecificPowerUsageLine(ObjectBase, ObjectProposed)
            End Select

            Return Nothing

        End Function

        ''' <summary>
        ''' Builds the average air delivery row as a single line with no children, reading
        ''' CompressorResults.AverageAirDeliveryCFM on each side and showing two decimals. The unit
        ''' is whatever the unit manager holds for Result_AirDeliveryCFM. The selectable list comes
        ''' from the VolumeFlowGas base unit at its default index.
        ''' </summary>
        Private Function BuildCompressor_AirDeliveryLine(ByRef BaseEquip As Compressor, ByRef ProposedEquip As Compressor) As AbstractLineNode
            Dim objTempLineNode As MeasureLineNode

            objTempLineNode = New MeasureLineNode("Mass flow")
            ' The constructor string matches the quantity type carried by Base and Proposed, which
            ' is VolumeFlowGas here.
            objTempLineNode = New MeasureLineNode("Volumetric flow (gas)")
            objTempLineNode.Topic = ResourcesUtil.GetString(3088)
            objTempLineNode.UnitsList = UnitUtil.GetUnitsList(VolumeFlowGas.Unit.BaseUnit, VolumeFlowGas.Unit.DEFAULT_UNITS_LIST_INDEX)
            objTempLineNode.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_AirDeliveryCFM)

            If BaseEquip IsNot Nothing Then
                objTempLineNode.Base = New VolumeFlowGas(BaseEquip.CompressorResults.AverageAirDeliveryCFM)
            Else
                ' With no base compressor, every argument of the four-argument VolumeFlowGas
                ' constructor is Decimal.MaxValue. The row still gets a Base value while the
                ' Proposed side may hold a real figure.
                objTempLineNode.Base = New VolumeFlowGas(Decimal.MaxValue, New Density(Decimal.MaxValue), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue)
            End If

            If ProposedEquip IsNot Nothing Then
                objTempLineNode.Proposed = New VolumeFlowGas(ProposedEquip.CompressorResults.AverageAirDeliveryCFM)
            Else
                objTempLineNode.Proposed = New VolumeFlowGas(Decimal.MaxValue, New Density(Decimal.MaxValue), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue)
            End If

            objTempLineNode.DifferenceVisible = True
            objTempLineNode.DecimalPrecision = 2

            Return objTempLineNode
        End Function

        ''' <summary>
        ''' Same layout as the average air delivery row, but it reads FullLoadAirDeliveryCFM and
        ''' looks up its own unit key. The two air delivery rows can therefore carry different
        ''' units.
        ''' </summary>
        Private Function BuildCompressor_FullLoadAirDeliveryLine(ByRef BaseEquip As Compressor, ByRef ProposedEquip As Compressor) As AbstractLineNode
            Dim objTempLineNode As MeasureLineNode

            objTempLineNode = New MeasureLineNode("Volumetric flow (gas)")
            objTempLineNode.Topic = ResourcesUtil.GetString(3089)
            objTempLineNode.UnitsList = UnitUtil.GetUnitsList(VolumeFlowGas.Unit.BaseUnit, VolumeFlowGas.Unit.DEFAULT_UNITS_LIST_INDEX)
            objTempLineNode.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_FullLoadAirDeliveryCFM)

            If BaseEquip IsNot Nothing Then
                objTempLineNode.Base = New VolumeFlowGas(BaseEquip.CompressorResults.FullLoadAirDeliveryCFM)
            Else
                objTempLineNode.Base = New VolumeFlowGas(Decimal.MaxValue, New Density(Decimal.MaxValue), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                objTempLineNode.Proposed = New VolumeFlowGas(ProposedEquip.CompressorResults.FullLoadAirDeliveryCFM)
            Else
                objTempLineNode.Proposed = New VolumeFlowGas(Decimal.MaxValue, New Density(Decimal.MaxValue), New MolecularWeight(Decimal.MaxValue), Decimal.MaxValue)
            End If

            objTempLineNode.DifferenceVisible = True
            objTempLineNode.DecimalPrecision = 2

            Return objTempLineNode
        End Function

        ''' <summary>
        ''' Builds a parent discharge temperature row holding the overall DischargeTemperature, plus
        ''' one child row per compression stage. Children come from four passes in order: base
        ''' stages, the base aftercooler, stages only the proposed compressor has, and the proposed
        ''' aftercooler when there is no base compressor. Example: base keys 1, 2 and
        ''' AFTERCOOLER_INDEX with proposed keys 1, 2, 3 give these children in order: 1 and 2 with
        ''' both sides; then the aftercooler, labelled with the base NbOfStage and with Proposed at
        ''' Decimal.MaxValue; then 3 with a Temperature.Null base.
        ''' </summary>
        Private Function BuildCompressor_DischargeTemperatureLine(ByRef BaseEquip As Compressor, ByRef ProposedEquip As Compressor) As AbstractLineNode
            ' The unit is read once and shared by the parent and every child, so all stage rows
            ' use the same unit. The units list is built once from index 0 and shared the same
            ' way.
            Dim unitTemp As Temperature.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_DischargeTemperature)
            Dim unitsTemp As List(Of AUnit) = UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 0)
            Dim objTempLineNode As MeasureLineNode
            ' Children are attached to this node's Nodes below. Each child is added before its
            ' properties are set, which still works because the same object reference is
            ' configured afterwards.
            Dim objParentLine As New MeasureLineNode("Temperature") 'Has stage as propoerty
            Dim cs As Integer
            Dim blnAddLine As Boolean = False

            objParentLine.Topic = ResourcesUtil.GetString(3080)
            objParentLine.Unit = unitTemp
            If BaseEquip IsNot Nothing Then
                objParentLine.Base = New Temperature(BaseEquip.CompressorResults.DischargeTemperature)
            Else
                objParentLine.Base = New Temperature(Decimal.MaxValue)
            End If

            If ProposedEquip IsNot Nothing Then
                objParentLine.Proposed = New Temperature(ProposedEquip.CompressorResults.DischargeTemperature)
            Else
                objParentLine.Proposed = New Temperature(Decimal.MaxValue)
            End If

            objParentLine.DifferenceVisible = True
            objParentLine.UnitsList = unitsTemp
            objParentLine.DecimalPrecision = 1

            If BaseEquip IsNot Nothing Then
                ' Walks the base stage keys in the order the dictionary yields them. Key -2 never
                ' gets a row. AFTERCOOLER_INDEX is skipped here and added after the loop, so it
                ' ends the base rows.
                For Each cs In BaseEquip.CompressorStage.Keys
                    If cs = -2 Or _
                    cs = AFTERCOOLER_INDEX Then
                        Continue For
                    End If

                    objTempLineNode = New MeasureLineNode("Temperature")
                    objParentLine.Nodes.Add(objTempLineNode)
                    ' The label is the resource text followed by the stage key; for example, key 2
                    ' appends "2".
                    objTempLineNode.Topic = ResourcesUtil.GetString(3081) & cs
                    objTempLineNode.Unit = unitTemp
                    ' For an oil-injected screw compressor, each stage row repeats the overall
                    ' discharge temperature instead of the stage's own ToutPartLoad.
                    If BaseEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                        objTempLineNode.Base = New Temperature(BaseEquip.CompressorResults.DischargeTemperature)
                    Else
                        objTempLineNode.Base = New Temperature(BaseEquip.CompressorResults.CompressorStage(cs).ToutPartLoad)
                    End If
                    ' Proposed starts at Decimal.MaxValue and is replaced only when the proposed
                    ' compressor has the same stage key.
                    objTempLineNode.Proposed = New Temperature(Decimal.MaxValue)

                    If ProposedEquip IsNot Nothing Then
                        If ProposedEquip.CompressorStage.ContainsKey(cs) Then
                            If ProposedEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                                objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.DischargeTemperature)
                            Else
                                objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.CompressorStage(cs).ToutPartLoad)
                            End If
                        End If
                    End If

                    objTempLineNode.DifferenceVisible = True
                    objTempLineNode.UnitsList = unitsTemp
                    objTempLineNode.DecimalPrecision = 1
                Next

                'Aftercooler
                If BaseEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                    objTempLineNode = New MeasureLineNode("Temperature")
                    objParentLine.Nodes.Add(objTempLineNode)
                    ' If NbOfStage equals the highest stage key, this label repeats that stage's
                    ' label.
                    objTempLineNode.Topic = ResourcesUtil.GetString(3081) & BaseEquip.NbOfStage
                    objTempLineNode.Unit = unitTemp
                    If BaseEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                        objTempLineNode.Base = New Temperature(BaseEquip.CompressorResults.DischargeTemperature)
                    Else
                        objTempLineNode.Base = New Temperature(BaseEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).ToutPartLoad)
                    End If
                    objTempLineNode.Proposed = New Temperature(Decimal.MaxValue)
                    If ProposedEquip IsNot Nothing Then
                        If ProposedEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                            If ProposedEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                                objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.DischargeTemperature)
                            Else
                                objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).ToutPartLoad)
                            End If
                        End If
                    End If
                    objTempLineNode.DifferenceVisible = True
                    objTempLineNode.UnitsList = unitsTemp
                    objTempLineNode.DecimalPrecision = 1
                End If
            End If

            If ProposedEquip IsNot Nothing Then
                ' Adds rows only for keys the base compressor lacks, or for every non-aftercooler
                ' key when there is no base. Keys shared with the base already got a row with both
                ' sides in the first pass.
                For Each cs In ProposedEquip.CompressorStage.Keys
                    If cs = -2 Or _
                    cs = AFTERCOOLER_INDEX Then
                        Continue For
                    End If

                    If BaseEquip IsNot Nothing Then
                        If BaseEquip.CompressorStage.ContainsKey(cs) Then
                            'Already processed
                            Continue For
                        End If
                    End If

                    objTempLineNode = New MeasureLineNode("Temperature")
                    objParentLine.Nodes.Add(objTempLineNode)
                    objTempLineNode.Unit = unitTemp
                    objTempLineNode.Topic = ResourcesUtil.GetString(3081) & cs
                    ' Stages missing from the base get Temperature.Null as Base, while the other
                    ' missing-side cases in this method use Decimal.MaxValue.
                    objTempLineNode.Base = Temperature.Null
                    If ProposedEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                        objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.DischargeTemperature)
                    Else
                        objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.CompressorStage(cs).ToutPartLoad)
                    End If
                    objTempLineNode.DifferenceVisible = True
                    objTempLineNode.UnitsList = unitsTemp
                    objTempLineNode.DecimalPrecision = 1
                Next

                'Aftercooler
                If BaseEquip Is Nothing Then
                    If ProposedEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                        objTempLineNode = New MeasureLineNode("Temperature")
                        objParentLine.Nodes.Add(objTempLineNode)
                        objTempLineNode.Topic = ResourcesUtil.GetString(3081) & ProposedEquip.NbOfStage
                        objTempLineNode.Unit = unitTemp
                        If ProposedEquip.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
                            objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.DischargeTemperature)
                        Else
                            objTempLineNode.Proposed = New Temperature(ProposedEquip.CompressorResults.CompressorStage(AFTERCOOLER_INDEX).ToutPartLoad)
                        End If
                        objTempLineNode.Base = New Temperature(Decimal.MaxValue)
                        objTempLineNode.DifferenceVisible = True
                        objTempLineNode.UnitsList = unitsTemp
                        objTempLineNode.DecimalPrecision = 1
                    End If
                End If
            End If

            ' The parent is returned even when both compressors are Nothing; it then has
            ' Decimal.MaxValue on both sides and no children.
            Return objParentLine
        End Function

        ''' <summary>
        ''' Builds a parent row for total PowerUsage with five children in fixed order: average
        ''' shaft, average motor, full-load shaft, full-load motor and ideal full-load shaft power.
        ''' Every row is ElectricPower with one decimal. Each row looks up its own unit key in the
        ''' unit manager, so the rows can be shown in different units. A missing compressor fills
        ''' that side of every row with Decimal.MaxValue.
        ''' </summary>
        Private Function BuildCompressor_PowerUsageLine(ByRef BaseEquip As Compressor, ByRef ProposedEquip As Compressor) As AbstractLineNode
            Dim objParentLine As MeasureLineNode
            Dim objTempLineNode As MeasureLineNode


            'Power
            objParentLine = New MeasureLineNode("Electric power")
            objParentLine.Topic = ResourcesUtil.GetString(3082)
            objParentLine.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_PowerUsage)
            If BaseEquip IsNot Nothing Then
                objParentLine.Base = New ElectricPower(BaseEquip.CompressorResults.PowerUsage)
            Else
                objParentLine.Base = New ElectricPower(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                objParentLine.Proposed = New ElectricPower(ProposedEquip.CompressorResults.PowerUsage)
            Else
                objParentLine.Proposed = New ElectricPower(Decimal.MaxValue)
            End If
            objParentLine.DifferenceVisible = True
            objParentLine.UnitsList = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, ElectricPower.Unit.DEFAULT_UNITS_LIST_INDEX)
            objParentLine.DecimalPrecision = 1

            'Average shaft power
            objTempLineNode = New MeasureLineNode("Electric power")
            objParentLine.Nodes.Add(objTempLineNode)
            objTempLineNode.Topic = ResourcesUtil.GetString(3083)
            ' Result_AverageShaftPowerUsage has no Case in BuildCompressorResult. Here it serves
            ' only as the unit lookup key for this child, as do the keys of the later children.
            objTempLineNode.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_AverageShaftPowerUsage)
            If BaseEquip IsNot Nothing Then
                objTempLineNode.Base = New ElectricPower(BaseEquip.CompressorResults.AverageShaftPowerUsage)
            Else
                objTempLineNode.Base = New ElectricPower(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                objTempLineNode.Proposed = New ElectricPower(ProposedEquip.CompressorResults.AverageShaftPowerUsage)
            Else
                objTempLineNode.Proposed = New ElectricPower(Decimal.MaxValue)
            End If
            objTempLineNode.DifferenceVisible = True
            objTempLineNode.UnitsList = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, ElectricPower.Unit.DEFAULT_UNITS_LIST_INDEX)
            objTempLineNode.DecimalPrecision = 1

            'Average motor power
            objTempLineNode = New MeasureLineNode("Electric power")
            objParentLine.Nodes.Add(objTempLineNode)
            objTempLineNode.Topic = ResourcesUtil.GetString(3084)
            objTempLineNode.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_AverageMotorPowerUsage)
            If BaseEquip IsNot Nothing Then
                objTempLineNode.Base = New ElectricPower(BaseEquip.CompressorResults.AverageMotorPowerUsage)
            Else
                objTempLineNode.Base = New ElectricPower(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                objTempLineNode.Proposed = New ElectricPower(ProposedEquip.CompressorResults.AverageMotorPowerUsage)
            Else
                objTempLineNode.Proposed = New ElectricPower(Decimal.MaxValue)
            End If
            objTempLineNode.DifferenceVisible = True
            objTempLineNode.UnitsList = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, ElectricPower.Unit.DEFAULT_UNITS_LIST_INDEX)
            objTempLineNode.DecimalPrecision = 1

            'Full load shaft power
            objTempLineNode = New MeasureLineNode("Electric power")
            objParentLine.Nodes.Add(objTempLineNode)
            objTempLineNode.Topic = ResourcesUtil.GetString(3085)
            objTempLineNode.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_FullLoadShaftPowerUsage)
            If BaseEquip IsNot Nothing Then
                objTempLineNode.Base = New ElectricPower(BaseEquip.CompressorResults.FullLoadShaftPowerUsage)
            Else
                objTempLineNode.Base = New ElectricPower(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                objTempLineNode.Proposed = New ElectricPower(ProposedEquip.CompressorResults.FullLoadShaftPowerUsage)
            Else
                objTempLineNode.Proposed = New ElectricPower(Decimal.MaxValue)
            End If
            objTempLineNode.DifferenceVisible = True
            objTempLineNode.UnitsList = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, ElectricPower.Unit.DEFAULT_UNITS_LIST_INDEX)
            objTempLineNode.DecimalPrecision = 1

            'Full load motor power
            objTempLineNode = New MeasureLineNode("Electric power")
            objParentLine.Nodes.Add(objTempLineNode)
            objTempLineNode.Topic = ResourcesUtil.GetString(3086)
            objTempLineNode.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_FullLoadMotorPowerUsage)
            If BaseEquip IsNot Nothing Then
                objTempLineNode.Base = New ElectricPower(BaseEquip.CompressorResults.FullLoadMotorPowerUsage)
            Else
                objTempLineNode.Base = New ElectricPower(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                objTempLineNode.Proposed = New ElectricPower(ProposedEquip.CompressorResults.FullLoadMotorPowerUsage)
            Else
                objTempLineNode.Proposed = New ElectricPower(Decimal.MaxValue)
            End If
            objTempLineNode.DifferenceVisible = True
            objTempLineNode.UnitsList = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, ElectricPower.Unit.DEFAULT_UNITS_LIST_INDEX)
            objTempLineNode.DecimalPrecision = 1

            'Ideal full load power 
            objTempLineNode = New MeasureLineNode("Electric power")
            objParentLine.Nodes.Add(objTempLineNode)
            objTempLineNode.Topic = ResourcesUtil.GetString(3087)
            ' Unlike the average and full-load figures, the ideal full-load power has only a shaft
            ' row and no motor row.
            objTempLineNode.Unit = Me.mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumCompressor.Result_IdealFullLoadShaftPowerUsage)
            If BaseEquip IsNot Nothing Then
                objTempLineNode.Base = New ElectricPower(BaseEquip.CompressorResults.IdealFullLoadShaftPowerUsage)
            Else
                objTempLineNode.Base = New ElectricPower(Decimal.MaxValue)
            End If
            If ProposedEquip IsNot Nothing Then
                objTempLineNode.Proposed = New ElectricPower(ProposedEquip.CompressorResults.IdealFullLoadShaftPowerUsage)
            Else
                objTempLineNode.Proposed = New ElectricPower(Decimal.MaxValue)
            End If
            objTempLineNode.DifferenceVisible = True
            objTempLineNode.UnitsList = UnitUtil.GetUnitsList(ElectricPower.Unit.BaseUnit, ElectricPower.Unit.DEFAULT_UNITS_LIST_INDEX)
            objTempLineNode.DecimalPrecision = 1

            ' Only the parent is returned; callers reach the five detail rows through its Nodes.
            Return objParentLine
        End Function

    End Class
End Namespace
