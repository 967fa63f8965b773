' Builds the result-tree rows that compare a base boiler room with a proposed one for
' combustion-air heat recovery, combustion-air hot utility, combustion-air final temperature, and
' the recovered heat from feedwater economizers and blowdown. Each generator makes a parent node
' holding room-level totals (or a text label), then adds one child per base item matched by name
' against the proposed list, then one child per proposed-only item. Decimal.MaxValue is written in
' any cell with no computed value, for example an electric boiler or an item absent on one side.
' GenerateHeatRecovered nests the outputs of other generators under a single heat-recovery total.
Imports System.Text
Imports GalviNor.Units
Imports System.Math
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Utils.Collections
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Units.Flow
Imports GalviNor.Units.Density
Imports GalviNor.Utils
Imports GalviNor.Integration.Framework.Boiler_Room.Conversion
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Boiler_Room.Deareator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Units.Temperature

Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Combustion Air"
        ''' <summary>
        ''' Generates the Boilerroom CombustionAir Heat Recovery summary node
        ''' Inner loop for each Boilers, if a Proposed Boiler with same name exists, its Proposed Energy will be shown (if heat reovery), else a placeholder value is used
        ''' Inner loop for each Proposed Boilers, if its name does not exists in the Base Boiler List, a row with a placeholder Base value is added
        ''' </summary>
        Public Function GenerateCombustionAir_HeatRecovery() As MeasureLineNode
            ' A precision of 0 is applied to the parent and every child, so all rows share the
            ' same number of decimals.
            Dim precision As Integer = 0
            Dim linenode_tmp, linenode_boilerroom As MeasureLineNode
            Dim heatExchanger_boilerroom As IBoiler = Nothing

            ' The parent row carries the room-level totals; each boiler becomes a child row added
            ' beneath it.
            linenode_boilerroom = New MeasureLineNode("Heat load")
            linenode_boilerroom.Topic = ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)
            ' The key 18 is passed to GetUnitFor and also stored in Tag on every row here, so a
            ' change to one must be made to the other as well.
            linenode_boilerroom.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 18)
            linenode_boilerroom.DecimalPrecision = precision
            linenode_boilerroom.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            linenode_boilerroom.Tag = 18
            ' Across every generator in this file the base room is queried with False and the
            ' proposed room with True, for both totals and per-item values.
            linenode_boilerroom.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHeatRecovery(False)
            linenode_boilerroom.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHeatRecovery(True)

            ' First pass: one row per base boiler, in base list order. For example, base {B1, B2}
            ' and proposed {B2, B3} give B1 here with a proposed marker, B2 with both values, and
            ' then B3 in the second pass.
            For Each boiler As Boiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                linenode_tmp = New MeasureLineNode("Heat load")
                linenode_boilerroom.Nodes.Add(linenode_tmp)
                linenode_tmp.Topic = boiler.Name
                linenode_tmp.TopicLinked = True
                linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 18)
                linenode_tmp.DecimalPrecision = precision
                linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                linenode_tmp.Tag = 18

                ' Electric boilers get no computed combustion-air value, so the Decimal.MaxValue
                ' marker is written instead.
                If Fuels.IsFuelElectric(boiler.Fuel) Then
                    linenode_tmp.Base = New HeatLoad(Decimal.MaxValue)
                Else
                    linenode_tmp.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHeatRecovery(boiler, False)
                End If

                ' The proposed counterpart is matched only by boiler name. Find yields Nothing
                ' when the proposed room has no boiler with that name.
                heatExchanger_boilerroom = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
                ' No proposed boiler shares this name, so the proposed cell gets the marker.
                If heatExchanger_boilerroom Is Nothing Then
                    linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                Else
                    ' The proposed boiler's own fuel is tested, because it may differ from the
                    ' base boiler's fuel.
                    If Fuels.IsFuelElectric(heatExchanger_boilerroom.Fuel) Then
                        linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                    Else
                        linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHeatRecovery(heatExchanger_boilerroom, True)
                    End If
                End If
            Next

            ' Second pass: adds rows only for proposed boilers whose names are missing from the
            ' base list. Names already handled by the first pass are skipped, so a name appears
            ' once.
            For Each boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
                    linenode_tmp = New MeasureLineNode("Heat load")
                    linenode_boilerroom.Nodes.Add(linenode_tmp)
                    linenode_tmp.Topic = boiler.Name
                    linenode_tmp.TopicLinked = True
                    linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 18)
                    linenode_tmp.DecimalPrecision = precision
                    linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    linenode_tmp.Tag = 18
                    ' These boilers have no base counterpart, so the base cell always holds the
                    ' marker.
                    linenode_tmp.Base = New HeatLoad(Decimal.MaxValue)
                    If Fuels.IsFuelElectric(boiler.Fuel) Then
                        linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                    Else
                        linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHeatRecovery(boiler, True)
                    End If
                End If
            Next
            ' The returned parent already holds all children. The base rows come first, followed
            ' by the proposed-only rows.
            Return linenode_boilerroom
        End Function
        ''' <summary>
        ''' Generates the Boilerroom CombustionAir Hot Utility summary node
        ''' Inner loop for each Boilers, if a Proposed Boiler with same name exists, its Proposed Energy will be shown (if heat hotutility), else a placeholder value is used
        ''' Inner loop for each Proposed Boilers, if its name does not exists in the Base Boiler List, a row with a placeholder Base value is added
        ''' </summary>
        Public Function GenerateCombustionAir_HotUtility() As MeasureLineNode
            ' Same two-pass layout as GenerateCombustionAir_HeatRecovery, but it reads
            ' CombustionAirHotUtility values and uses key 19 for both the unit and the Tag.
            Dim precision As Integer = 0
            Dim linenode_tmp, linenode_boilerroom As MeasureLineNode
            Dim heatExchanger_boilerroom As IBoiler = Nothing

            linenode_boilerroom = New MeasureLineNode("Heat load")
            linenode_boilerroom.Topic = ResourcesUtil.GetString(STR_HOT_UTILITY)
            linenode_boilerroom.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 19)
            linenode_boilerroom.DecimalPrecision = precision
            linenode_boilerroom.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            linenode_boilerroom.Tag = 19
            ' Room totals for hot utility, base with False and proposed with True.
            linenode_boilerroom.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHotUtility(False)
            linenode_boilerroom.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHotUtility(True)

            For Each boiler As Boiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                linenode_tmp = New MeasureLineNode("Heat load")
                linenode_boilerroom.Nodes.Add(linenode_tmp)
                linenode_tmp.Topic = boiler.Name
                linenode_tmp.TopicLinked = True
                linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 19)
                linenode_tmp.DecimalPrecision = precision
                linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                linenode_tmp.Tag = 19

                ' Electric fuel again skips the calculation and writes the marker.
                If Fuels.IsFuelElectric(boiler.Fuel) Then
                    linenode_tmp.Base = New HeatLoad(Decimal.MaxValue)
                Else
                    linenode_tmp.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirHotUtility(boiler, False)
                End If

                ' The proposed row is matched by name, exactly as in the heat-recovery generator.
                heatExchanger_boilerroom = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
                If heatExchanger_boilerroom Is Nothing Then
                    linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                Else
                    ' The proposed boiler's fuel, not the base boiler's, decides whether its value
                    ' is computed.
                    If Fuels.IsFuelElectric(heatExchanger_boilerroom.Fuel) Then
                        linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                    Else
                        linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHotUtility(heatExchanger_boilerroom, True)
                    End If
                End If
            Next

            ' Proposed-only boilers are appended after all base rows.
            For Each boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
                    linenode_tmp = New MeasureLineNode("Heat load")
                    linenode_boilerroom.Nodes.Add(linenode_tmp)
                    linenode_tmp.Topic = boiler.Name
                    linenode_tmp.TopicLinked = True
                    linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 19)
                    linenode_tmp.DecimalPrecision = precision
                    linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    linenode_tmp.Tag = 19

                    ' A proposed-only row cannot have a base value, so the marker is used.
                    linenode_tmp.Base = New HeatLoad(Decimal.MaxValue)
                    If Fuels.IsFuelElectric(boiler.Fuel) Then
                        linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                    Else
                        linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirHotUtility(boiler, True)
                    End If
                End If
            Next
            ' Returns the hot-utility parent with its child rows.
            Return linenode_boilerroom
        End Function

        ''' <summary>
        ''' Generates the Boilerroom CombustionAir Final Temperature summary node
        ''' Inner loop for each Boilers, if a Proposed Boiler with same name exists, its Proposed Temperature will be shown, else a placeholder value is used
        ''' Inner loop for each Proposed Boilers, if its name does not exists in the Base Boiler List, a row with a placeholder Base Temperature is added
        ''' </summary>
        Public Function GenerateCombustionAir_FinalTemperature() As AbstractLineNode
            ' Unlike the heat-load generators, the parent is a text row and only the children
            ' carry measured temperatures. Key 20 is used for their unit and Tag.
            Dim precision As Integer = 0
            Dim linenode_tmp As MeasureLineNode
            Dim linenode_boilerroom As StringLineNode
            Dim heatExchanger_boilerroom As IBoiler = Nothing

            ' Temperatures are not summed across boilers, so the parent is a StringLineNode with
            ' no unit instead of a room total.
            linenode_boilerroom = New StringLineNode
            linenode_boilerroom.Topic = ResourcesUtil.GetString(STR_FINAL_TEMP)
            linenode_boilerroom.UnitVisible = False
            ' The same resource string fills both the base and proposed cells of the parent.
            linenode_boilerroom.Base = ResourcesUtil.GetString(904)
            linenode_boilerroom.Proposed = ResourcesUtil.GetString(904)

            For Each boiler As Boiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                linenode_tmp = New MeasureLineNode("Temperature")
                linenode_boilerroom.Nodes.Add(linenode_tmp)
                linenode_tmp.Topic = boiler.Name
                linenode_tmp.TopicLinked = True
                linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 20)
                linenode_tmp.DecimalPrecision = precision
                ' Temperature rows take their unit choices from Temperature's grouping 1, while
                ' heat-load rows use HeatLoad's grouping 2.
                linenode_tmp.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
                linenode_tmp.Tag = 20
                ' Electric boilers get the marker temperature instead of an air-heater result.
                If Fuels.IsFuelElectric(boiler.Fuel) Then
                    linenode_tmp.Base = New Temperature(Decimal.MaxValue)
                Else
                    ' The base value runs the boiler's air heater exchanger calculation and takes
                    ' the calculated target temperature of the cold stream, read as Celsius. The
                    ' calculation is run again for every row that needs it.
                    linenode_tmp.Base = New Temperature(boiler.Combustion.CalculateAirHeaterExchanger().CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
                End If


                ' Name lookup of the proposed boiler, with the same Nothing and electric handling
                ' as the base side.
                heatExchanger_boilerroom = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
                If heatExchanger_boilerroom Is Nothing Then
                    linenode_tmp.Proposed = New Temperature(Decimal.MaxValue)
                Else
                    If Fuels.IsFuelElectric(heatExchanger_boilerroom.Fuel) Then
                        linenode_tmp.Proposed = New Temperature(Decimal.MaxValue)
                    Else
                        ' The proposed temperature comes from the proposed boiler's own combustion
                        ' air heater calculation, also read as Celsius.
                        linenode_tmp.Proposed = New Temperature(heatExchanger_boilerroom.Combustion.CalculateAirHeaterExchanger().CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
                    End If
                End If
            Next

            ' Proposed-only boilers are listed last, with a marker base temperature.
            For Each boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
                    linenode_tmp = New MeasureLineNode("Temperature")
                    linenode_boilerroom.Nodes.Add(linenode_tmp)
                    linenode_tmp.Topic = boiler.Name
                    linenode_tmp.TopicLinked = True
                    linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 20)
                    linenode_tmp.DecimalPrecision = precision
                    linenode_tmp.UnitsList = Temperature.Unit.BaseUnit.Grouping(1)
                    linenode_tmp.Tag = 20
                    ' A base temperature cannot exist for a boiler missing from the base room.
                    linenode_tmp.Base = New Temperature(Decimal.MaxValue)
                    If Fuels.IsFuelElectric(boiler.Fuel) Then
                        linenode_tmp.Proposed = New Temperature(Decimal.MaxValue)
                    Else
                        ' The value is calculated from the proposed boiler itself because it has
                        ' no base match.
                        linenode_tmp.Proposed = New Temperature(boiler.Combustion.CalculateAirHeaterExchanger().CalculatedTargetTemperatureColdStream, Temperature.Unit.Celsius)
                    End If
                End If
            Next
            ' Returns the text parent holding the per-boiler temperature rows.
            Return linenode_boilerroom
        End Function
#End Region
#Region "HeatRecovery"

        ''' <summary>
        ''' Builds the overall recovered-heat row: room totals from HeatRecoveryEnergy with key 21,
        ''' and five child subtrees, each produced by its own generator.
        ''' </summary>
        Public Function GenerateHeatRecovered() As MeasureLineNode
            Dim precision As Integer = 0
            Dim linenode_boilerroom, linenode_tmp As MeasureLineNode

            linenode_boilerroom = New MeasureLineNode("Heat load")
            linenode_boilerroom.Topic = ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)
            linenode_boilerroom.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 21)
            linenode_boilerroom.DecimalPrecision = precision
            linenode_boilerroom.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            linenode_boilerroom.Tag = 21
            ' These totals come from HeatRecoveryEnergy on each room, independently of the child
            ' subtrees; nothing here adds the children together.
            linenode_boilerroom.Base = mobjBoilerRoomProject.BaseBoilerroom.HeatRecoveryEnergy(False)
            linenode_boilerroom.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.HeatRecoveryEnergy(True)

            'Add Feedwater Economizer node
            linenode_tmp = New MeasureLineNode("Heat load")
            ' The node created just above is replaced by the generator's result, so only the
            ' returned node is attached.
            linenode_tmp = GenerateHeatRecovery_FeedwaterEconomizer()
            linenode_boilerroom.Nodes.Add(linenode_tmp)

            'Add Blowdown Heat Recovery node
            linenode_tmp = New MeasureLineNode("Heat load")
            ' The blowdown subtree is matched on blowdown names, not boiler names.
            linenode_tmp = GenerateHeatRecovery_Blowdown()
            linenode_boilerroom.Nodes.Add(linenode_tmp)

            'Add Condensing Economizer node
            linenode_tmp = New MeasureLineNode("Heat load")
            linenode_tmp = GenerateHeatRecovery_CondensingEconomizer()
            linenode_boilerroom.Nodes.Add(linenode_tmp)

            'Add Condensate Recovery With Flash
            linenode_tmp = New MeasureLineNode("Heat load")
            ' Children are attached in a fixed order: feedwater economizer, blowdown, condensing
            ' economizer, condensate flash, air heater.
            linenode_tmp = GenerateHeatRecovery_CondensateFlash()
            linenode_boilerroom.Nodes.Add(linenode_tmp)

            'Add Air Heater node
            linenode_tmp = New MeasureLineNode("Heat load")
            ' The last child comes from GenerateAirHeaterEnergyRecovered.
            linenode_tmp = GenerateAirHeaterEnergyRecovered()
            linenode_boilerroom.Nodes.Add(linenode_tmp)

            ' Returns the recovered-heat parent with its five subtrees.
            Return linenode_boilerroom
        End Function

#Region "Feewater Economizer"
        ''' <summary>
        ''' Generates the Boilerroom Feedwater Economizer summary node
        ''' Inner loop for each Boilers, if a Proposed Boiler with same name exists, its Proposed Energy will be shown (if exists and in heat recovery), else a placeholder value is used
        ''' Inner loop for each Proposed Boilers, if its name does not exists in the Base Boiler List, a row with a placeholder Base value is added
        ''' </summary>
        Public Function GenerateHeatRecovery_FeedwaterEconomizer() As MeasureLineNode
            ' Same two-pass boiler layout as the combustion-air generators, with key 31 and values
            ' from BoilerEnergyExchangeInStandardEconomizer. This method is also the first child
            ' of GenerateHeatRecovered.
            Dim precision As Integer = 0
            Dim linenode_tmp, linenode_boilerroom As MeasureLineNode
            Dim boiler_name As IBoiler = Nothing

            linenode_boilerroom = New MeasureLineNode("Heat load")
            linenode_boilerroom.Topic = ResourcesUtil.GetString(STR_FEEDWATER_ECONOMIZER)
            linenode_boilerroom.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 31)
            linenode_boilerroom.DecimalPrecision = precision
            linenode_boilerroom.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            linenode_boilerroom.Tag = 31
            ' Room totals for standard economizer exchange, base with False and proposed with
            ' True.
            linenode_boilerroom.Base = mobjBoilerRoomProject.BaseBoilerroom.BoilerEnergyExchangeInStandardEconomizer(False)
            linenode_boilerroom.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerEnergyExchangeInStandardEconomizer(True)

            For Each boiler As Boiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                linenode_tmp = New MeasureLineNode("Heat load")
                linenode_boilerroom.Nodes.Add(linenode_tmp)
                linenode_tmp.Topic = boiler.Name
                linenode_tmp.TopicLinked = True
                linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 31)
                linenode_tmp.DecimalPrecision = precision
                linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                linenode_tmp.Tag = 31

                ' Electric boilers get the marker instead of an economizer exchange value.
                If Fuels.IsFuelElectric(boiler.Fuel) Then
                    linenode_tmp.Base = New HeatLoad(Decimal.MaxValue)
                Else
                    linenode_tmp.Base = mobjBoilerRoomProject.BaseBoilerroom.BoilerEnergyExchangeInStandardEconomizer(boiler, False)
                End If

                ' Despite its name, this variable holds the proposed boiler matched by name, or
                ' Nothing.
                boiler_name = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(boiler.Name)
                If boiler_name Is Nothing Then
                    linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                Else
                    ' The proposed boiler's fuel decides whether its economizer value is computed.
                    If Fuels.IsFuelElectric(boiler_name.Fuel) Then
                        linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                    Else
                        linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerEnergyExchangeInStandardEconomizer(boiler_name, True)
                    End If
                End If
            Next

            ' Proposed boilers whose names are not in the base list are appended last.
            For Each boiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
                If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(boiler.Name) Then
                    linenode_tmp = New MeasureLineNode("Heat load")
                    linenode_boilerroom.Nodes.Add(linenode_tmp)
                    linenode_tmp.Topic = boiler.Name
                    linenode_tmp.TopicLinked = True
                    linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 31)
                    linenode_tmp.DecimalPrecision = precision
                    linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    linenode_tmp.Tag = 31
                    ' Proposed-only rows always carry the marker as their base value.
                    linenode_tmp.Base = New HeatLoad(Decimal.MaxValue)
                    If Fuels.IsFuelElectric(boiler.Fuel) Then
                        linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                    Else
                        linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerEnergyExchangeInStandardEconomizer(boiler, True)
                    End If
                End If
            Next
            ' Returns the feedwater economizer parent with its child rows.
            Return linenode_boilerroom
        End Function
