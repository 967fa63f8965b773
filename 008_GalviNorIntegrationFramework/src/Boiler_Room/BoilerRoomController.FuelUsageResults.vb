' Builds the result-tree rows that compare the base boiler room with the proposed one. It covers
' flue gas temperature per boiler, deaerator steam use (total, utility and recovered, each broken
' down per deaerator) and fuel usage in tonnes per year. Every generator first walks the base
' equipment and looks up the proposed counterpart by name with Find. It then walks the proposed
' equipment and adds only names the base set lacks, so each name gets one row. Where a value does
' not apply, such as electric fuel or a boiler or deaerator missing on one side, the code writes
' -1. All generators read the shared mobjBoilerRoomProject and mobjUnitManager fields, and
' GenerateFuelUsage nests the kW and tonnes-per-year subtrees under one header.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.Waterheater_System
Imports GalviNor.Integration.Framework.ProcessHeating.Flue_Gas_Condensers.FlashCondensers
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits AUtilityController
    Implements IHRToBoilerTunnel
    Implements IDeaeratorFormController
    Implements IEconomizerFormController
    Implements IBoilerFormController
    Implements IWaterheaterFormController
    Implements IFlashCondenserFormController

#Region "Complex stream results generation"

    ''' <summary>
    ''' Generate flue gas temperature result line
    ''' </summary>
    Public Function GenerateFlueGasTemperature() As StringLineNode
        ' Every per-boiler temperature row is shown with one decimal place.
        Dim iDecimalPrecision As Int32 = 1

        Dim FirstLevelItemMeasure As MeasureLineNode
        Dim parentLine As New StringLineNode
        ' Both boiler variables start as Nothing and are overwritten on each loop pass, so no
        ' value carries over meaningfully between boilers.
        Dim oBaseBoiler As Boiler_System.IBoiler = Nothing
        Dim oProposedBoiler As Boiler_System.IBoiler = Nothing

        ' A -1 Temperature is the value this method writes wherever no flue gas figure applies,
        ' either for electric fuel or for a boiler absent from one scenario.
        Dim oBaseFlueGasTemperature As New GalviNor.Units.Temperature(-1)
        Dim oProposedFlueGasTemperature As New GalviNor.Units.Temperature(-1)

        ' The parent row has its unit hidden and the same resource text in all three columns, so
        ' it acts as a group header whose numbers live only in the child rows.
        parentLine.Topic = ResourcesUtil.GetString(STR_FLUE_GAS_TEMP)
        parentLine.Unit = ""
        parentLine.UnitVisible = False
        parentLine.Base = ResourcesUtil.GetString(904)
        parentLine.Proposed = ResourcesUtil.GetString(904)
        parentLine.Difference = ResourcesUtil.GetString(904)

        ' First pass: each base boiler gets exactly one row, and its proposed column is filled
        ' from the proposed boiler with the same name.
        For Each oBaseBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
            FirstLevelItemMeasure = New MeasureLineNode("Temperature")
            parentLine.Nodes.Add(FirstLevelItemMeasure)
            FirstLevelItemMeasure.Topic = oBaseBoiler.Name
            FirstLevelItemMeasure.TopicLinked = True

            ' Tag is set to the same index (2) that is passed to GetUnitFor, so these two values
            ' must be changed together.
            FirstLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 2)
            FirstLevelItemMeasure.UnitsList = Temperature.Unit.BaseUnit.Grouping(2)
            FirstLevelItemMeasure.Tag = 2
            ' Electric boilers produce no flue gas, so they get -1 instead of a call to
            ' FlueGasTemperature.
            If Fuel.Fuels.IsFuelElectric(oBaseBoiler.Fuel) Then
                oBaseFlueGasTemperature = New GalviNor.Units.Temperature(-1)
            Else
                ' The second argument is False for base-room calls and True for proposed-room
                ' calls throughout this method.
                oBaseFlueGasTemperature = mobjBoilerRoomProject.BaseBoilerroom.FlueGasTemperature(oBaseBoiler, False)
            End If

            FirstLevelItemMeasure.Base = oBaseFlueGasTemperature
            FirstLevelItemMeasure.DecimalPrecision = iDecimalPrecision
            ' The name is the only key that joins the two scenarios, so a boiler renamed in the
            ' proposed room shows as two separate rows, one with an empty proposed side and one
            ' with an empty base side.
            oProposedBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(oBaseBoiler.Name)

            ' No proposed boiler has this name, so the proposed cell gets the -1 placeholder.
            If oProposedBoiler Is Nothing Then
                FirstLevelItemMeasure.Proposed = New GalviNor.Units.Temperature(-1)
            Else
                If Fuel.Fuels.IsFuelElectric(oProposedBoiler.Fuel) Then
                    oProposedFlueGasTemperature = New GalviNor.Units.Temperature(-1)
                Else
                    oProposedFlueGasTemperature = mobjBoilerRoomProject.ProposedBoilerroom.FlueGasTemperature(oProposedBoiler, True)
                End If
                FirstLevelItemMeasure.Proposed = oProposedFlueGasTemperature
            End If
        Next

        ' Second pass adds boilers that exist only in the proposed room, and the Contains check
        ' stops shared names from appearing twice. For example, with base {B1, B2} and proposed
        ' {B2, B3}, the first pass adds B1 and B2 and this pass adds only B3.
        For Each oProposedBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
            If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(oProposedBoiler.Name) Then

                FirstLevelItemMeasure = New MeasureLineNode("Temperature")
                parentLine.Nodes.Add(FirstLevelItemMeasure)
                FirstLevelItemMeasure.Topic = oProposedBoiler.Name
                FirstLevelItemMeasure.TopicLinked = True

                FirstLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 2)
                FirstLevelItemMeasure.UnitsList = Temperature.Unit.BaseUnit.Grouping(2)
                FirstLevelItemMeasure.Tag = 2
                ' The boiler has no base counterpart, so the base cell is -1.
                FirstLevelItemMeasure.Base = New Temperature(-1)
                FirstLevelItemMeasure.DecimalPrecision = iDecimalPrecision

                If Fuel.Fuels.IsFuelElectric(oProposedBoiler.Fuel) Then
                    FirstLevelItemMeasure.Proposed = New Temperature(-1)
                Else
                    FirstLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlueGasTemperature(oProposedBoiler, True)

                End If
            End If
        Next
        Return parentLine
    End Function

    ''' <summary>
    ''' Builds a three-level tree. The parent holds room totals, and under it are three children
    ''' (total, utility and recovered steam), each with one row per deaerator built with the same
    ''' two-pass name matching used for boilers.
    ''' </summary>
    Public Function GenerateSteamUsedInDeaerator() As MeasureLineNode
        ' Steam figures in this tree use two decimal places.
        Dim iDecimalPrecision As Int32 = 2

        Dim FirstLevelItemMeasure As MeasureLineNode
        Dim SecondLevelItemMeasure As MeasureLineNode
        ' Every node here is built with the same "Steam production" key and uses SteamProduction
        ' unit groupings.
        Dim parentLine As New MeasureLineNode("Steam production")
        Dim oProposedDeaerators As Deaerator_System.Deaerator = Nothing

        parentLine.Topic = ResourcesUtil.GetString(STR_STEAM_USED_IN_DEAERATORS)
        ' As with the boiler rows, each Tag equals the index passed to GetUnitFor: 3 for the
        ' parent and 4, 5 and 6 for the three children.
        parentLine.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 3)
        parentLine.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
        parentLine.DecimalPrecision = iDecimalPrecision
        parentLine.Tag = 3
        ' The parent and the first child both show TotalSteamUsedInDeaerators, so each room total
        ' is computed twice. The two rows differ only in their unit slot (3 versus 4).
        parentLine.Base = mobjBoilerRoomProject.BaseBoilerroom.TotalSteamUsedInDeaerators(False)
        parentLine.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.TotalSteamUsedInDeaerators(True)

        FirstLevelItemMeasure = New MeasureLineNode("Steam production")
        parentLine.Nodes.Add(FirstLevelItemMeasure)
        FirstLevelItemMeasure.Topic = ResourcesUtil.GetString(STR_TOTAL_STEAM_USED)

        FirstLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 4)
        FirstLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
        FirstLevelItemMeasure.DecimalPrecision = iDecimalPrecision
        FirstLevelItemMeasure.Tag = 4
        FirstLevelItemMeasure.Base = mobjBoilerRoomProject.BaseBoilerroom.TotalSteamUsedInDeaerators(False)
        FirstLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.TotalSteamUsedInDeaerators(True)

        ' Per-deaerator rows under the total-steam child, matched by name to the proposed
        ' deaerator.
        For Each oBaseDeaerator In mobjBoilerRoomProject.BaseBoilerroom.Deaerators
            SecondLevelItemMeasure = New MeasureLineNode("Steam production")
            FirstLevelItemMeasure.Nodes.Add(SecondLevelItemMeasure)
            SecondLevelItemMeasure.Topic = oBaseDeaerator.Name
            SecondLevelItemMeasure.TopicLinked = True
            SecondLevelItemMeasure.DecimalPrecision = iDecimalPrecision

            SecondLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 4)
            SecondLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
            SecondLevelItemMeasure.Tag = 4
            ' The overload that takes a deaerator returns that deaerator's share, while the
            ' overload without one, used above, returns the room figure.
            SecondLevelItemMeasure.Base = mobjBoilerRoomProject.BaseBoilerroom.DeaeratorTotalSteamUsed(oBaseDeaerator, False)

            ' The lookup is by name, so a deaerator missing from the proposed room gets -1 in its
            ' proposed cell.
            oProposedDeaerators = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Find(oBaseDeaerator.Name)
            If oProposedDeaerators Is Nothing Then
                SecondLevelItemMeasure.Proposed = New SteamProduction(-1)
            Else
                SecondLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorTotalSteamUsed(oProposedDeaerators, True)
            End If
        Next

        ' Proposed-only deaerators are appended after the base ones with a -1 base cell, in the
        ' same way as the boiler second pass.
        For Each oProposedDeaerator In mobjBoilerRoomProject.ProposedBoilerroom.Deaerators
            If Not mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Contains(oProposedDeaerator.Name) Then

                SecondLevelItemMeasure = New MeasureLineNode("Steam production")
                FirstLevelItemMeasure.Nodes.Add(SecondLevelItemMeasure)
                SecondLevelItemMeasure.Topic = oProposedDeaerator.Name
                SecondLevelItemMeasure.DecimalPrecision = iDecimalPrecision
                SecondLevelItemMeasure.TopicLinked = True

                SecondLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 4)
                SecondLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
                SecondLevelItemMeasure.Tag = 4
                SecondLevelItemMeasure.Base = New SteamProduction(-1)
                SecondLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorTotalSteamUsed(oProposedDeaerator, True)
            End If
        Next

        ' Second child, utility steam. It reuses FirstLevelItemMeasure, which now points at a new
        ' node, while the previous child stays attached to parentLine.
        FirstLevelItemMeasure = New MeasureLineNode("Steam production")
        parentLine.Nodes.Add(FirstLevelItemMeasure)
        FirstLevelItemMeasure.Topic = ResourcesUtil.GetString(STR_UTILITY_STEAM)

        FirstLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 5)
        FirstLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
        FirstLevelItemMeasure.DecimalPrecision = iDecimalPrecision
        FirstLevelItemMeasure.Tag = 5
        ' These are room-level utility steam figures, and the per-deaerator overload below feeds
        ' the child rows.
        FirstLevelItemMeasure.Base = mobjBoilerRoomProject.BaseBoilerroom.DeaeratorUtilitySteamUsed(False)
        FirstLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorUtilitySteamUsed(True)

        ' Same base-first, name-matched pass, this time for utility steam per deaerator.
        For Each oBaseDeaerator In mobjBoilerRoomProject.BaseBoilerroom.Deaerators
            SecondLevelItemMeasure = New MeasureLineNode("Steam production")
            FirstLevelItemMeasure.Nodes.Add(SecondLevelItemMeasure)
            SecondLevelItemMeasure.Topic = oBaseDeaerator.Name
            SecondLevelItemMeasure.TopicLinked = True
            SecondLevelItemMeasure.DecimalPrecision = iDecimalPrecision

            SecondLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 5)
            SecondLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
            SecondLevelItemMeasure.Tag = 5
            SecondLevelItemMeasure.Base = mobjBoilerRoomProject.BaseBoilerroom.DeaeratorUtilitySteamUsed(oBaseDeaerator, False)

            oProposedDeaerators = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Find(oBaseDeaerator.Name)
            If oProposedDeaerators Is Nothing Then
                SecondLevelItemMeasure.Proposed = New SteamProduction(-1)
            Else
                SecondLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorUtilitySteamUsed(oProposedDeaerators, True)
            End If
        Next

        ' Utility-steam rows for deaerators that exist only in the proposed room.
        For Each oProposedDeaerator In mobjBoilerRoomProject.ProposedBoilerroom.Deaerators
            If Not mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Contains(oProposedDeaerator.Name) Then

                SecondLevelItemMeasure = New MeasureLineNode("Steam production")
                FirstLevelItemMeasure.Nodes.Add(SecondLevelItemMeasure)
                SecondLevelItemMeasure.Topic = oProposedDeaerator.Name
                SecondLevelItemMeasure.TopicLinked = True
                SecondLevelItemMeasure.DecimalPrecision = iDecimalPrecision

                SecondLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 5)
                SecondLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
                SecondLevelItemMeasure.Tag = 5
                SecondLevelItemMeasure.Base = New SteamProduction(-1)
                SecondLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorUtilitySteamUsed(oProposedDeaerator, True)
            End If
        Next

        ' Third child, recovered steam, built with the same structure as the two children above.
        FirstLevelItemMeasure = New MeasureLineNode("Steam production")
        parentLine.Nodes.Add(FirstLevelItemMeasure)
        FirstLevelItemMeasure.Topic = ResourcesUtil.GetString(STR_STEAM_RECOVERED)

        FirstLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 6)
        FirstLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
        FirstLevelItemMeasure.DecimalPrecision = iDecimalPrecision
        FirstLevelItemMeasure.Tag = 6
        ' The room-level recovered steam takes the same False/True argument pattern as the other
        ' room totals.
        FirstLevelItemMeasure.Base = mobjBoilerRoomProject.BaseBoilerroom.DeaeratorRecoveredSteam(False)
        FirstLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorRecoveredSteam(True)

        ' Recovered-steam rows for each base deaerator, with the proposed value taken from the
        ' same-named proposed deaerator.
        For Each oBaseDeaerator In mobjBoilerRoomProject.BaseBoilerroom.Deaerators
            SecondLevelItemMeasure = New MeasureLineNode("Steam production")
            FirstLevelItemMeasure.Nodes.Add(SecondLevelItemMeasure)
            SecondLevelItemMeasure.Topic = oBaseDeaerator.Name
            SecondLevelItemMeasure.TopicLinked = True
            SecondLevelItemMeasure.DecimalPrecision = iDecimalPrecision

            SecondLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 6)
            SecondLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
            SecondLevelItemMeasure.Tag = 6
            SecondLevelItemMeasure.Base = mobjBoilerRoomProject.BaseBoilerroom.DeaeratorRecoveredSteam(oBaseDeaerator, Nothing)

            oProposedDeaerators = mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Find(oBaseDeaerator.Name)
            If oProposedDeaerators Is Nothing Then
                SecondLevelItemMeasure.Proposed = New SteamProduction(-1)
            Else
                SecondLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorRecoveredSteam(oProposedDeaerators, Nothing)
            End If
        Next

        ' Last pass, adding recovered-steam rows for deaerators found only in the proposed room.
        For Each oproposeddeaerator In mobjBoilerRoomProject.ProposedBoilerroom.Deaerators
            If Not mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Contains(oproposeddeaerator.Name) Then

                SecondLevelItemMeasure = New MeasureLineNode("Steam production")
                FirstLevelItemMeasure.Nodes.Add(SecondLevelItemMeasure)
                SecondLevelItemMeasure.Topic = oproposeddeaerator.Name
                SecondLevelItemMeasure.TopicLinked = True
                SecondLevelItemMeasure.DecimalPrecision = iDecimalPrecision

                SecondLevelItemMeasure.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.BOILERROOMRESULTS, 6)
                SecondLevelItemMeasure.UnitsList = SteamProduction.Unit.BaseUnit.Grouping(2)
                SecondLevelItemMeasure.Tag = 6
                SecondLevelItemMeasure.Base = New SteamProduction(-1)
                SecondLevelItemMeasure.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.DeaeratorRecoveredSteam(oproposeddeaerator, Nothing)
            End If
        Next

        ' The returned node holds room totals plus three populated children, and each child has
        ' one row per distinct deaerator name across both rooms.
        Return parentLine
    End Function

    ''' <summary>
    ''' Generate fuel usage in TPerYr result line
    ''' </summary>
    Public Function GenerateFuelUsageTPerYr() As StringLineNode
        ' Tonnes-per-year figures are formatted as whole numbers.
        Dim iDecimalPrecision As Int32 = 0

        Dim FirstLevelItemMeasure As StringLineNode
        Dim parentLine As New StringLineNode

        Dim oproposedBoiler As Boiler_System.IBoiler = Nothing
        ' The Decimal holders default to -1, the value written for electric boilers, which have no
        ' fuel tonnage.
        Dim oBaseFuelUsageTPerYr As Decimal = -1
        Dim oProposedFuelUsageTPerYr As Decimal = -1

        ' The topic combines the fuel usage label with the tonnes-per-year unit text in
        ' parentheses. The same unit text also fills the Unit column.
        parentLine.Topic = ResourcesUtil.GetString(STR_FUEL_USAGE) + " (" + ResourcesUtil.GetString(STR_T_PER_YR) + ")"
        parentLine.Unit = ResourcesUtil.GetString(STR_T_PER_YR)
        ' These rows are StringLineNodes holding text that is already formatted, so unlike the
        ' temperature rows they carry no UnitsList or Tag for switching units.
        parentLine.Base = Util.UtilModule.FormatNumber(mobjBoilerRoomProject.BaseBoilerroom.FuelUsageTPerYr(False), iDecimalPrecision, Nothing)
        parentLine.Proposed = Util.UtilModule.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.FuelUsageTPerYr(True), iDecimalPrecision, Nothing)
        ' FormatDifferenceResults receives the raw room totals rather than the formatted strings,
        ' so FuelUsageTPerYr is called a second time for each room.
        parentLine.Difference = Util.UtilModule.FormatDifferenceResults(mobjBoilerRoomProject.BaseBoilerroom.FuelUsageTPerYr(False), mobjBoilerRoomProject.ProposedBoilerroom.FuelUsageTPerYr(True), iDecimalPrecision)

        ' Per-boiler tonnage rows, filled base-first and matched by name in the same way as the
        ' flue gas rows.
        For Each oBaseBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
            FirstLevelItemMeasure = New StringLineNode
            parentLine.Nodes.Add(FirstLevelItemMeasure)
            FirstLevelItemMeasure.Topic = oBaseBoiler.Name
            FirstLevelItemMeasure.TopicLinked = True
            FirstLevelItemMeasure.Unit = ResourcesUtil.GetString(STR_T_PER_YR)

            ' Electric boilers burn no fuel by mass, so their tonnage is set to -1 instead of
            ' calling FuelUsageTPerYr.
            If Fuel.Fuels.IsFuelElectric(oBaseBoiler.Fuel) Then
                oBaseFuelUsageTPerYr = -1
            Else
                oBaseFuelUsageTPerYr = mobjBoilerRoomProject.BaseBoilerroom.FuelUsageTPerYr(oBaseBoiler, False)
            End If

            FirstLevelItemMeasure.Base = Util.UtilModule.FormatNumber(oBaseFuelUsageTPerYr, iDecimalPrecision, Nothing)

            oproposedBoiler = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(oBaseBoiler.Name)
            If oproposedBoiler Is Nothing Then
                ' With no proposed counterpart, both the Proposed and Difference cells receive the
                ' formatted -1 value.
                FirstLevelItemMeasure.Proposed = Util.UtilModule.FormatNumber(-1, 1, Nothing)
                FirstLevelItemMeasure.Difference = Util.UtilModule.FormatNumber(-1, 1, Nothing)
            Else
                If Fuel.Fuels.IsFuelElectric(oproposedBoiler.Fuel) Then
                    oProposedFuelUsageTPerYr = -1
                Else
                    oProposedFuelUsageTPerYr = mobjBoilerRoomProject.ProposedBoilerroom.FuelUsageTPerYr(oproposedBoiler, True)
                End If
                FirstLevelItemMeasure.Proposed = Util.UtilModule.FormatNumber(oProposedFuelUsageTPerYr, iDecimalPrecision, Nothing)
                ' The difference is computed from the two Decimal values, which may be -1 when
                ' either boiler is electric.
                FirstLevelItemMeasure.Difference = Util.UtilModule.FormatDifferenceResults(oBaseFuelUsageTPerYr, oProposedFuelUsageTPerYr, iDecimalPrecision)
            End If
        Next

        ' VB names are case-insensitive, so this loop reuses the oproposedBoiler variable declared
        ' at the top of the method instead of declaring a new one.
        For Each oProposedBoiler In mobjBoilerRoomProject.ProposedBoilerroom.Boilers
            If Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(oProposedBoiler.Name) Then

                FirstLevelItemMeasure = New StringLineNode
                parentLine.Nodes.Add(FirstLevelItemMeasure)
                FirstLevelItemMeasure.Topic = oProposedBoiler.Name
                FirstLevelItemMeasure.TopicLinked = True

                FirstLevelItemMeasure.Unit = ResourcesUtil.GetString(STR_T_PER_YR)
                ' The boiler exists only in the proposed room, so its base cell is the formatted
                ' -1.
                FirstLevelItemMeasure.Base = Util.UtilModule.FormatNumber(-1, 1, Nothing)

                If Fuel.Fuels.IsFuelElectric(oProposedBoiler.Fuel) Then
                    FirstLevelItemMeasure.Proposed = Util.UtilModule.FormatNumber(-1, 1, Nothing)
                Else
                    FirstLevelItemMeasure.Proposed = Util.UtilModule.FormatNumber(mobjBoilerRoomProject.ProposedBoilerroom.FuelUsageTPerYr(oProposedBoiler, True), iDecimalPrecision, Nothing)
                End If
                ' Without a base value there is nothing to compare, so the difference is also the
                ' formatted -1.
                FirstLevelItemMeasure.Difference = Util.UtilModule.FormatNumber(-1, 1, Nothing)
            End If
        Next

        Return parentLine
    End Function

    ''' <summary>
    ''' Generate fuel usage result line
    ''' </summary>
    Public Function GenerateFuelUsage() As StringLineNode
        ' Header row with a hidden unit and the same resource text in every column. The actual
        ' numbers sit in the two subtrees added below.
        Dim parentLine As New StringLineNode

        parentLine.Topic = ResourcesUtil.GetString(STR_FUEL_USAGE)
        parentLine.Unit = ""
        parentLine.UnitVisible = False
        parentLine.Base = ResourcesUtil.GetString(904)
        parentLine.Proposed = ResourcesUtil.GetString(904)
        parentLine.Difference = ResourcesUtil.GetString(904)

        ' Each call builds a new subtree, and the kW breakdown is added before the tonnes-per-year
        ' breakdown, which sets their display order.
        parentLine.Nodes.Add(GenerateFuelUsageKW())
        parentLine.Nodes.Add(GenerateFuelUsageTPerYr())
        Return parentLine
    End Function

#End Region

End Class
End Namespace
