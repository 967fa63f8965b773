' Builds the base-versus-proposed result trees for the thermal equipment controller: total energy
' consumption with one child per direct furnace, specific energy consumption per direct furnace,
' and consumption split into four energy sources. Each method casts the Room of mobjModelBase and
' mobjModelProposed to ThermalEquipmentRoom and passes it hashtables keyed by equipment name,
' whose values are per-furnace input objects. Furnaces are paired by name: a first loop walks the
' base room's direct furnaces and looks up a proposed furnace of the same name, and a second loop
' adds furnaces that exist only in the proposed room. Where no value can be computed, a quantity
' built from Decimal.MaxValue is written in its place.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.Indirect_Furnace

Imports GalviNor.Units
Imports GalviNor.Physics

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits BaseFramework.Controller.AComplexUtilityController
        Implements IHRToFurnaceTunnel



        ''' <summary>
        ''' Returns a "Heat load" node whose Base and Proposed are the room-level totals and whose
        ''' children are one row per direct furnace. Example: base furnaces A and B, proposed
        ''' furnaces B and C give children in the order A, B, C. A gets a Decimal.MaxValue proposed
        ''' value, C gets a Decimal.MaxValue base value, and B gets computed values on both sides.
        ''' </summary>
        Public Overloads Function GenerateEnergyConsumptionResults(ByVal HashTableEnergyBase As Hashtable, ByVal HashTableEnergyProposed As Hashtable) As BaseFramework.CustomControl.AbstractLineNode
            ' Heat loads are shown as whole numbers, while the specific consumption method below
            ' uses 2 decimals.
            Dim intDecimalPrecision As Integer = 0
            Dim mlnDirectFurnaceResults As BaseFramework.CustomControl.MeasureLineNode
            Dim mlnThermalEquipmentResults As New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            Dim objDirectFurnaceEquipment As IDirectFurnace = Nothing
            Dim objDirectFurnaceEquipmentProposed As IDirectFurnace = Nothing
            ' These starting values are replaced at once by the room totals below, and later
            ' reused as scratch variables for each furnace row.
            Dim mobjHeatLoadBase As New HeatLoad(Decimal.MaxValue)
            Dim mobjHeatLoadProposed As New HeatLoad(Decimal.MaxValue)
            ' DirectCast throws InvalidCastException if either model's Room is not a
            ' ThermalEquipmentRoom, so both models must be set with such rooms before this is
            ' called.
            Dim objDirectFurnaceRoom As ThermalEquipment_Room.ThermalEquipmentRoom = DirectCast(mobjModelBase.Room, GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom)
            Dim objDirectFurnaceRoomProposed As ThermalEquipment_Room.ThermalEquipmentRoom = DirectCast(mobjModelProposed.Room, GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom)


            mlnThermalEquipmentResults.Topic = ResourcesUtil.GetString(STR_ENERGY_CONSUMPTION_RESULTS)
            mlnThermalEquipmentResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
            ' The parent and every child offer the first unit grouping of HeatLoad's base unit, so
            ' all rows can be switched among the same units.
            mlnThermalEquipmentResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
            mlnThermalEquipmentResults.Tag = 1
            ' Totals are computed by the room from the whole hashtable, separately from the
            ' per-furnace values added below, so the parent is not a sum of its children here.
            mobjHeatLoadBase = objDirectFurnaceRoom.CalculateTotalConsumption(HashTableEnergyBase)
            mobjHeatLoadProposed = objDirectFurnaceRoomProposed.CalculateTotalConsumption(HashTableEnergyProposed)

            mlnThermalEquipmentResults.DecimalPrecision = intDecimalPrecision
            mlnThermalEquipmentResults.Base = mobjHeatLoadBase
            mlnThermalEquipmentResults.Proposed = mobjHeatLoadProposed

            ' Only equipment accepted by DirectFurnace.IsFilter gets a row, so other equipment
            ' types in the room are left out of this tree.
            For Each objDirectFurnaceEquipment In objDirectFurnaceRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                ' The child is attached before its properties are set. This works because the
                ' collection holds a reference to the same node object that is filled in below.
                mlnThermalEquipmentResults.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))
                mlnDirectFurnaceResults.Topic = objDirectFurnaceEquipment.Name
                mlnDirectFurnaceResults.TopicLinked = True
                mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
                mlnDirectFurnaceResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
                mlnDirectFurnaceResults.Tag = 1


                ' The hashtable is keyed by furnace name, and its value must be a
                ' FurnaceEnergyBalance_EnergyAndGasStreamsInputs, or the DirectCast throws. A
                ' furnace with no entry gets the Decimal.MaxValue placeholder instead of a
                ' computed value.
                If HashTableEnergyBase.ContainsKey(objDirectFurnaceEquipment.Name) Then
                    mobjHeatLoadBase = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceOverallEnergyConsumption(objDirectFurnaceEquipment, DirectCast(HashTableEnergyBase(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                Else
                    mobjHeatLoadBase = New HeatLoad(Decimal.MaxValue)
                End If
                mlnDirectFurnaceResults.Base = mobjHeatLoadBase

                mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision

                ' Pairing is by name only. If the proposed room has no equipment with this name,
                ' the proposed column gets the placeholder.
                objDirectFurnaceEquipmentProposed = objDirectFurnaceRoomProposed.Equipments.Find(objDirectFurnaceEquipment.Name)
                If objDirectFurnaceEquipmentProposed Is Nothing Then
                    mlnDirectFurnaceResults.Proposed = New HeatLoad(Decimal.MaxValue)
                Else
                    ' The lookup key is the base furnace's name, which is the name the proposed
                    ' furnace was just found by. The calculation itself uses the proposed furnace
                    ' object together with the proposed inputs.
                    If HashTableEnergyProposed.ContainsKey(objDirectFurnaceEquipment.Name) Then
                        mobjHeatLoadProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceOverallEnergyConsumption(objDirectFurnaceEquipmentProposed, DirectCast(HashTableEnergyProposed(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                    Else
                        mobjHeatLoadProposed = New HeatLoad(Decimal.MaxValue)
                    End If
                    mlnDirectFurnaceResults.Proposed = mobjHeatLoadProposed
                End If
            Next

            ' Second pass for furnaces that appear only in the proposed room. Furnaces present in
            ' both rooms were already handled by the first loop and are skipped here, so no name
            ' gets two rows.
            For Each objDirectFurnaceEquipment In objDirectFurnaceRoomProposed.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                ' Contains checks every piece of equipment in the base room, not only direct
                ' furnaces. A proposed furnace is therefore skipped if any base equipment shares
                ' its name.
                If Not mobjModelBase.Room.Equipments.Contains(objDirectFurnaceEquipment.Name) Then
                    mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
                    mlnThermalEquipmentResults.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))
                    mlnDirectFurnaceResults.Topic = objDirectFurnaceEquipment.Name
                    mlnDirectFurnaceResults.TopicLinked = True
                    mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumption)
                    mlnDirectFurnaceResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
                    mlnDirectFurnaceResults.Tag = 1
                    ' A proposed-only furnace has nothing in the base case, so its base column
                    ' always gets the placeholder.
                    mlnDirectFurnaceResults.Base = New HeatLoad(Decimal.MaxValue)
                    mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision

                    ' The same name-keyed lookup as in the first loop, except the furnace object
                    ' comes straight from the proposed room.
                    If HashTableEnergyProposed.ContainsKey(objDirectFurnaceEquipment.Name) Then
                        mobjHeatLoadProposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceOverallEnergyConsumption(objDirectFurnaceEquipment, DirectCast(HashTableEnergyProposed(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                    Else
                        mobjHeatLoadProposed = New HeatLoad(Decimal.MaxValue)
                    End If
                    mlnDirectFurnaceResults.Proposed = mobjHeatLoadProposed
                End If
            Next

            ' The parent node owns all child rows added above, and the caller receives it as an
            ' AbstractLineNode.
            Return mlnThermalEquipmentResults
        End Function


        ''' <summary>
        ''' Returns a text header node with one "Heat load per mass" child per direct furnace.
        ''' Unlike the energy consumption tree, the header has no numeric total; both of its columns
        ''' show the localized STR_EXPAND text. Furnaces are paired across the two rooms the same
        ''' way as in GenerateEnergyConsumptionResults.
        ''' </summary>
        Public Overloads Function GenerateSpecificEnergyConsumptionResults(ByVal HashTableChargeBase As Hashtable, ByVal HashTableChargeProposed As Hashtable, ByVal HashTableEnergyBase As Hashtable, ByVal HashTableEnergyProposed As Hashtable) As BaseFramework.CustomControl.AbstractLineNode
            ' Specific consumption values are shown with 2 decimal places.
            Dim intDecimalPrecision As Integer = 2
            Dim mlnDirectFurnaceResults As BaseFramework.CustomControl.MeasureLineNode
            Dim mslSpecificEnergyConsumptionNode As New BaseFramework.CustomControl.StringLineNode
            Dim objDirectFurnaceEquipment As IDirectFurnace = Nothing
            Dim objDirectFurnaceEquipmentProposed As IDirectFurnace = Nothing
            Dim objDirectFurnaceRoom As ThermalEquipment_Room.ThermalEquipmentRoom = DirectCast(mobjModelBase.Room, GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom)
            Dim objDirectFurnaceRoomProposed As ThermalEquipment_Room.ThermalEquipmentRoom = DirectCast(mobjModelProposed.Room, GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom)


            mslSpecificEnergyConsumptionNode.Topic = ResourcesUtil.GetString(STR_SPECIFIC_ENERGY_CONSUMPTION)
            ' The header carries text rather than a measure, so its unit is empty and hidden.
            mslSpecificEnergyConsumptionNode.Unit = ""
            mslSpecificEnergyConsumptionNode.UnitVisible = False
            mslSpecificEnergyConsumptionNode.Base = ResourcesUtil.GetString(STR_EXPAND)
            mslSpecificEnergyConsumptionNode.Proposed = ResourcesUtil.GetString(STR_EXPAND)

            ' One child per base-room direct furnace, whether or not it also exists in the
            ' proposed room.
            For Each objDirectFurnaceEquipment In objDirectFurnaceRoom.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load per mass")
                mslSpecificEnergyConsumptionNode.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))
                mlnDirectFurnaceResults.Topic = objDirectFurnaceEquipment.Name
                mlnDirectFurnaceResults.TopicLinked = True
                ' The unit list comes from HeatLoadPerMass, while the shown unit comes from the
                ' controller's EnergyUsageEfficiency setting.
                mlnDirectFurnaceResults.UnitsList = HeatLoadPerMass.Unit.BaseUnit.Grouping(0)
                mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyUsageEfficiency)
                ' A value is computed only when the furnace has both a charge entry and an energy
                ' entry. `And` evaluates both ContainsKey calls, which only costs an extra lookup.
                ' If either entry is missing, the row gets the placeholder.
                If HashTableChargeBase.ContainsKey(objDirectFurnaceEquipment.Name) And HashTableEnergyBase.ContainsKey(objDirectFurnaceEquipment.Name) Then
                    ' Values must be FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial for
                    ' the charge table and FurnaceEnergyBalance_EnergyAndGasStreamsInputs for the
                    ' energy table, or DirectCast throws.
                    mlnDirectFurnaceResults.Base = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceSpecificEnergyConsumption(objDirectFurnaceEquipment, DirectCast(HashTableChargeBase(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial), DirectCast(HashTableEnergyBase(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                Else
                    mlnDirectFurnaceResults.Base = New HeatLoadPerMass(Decimal.MaxValue)
                End If
                mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision

                ' If no proposed equipment has this name, the proposed column gets the
                ' placeholder, just as it does when one of the two proposed entries is missing.
                objDirectFurnaceEquipmentProposed = objDirectFurnaceRoomProposed.Equipments.Find(objDirectFurnaceEquipment.Name)
                If objDirectFurnaceEquipmentProposed Is Nothing Then
                    mlnDirectFurnaceResults.Proposed = New HeatLoadPerMass(Decimal.MaxValue)
                Else
                    If HashTableChargeProposed.ContainsKey(objDirectFurnaceEquipment.Name) And HashTableEnergyProposed.ContainsKey(objDirectFurnaceEquipment.Name) Then
                        ' The proposed furnace object is passed, with the proposed inputs looked
                        ' up under the shared name.
                        mlnDirectFurnaceResults.Proposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceSpecificEnergyConsumption(objDirectFurnaceEquipmentProposed, DirectCast(HashTableChargeProposed(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial), DirectCast(HashTableEnergyProposed(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                    Else
                        mlnDirectFurnaceResults.Proposed = New HeatLoadPerMass(Decimal.MaxValue)
                    End If
                End If
            Next

            ' Adds rows for furnaces that exist only in the proposed room. Their base column is
            ' always the placeholder, because there is no base furnace to compute it from.
            For Each objDirectFurnaceEquipment In objDirectFurnaceRoomProposed.Equipments.Filter(AddressOf DirectFurnace.IsFilter)
                ' As in the energy tree, a proposed furnace whose name matches any base equipment
                ' is skipped here.
                If Not mobjModelBase.Room.Equipments.Contains(objDirectFurnaceEquipment.Name) Then
                    mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load per mass")
                    mslSpecificEnergyConsumptionNode.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))
                    mlnDirectFurnaceResults.Topic = objDirectFurnaceEquipment.Name
                    mlnDirectFurnaceResults.TopicLinked = True
                    mlnDirectFurnaceResults.UnitsList = HeatLoadPerMass.Unit.BaseUnit.Grouping(0)
                    mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyUsageEfficiency)
                    mlnDirectFurnaceResults.Base = New HeatLoadPerMass(Decimal.MaxValue)
                    mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision
                    ' The same rule as the first loop: a value needs both the charge entry and the
                    ' energy entry for the name.
                    If HashTableChargeProposed.ContainsKey(objDirectFurnaceEquipment.Name) And HashTableEnergyProposed.ContainsKey(objDirectFurnaceEquipment.Name) Then
                        mlnDirectFurnaceResults.Proposed = ThermalEquipment_Room.ThermalEquipmentRoom.CalculateDirectFurnaceSpecificEnergyConsumption(objDirectFurnaceEquipment, DirectCast(HashTableChargeProposed(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial), DirectCast(HashTableEnergyProposed(objDirectFurnaceEquipment.Name), FurnaceEnergyBalance_EnergyAndGasStreamsInputs))
                    Else
                        mlnDirectFurnaceResults.Proposed = New HeatLoadPerMass(Decimal.MaxValue)
                    End If
                End If
            Next


            ' Returned as a StringLineNode under the AbstractLineNode return type. The per-furnace
            ' values are only in its children.
            Return mslSpecificEnergyConsumptionNode
        End Function

        ''' <summary>
        ''' Returns a node with exactly four child rows, in the fixed order fossil fuel,
        ''' electricity, steam and other fuels. Each row is filled from the matching room-level
        ''' calculation for the base and proposed rooms. The parent's Base and Proposed are running
        ''' sums of the four rows, counting only values accepted by UnitUtil.IsValidNumber.
        ''' </summary>
        Public Overloads Function GenerateEnergyConsumptionPerSourceResults(ByVal HashTableEnergyBase As Hashtable, ByVal HashTableEnergyProposed As Hashtable) As BaseFramework.CustomControl.AbstractLineNode
            Dim intDecimalPrecision As Integer = 0
            Dim mlnDirectFurnaceResults As BaseFramework.CustomControl.MeasureLineNode
            Dim mlnThermalEquipmentResults As New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            Dim objDirectFurnaceEquipment As IDirectFurnace = Nothing
            Dim objDirectFurnaceEquipmentProposed As IDirectFurnace = Nothing
            Dim mobjHeatLoadBase As New HeatLoad(Decimal.MaxValue)
            Dim mobjHeatLoadProposed As New HeatLoad(Decimal.MaxValue)
            ' Totals start at zero kilowatts, so adding the source values produces their sum. If
            ' no source value is valid, the total stays at 0 kW rather than becoming the
            ' placeholder.
            Dim mobjHeatLoadTotalBase As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim mobjHeatLoadTotalProposed As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim objDirectFurnaceRoom As ThermalEquipment_Room.ThermalEquipmentRoom = DirectCast(mobjModelBase.Room, GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom)
            Dim objDirectFurnaceRoomProposed As ThermalEquipment_Room.ThermalEquipmentRoom = DirectCast(mobjModelProposed.Room, GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room.ThermalEquipmentRoom)

            mlnThermalEquipmentResults.Topic = ResourcesUtil.GetString(STR_ENERGY_CONSUMPTION_PER_SOURCE_RESULTS)
            mlnThermalEquipmentResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumptionPerSource)
            mlnThermalEquipmentResults.DecimalPrecision = intDecimalPrecision
            mlnThermalEquipmentResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
            ' The unit is hidden on the parent row only; each of the four child rows keeps its own
            ' unit.
            mlnThermalEquipmentResults.UnitVisible = False

            '1) Fossil fuel
            mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            mlnDirectFurnaceResults.Topic = ResourcesUtil.GetString(STR_FOSSIL_FUEL)
            mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumptionPerSource)
            mlnDirectFurnaceResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
            mlnDirectFurnaceResults.Tag = 1

            ' Each source value comes from a room-level method that works over the whole energy
            ' hashtable, not from a per-furnace loop.
            mobjHeatLoadBase = objDirectFurnaceRoom.CalculateTotalFossilFuelConsumption(HashTableEnergyBase)
            mobjHeatLoadProposed = objDirectFurnaceRoomProposed.CalculateTotalFossilFuelConsumption(HashTableEnergyProposed)
            ' Rejected values still appear in their own row but are kept out of the total.
            ' Example: fossil 300 kW, electricity 120 kW, steam rejected and other fuels 0 kW give
            ' a base total of 420 kW.
            If UnitUtil.IsValidNumber(mobjHeatLoadBase) Then
                ' The result of Add is assigned back, so the running total carries forward to the
                ' next source.
                mobjHeatLoadTotalBase = mobjHeatLoadTotalBase.Add(mobjHeatLoadBase)
            End If
            If UnitUtil.IsValidNumber(mobjHeatLoadProposed) Then
                mobjHeatLoadTotalProposed = mobjHeatLoadTotalProposed.Add(mobjHeatLoadProposed)
            End If
            mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision
            mlnDirectFurnaceResults.Base = mobjHeatLoadBase
            mlnDirectFurnaceResults.Proposed = mobjHeatLoadProposed
            ' Here the row is attached after it is filled, the opposite order to the loops above.
            ' Both orders give the same result, since the same node object is shared.
            mlnThermalEquipmentResults.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))

            '2) Electricity
            mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            mlnDirectFurnaceResults.Topic = ResourcesUtil.GetString(STR_ELECTRICITY)
            mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumptionPerSource)
            mlnDirectFurnaceResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
            mlnDirectFurnaceResults.Tag = 1

            ' The electricity row follows the same pattern as fossil fuel: compute, add to the
            ' totals if valid, then fill and attach the row.
            mobjHeatLoadBase = objDirectFurnaceRoom.CalculateTotalElectricityConsumption(HashTableEnergyBase)
            mobjHeatLoadProposed = objDirectFurnaceRoomProposed.CalculateTotalElectricityConsumption(HashTableEnergyProposed)
            If UnitUtil.IsValidNumber(mobjHeatLoadBase) Then
                mobjHeatLoadTotalBase = mobjHeatLoadTotalBase.Add(mobjHeatLoadBase)
            End If
            If UnitUtil.IsValidNumber(mobjHeatLoadProposed) Then
                mobjHeatLoadTotalProposed = mobjHeatLoadTotalProposed.Add(mobjHeatLoadProposed)
            End If
            mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision
            mlnDirectFurnaceResults.Base = mobjHeatLoadBase
            mlnDirectFurnaceResults.Proposed = mobjHeatLoadProposed
            mlnThermalEquipmentResults.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))


            '3) Steam
            mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            mlnDirectFurnaceResults.Topic = ResourcesUtil.GetString(STR_STEAM)
            mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumptionPerSource)
            mlnDirectFurnaceResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
            mlnDirectFurnaceResults.Tag = 1

            ' The steam row is added to the totals by the same validity rule.
            mobjHeatLoadBase = objDirectFurnaceRoom.CalculateTotalSteamConsumption(HashTableEnergyBase)
            mobjHeatLoadProposed = objDirectFurnaceRoomProposed.CalculateTotalSteamConsumption(HashTableEnergyProposed)
            If UnitUtil.IsValidNumber(mobjHeatLoadBase) Then
                mobjHeatLoadTotalBase = mobjHeatLoadTotalBase.Add(mobjHeatLoadBase)
            End If
            If UnitUtil.IsValidNumber(mobjHeatLoadProposed) Then
                mobjHeatLoadTotalProposed = mobjHeatLoadTotalProposed.Add(mobjHeatLoadProposed)
            End If
            mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision
            mlnDirectFurnaceResults.Base = mobjHeatLoadBase
            mlnDirectFurnaceResults.Proposed = mobjHeatLoadProposed
            mlnThermalEquipmentResults.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))

            '4) Other fuels
            mlnDirectFurnaceResults = New BaseFramework.CustomControl.MeasureLineNode("Heat load")
            mlnDirectFurnaceResults.Topic = ResourcesUtil.GetString(STR_OTHER_FUELS)
            mlnDirectFurnaceResults.Unit = GetThermalEquipmentResultsUnits(enumThermalEquipmentResults.EnergyConsumptionPerSource)
            mlnDirectFurnaceResults.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(0)
            mlnDirectFurnaceResults.Tag = 1

            ' Other fuels is the last source, so the totals are complete after this block.
            mobjHeatLoadBase = objDirectFurnaceRoom.CalculateTotalOtherFuelConsumption(HashTableEnergyBase)
            mobjHeatLoadProposed = objDirectFurnaceRoomProposed.CalculateTotalOtherFuelConsumption(HashTableEnergyProposed)
            If UnitUtil.IsValidNumber(mobjHeatLoadBase) Then
                mobjHeatLoadTotalBase = mobjHeatLoadTotalBase.Add(mobjHeatLoadBase)
            End If
            If UnitUtil.IsValidNumber(mobjHeatLoadProposed) Then
                mobjHeatLoadTotalProposed = mobjHeatLoadTotalProposed.Add(mobjHeatLoadProposed)
            End If
            mlnDirectFurnaceResults.DecimalPrecision = intDecimalPrecision
            mlnDirectFurnaceResults.Base = mobjHeatLoadBase
            mlnDirectFurnaceResults.Proposed = mobjHeatLoadProposed
            mlnThermalEquipmentResults.Nodes.Add(CType(mlnDirectFurnaceResults, BaseFramework.CustomControl.AbstractLineNode))

            ' The parent's values are set only after all four sources are added. Moving these
            ' lines earlier would show a partial sum.
            mlnThermalEquipmentResults.Base = mobjHeatLoadTotalBase
            mlnThermalEquipmentResults.Proposed = mobjHeatLoadTotalProposed
            Return mlnThermalEquipmentResults
        End Function

    End Class
End Namespace
