' Builds the Boiler Room copy panel, sets up the unit manager, releases owned objects on disposal,
' and gives the equipment forms the economizers, deaerators, flash condensers and boiler names of
' either case. Each case is reached by indexing mobjBoilerRoomProject with the IsProposed flag,
' and the collection properties return a fresh empty collection whenever the project or that case
' is Nothing. GenerateAvailableHeatingEquipments wraps clones of unassigned recoverable equipment
' in exchangers whose figures are all Decimal.MaxValue. CalculateSteamFlowrateForAirPreheater is
' shared, uses no instance state, and returns Decimal.MaxValue when its inputs do not allow a
' result.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger

Namespace Boiler_Room
    ''' <summary>
    ''' Implementation of the <see cref="BaseFramework.Controller.AUtilityController">AUtilityController</see> for the Boiler Room
    ''' </summary>
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

        ''' <summary>
        ''' The copy box built once by CreateControllerCopyBox.
        ''' </summary>
        Protected mobjControllerCopyBox As Control

        ''' <summary>
        ''' Builds the panel on the first call and returns that same instance on later calls, so
        ''' each button and its Click handler is attached only once. Passing Reinitialize as True
        ''' drops the cached panel so a new one with new buttons is built.
        ''' </summary>
        Public Function CreateControllerCopyBox(Optional Reinitialize As Boolean = False) As Control
            If Reinitialize Then
                mobjControllerCopyBox = Nothing
            End If
            If mobjControllerCopyBox IsNot Nothing Then
                Return mobjControllerCopyBox
            Else
                mobjControllerCopyBox = New System.Windows.Forms.FlowLayoutPanel
                mobjControllerCopyBox.BackColor = Drawing.Color.Transparent
                ' The field is typed as Control, so the cast is needed to reach FlowDirection;
                ' TopDown stacks the two buttons vertically.
                CType(mobjControllerCopyBox, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown

#Region "Copy From Base To Proposed"
                Dim lobjButton = BaseFramework.ButtonBuilder.CreateRibbonButton("", ResourcesUtil.GetString(30009, LanguageSelection.Default), _MainController.ColorTheme)
                ' The first button copies the base case room into the proposed case.
                AddHandler lobjButton.Click, AddressOf CopyRoomBaseToProposed
                mobjControllerCopyBox.Controls.Add(lobjButton)
#End Region

#Region "Copy From Proposed To Base"
                lobjButton = BaseFramework.ButtonBuilder.CreateRibbonButton("", ResourcesUtil.GetString(30010, LanguageSelection.Default), _MainController.ColorTheme)
                ' The second button copies the proposed case room into the base case.
                AddHandler lobjButton.Click, AddressOf CopyRoomProposedToBase
                mobjControllerCopyBox.Controls.Add(lobjButton)
#End Region


                Return mobjControllerCopyBox
            End If
        End Function

        ''' <summary>
        ''' The manager is created only if none exists, but on every call it is given the current
        ''' main controller before InitializeUnits runs, so calling this again re-runs unit setup on
        ''' the existing manager.
        ''' </summary>
        Protected Overrides Sub InitializeUnitManager()
            If mobjUnitManager Is Nothing Then mobjUnitManager = New BoilerUnitManager
            mobjUnitManager.MainController = _MainController
            mobjUnitManager.InitializeUnits()
        End Sub

