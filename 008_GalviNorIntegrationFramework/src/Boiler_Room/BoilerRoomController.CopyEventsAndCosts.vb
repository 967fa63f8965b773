' Copies the proposed boiler room into the base and brings every open equipment form in line with
' it. It also reacts to main-controller notifications by refreshing fuel lists, units and forms,
' computes per-boiler annual fuel flow, energy and cost and steam cost per ton, and converts a
' boiler's CO level between wet and dry. All of it works through the shared mobjBoilerRoomProject
' (base and proposed rooms), the marrForms collection and _MainController. The cost figures chain
' together: steam cost per ton calls annual fuel cost, which calls annual fuel flow. A failure, a
' null boiler or an invalid boiler yields a -1 value instead of an exception.
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits BaseFramework.Controller.AUtilityController
    Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController, IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

    ''' <summary>
    ''' Does nothing without a proposed room. It rebuilds the base room from the proposed one and
    ''' gives each form a base copy of its item. It closes the forms whose proposed item is gone,
    ''' optionally copies heat-recovery streams, and only then refreshes the forms, the results
    ''' summary and the tree.
    ''' </summary>
    Public Overrides Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean)
        If Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
            Dim _forms As New List(Of Equipmentform)
            Dim _stream As New List(Of String)

            ' The base room must exist before the loop, which reads its lists by index. Each index
            ' is found in the proposed room and then used on the base room, so the loop relies on
            ' the copy keeping the proposed room's order.
            mobjBoilerRoomProject.BaseBoilerroom = New Boilerroom(mobjBoilerRoomProject.ProposedBoilerroom, True)
            ' Only the proposed room's primary boiler takes its production from the other room: the
            ' base copies keep their own.
            For Each _baseBoiler As Boiler_System.Boiler In mobjBoilerRoomProject.BaseBoilerroom.Boilers
                ' Runs on every boiler of the freshly built base room, before any form receives
                ' its base copy.
                _baseBoiler.ResetSpecialCaseBoilerProduction()
            Next

            'copy boiler back to the base
            ' The tabs of equipment the proposed room lacks close inside the loop, which takes
            ' their forms out of marrForms: the loop runs over a copy of its values.
            For Each _form As Equipmentform In New ArrayList(marrForms.Values)
                ' The position is looked up by form name in the proposed room's list for that
                ' equipment type. A name not found gives -1, which each case below uses to skip
                ' the Base assignment, so that form keeps its previous Base.
                _form.BoilerForm.BaseRoomIndex = mobjBoilerRoomProject.ProposedBoilerroom(_form.EquipmentType).IndexOf(_form.Form.Name)
                Select Case _form.EquipmentType
                    Case BaseEquipmentType.BOILER
                        Dim _boiler As frmBoiler = CType(_form.BoilerForm, frmBoiler)
                        ' The form gets its own Boiler built from the base room's item, not the
                        ' item itself.
                        If _boiler.BaseRoomIndex > -1 Then _boiler.Base = New Boiler_System.Boiler(CType(mobjBoilerRoomProject.BaseBoilerroom.Boilers.Item(_boiler.BaseRoomIndex), Boiler_System.IBoiler), True)
                        If _boiler.Proposed Is Nothing Then _MainController.CloseTabbedDocument(_form.Form.Name)
                    Case BaseEquipmentType.BLOWDOWN
                        If _form.BoilerForm.BaseRoomIndex > -1 Then CType(_form.BoilerForm, Blowdown_System.frmBlowdown).Base = New Blowdown_System.Blowdown(CType(mobjBoilerRoomProject.BaseBoilerroom.Blowdowns.Item(_form.BoilerForm.BaseRoomIndex), Blowdown_System.IBlowdown), True)
                        ' After the base blowdown is set, the form's boiler and deaerator choice
                        ' lists are rebuilt, because the base room now holds new boilers and
                        ' deaerators.
                        UpdateBoilerList(CType(_form.BoilerForm, Blowdown_System.frmBlowdown), False)
                        UpdateDeaeratorList(CType(_form.BoilerForm, Blowdown_System.frmBlowdown), False)
                        If CType(_form.BoilerForm, Blowdown_System.frmBlowdown).Proposed Is Nothing Then _MainController.CloseTabbedDocument(_form.Form.Name)
                    Case BaseEquipmentType.DEAERATOR
                        If _form.BoilerForm.BaseRoomIndex > -1 Then CType(_form.BoilerForm, Deaerator_System.frmDeaerator).Base = New Deaerator_System.Deaerator(CType(mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Item(_form.BoilerForm.BaseRoomIndex), Deaerator_System.IDeaerator), True)
                        UpdateBoilerList(CType(_form.BoilerForm, Deaerator_System.frmDeaerator), False)
                        If CType(_form.BoilerForm, Deaerator_System.frmDeaerator).Proposed Is Nothing Then _MainController.CloseTabbedDocument(_form.Form.Name)
                    Case BaseEquipmentType.ECONOMIZER
                        ' The economizer base is a Clone cast back to Economizer, whereas the
                        ' other types use a copy constructor.
                        If _form.BoilerForm.BaseRoomIndex > -1 Then CType(_form.BoilerForm, Economizer_System.frmEconomizer).Base = CType(mobjBoilerRoomProject.BaseBoilerroom.Economizers.Item(_form.BoilerForm.BaseRoomIndex).Clone, Economizer_System.Economizer)
                        UpdateBoilerList(CType(_form.BoilerForm, Economizer_System.frmEconomizer), False)
                        UpdateEconomizerList(CType(_form.BoilerForm, Economizer_System.frmEconomizer), False)
                        If CType(_form.BoilerForm, Economizer_System.frmEconomizer).Proposed Is Nothing Then _MainController.CloseTabbedDocument(_form.Form.Name)
                    Case BaseEquipmentType.FLASHCONDENSER
                        If _form.BoilerForm.BaseRoomIndex > -1 Then CType(_form.BoilerForm, FlashCondenser_System.frmFlashCondenser).Base = New FlashCondenser_System.FlashCondenser(CType(mobjBoilerRoomProject.BaseBoilerroom.FlashCondensers.Item(_form.BoilerForm.BaseRoomIndex), FlashCondenser_System.IFlashCondenser), True)
                        If CType(_form.BoilerForm, FlashCondenser_System.frmFlashCondenser).Proposed Is Nothing Then _MainController.CloseTabbedDocument(_form.Form.Name)
                    Case BaseEquipmentType.WATERHEATER
                        ' Unlike the other types, the water heater copy constructor is called
                        ' without the True argument.
                        If _form.BoilerForm.BaseRoomIndex > -1 Then CType(_form.BoilerForm, WaterHeater_System.frmWaterHeater).Base = New WaterHeater_System.WaterHeater(CType(mobjBoilerRoomProject.BaseBoilerroom.WaterHeaters.Item(_form.BoilerForm.BaseRoomIndex), WaterHeater_System.IWaterHeater))
                        If CType(_form.BoilerForm, WaterHeater_System.frmWaterHeater).Proposed Is Nothing Then _MainController.CloseTabbedDocument(_form.Form.Name)
                End Select
                ' Every form is collected, including one whose tab was just closed, so the refresh
                ' loop below covers it too.
                _forms.Add(_form)
            Next

            'copy streams
            If CopyHeatRecovery Then
                ' Stream names come from the proposed room and are copied one at a time by the
                ' main controller, after all equipment bases are in place.
                _stream = mobjBoilerRoomProject.ProposedBoilerroom.GetHeatRecoveryStreamNames()
                For Each _strm As String In _stream
                    _MainController.CopyStreamProposedToBase(_strm)
                Next
            End If

            ' Refreshing waits until every base and stream has been copied, so no form shows a
            ' half-copied room.
            For Each _form As Equipmentform In _forms
                _form.BoilerForm.RefreshForm()
            Next

            RefreshResultsSummary()
            RaiseControllerTreeChanged()
        End If
    End Sub

    ''' <summary>
    ''' Runs after the main controller copies base to proposed. It raises a list-changed event, with
    ''' True, only for the proposed room's non-empty boiler, deaerator and economizer lists, then
    ''' refreshes the proposed side of every form.
    ''' </summary>
    Public Sub MainController_CopyBaseToProposedDone()
        If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then Exit Sub

        Dim _room As Boilerroom = mobjBoilerRoomProject.ProposedBoilerroom
        If _room.Boilers.Count > 0 Then BoilerListChanged(True, "")
        If _room.Deaerators.Count > 0 Then DeaeratorListChanged(True)
        If _room.Economizers.Count > 0 Then EconomizerListChanged(True, "")
        _room = Nothing

        RefreshAllForms(True)

    End Sub

    ''' <summary>
    ''' Mirror of the handler above for a proposed-to-base copy: the list events get False, and the
    ''' forms refresh their base side.
    ''' </summary>
    Public Sub MainController_CopyProposedToBaseDone()
        If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then Exit Sub

        Dim _room As Boilerroom = mobjBoilerRoomProject.BaseBoilerroom
        If _room.Boilers.Count > 0 Then BoilerListChanged(False, "")
        If _room.Deaerators.Count > 0 Then DeaeratorListChanged(False)
        If _room.Economizers.Count > 0 Then EconomizerListChanged(False, "")
        _room = Nothing

        RefreshAllForms(False)

    End Sub

    ''' <summary>
    ''' IsProposed picks which side of each open form is redrawn; the other side is left untouched.
    ''' </summary>
    Public Sub RefreshAllForms(ByVal IsProposed As Boolean)
        For Each _BoilerForm As Equipmentform In marrForms.Values
            If IsProposed Then
                _BoilerForm.BoilerForm.RefreshProposed()
            Else
                _BoilerForm.BoilerForm.RefreshBase()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives both rooms a new allowed-fuel list when general information changes. Boiler and water
    ''' heater forms also get the list and reload their fuels, and boiler-room result forms reload
    ''' their object; other form types are left as they are.
    ''' </summary>
    Public Sub MainController_GeneralInformationChanged()
        'Update fuellist
        If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then mobjBoilerRoomProject.BaseBoilerroom.AllowedFuelTypes = Fuels.GenerateFuelNameList(True)
        If Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then mobjBoilerRoomProject.ProposedBoilerroom.AllowedFuelTypes = Fuels.GenerateFuelNameList(True)

        For Each _itm As Equipmentform In marrForms.Values
            'Transfert Changes
            If _itm.EquipmentType = BaseEquipmentType.BOILER Or _itm.EquipmentType = BaseEquipmentType.WATERHEATER Then
                ' Boiler and water heater forms are cast to different classes, so each branch
                ' repeats the same two calls.
                If _itm.EquipmentType = BaseEquipmentType.BOILER Then
                    Dim _boiler As frmBoiler = CType(_itm.BoilerForm, frmBoiler)
                    _boiler.AllowedFuelTypes = Fuels.GenerateFuelNameList(True)
                    _boiler.ReloadFuels()
                Else
                    Dim _boiler As frmWaterHeater = CType(_itm.BoilerForm, frmWaterHeater)
                    _boiler.AllowedFuelTypes = Fuels.GenerateFuelNameList(True)
                    _boiler.ReloadFuels()
                End If
            ElseIf _itm.EquipmentType = BaseEquipmentType.BOILERROOM Then
                Dim _boiler As frmBoilerResults = CType(_itm.BoilerForm, frmBoilerResults)
                _boiler.ReloadObject(True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Settings changes may alter fuels and units. The unit manager is reinitialised before both
    ''' refreshes, so the forms redraw with the new units, base side first and then proposed.
    ''' </summary>
    Public Sub MainController_SettingOptions_Changed()
        'Update fuellist
        If Not mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then mobjBoilerRoomProject.BaseBoilerroom.AllowedFuelTypes = Fuels.GenerateFuelNameList(True)
        If Not mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then mobjBoilerRoomProject.ProposedBoilerroom.AllowedFuelTypes = Fuels.GenerateFuelNameList(True)

        InitializeUnitManager()

        RefreshAllForms(False)
        RefreshAllForms(True)

    End Sub

    ''' <summary>
    ''' Annual fuel cost (kiloglo*hoper*$/kilogramme)
    ''' </summary>
    Public Function CalculateBoilerAnnualFuelCost(ByVal Boiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean) As Decimal
        ' -1 is the failure value returned for a null or invalid boiler, an invalid cost or an
        ' exception.
        Dim _result As Decimal = -1

        Try
            If Boiler Is Nothing Then Return -1
            If Not Boiler.IsValid Then Return -1

            ' The boiler's own fuel cost is the default, but a fuel of the same name in the
            ' general-information list overrides it, so the price entered there wins.
            Dim _Cost As EnergyCost = Boiler.Fuel.Cost
            Dim _objFuel As IFuel = _MainController.GeneralInformations.FuelList.FirstOrDefault(Function(itm) itm.Name = Boiler.Fuel.Name)
            If _objFuel IsNot Nothing Then _Cost = _objFuel.Cost

            If EnergyCost.IsValidNumber(_Cost) Then
                ' Combustion boilers multiply the annual fuel mass by $/kg. For example, 4,000,000
                ' kg at 0.05 $/kg gives 200,000. Other boilers multiply the flow-function result,
                ' already divided by 3600, by $/kWh.
                If Boiler.IsUsingCombustion Then
                    _result = CalculateBoilerAnnualFuelFlow(Boiler, IsProposed) * _Cost.Value(EnergyCost.EnergyUnit.DollarPerKilo)
                Else
                    _result = CalculateBoilerAnnualFuelFlow(Boiler, IsProposed) * _Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)
                End If
            Else
                Return -1
            End If

            Return _result

        Catch ex As Exception
            ExceptionAppend(ex)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Reads the room's fuel flow for this boiler in kg/h and multiplies it by the operating hours.
    ''' For example, 500 kg/h over 8000 h gives 4,000,000. For a boiler not using combustion, the
    ''' reading is first divided by 3600.
    ''' </summary>
    Public Function CalculateBoilerAnnualFuelFlow(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As Decimal
        If Boiler Is Nothing Then Return -1
        If Not Boiler.IsValid Then Return -1

        Try
            Dim _FuelFlow As Decimal = mobjBoilerRoomProject(IsProposed).BoilerFuelFlow(Boiler, IsProposed).Value(MassFlow.Unit.KiloPerHour)

            If Not Boiler.IsUsingCombustion Then
                ' For example, a reading of 7200 becomes 2, and over 8000 h the result is 16,000.
                _FuelFlow /= 3600D
            End If

            ' An unusable number, as judged by UtilModule.IsValidNumber, is reported as -1 rather
            ' than multiplied by the hours.
            If Not UtilModule.IsValidNumber(_FuelFlow) Then Return -1
            Return _FuelFlow * Boiler.OperatingHours

        Catch ex As Exception
            ExceptionAppend(ex)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Returns annual fuel energy in gigajoules: the room's GJ/h figure times the operating hours.
    ''' For example, 2.5 GJ/h over 8000 h gives 20,000 GJ. Both branches build the same value.
    ''' </summary>
    Public Function CalculateBoilerAnnualFuelEnergy(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As FuelConsumption
        If Boiler Is Nothing Then Return New FuelConsumption(-1)
        If Not Boiler.IsValid Then Return New FuelConsumption(-1)

        Dim _conv As Decimal = -1
        Try
            ' Nothing is passed as the third argument to the room's BoilerFuelEnergy.
            _conv = mobjBoilerRoomProject(IsProposed).BoilerFuelEnergy(Boiler, IsProposed, Nothing).Value(HeatLoad.Unit.GigaJoulePerHour) * Boiler.OperatingHours
            If Boiler.IsUsingCombustion Then
                Return New FuelConsumption(_conv, FuelConsumption.Unit.Gigajoule)
            Else
                Return New FuelConsumption(_conv, FuelConsumption.Unit.Gigajoule)
            End If

        Catch ex As Exception
            ExceptionAppend(ex)
            Return New FuelConsumption(-1)
        End Try

    End Function

    ''' <summary>
    ''' Gives the gross boiler steam cost / ton of steam based on the 
    ''' annual production with the current operating hours
    ''' </summary>
    Public Function CalculateBoilerAnnualSteamCostPerTon(ByVal Boiler As IBoiler, ByVal IsProposed As Boolean) As MassCostTime
        'note January 2021, all prices have been converted in $/kg
        Dim _Results As Decimal = -1

        Try

            ' These guards sit inside the Try, unlike those of the flow and energy functions, but
            ' return the same -1 value.
            If Boiler Is Nothing Then Return New MassCostTime(-1)
            If Not Boiler.IsValid Then Return New MassCostTime(-1)

            Dim _SteamNetProduction As New SteamProduction(-1)

            ' The room is picked by the flag, and the same flag is passed on to
            ' BoilerSteamNetProduction.
            If IsProposed Then
                _SteamNetProduction = mobjBoilerRoomProject.ProposedBoilerroom.BoilerSteamNetProduction(Boiler, IsProposed)
            Else
                _SteamNetProduction = mobjBoilerRoomProject.BaseBoilerroom.BoilerSteamNetProduction(Boiler, IsProposed)
            End If

            ' Zero production returns 0 rather than dividing by zero. A negative production still
            ' reaches the division below.
            If _SteamNetProduction.Value(SteamProduction.Unit.MetricTonPerHour) = 0 Then Return New MassCostTime(0, MassCostTime.Unit.TonPerYear)
            ' Annual fuel cost divided by hourly net production in t/h. For example, 200,000 / 10
            ' t/h = 20,000, which is tagged with the TonPerYear unit.
            _Results = CalculateBoilerAnnualFuelCost(Boiler, IsProposed) / _SteamNetProduction.Value(SteamProduction.Unit.MetricTonPerHour)

            Return New MassCostTime(_Results, MassCostTime.Unit.TonPerYear)

        Catch ex As Exception
            ExceptionAppend(ex)
            Return New MassCostTime(-1)
        End Try

    End Function

    ''' <summary>
    ''' Uses the boiler's own fuel cost without the general-information override applied in
    ''' CalculateBoilerAnnualFuelCost. Its production figure comes from BoilerSteamNetProduction.
    ''' Zero or negative production gives 0 $/t.
    ''' </summary>
    Public Function BoilerSteamCostPerTon(ByVal Boiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean) As GalviNor.Units.MassCost
        Try
            If Boiler Is Nothing Then Return New MassCost(-1)
            If Not Boiler.IsValid Then Return New MassCost(-1)

            Dim _GrossSteamProduction As New SteamProduction(-1)
            Dim _FuelCost As EnergyCost = Boiler.Fuel.Cost
            Dim _FuelFlow As MassFlow = Nothing
            Dim _BoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)


            _FuelFlow = _BoilerRoom.BoilerFuelFlow(Boiler, IsProposed)
            _GrossSteamProduction = _BoilerRoom.BoilerSteamNetProduction(Boiler, IsProposed)

            If _GrossSteamProduction.Value(SteamProduction.Unit.MetricTonPerHour) <= 0 Then
                Return New MassCost(0, MassCost.Unit.DollarPerMetricTon)
            End If

            If Not (_GrossSteamProduction.Equals(0)) Then
                If Boiler.IsUsingCombustion Then
                    ' Combustion boilers let MassCost combine cost, flow, production and operating
                    ' hours. CInt rounds the hours to the nearest integer, with halves going to
                    ' the even number.
                    Return New MassCost(_FuelCost, _FuelFlow, _GrossSteamProduction, CInt(Boiler.OperatingHours))
                Else

                    ' Non-combustion boilers compute (kg/s × $/kWh) / t/h. For example, 0.5 × 0.1
                    ' / 10 = 0.005 $/t.
                    Return New MassCost((_FuelFlow.Value(MassFlow.Unit.KiloPerSecond) * _FuelCost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)) / _GrossSteamProduction.Value(SteamProduction.Unit.MetricTonPerHour), MassCost.Unit.DollarPerMetricTon)
                End If
            Else
                Return New MassCost(-1)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return New MassCost(-1)
        End Try
    End Function

    ''' <summary>
    ''' Same calculation as BoilerSteamCostPerTon, including the boiler's own fuel cost. The
    ''' difference is that zero or negative production returns -1 instead of 0, and the
    ''' non-combustion value is built step by step.
    ''' </summary>
    Public Function BoilerNetSteamCostPerTon(ByVal objBoiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean) As GalviNor.Units.MassCost
        Try
            If objBoiler Is Nothing Then Return New MassCost(-1)
            If Not objBoiler.IsValid Then Return New MassCost(-1)

            Dim _GrossSteamProduction As New SteamProduction(-1)
            Dim _FuelCost As EnergyCost = objBoiler.Fuel.Cost
            Dim _FuelFlow As MassFlow = Nothing
            Dim _BoilerRoom As Boilerroom = mobjBoilerRoomProject(IsProposed)


            _FuelFlow = _BoilerRoom.BoilerFuelFlow(objBoiler, IsProposed)
            _GrossSteamProduction = _BoilerRoom.BoilerSteamNetProduction(objBoiler, IsProposed)

            If _GrossSteamProduction.Value(SteamProduction.Unit.MetricTonPerHour) <= 0 Then
                Return New MassCost(-1)
            End If

            If Not (_GrossSteamProduction.Equals(0)) Then
                If objBoiler.IsUsingCombustion Then
                    Return New MassCost(_FuelCost, _FuelFlow, _GrossSteamProduction, CInt(objBoiler.OperatingHours))
                Else
                    ' For example, 0.5 kg/s × 0.1 $/kWh gives 0.05, and divided by 10 t/h gives
                    ' 0.005 $/t.
                    Dim _Value As Decimal = _FuelFlow.Value(MassFlow.Unit.KiloPerSecond)
                    _Value *= _FuelCost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour)
                    _Value /= _GrossSteamProduction.Value(SteamProduction.Unit.MetricTonPerHour)

                    Return New MassCost(_Value, MassCost.Unit.DollarPerMetricTon)
                End If
            Else
                Return New MassCost(-1)
            End If
        Catch ex As Exception
            ExceptionAppend(ex)
            Return New MassCost(-1)
        End Try
    End Function

    ''' <summary>
    ''' Changes how a combustion boiler's CO level is expressed, wet or dry ppm, converting the
    ''' stored number so it keeps the same meaning. Null boilers and boilers not using combustion
    ''' are ignored.
    ''' </summary>
    Public Sub BoilerConvertCO(ByVal Boiler As Boiler_System.IBoiler, ByVal NewValue As CombustionAirCO) Implements IBoilerFormController.BoilerConvertCO
        If Boiler Is Nothing Then Exit Sub
        If Not Boiler.IsUsingCombustion Then Exit Sub

        ' The conversion needs the flue-gas humidity, so fuel-property ratios are recalculated
        ' first when they are missing or the humidity is 0. Because Or does not short-circuit, the
        ' humidity is read even when the properties are not yet calculated.
        If Not Boiler.Combustion.IsFuelPropertiesCalculated Or Boiler.Combustion.AbsoluteHumidityFluegas() = 0 Then
            ' The radiation and atomization ratios are set before CalculateFuelPropertiesRatios
            ' runs, so the calculation uses the current boiler values.
            Boiler.Combustion.RatioRayonnement = Boiler.CalculateRatioRayonnement()
            Boiler.Combustion.AtomizationRatioPerKgOfFuel = Boiler.PulverizationRatio
            Boiler.Combustion.CalculateFuelPropertiesRatios()
        End If

        ' Choosing the type already in use leaves the level unchanged. Any type other than
        ' COInFlueGasWet is converted as if it were dry.
        If Not NewValue.Equals(Boiler.Combustion.COLevelType) Then
            If Boiler.Combustion.COLevelType = CombustionAirCO.COInFlueGasWet Then
                Boiler.Combustion.COLevel = CombustionUtil.COConversion(Boiler.Combustion.AbsoluteHumidityFluegas(), Boiler.Combustion.COLevel, COinFlueGas.PPMWettoPPMDry)
            Else
                Boiler.Combustion.COLevel = CombustionUtil.COConversion(Boiler.Combustion.AbsoluteHumidityFluegas(), Boiler.Combustion.COLevel, COinFlueGas.PPMDrytoPPMWet)
            End If
            ' The type is stored only after conversion, because the branch above reads the old
            ' type to pick the direction.
            Boiler.Combustion.COLevelType = NewValue
        End If
    End Sub
End Class
End Namespace
