' Builds the heat-recovery and steam-user sections of the boiler room results as trees of
' MeasureLineNode rows, each pairing a Base value from mobjBoilerRoomProject.BaseBoilerroom with a
' Proposed value from ProposedBoilerroom. Each of the five per-equipment builders first sets a
' total row from a whole-boilerroom method, then adds one child row per piece of equipment. A
' first pass walks the base collection and looks up each name in the proposed one. A second pass
' adds only the proposed names the base lacks, and whichever side has no equipment of that name
' gets Decimal.MaxValue. GenerateSteamUsersConsumption gathers the steam-user builders under one
' boiler-room total, in a fixed order.
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Condensate_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.HRAP_System
Imports GalviNor.Integration.Framework.Boiler_Room.Pipe_System
Imports GalviNor.Integration.Framework.Boiler_Room.Steam_Users_System
Imports GalviNor.Integration.Framework.Boiler_Room.Waterheater_System

Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel
        Implements IDeaeratorFormController
        Implements IEconomizerFormController
        Implements IBoilerFormController
        Implements IWaterheaterFormController
        Implements IFlashCondenserFormController

#Region "Heat Balance"
        ''' <summary>
        ''' Returns the condensing economizer heat-load row, with one child per economizer name
        ''' found in either boiler room. Names only in the base come first, in base order, followed
        ''' by names that exist only in the proposed boiler room.
        ''' </summary>
        Public Function GenerateHeatRecovery_CondensingEconomizer() As MeasureLineNode
            ' Zero decimals is shared by the parent and every child, so all heat-load rows here
            ' round to whole units.
            Dim _decimalPrecision As Integer = 0

            Dim _proposedEconomizer As IEconomizer = Nothing

            Dim _nodeCondensingEconomizer As New MeasureLineNode("Heat load")

            ' The topic is always read in English, whatever language is otherwise selected.
            _nodeCondensingEconomizer.Topic = LanguageResources.ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER_SMALL, LanguageResources.LanguageSelection.English)
            ' The number 24 keys both the unit lookup here and the Tag below. It is repeated on
            ' every child, so a change must be made in all places at once.
            _nodeCondensingEconomizer.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 24)

            _nodeCondensingEconomizer.DecimalPrecision = _decimalPrecision

            _nodeCondensingEconomizer.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            _nodeCondensingEconomizer.Tag = 24
            ' The whole-boilerroom overload passes False for the base and True for the proposed
            ' side, the same pairing the per-economizer overloads use below.
            _nodeCondensingEconomizer.Base = mobjBoilerRoomProject.BaseBoilerroom.CondensingEconomizerEnergy(False)
            _nodeCondensingEconomizer.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerEnergy(True)


            'Créé les nodes enfant
            For Each _baseEco As IEconomizer In mobjBoilerRoomProject.BaseBoilerroom.Economizers
                ' First pass: one child per base economizer. Its Base comes from the base boiler
                ' room, and its Proposed comes from the proposed economizer with the same Name, if
                ' any.
                Dim _nodeEconomizerSteamProduction As New MeasureLineNode("Heat load")
                _nodeCondensingEconomizer.Nodes.Add(_nodeEconomizerSteamProduction)

                _nodeEconomizerSteamProduction.Topic = _baseEco.Name
                _nodeEconomizerSteamProduction.TopicLinked = True
                _nodeEconomizerSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 24)

                _nodeEconomizerSteamProduction.DecimalPrecision = _decimalPrecision

                _nodeEconomizerSteamProduction.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                _nodeEconomizerSteamProduction.Tag = 24
                _nodeEconomizerSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.CondensingEconomizerEnergy(_baseEco, False)
                ' Matching is by Name only. If an economizer is renamed in the proposed boiler
                ' room, it appears as two rows: one with no proposed match and one added by the
                ' second loop.
                _proposedEconomizer = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Find(_baseEco.Name)
                If (_proposedEconomizer Is Nothing) Then
                    ' When no proposed economizer has this name, Proposed is set to
                    ' Decimal.MaxValue rather than left empty, so every child row carries both
                    ' values.
                    _nodeEconomizerSteamProduction.Proposed = New Units.HeatLoad(Decimal.MaxValue)
                Else
                    _nodeEconomizerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerEnergy(_proposedEconomizer, True)
                End If
            Next

            ' Second pass: adds rows only for proposed economizers whose names were not handled
            ' above. Without the Contains check, a name present on both sides would get a second
            ' row.
            For Each _proposedEco As IEconomizer In mobjBoilerRoomProject.ProposedBoilerroom.Economizers


                If (Not mobjBoilerRoomProject.BaseBoilerroom.Economizers.Contains(_proposedEco.Name)) Then

                    Dim _nodeEconomizerSteamProduction As New MeasureLineNode("Heat load")
                    _nodeCondensingEconomizer.Nodes.Add(_nodeEconomizerSteamProduction)
                    _nodeEconomizerSteamProduction.Topic = _proposedEco.Name
                    _nodeEconomizerSteamProduction.TopicLinked = True
                    _nodeEconomizerSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 24)

                    _nodeEconomizerSteamProduction.DecimalPrecision = _decimalPrecision

                    _nodeEconomizerSteamProduction.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                    _nodeEconomizerSteamProduction.Tag = 24
                    ' A proposed-only economizer has no base counterpart, so its Base gets the
                    ' same Decimal.MaxValue value used for missing proposed matches.
                    _nodeEconomizerSteamProduction.Base = New Units.HeatLoad(Decimal.MaxValue)
                    _nodeEconomizerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerEnergy(_proposedEco, True)

                End If
            Next
            ' Total rows are computed by the boiler room itself, not summed from the children, so
            ' the children need not add up to them.
            Return _nodeCondensingEconomizer
        End Function

        ''' <summary>
        ''' Same two-pass layout as the economizer builder, applied to flash condensers under number
        ''' 25 and with zero decimals.
        ''' </summary>
        Private Function GenerateHeatRecovery_CondensateFlash() As MeasureLineNode
            Dim _decimalPrecision As Integer = 0

            Dim _proposedFC As IFlashCondenser = Nothing

            Dim _nodeFlashRecovery As New MeasureLineNode("Heat load")

            _nodeFlashRecovery.Topic = LanguageResources.ResourcesUtil.GetString(STR_FLASH_RECOVERY_SMALL, LanguageResources.LanguageSelection.English)
            _nodeFlashRecovery.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 25)

            _nodeFlashRecovery.DecimalPrecision = _decimalPrecision

            _nodeFlashRecovery.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
            _nodeFlashRecovery.Tag = 25
            ' As with the economizers, False is passed on the base side and True on the proposed
            ' side, for both the total and each child.
            _nodeFlashRecovery.Base = mobjBoilerRoomProject.BaseBoilerroom.FlashCondenserHeatRecovery(False)
            _nodeFlashRecovery.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondenserHeatRecovery(True)


            'Créé les nodes enfant
            For Each _baseFC As IFlashCondenser In mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers
                ' One child per base flash condenser, in base collection order. It is attached to
                ' the parent before its properties are filled in.
                Dim _nodeFCSteamProduction As New MeasureLineNode("Heat load")
                _nodeFlashRecovery.Nodes.Add(_nodeFCSteamProduction)
                _nodeFCSteamProduction.Topic = _baseFC.Name
                _nodeFCSteamProduction.TopicLinked = True
                _nodeFCSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 25)
                _nodeFCSteamProduction.DecimalPrecision = _decimalPrecision
                _nodeFCSteamProduction.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                _nodeFCSteamProduction.Tag = 25
                _nodeFCSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.FlashCondenserHeatRecovery(_baseFC, False)
                ' Find looks up the proposed flash condenser with the same Name. A Nothing result
                ' leads to the Decimal.MaxValue branch below.
                _proposedFC = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Find(_baseFC.Name)
                If (_proposedFC Is Nothing) Then
                    _nodeFCSteamProduction.Proposed = New Units.HeatLoad(Decimal.MaxValue)
                Else
                    _nodeFCSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondenserHeatRecovery(_proposedFC, True)
                End If
            Next

            ' Adds flash condensers that exist only in the proposed boiler room, after all the
            ' base-named rows.
            For Each _newFC As IFlashCondenser In mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers


                ' The Contains test is by Name against the base collection, which mirrors the Find
                ' lookup in the first loop, so each name yields exactly one row.
                If (Not mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Contains(_newFC.Name)) Then

                    Dim _nodeFCSteamProduction As New MeasureLineNode("Heat load")
                    _nodeFlashRecovery.Nodes.Add(_nodeFCSteamProduction)
                    _nodeFCSteamProduction.Topic = _newFC.Name
                    _nodeFCSteamProduction.TopicLinked = True
                    _nodeFCSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 25)

                    _nodeFCSteamProduction.DecimalPrecision = _decimalPrecision

                    _nodeFCSteamProduction.UnitsList = Units.HeatLoad.Unit.BaseUnit.Grouping(2)
                    _nodeFCSteamProduction.Tag = 25
                    ' There is no base flash condenser with this name, so Base takes
                    ' Decimal.MaxValue.
                    _nodeFCSteamProduction.Base = New Units.HeatLoad(Decimal.MaxValue)
                    _nodeFCSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondenserHeatRecovery(_newFC, True)

                End If
            Next
            Return _nodeFlashRecovery
        End Function

#Region "Steam Production (Boilers)"
        ''' <summary>
        ''' Returns the boiler-room steam total with seven child rows. The Add order below is the
        ''' order the rows appear under the total.
        ''' </summary>
        Public Function GenerateSteamUsersConsumption() As MeasureLineNode
            ' Steam rows use two decimals, unlike the zero used for the heat-load rows above.
            Dim _decimalPrecision As Integer = 2

            Dim _nodeTotalSteamProduction As New MeasureLineNode("Steam production")
            Dim _nodeBoilerSteamProduction As New MeasureLineNode("Steam production")

            _nodeTotalSteamProduction.Topic = LanguageResources.ResourcesUtil.GetString(STR_STEAM_BOILERROOM_TOTAL, LanguageResources.LanguageSelection.English)
            _nodeTotalSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 35)

            _nodeTotalSteamProduction.DecimalPrecision = _decimalPrecision

            _nodeTotalSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
            _nodeTotalSteamProduction.Tag = 35
            ' The total comes from SteamBoilerRoomTotalUsage, with False on the base side and True
            ' on the proposed side. It is not the sum of the child rows added below.
            _nodeTotalSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.SteamBoilerRoomTotalUsage(False)
            _nodeTotalSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.SteamBoilerRoomTotalUsage(True)
            ' DifferenceVisible is set on this top row only; none of the builders in this file set
            ' it on their nodes.
            _nodeTotalSteamProduction.DifferenceVisible = True


            ' Each Generate call builds a fresh subtree on every call, so calling this method
            ' twice yields two independent trees.
            _nodeTotalSteamProduction.Nodes.Add(Me.GenerateSteamUsedInDeaerator)
            _nodeTotalSteamProduction.Nodes.Add(Me.GenerateAirPreheatingConsumption)
            _nodeTotalSteamProduction.Nodes.Add(Me.GenerateWaterPreheatingConsumption)
            _nodeTotalSteamProduction.Nodes.Add(Me.GenerateSoothBlowingConsumption)
            _nodeTotalSteamProduction.Nodes.Add(Me.GenerateAtomizationConsumption)
            _nodeTotalSteamProduction.Nodes.Add(Me.GenerateOtherSteamUsersConsumption)
            ' The per-boiler steam-user total is added last, after the individual consumption
            ' categories.
            _nodeTotalSteamProduction.Nodes.Add(Me.GenerateBoilerTotalSteamUserConsumption)

            Return _nodeTotalSteamProduction

        End Function

        ''' <summary>
        ''' Returns the steam-users total with one child per boiler name, using the same base-first,
        ''' then proposed-only, two-pass matching as the heat-recovery builders.
        ''' </summary>
        Public Function GenerateBoilerTotalSteamUserConsumption() As MeasureLineNode
            Dim _decimalPrecision As Integer = 2

            Dim _nodeTotalSteamProduction As New MeasureLineNode("Steam production")
            Dim _nodeBoilerSteamProduction As MeasureLineNode = Nothing
            Dim _proposedFLB As IBoiler = Nothing
            Dim _selectedUnitAUnit As Units.AUnit = Nothing

            _nodeTotalSteamProduction = New MeasureLineNode("Steam production")

            _nodeTotalSteamProduction.Topic = LanguageResources.ResourcesUtil.GetString(STR_STEAM_USERS_TOTAL, LanguageResources.LanguageSelection.English)
            _nodeTotalSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 35)

            _nodeTotalSteamProduction.DecimalPrecision = _decimalPrecision

            _nodeTotalSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
            _nodeTotalSteamProduction.Tag = 35
            ' The parent uses SteamUsersTotalConsumption with the False/True pairing. The children
            ' call the per-boiler overload BoilerSteamUsersTotalConsumption.
            _nodeTotalSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.SteamUsersTotalConsumption(False)
            _nodeTotalSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.SteamUsersTotalConsumption(True)


            'Créé les nodes enfant
            For Each _baseFLB As IBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                ' Each child node takes the metric-ton-per-hour Denotation as its constructor
                ' argument, instead of the "Steam production" text used for the parent.
                _selectedUnitAUnit = Units.SteamProduction.Unit.MetricTonPerHour
                _nodeBoilerSteamProduction = New MeasureLineNode(_selectedUnitAUnit.Denotation)
                _nodeBoilerSteamProduction.Topic = _baseFLB.Name
                _nodeBoilerSteamProduction.TopicLinked = True

                _nodeBoilerSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
                _nodeBoilerSteamProduction.DecimalPrecision = _decimalPrecision
                _nodeBoilerSteamProduction.Tag = 35
                ' The Base value for this child comes from the base boiler room, using the base
                ' boiler object.
                _nodeBoilerSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.BoilerSteamUsersTotalConsumption(_baseFLB, False)
                ' _proposedFLB is the method-level local declared above. The Find result stored
                ' here is overwritten on each iteration and later by the second loop.
                _proposedFLB = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(_baseFLB.Name)
                If (_proposedFLB Is Nothing) Then
                    ' A base boiler with no proposed boiler of the same name gets Decimal.MaxValue
                    ' as its Proposed value.
                    _nodeBoilerSteamProduction.Proposed = New Units.SteamProduction(Decimal.MaxValue)
                Else
                    _nodeBoilerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerSteamUsersTotalConsumption(_proposedFLB, True)
                End If

                _nodeTotalSteamProduction.Nodes.Add(_nodeBoilerSteamProduction)
            Next

            ' This For Each assigns to the existing _proposedFLB local rather than declaring a new
            ' one. Any value left from the first loop is discarded.
            For Each _proposedFLB In mobjBoilerRoomProject.ProposedBoilerroom.Boilers

                ' A proposed boiler whose Name already appears in the base collection was handled
                ' in the first loop and is skipped here.
                If (Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(_proposedFLB.Name)) Then
                    _selectedUnitAUnit = Units.SteamProduction.Unit.MetricTonPerHour
                    _nodeBoilerSteamProduction = New MeasureLineNode(_selectedUnitAUnit.Denotation)
                    _nodeBoilerSteamProduction.Topic = _proposedFLB.Name
                    _nodeBoilerSteamProduction.TopicLinked = True

                    _nodeBoilerSteamProduction.DecimalPrecision = _decimalPrecision
                    _nodeBoilerSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
                    _nodeBoilerSteamProduction.Tag = 35
                    ' Proposed-only boiler: Base is Decimal.MaxValue and Proposed is computed from
                    ' the proposed boiler room.
                    _nodeBoilerSteamProduction.Base = New Units.SteamProduction(Decimal.MaxValue)
                    _nodeBoilerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerSteamUsersTotalConsumption(_proposedFLB, True)
                    _nodeTotalSteamProduction.Nodes.Add(_nodeBoilerSteamProduction)
                End If
            Next

            Return _nodeTotalSteamProduction

        End Function

        ''' <summary>
        ''' Returns the combustion-air preheating steam row with per-boiler children, under number
        ''' 35 like the steam-user total.
        ''' </summary>
        Public Function GenerateAirPreheatingConsumption() As MeasureLineNode
            Dim _decimalPrecision As Integer = 2

            Dim _nodeTotalSteamProduction As New MeasureLineNode("Steam production")
            Dim _nodeBoilerSteamProduction As MeasureLineNode = Nothing
            Dim _proposedFLB As IBoiler = Nothing
            Dim _selectedUnitAUnit As Units.AUnit = Nothing

            _nodeTotalSteamProduction = New MeasureLineNode("Steam production")

            _nodeTotalSteamProduction.Topic = LanguageResources.ResourcesUtil.GetString(STR_STEAM_USERS_AIR_PREHEATING, LanguageResources.LanguageSelection.English)
            _nodeTotalSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 35)

            _nodeTotalSteamProduction.DecimalPrecision = _decimalPrecision

            _nodeTotalSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
            _nodeTotalSteamProduction.Tag = 35
            ' The parent total and each child use different methods:
            ' SteamUsersAirPreheatingConsumption for the total, and
            ' CombustionAirPreheatingSteamConsumption per boiler.
            _nodeTotalSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.SteamUsersAirPreheatingConsumption(False)
            _nodeTotalSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.SteamUsersAirPreheatingConsumption(True)

            'Créé les nodes enfant
            For Each _baseFLB As IBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                _selectedUnitAUnit = Units.SteamProduction.Unit.MetricTonPerHour
                _nodeBoilerSteamProduction = New MeasureLineNode(_selectedUnitAUnit.Denotation)
                _nodeBoilerSteamProduction.Topic = _baseFLB.Name
                _nodeBoilerSteamProduction.TopicLinked = True

                _nodeBoilerSteamProduction.DecimalPrecision = _decimalPrecision
                _nodeBoilerSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
                _nodeBoilerSteamProduction.Tag = 35
                ' The base boiler room computes the base side, with False passed as it is for
                ' every base-side call in this file.
                _nodeBoilerSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.CombustionAirPreheatingSteamConsumption(_baseFLB, False)
                _proposedFLB = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(_baseFLB.Name)
                If (_proposedFLB Is Nothing) Then
                    _nodeBoilerSteamProduction.Proposed = New Units.SteamProduction(Decimal.MaxValue)
                Else
                    ' A matched proposed boiler is evaluated by the proposed boiler room with
                    ' True.
                    _nodeBoilerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirPreheatingSteamConsumption(_proposedFLB, True)
                End If

                _nodeTotalSteamProduction.Nodes.Add(_nodeBoilerSteamProduction)
            Next

            ' Second pass over proposed boilers, again reusing the method-level _proposedFLB local
            ' as the loop variable.
            For Each _proposedFLB In mobjBoilerRoomProject.ProposedBoilerroom.Boilers

                If (Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(_proposedFLB.Name)) Then
                    _selectedUnitAUnit = Units.SteamProduction.Unit.MetricTonPerHour
                    _nodeBoilerSteamProduction = New MeasureLineNode(_selectedUnitAUnit.Denotation)
                    _nodeBoilerSteamProduction.Topic = _proposedFLB.Name
                    _nodeBoilerSteamProduction.DecimalPrecision = _decimalPrecision
                    _nodeBoilerSteamProduction.TopicLinked = True
                    _nodeBoilerSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
                    _nodeBoilerSteamProduction.Tag = 35
                    ' A boiler that exists only in the proposed boiler room has no base value, so
                    ' Base gets Decimal.MaxValue.
                    _nodeBoilerSteamProduction.Base = New Units.SteamProduction(Decimal.MaxValue)

                    _nodeBoilerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.CombustionAirPreheatingSteamConsumption(_proposedFLB, True)
                    _nodeTotalSteamProduction.Nodes.Add(_nodeBoilerSteamProduction)
                End If
            Next

            ' Children appear in base boiler order first, followed by proposed-only boilers in
            ' proposed order.
            Return _nodeTotalSteamProduction

        End Function

        ''' <summary>
        ''' Returns the water preheating steam row. It is the only steam builder here that uses
        ''' number 36, for both the unit lookup and the Tag of every row.
        ''' </summary>
        Public Function GenerateWaterPreheatingConsumption() As MeasureLineNode
            Dim _decimalPrecision As Integer = 2

            Dim _nodeTotalSteamProduction As New MeasureLineNode("Steam production")
            Dim _nodeBoilerSteamProduction As MeasureLineNode = Nothing
            Dim _proposedFLB As IBoiler = Nothing
            Dim _selectedUnitAUnit As Units.AUnit = Nothing

            _nodeTotalSteamProduction = New MeasureLineNode("Steam production")

            _nodeTotalSteamProduction.Topic = LanguageResources.ResourcesUtil.GetString(STR_STEAM_USERS_WATER_PREHEATING, LanguageResources.LanguageSelection.English)
            ' Number 36 here must stay in step with the Tag values set on the parent and on both
            ' child loops below.
            _nodeTotalSteamProduction.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.BOILERROOMRESULTS, 36)

            _nodeTotalSteamProduction.DecimalPrecision = _decimalPrecision

            _nodeTotalSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
            _nodeTotalSteamProduction.Tag = 36
            ' The whole-boilerroom water preheating methods take no False/True argument, unlike
            ' the other totals in this file.
            _nodeTotalSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.SteamUsersWaterPreheatingConsumption()
            _nodeTotalSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.SteamUsersWaterPreheatingConsumption()

            'Créé les nodes enfant
            For Each _baseFLB As IBoiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                _selectedUnitAUnit = Units.SteamProduction.Unit.MetricTonPerHour
                _nodeBoilerSteamProduction = New MeasureLineNode(_selectedUnitAUnit.Denotation)
                _nodeBoilerSteamProduction.Topic = _baseFLB.Name
                _nodeBoilerSteamProduction.TopicLinked = True
                _nodeBoilerSteamProduction.DecimalPrecision = _decimalPrecision
                _nodeBoilerSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
                _nodeBoilerSteamProduction.Tag = 36
                ' The per-boiler calculation receives the boiler together with that same boiler's
                ' SteamProduced. For example, a base boiler is paired only with its own
                ' production, never with the production of its proposed namesake.
                _nodeBoilerSteamProduction.Base = mobjBoilerRoomProject.BaseBoilerroom.BoilerWaterPreheatingConsumption(_baseFLB, _baseFLB.SteamProduced)
                _proposedFLB = mobjBoilerRoomProject.ProposedBoilerroom.Boilers.Find(_baseFLB.Name)
                If (_proposedFLB Is Nothing) Then
                    _nodeBoilerSteamProduction.Proposed = New Units.SteamProduction(Decimal.MaxValue)
                Else
                    ' The matched proposed boiler supplies its own SteamProduced, so the base and
                    ' proposed values of a row may rest on different production figures.
                    _nodeBoilerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerWaterPreheatingConsumption(_proposedFLB, _proposedFLB.SteamProduced)
                End If

                _nodeTotalSteamProduction.Nodes.Add(_nodeBoilerSteamProduction)
            Next

            ' Appends rows for boilers whose names occur only in the proposed boiler room.
            For Each _proposedFLB In mobjBoilerRoomProject.ProposedBoilerroom.Boilers

                If (Not mobjBoilerRoomProject.BaseBoilerroom.Boilers.Contains(_proposedFLB.Name)) Then
                    _selectedUnitAUnit = Units.SteamProduction.Unit.MetricTonPerHour
                    _nodeBoilerSteamProduction = New MeasureLineNode(_selectedUnitAUnit.Denotation)
                    _nodeBoilerSteamProduction.Topic = _proposedFLB.Name
                    _nodeBoilerSteamProduction.TopicLinked = True
                    _nodeBoilerSteamProduction.DecimalPrecision = _decimalPrecision
                    _nodeBoilerSteamProduction.UnitsList = Units.SteamProduction.Unit.BaseUnit.Grouping(1)
                    _nodeBoilerSteamProduction.Tag = 36
                    ' There is no base boiler with this name, so Base is Decimal.MaxValue while
                    ' Proposed is computed from the proposed boiler below.
                    _nodeBoilerSteamProduction.Base = New Units.SteamProduction(Decimal.MaxValue)

                    _nodeBoilerSteamProduction.Proposed = mobjBoilerRoomProject.ProposedBoilerroom.BoilerWaterPreheatingConsumption(_proposedFLB, _proposedFLB.SteamProduced)
                    _nodeTotalSteamProduction.Nodes.Add(_nodeBoilerSteamProduction)
                End If
            Next

            ' The returned tree is the water preheating child that GenerateSteamUsersConsumption
            ' adds third under the boiler-room total.
            Return _nodeTotalSteamProduction

        End Function

#End Region



#End Region

    End Class

End Namespace