#Region "IDisposable"
        ''' <summary>
        ''' Disposes the current instance
        ''' </summary>
        ''' <param name="Disposing">Whether the call comes from the Dispose call (True) or from a destructor (False)</param>
        ''' <remarks>Call by a destructor should be made with False</remarks>
        Private Overloads Sub Dispose(ByVal Disposing As Boolean)
            'Check if the current instance was disposed
            If Not mboolDisposed Then
                'Check if the call come from the Dispose call
                If Disposing Then
                    ' Handlers are detached before anything is disposed, so no handler runs
                    ' against an object that is being released.
                    RemoveEventHandlers()
                    'Dispose the context menu items
                    For Each lmnuitmCurrent As ToolStripMenuItem In marrRefMenuItem
                        lmnuitmCurrent.Dispose()
                    Next
                    'Dispose the tree nodes
                    For Each lnodCurrent As TreeNode In marrRefTreeNodes
                        ' Only a node's context menu is disposed; the tree nodes themselves are
                        ' left in place.
                        If lnodCurrent.ContextMenuStrip IsNot Nothing Then lnodCurrent.ContextMenuStrip.Dispose()
                    Next
                    'Call our base class's Dispose method
                    MyBase.Dispose()
                    'Dispose objects herein
                    If mobjBoilerRoomProject IsNot Nothing Then mobjBoilerRoomProject.Dispose()
                    ' The remaining references are cleared, not disposed, so this controller no
                    ' longer keeps those objects alive; only the project and the unit manager are
                    ' disposed here.
                    If mobjCalculBoilerCache IsNot Nothing Then mobjCalculBoilerCache = Nothing
                    If mobjControllerCopyBox IsNot Nothing Then mobjControllerCopyBox = Nothing
                    If mobjControllerToolBox IsNot Nothing Then mobjControllerToolBox = Nothing
                    If mobjControllerTree IsNot Nothing Then mobjControllerTree = Nothing
                    If mobjDockingManager IsNot Nothing Then mobjDockingManager = Nothing
                    If _MainController IsNot Nothing Then _MainController = Nothing
                    If mobjResultsBuilder IsNot Nothing Then mobjResultsBuilder = Nothing
                    If mobjUnitManager IsNot Nothing Then
                        ' The unit manager's handlers are removed before it is disposed, and the
                        ' field is then cleared so a later call does not reach it.
                        mobjUnitManager.RemoveEventHandlers()
                        mobjUnitManager.Dispose()
                        mobjUnitManager = Nothing
                    End If

                End If
            End If

            ' The flag is set even when Disposing is False, so after any call a later Dispose
            ' releases nothing.
            mboolDisposed = True

        End Sub

        Public Overrides Sub Dispose()
            Dispose(True)
            ' All cleanup has already run through Dispose(True), so the finalizer is suppressed.
            GC.SuppressFinalize(Me)
        End Sub

#End Region

        Protected Overrides Sub InitializeResultsBuilder()

        End Sub

        ''' <summary>
        ''' Returns an empty list when the requested case has no boiler room. Only equipment whose
        ''' StreamName is empty, so not yet assigned to a heat recovery stream, is offered.
        ''' </summary>
        Public Overrides Function GenerateAvailableHeatingEquipments(ByVal IsProposed As Boolean) As List(Of AHRExchanger)
            Dim lobjBoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)
            If lobjBoilerRoom Is Nothing Then Return New List(Of AHRExchanger)
            Dim larrAvailableHeatRecoveryEquipment As New List(Of AHRExchanger)
            Dim lobjExchanger As EquipmentExchanger
            For Each lobjEconomizer As IEconomizer In lobjBoilerRoom.Economizers
                If IsNullOrEmptyString(lobjEconomizer.StreamName) Then
                    Dim lobjEquipement As BaseEquipment = lobjEconomizer.Clone()
                    ' The exchanger wraps a clone of the economizer. All four temperatures and the
                    ' mass flow are Decimal.MaxValue, which this file also uses as the result when
                    ' no value can be computed.
                    lobjExchanger = New BoilerEquipmentExchanger(lobjEquipement, _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New MassFlow(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), Nothing)
                    larrAvailableHeatRecoveryEquipment.Add(lobjExchanger)
                End If
            Next
            For Each lobjFlashCondenser As IFlashCondenser In lobjBoilerRoom.FlashCondensers
                If IsNullOrEmptyString(lobjFlashCondenser.StreamName) Then
                    Dim lobjEquipement As BaseEquipment = lobjFlashCondenser.Clone()
                    ' Flash condensers are wrapped in a plain EquipmentExchanger, while
                    ' economizers and blowdown parts use BoilerEquipmentExchanger.
                    lobjExchanger = New EquipmentExchanger(lobjEquipement, _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New MassFlow(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), Nothing)
                    larrAvailableHeatRecoveryEquipment.Add(lobjExchanger)
                End If
            Next
            For Each lobjBlowdown As IBlowdown In lobjBoilerRoom.Blowdowns
                ' A flash part is offered only when its utilisation is OtherHeatRecovery. And does
                ' not short-circuit, so BlowdownFlash.StreamName is always read and BlowdownFlash
                ' must not be Nothing.
                If IsNullOrEmptyString(lobjBlowdown.BlowdownFlash.StreamName) And lobjBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Then
                    Dim lobjEquipement As BaseEquipment = lobjBlowdown.BlowdownFlash.Clone()
                    lobjExchanger = New BoilerEquipmentExchanger(lobjEquipement, _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                            New MassFlow(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                            New Temperature(Decimal.MaxValue), Nothing)
                    larrAvailableHeatRecoveryEquipment.Add(lobjExchanger)
                End If
                ' Checked independently of the flash test, so one blowdown can add two entries.
                ' Example: one assigned and one unassigned economizer, plus one blowdown whose
                ' unnamed flash uses OtherHeatRecovery and whose unnamed liquid has its energy
                ' recovered, give 1 + 2 = 3 entries.
                If IsNullOrEmptyString(lobjBlowdown.BlowdownLiquid.StreamName) And lobjBlowdown.IsLiquidEnergyRecovered Then
                    Dim lobjEquipement As BaseEquipment = lobjBlowdown.BlowdownLiquid.Clone()
                    lobjExchanger = New BoilerEquipmentExchanger(lobjEquipement, _
                                                      New Temperature(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                            New MassFlow(Decimal.MaxValue), _
                                                      New Temperature(Decimal.MaxValue), _
                            New Temperature(Decimal.MaxValue), Nothing)
                    larrAvailableHeatRecoveryEquipment.Add(lobjExchanger)
                End If
            Next
            Return larrAvailableHeatRecoveryEquipment
        End Function

        ''' <summary>
        ''' The empty Deaerators returned on the fallback paths belongs to no project, so items
        ''' added to it are not stored anywhere.
        ''' </summary>
        Protected ReadOnly Property Deaerators(ByVal IsProposed As Boolean) As Deaerators Implements IDeaeratorFormController.Deaerators
            Get
                If mobjBoilerRoomProject Is Nothing Then
                    Return New Deaerators
                ElseIf mobjBoilerRoomProject(IsProposed) Is Nothing Then
                    Return New Deaerators
                Else
                    Return mobjBoilerRoomProject(IsProposed).Deaerators
                End If
            End Get
        End Property
        ''' <summary>
        ''' Gets the economizers found in the project marked as proposed or base case
        ''' </summary>
        ''' <param name="IsProposed">Whether to get the proposed or base case</param>
        Protected ReadOnly Property Economizers(ByVal IsProposed As Boolean) As Economizers Implements IEconomizerFormController.Economizers
            Get
                ' Both the whole project and the chosen case are checked, so callers always
                ' receive a collection and never Nothing.
                If mobjBoilerRoomProject Is Nothing Then
                    Return New Economizers
                ElseIf mobjBoilerRoomProject(IsProposed) Is Nothing Then
                    Return New Economizers
                Else
                    Return mobjBoilerRoomProject(IsProposed).Economizers
                End If
            End Get
        End Property


        ''' <summary>
        ''' Explicit interface implementation that follows the same fallback rules as Economizers
        ''' and Deaerators.
        ''' </summary>
        Private ReadOnly Property IFlashCondenserFormController_FlashCondensers(ByVal IsProposed As Boolean) As FlashCondensers Implements IFlashCondenserFormController.FlashCondensers
            Get
                If mobjBoilerRoomProject Is Nothing Then
                    Return New FlashCondensers
                ElseIf mobjBoilerRoomProject(IsProposed) Is Nothing Then
                    Return New FlashCondensers
                Else
                    Return mobjBoilerRoomProject(IsProposed).FlashCondensers
                End If
            End Get
        End Property


        ''' <summary>
        ''' Forwards to GenerateHeatRecoveryStreamsNames, so both form interfaces below get the same
        ''' stream name list through this one method.
        ''' </summary>
        Protected Function GenerateHeatRecoverySteamsNames(ByVal IsProposed As Boolean) As IEnumerable(Of String)
            Return GenerateHeatRecoveryStreamsNames(IsProposed)
        End Function

        Private Function IEconomizerFormController_GenerateHeatRecoveryStreamsNames(IsProposed As Boolean) As IEnumerable(Of String) Implements IEconomizerFormController.GenerateHeatRecoveryStreamsNames
            Return GenerateHeatRecoverySteamsNames(IsProposed)
        End Function

        Private Function IFlashCondenserFormController_GenerateHeatRecoveryStreamsNames(IsProposed As Boolean) As IEnumerable(Of String) Implements IFlashCondenserFormController.GenerateHeatRecoveryStreamsNames
            Return GenerateHeatRecoverySteamsNames(IsProposed)
        End Function

        ''' <summary>
        ''' When Index is at or beyond the boiler count, AddNewFeedWater is called with empty
        ''' arguments and an empty name is returned. Example: with 2 boilers, Index 1 returns the
        ''' second boiler's name and Index 2 returns an empty string. The chosen case is used
        ''' without a Nothing check.
        ''' </summary>
        Protected Function BoilerName(ByVal Index As Integer, ByVal IsProposed As Boolean) As String
            Dim lobjBoilerroom = mobjBoilerRoomProject(IsProposed)
            If lobjBoilerroom.Boilers.Count > Index Then
                Return lobjBoilerroom.Boilers(Index).Name
            Else
                AddNewFeedWater("", "")
                Return ""
            End If
        End Function

        Private Function IDeaeratorFormController_BoilerName(Index As Integer, IsProposed As Boolean) As String Implements IDeaeratorFormController.BoilerName
            Return Me.BoilerName(Index, IsProposed)
        End Function

        ''' <summary>
        ''' Calculate the steam flowrate required by the air preheater
        ''' </summary>
        Public Shared Function CalculateSteamFlowrateForAirPreheater(ByVal Combustion As IBoilerCombustion, ByVal FuelFlow As MassFlow) As SteamProduction
            ' Decimal.MaxValue is the starting value, so any exit before a valid calculation
            ' returns it.
            Dim lobjSteamFlowrate As New SteamProduction(Decimal.MaxValue)
            Dim ldecSteamFlow As Decimal = Decimal.MaxValue
            Dim lobjAirSteamCalculator As New AirSteam.AirProperties
            Dim ldecHumidity As Decimal = Decimal.MaxValue 'Humidity at the outside condition
            ' Or does not short-circuit, so FuelFlow is checked for validity even when Combustion
            ' is Nothing; either failure returns the MaxValue result.
            If Combustion Is Nothing Or Not UnitUtil.IsValidNumber(FuelFlow) Then Return lobjSteamFlowrate
            ' If the dry air ratio or either preheating temperature is invalid, ldecSteamFlow
            ' stays Decimal.MaxValue and is wrapped and returned below.
            If UnitUtil.IsValidNumber(FuelFlow) _
               And IsValidNumber(Combustion.Fluegas.RatioDryAirMassFlow) _
               And UnitUtil.AreValidNumbers(Combustion.SteamAirPreheatingFinalTemperature, Combustion.SteamAirPreheatingInitialTemperature) Then
                ' A final temperature below the initial one gives zero flow instead of a negative
                ' one; equal temperatures also give zero, because the enthalpy difference is then
                ' zero.
                If Combustion.SteamAirPreheatingFinalTemperature >= Combustion.SteamAirPreheatingInitialTemperature Then
                    ldecHumidity = Combustion.Humidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry)
                    ' Dry air flow is the ratio times the fuel flow in kg/s. It is multiplied by
                    ' the air enthalpy rise at constant humidity, then by 3.6, which turns
                    ' per-second kg into tonnes per hour, and divided by 2257. Example: ratio 15,
                    ' fuel 0.1 kg/s and an enthalpy rise of 100 give 15 × 0.1 × 100 × 3.6 / 2257 =
                    ' 540 / 2257 ≈ 0.239 t/h.
                    ldecSteamFlow = Combustion.Fluegas.RatioDryAirMassFlow * FuelFlow.Value(MassFlow.Unit.KiloPerSecond) * _
                                    (lobjAirSteamCalculator.EnthalpyAbsoluteHumidity(Combustion.SteamAirPreheatingFinalTemperature.Value(Temperature.Unit.Celsius), ldecHumidity) - _
                                     lobjAirSteamCalculator.EnthalpyAbsoluteHumidity(Combustion.SteamAirPreheatingInitialTemperature.Value(Temperature.Unit.Celsius), ldecHumidity)) * 3.6D / 2257D
                Else
                    ldecSteamFlow = 0
                End If
            End If
            ' The flow is stored in metric tonnes per hour, together with the same 2257 used in
            ' the division.
            lobjSteamFlowrate = New SteamProduction(ldecSteamFlow, 2257D, SteamProduction.Unit.MetricTonPerHour)
            Return lobjSteamFlowrate
        End Function

    End Class
End Namespace