#End Region

#Region "Blowdown Heat Recovery"
        ''' <summary>
        ''' Generates the Boilerroom Blowdown Heat Recovery summary node
        ''' Inner loop for each Blowdown, if a Proposed Blowdown with same name exists, its Proposed Energy will be shown (if exists and in heat recovery), else a placeholder value is used
        ''' Inner loop for each Proposed Blowdown, if its name does not exists in the Base Blowdown List, a row with a placeholder Base value is added
        ''' </summary>
        Public Function GenerateHeatRecovery_Blowdown() As MeasureLineNode
            ' Walks the rooms' Blowdowns lists instead of Boilers, with key 23 and BlowdownEnergy
            ' values. There is no fuel test here, so every matched blowdown gets a computed value.
            Dim precision As Integer = 0
            Dim linenode_tmp, linenode_boilerroom As MeasureLineNode
            Dim blowdown_name As IBlowdown = Nothing

            linenode_boilerroom = New MeasureLineNode("Heat load")
            linenode_boilerroom.Topic = ResourcesUtil.GetString(STR_BLOWDOWN_HEAT_RECOVERY)
            linenode_boilerroom.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 23)
            linenode_boilerroom.DecimalPrecision = precision
            linenode_boilerroom.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
            linenode_boilerroom.Tag = 23
            ' Room totals for blowdown energy, base with False and proposed with True.
            linenode_boilerroom.Base = mobjBoilerRoomProject.BaseBoilerroom.BlowdownEnergy(False)
            linenode_boilerroom.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownEnergy(True)

            ' First pass: one row per base blowdown, in base list order.
            For Each blowdown As Blowdown In mobjBoilerRoomProject.BaseBoilerroom.Blowdowns
                linenode_tmp = New MeasureLineNode("Heat load")
                linenode_boilerroom.Nodes.Add(linenode_tmp)
                linenode_tmp.Topic = blowdown.Name
                linenode_tmp.TopicLinked = True
                linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 23)
                linenode_tmp.DecimalPrecision = precision
                linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                linenode_tmp.Tag = 23
                ' The base value is always computed for a base blowdown, because no fuel or
                ' existence check applies.
                linenode_tmp.Base = mobjBoilerRoomProject.BaseBoilerroom.BlowdownEnergy(blowdown, False)

                ' The proposed blowdown is matched only by name, and Nothing means the proposed
                ' room has none with that name.
                blowdown_name = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Find(blowdown.Name)
                If blowdown_name Is Nothing Then
                    ' No proposed blowdown has this name, so the marker is written.
                    linenode_tmp.Proposed = New HeatLoad(Decimal.MaxValue)
                Else
                    linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownEnergy(blowdown_name, True)
                End If
            Next

            ' Second pass: adds rows for proposed blowdowns whose names are absent from the base
            ' list.
            For Each blowdown In mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns
                If Not mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Contains(blowdown.Name) Then
                    linenode_tmp = New MeasureLineNode("Heat load")
                    linenode_boilerroom.Nodes.Add(linenode_tmp)
                    linenode_tmp.Topic = blowdown.Name
                    linenode_tmp.TopicLinked = True
                    linenode_tmp.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 23)
                    linenode_tmp.DecimalPrecision = precision
                    linenode_tmp.UnitsList = HeatLoad.Unit.BaseUnit.Grouping(2)
                    linenode_tmp.Tag = 23
                    linenode_tmp.Base = New HeatLoad(Decimal.MaxValue)
                    ' The proposed value is computed directly, because blowdown rows have no
                    ' electric-fuel exception.
                    linenode_tmp.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BlowdownEnergy(blowdown, True)
                End If
            Next
            ' Returns the blowdown parent, with base-matched rows first and proposed-only rows
            ' after them.
            Return linenode_boilerroom
        End Function
#End Region

#End Region

    End Class

End Namespace
