' Binds a base and a proposed water heater, each carrying a combustion object, to one form and
' exposes them to a controller through the IBoilerForm interfaces. Both columns share the content
' type, the excess-air mode combo and the unit combos, while fuel and heating-type combos exist
' per column. The mboolIsloading flag is a re-entrancy guard. Setters and change handlers skip
' their work while it is set, and the handlers set it themselves while they validate, calculate
' and raise the WaterHeaterUpdated and CombustionUpdated events. Commands such as rename, delete,
' copy and print are forwarded to the controller by the form's Name.
Option Strict On
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

Imports GalviNor.Combustion
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCollapsiblePanel
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util.Form


Namespace Boiler_Room.WaterHeater_System



    Partial Public Class frmWaterHeater
        Inherits System.Windows.Forms.Form
        Implements Boilerroom_System.IBoilerForm, Boilerroom_System.IBoilerForm(Of WaterHeater), Boilerroom_System.IBoilerForm(Of BoilerCombustion), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

        ''' <summary>
        ''' Boiler-room index of the base heater, -1 until BaseRoomIndex is assigned; it travels in
        ''' the UpdateEquipmentArg raised by BaseEquipmentChanged.
        ''' </summary>
        Private mintBaseBoilerRoomIndex As Integer = -1
        ''' <summary>
        ''' Boiler-room index of the proposed heater, -1 until ProposedRoomIndex is assigned;
        ''' ProposedEquipmentChanged sends it in its UpdateEquipmentArg.
        ''' </summary>
        Private mintProposedBoilerRoomIndex As Integer = -1

        ''' <summary>
        ''' Reported by IsPrintable; no code here changes it from True.
        ''' </summary>
        Private mboolIsPrintable As Boolean = True
        ''' <summary>
        ''' Re-entrancy guard. While True, the Base and Proposed setters stop after storing the
        ''' object, and every change handler returns at once. The handlers set it while they work so
        ''' that control events fired by their own updates do not start the pipeline again.
        ''' </summary>
        Private mboolIsloading As Boolean = False

        Private menumAllowedFuelTypes As New List(Of String)


        ''' <summary>
        ''' Holds computed actual results; ResetCache and ReloadFuels swap in a fresh instance so
        ''' earlier results are not reused.
        ''' </summary>
        Private mobjCalculCache As New GalviNor.Integration.Framework.BaseFramework.CachedValue(Of structWaterHeaterActualResults)

        ''' <summary>
        ''' Content shared by both heaters; Water (the default) enables the direct-contact heating
        ''' types and volume-flow units.
        ''' </summary>
        Private menumContent As enumWaterHeaterContentType = enumWaterHeaterContentType.Water


#Region "Properties"
        ''' <summary>
        ''' Getting returns the base heater cast to WaterHeater. Setting stores it, adopts its
        ''' content type for the form and then, unless loading, enables or disables the base fields;
        ''' for example, assigning Nothing outside loading calls SetEnabledStatus(False, False).
        ''' </summary>
        Public Property Base() As WaterHeater Implements IBoilerForm(Of WaterHeater).Base
            Get
                Return DirectCast(mobjBaseWaterHeater, WaterHeater)

            End Get
            Set(ByVal value As WaterHeater)

                mobjBaseWaterHeater = value

                If Not mobjBaseWaterHeater Is Nothing Then
                    ' The ContentType setter writes this value into both heaters and rebuilds the
                    ' heating-type combos, so the proposed heater's content type is overwritten
                    ' with the base's.
                    Me.ContentType() = value.ContentType
                End If

                ' During loading only the object and content type are applied; field enablement is
                ' left untouched.
                If mboolIsloading Then Exit Property

                If mobjBaseWaterHeater Is Nothing Then
                    'Disable fields
                    SetEnabledStatus(False, False)
                Else
                    'Enable Field 
                    SetEnabledStatus(True, False)
                End If

            End Set
        End Property

        ''' <summary>
        ''' Same as Base for the proposed column; the second SetEnabledStatus argument True targets
        ''' the proposed fields.
        ''' </summary>
        Public Property Proposed() As WaterHeater Implements IBoilerForm(Of WaterHeater).Proposed
            Get
                Return DirectCast(mobjProposedWaterHeater, WaterHeater)

            End Get
            Set(ByVal value As WaterHeater)

                mobjProposedWaterHeater = value

                If Not mobjProposedWaterHeater Is Nothing Then
                    Me.ContentType() = value.ContentType
                End If

                If mboolIsloading Then Exit Property

                If mobjProposedWaterHeater Is Nothing Then
                    'Disable fields
                    SetEnabledStatus(False, True)
                Else
                    'Enable Field 
                    SetEnabledStatus(True, True)
                End If


            End Set
        End Property

        ''' <summary>
        ''' Private explicit implementation reachable only through IBoilerForm(Of BoilerCombustion).
        ''' It reads or writes the base heater's Combustion, returns Nothing without a base heater,
        ''' and ignores a set in that case.
        ''' </summary>
        Private Property Base1() As BoilerCombustion Implements Boilerroom_System.IBoilerForm(Of BoilerCombustion).Base
            Get
                If Not mobjBaseWaterHeater Is Nothing Then
                    Return mobjBaseWaterHeater.Combustion
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As BoilerCombustion)
                If Not mobjBaseWaterHeater Is Nothing Then
                    mobjBaseWaterHeater.Combustion = value
                End If

            End Set
        End Property

        ''' <summary>
        ''' Proposed counterpart of Base1: it returns Nothing when there is no proposed heater and
        ''' silently drops a set in that case.
        ''' </summary>
        Private Property Proposed1() As BoilerCombustion Implements Boilerroom_System.IBoilerForm(Of BoilerCombustion).Proposed
            Get
                If Not mobjProposedWaterHeater Is Nothing Then
                    Return mobjProposedWaterHeater.Combustion
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As BoilerCombustion)
                If Not mobjProposedWaterHeater Is Nothing Then
                    mobjProposedWaterHeater.Combustion = value
                End If
            End Set
        End Property

        Public Property BaseRoomIndex() As Integer Implements Boilerroom_System.IBoilerForm.BaseRoomIndex
            Get
                Return mintBaseBoilerRoomIndex
            End Get
            Set(ByVal value As Integer)
                mintBaseBoilerRoomIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Runs ValidateBase first so the heater's IsValid is current before it is read. Without a
        ''' heater the result is False. Combustion.IsValid is consulted only when IsUsingCombustion
        ''' is True, and then both must be valid.
        ''' </summary>
        Public ReadOnly Property IsBaseValid() As Boolean Implements IBoilerForm.IsBaseValid
            Get
                ValidateBase(Nothing)

                If mobjBaseWaterHeater Is Nothing Then Return False
                If Not mobjBaseWaterHeater.IsUsingCombustion Then
                    Return mobjBaseWaterHeater.IsValid
                End If

                ' And evaluates both operands, unlike AndAlso; for these Booleans the result
                ' equals a logical AND.
                Return mobjBaseWaterHeater.IsValid And mobjBaseWaterHeater.Combustion.IsValid
            End Get
        End Property

        Public Property IsLoading() As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsLoading
            Get
                Return mboolIsloading
            End Get
            Set(ByVal value As Boolean)
                mboolIsloading = value
            End Set
        End Property

        Public ReadOnly Property IsPrintable() As Boolean Implements Boiler_Room.Boilerroom_System.IBoilerForm.IsPrintable
            Get
                Return Me.mboolIsPrintable
            End Get

        End Property

        ''' <summary>
        ''' Proposed counterpart of IsBaseValid: it validates first, returns False with no heater,
        ''' and requires combustion validity only when combustion is used.
        ''' </summary>
        Public ReadOnly Property IsProposedValid() As Boolean Implements IBoilerForm.IsProposedValid
            Get
                ValidateProposed(Nothing)
                If mobjProposedWaterHeater Is Nothing Then Return False

                If Not mobjProposedWaterHeater.IsUsingCombustion Then
                    Return mobjProposedWaterHeater.IsValid
                End If

                Return mobjProposedWaterHeater.IsValid And mobjProposedWaterHeater.Combustion.IsValid
            End Get
        End Property

        Public Property ProposedRoomIndex() As Integer Implements Boilerroom_System.IBoilerForm.ProposedRoomIndex
            Get
                Return mintProposedBoilerRoomIndex
            End Get
            Set(ByVal value As Integer)
                mintProposedBoilerRoomIndex = value
            End Set
        End Property

        Public Property AllowedFuelTypes() As List(Of String)
            Get
                Return menumAllowedFuelTypes

            End Get
            Set(ByVal value As List(Of String))
                menumAllowedFuelTypes = value
            End Set
        End Property

        ''' <summary>
        ''' Setting stores the content, pushes it into each heater that exists and rebuilds the
        ''' heating-type lists, since their choices depend on content. Unit combos are not rebuilt
        ''' here; InitializeCboUnits reads ContentType only when it runs.
        ''' </summary>
        Public Property ContentType() As enumWaterHeaterContentType
            Get
                Return menumContent
            End Get
            Set(ByVal value As enumWaterHeaterContentType)
                menumContent = value
                If Not mobjBaseWaterHeater Is Nothing Then
                    mobjBaseWaterHeater.ContentType = value
                End If

                If Not mobjProposedWaterHeater Is Nothing Then
                    mobjProposedWaterHeater.ContentType = value
                End If

                ' Runs regardless of mboolIsloading, so it also happens when Base or Proposed is
                ' assigned during loading.
                InitializeCboHeatingType()

            End Set
        End Property
#End Region

#Region "Initialization"

        ''' <summary>
        ''' The theme needs the controller, falling back to ColorTheme1 when none is given. The
        ''' loading flag is raised before AddEventHandlers and the combo fills so that handlers
        ''' wired there ignore the selection events the fills produce, and it is lowered only at the
        ''' end.
        ''' </summary>
        Public Sub New(ByVal Controller As IWaterheaterFormController)

            ' This call is required by the designer.
            DefaultBehavior.DefaultBehavior.InitializeForm(Me)
            InitializeComponent()

            mobjController = Controller

            If mobjController IsNot Nothing Then
                ChangeRender(mobjController.ColorTheme)
            Else
                ChangeRender(ColorThemeType.ColorTheme1)
            End If

            ' Add any initialization after the InitializeComponent() call.
            mboolIsloading = True

            InitializeContextMenu()
            AddEventHandlers()

            InitializeCboUnits()
            InitializeCboExcessAir()
            InitializeCboFuelType()
            InitializeCboHeatingType()
            ' The combos are filled before the heater fields are set to Nothing here, so
            ' InitializeCboExcessAir picks its selection from whatever heaters the fields hold at
            ' that moment.
            mobjHighlightManager = New HighlightManager

            ' Both columns start empty; the controller supplies heaters later through Base and
            ' Proposed.
            mobjBaseWaterHeater = Nothing
            mobjProposedWaterHeater = Nothing

            Me.ResetCache()

            menumAllowedFuelTypes = Me.AllowedFuelTypes()
            mintBaseBoilerRoomIndex = -1
            mintProposedBoilerRoomIndex = -1

            ucCollapsiblePanel6.ShowHelp = True

            mboolIsloading = False

        End Sub


        ''' <summary>
        ''' Builds the right-click menu with Rename and Delete texts localized for the current
        ''' language at construction time. The items are named cmdRename and cmdDelete, and both act
        ''' through the controller on this form's Name.
        ''' </summary>
        Private Sub InitializeContextMenu()

            Dim menu As ContextMenuStrip = New ContextMenuStrip()
            menu.Items.Add(ResourcesUtil.GetString(STR_RENAME, LanguageSelection.Current))
            menu.Items.Add(ResourcesUtil.GetString(STR_DELETE, LanguageSelection.Current))
            menu.Items.Item(0).Name = "cmdRename"
            menu.Items.Item(1).Name = "cmdDelete"
            Me.ContextMenuStrip = menu

            AddHandler menu.Items(0).Click, AddressOf Rename
            ' Delete takes no parameters, so Click reaches it through a lambda.
            AddHandler menu.Items(1).Click, Sub(sender, e) Delete()

        End Sub

        ''' <summary>
        ''' Fills each shared unit combo with the base unit and preselects the unit that the
        ''' controller's UnitManager returns for its WATERHEATER slot number. Each slot number pairs
        ''' with one field and must stay in step with wherever those units are read.
        ''' </summary>
        Public Sub InitializeCboUnits()


            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolCpInUnit.ComboBox1, _
                                            [Units].SpecificHeat.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 5))

            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolCpOutUnit.ComboBox1, _
                                            Units.SpecificHeat.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 6))


            ' Water flow is offered in volume-flow units, while any other content is offered in
            ' mass-flow units, each drawn from its own unit slot.
            If Me.ContentType() = enumWaterHeaterContentType.Water Then
                UnitsHelper.FeedUnitsToComboBox(Me.ucCoolFlowUnit.ComboBox1, _
                                                 Units.AbstractVolumeFlow.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 30))
            Else
                UnitsHelper.FeedUnitsToComboBox(Me.ucCoolFlowUnit.ComboBox1, _
                                                Units.MassFlow.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 25))

            End If


            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolFlueGasFinalTemperatureUnit.ComboBox1, _
                                             Units.Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 10))

            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolMakeupWaterTemperatureUnit.ComboBox1, _
                                            Units.Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 24))

            UnitsHelper.FeedUnitsToComboBox(Me.UcCoolRadiationsurfaceUnit.ComboBox1, _
                                            Units.Surface.Unit.Baseunit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 11))
            UnitsHelper.FeedUnitsToComboBox(UcCoolRadiationTemperatureUnit.ComboBox1, _
                                           Units.Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 12))

            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolTemperatureInUnit.ComboBox1, _
                                             Units.Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 3))
            UnitsHelper.FeedUnitsToComboBox(Me.ucCoolTemperatureOutUnit.ComboBox1, _
                                              Units.Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 4))

            UnitsHelper.FeedUnitsToComboBox(Me.UcCoolCombustionAirTemperatureUnit.ComboBox1, _
                                             Units.Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 27))
            UnitsHelper.FeedUnitsToComboBox(Me.UcCoolAmbientTemperatureUnit.ComboBox1, _
                                             Units.Temperature.Unit.BaseUnit, 1, mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 26))


            ' Humidity comes from the humidity library rather than UnitsHelper. The emissivity
            ' combo is emptied and the operating-hours and return-percentage combos get a single
            ' fixed symbol, all made read-only so they cannot be changed.
            AirSteam.Units.HumidityLibrary.FeedHumidityToCombobox(Me.UcCoolRelativeHumidityUnit.ComboBox1, 0, CType(mobjController.UnitManager.GetUnitFor(BaseEquipmentType.WATERHEATER, 9), AirSteam.Units.Humidity.Unit))
            Me.UcCoolEmissivityFactor.ComboBox1.Items.Clear()
            Me.UcCoolEmissivityFactor.ReadOnly = True

            Me.ucCoolOperatingHoursUnit.ComboBox1.Items.Add("h")
            Me.ucCoolOperatingHoursUnit.ReadOnly = True

            Me.ucCoolReturnPercentage.ComboBox1.Items.Add("%")
            Me.ucCoolReturnPercentage.ReadOnly = True

        End Sub

        ''' <summary>
        ''' Items are cleared first so repeated calls do not duplicate them. Water content offers
        ''' DirectContactNoLoop, DirectContactLoop and Indirect, while any other content leaves each
        ''' combo with only Indirect.
        ''' </summary>
        Private Sub InitializeCboHeatingType()

            Me.cboBaseHeatingType.Items.Clear()
            If menumContent = enumWaterHeaterContentType.Water Then
                Me.cboBaseHeatingType.Items.Add(WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactNoLoop))
                Me.cboBaseHeatingType.Items.Add(WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop))
            End If

            Me.cboBaseHeatingType.Items.Add(WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect))

            Me.cboProposedHeatingType.Items.Clear()
            If menumContent = enumWaterHeaterContentType.Water Then
                Me.cboProposedHeatingType.Items.Add(WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactNoLoop))
                Me.cboProposedHeatingType.Items.Add(WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.DirectContactLoop))
            End If

            Me.cboProposedHeatingType.Items.Add(WaterHeater.HeatingTypeToString(enumWaterheaterHeatingType.Indirect))
            AdjustDropDownWidth(Me.cboBaseHeatingType)
            AdjustDropDownWidth(Me.cboProposedHeatingType)
        End Sub

        ''' <summary>
        ''' Lists the three excess-air modes in the one combo shared by both columns. The selection
        ''' follows the base heater's combustion when there is a base heater, otherwise the proposed
        ''' one's, and falls back to ExcessAir when neither exists.
        ''' </summary>
        Private Sub InitializeCboExcessAir()
            Me.ucCoolExcessAirUnit.ComboBox1.Items.Clear()
            Me.ucCoolExcessAirUnit.ComboBox1.Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir))
            Me.ucCoolExcessAirUnit.ComboBox1.Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasDry))
            Me.ucCoolExcessAirUnit.ComboBox1.Items.Add(CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.O2InFlueGasWet))

            If mobjBaseWaterHeater Is Nothing And mobjProposedWaterHeater Is Nothing Then
                Me.ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(ExcessAirCalculation.ExcessAir)
            Else
                If Not mobjBaseWaterHeater Is Nothing Then
                    Me.ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(mobjBaseWaterHeater.Combustion.ExcessAirCalculation)
                Else
                    Me.ucCoolExcessAirUnit.ComboBox1.SelectedItem = CombustionUtil.ExcessAirCalculationToShortString(mobjProposedWaterHeater.Combustion.ExcessAirCalculation)
                End If
            End If

            AdjustDropDownWidth(Me.ucCoolExcessAirUnit.ComboBox1)

        End Sub

        ''' <summary>
        ''' Clears both fuel combos before filling them so ReloadFuels can rerun this without
        ''' duplicating entries; both columns get the same full list from
        ''' Fuels.GenerateFuelNameList.
        ''' </summary>
        Private Sub InitializeCboFuelType()

            Me.cboBaseFuelType.Items.Clear()
            Me.cboProposedFuelType.Items.Clear()

            Dim menulist As New List(Of String)(Fuel.Fuels.GenerateFuelNameList())


            For Each fuelstring As String In menulist
                Me.cboBaseFuelType.Items.Add(fuelstring)
                Me.cboProposedFuelType.Items.Add(fuelstring)
            Next

            AdjustDropDownWidth(Me.cboBaseFuelType)
            AdjustDropDownWidth(Me.cboProposedFuelType)

        End Sub
#End Region

#Region "UpdateData"

        ''' <summary>
        ''' Converts both heaters' combustion to the newly selected excess-air mode with the flag
        ''' raised, so events caused by the conversion are ignored. The flag must be lowered before
        ''' BothEquipmentchanged runs, because its handlers exit at once while it is set.
        ''' </summary>
        Private Sub cboExcessAir_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsloading Then Exit Sub
            mboolIsloading = True

            Me.ConvertExcessAir(DirectCast(mobjBaseWaterHeater, WaterHeater))
            Me.ConvertExcessAir(DirectCast(mobjProposedWaterHeater, WaterHeater))

            mboolIsloading = False
            RefreshForm()
            BothEquipmentchanged(sender, e)

        End Sub


        ''' <summary>
        ''' Runs the base pipeline, then the proposed one; each returns early on its own if its
        ''' heater is missing.
        ''' </summary>
        Private Sub BothEquipmentchanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            BaseEquipmentChanged(sender, e)
            ProposedEquipmentChanged(sender, e)

        End Sub


        ''' <summary>
        ''' A missing heater is skipped so the other column still converts. The combo's selected
        ''' text is parsed back into an ExcessAirCalculation and applied to the heater's combustion.
        ''' </summary>
        Private Sub ConvertExcessAir(ByVal Heater As WaterHeater)

            If Heater Is Nothing Then
                Exit Sub

            End If

            Dim menum As ExcessAirCalculation = CombustionUtil.ParseExcessAirCalculation(CType(Me.ucCoolExcessAirUnit.ComboBox1.SelectedItem(), String))
            Heater.Combustion.ChangeExcessAirCalculation(menum)

        End Sub


        Private Sub Rename(ByVal sender As System.Object, ByVal e As System.EventArgs)
            mobjController.Rename(Me.Name)
        End Sub

        ''' <summary>
        ''' The controller copies by form name, passing False. The proposed column is redrawn only
        ''' when a base existed to copy, and the copy combo is then updated from which sides now
        ''' hold a heater.
        ''' </summary>
        Private Sub CopyBaseToProposed()
            mobjController.CopyEquipmentBaseToProposed(Me.Name, False)

            If Not mobjBaseWaterHeater Is Nothing Then
                RefreshProposed()
            End If
            UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseWaterHeater Is Nothing, Not mobjProposedWaterHeater Is Nothing)

        End Sub

        ''' <summary>
        ''' Mirror of CopyBaseToProposed: the controller copies proposed into base and the base
        ''' column is redrawn only when a proposed heater existed.
        ''' </summary>
        Private Sub CopyProposedToBase()
            mobjController.CopyEquipmentProposedtoBase(Me.Name, False)

            If Not mobjProposedWaterHeater Is Nothing Then
                RefreshBase()
            End If
            UcEquipmentBar1.UpdateCopyCombobox(Not mobjBaseWaterHeater Is Nothing, Not mobjProposedWaterHeater Is Nothing)

        End Sub

        ''' <summary>
        ''' The controller deletes the equipment by form name, then the actual results are
        ''' recalculated.
        ''' </summary>
        Private Overloads Sub Delete()
            mobjController.Delete(Me.Name)
            CalculateActualResults()
        End Sub

        Private Sub Print()
            mobjController.Print(Me.Name)
        End Sub

        Private Sub PrintPDF()
            mobjController.PrintPDF(Me.Name)
        End Sub

        Private Sub ShowGeneralInformation(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.mobjController.ShowGeneralInformation(1)
            Refresh()
        End Sub


        ''' <summary>
        ''' Discards any cached results by replacing the cache with a new empty instance.
        ''' </summary>
        Public Sub ResetCache()
            mobjCalculCache = New GalviNor.Integration.Framework.BaseFramework.CachedValue(Of structWaterHeaterActualResults)
        End Sub


        ''' <summary>
        ''' Returns at once if already loading. Otherwise it rebuilds both fuel lists with the flag
        ''' raised so the resulting selection events are ignored, drops the results cache, and
        ''' redraws only after the flag is cleared.
        ''' </summary>
        Public Sub ReloadFuels()
            If IsLoading Then Exit Sub

            mboolIsloading = True

            InitializeCboFuelType()

            mobjCalculCache = New GalviNor.Integration.Framework.BaseFramework.CachedValue(Of structWaterHeaterActualResults)

            mboolIsloading = False
            RefreshForm()
        End Sub


        ''' <summary>
        ''' Applies the window and fore colors, themes the main panel and equipment bar, then
        ''' refreshes control back colors across the form.
        ''' </summary>
        Public Sub ChangeRender(ByVal Theme As ColorThemeType)

            Me.BackColor = ColorTheme.WindowColor(Theme)

            Me.ForeColor = ColorTheme.ForeColor(Theme)
            ColorTheme.ApplyThemeTo(FlowLayoutPanel1, Theme)
            ColorTheme.ApplyThemeTo(UcEquipmentBar1, Theme)

            ColorTheme.RefreshControlBackColor(Me, Theme)

        End Sub

        ''' <summary>
        ''' Validates general information for base (False) and proposed (True), the same flags the
        ''' per-column pipelines pass, then redraws both columns. Unlike the per-column pipelines it
        ''' raises no update events.
        ''' </summary>
        Public Sub GeneralEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsloading Then Exit Sub

            ValidateGeneralInformation(False)
            ValidateGeneralInformation(True)

            RefreshBase()
            RefreshProposed()

        End Sub

        ''' <summary>
        ''' BaseEquipmentChanged clears the loading flag before it returns, so RefreshBase runs with
        ''' the flag lowered.
        ''' </summary>
        Public Sub BaseCboEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsloading Then Exit Sub

            Me.BaseEquipmentChanged(sender, e)
            RefreshBase()


        End Sub

        ''' <summary>
        ''' Update pipeline for the base column. It returns if loading or if there is no heater. It
        ''' resets IsValid to True before the validators run, validates general,
        ''' combustion-efficiency, optional and whole-base data, recalculates results, and raises
        ''' heater and combustion update events tagged with the base room index and False.
        ''' </summary>
        Public Sub BaseEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

            If mboolIsloading Then Exit Sub


            ' WE prevent any other code from being executed on the assumption that the code could potentially change the value of 
            ' base or proposed object
            If mobjBaseWaterHeater Is Nothing Then Exit Sub

            mboolIsloading = True
            mobjBaseWaterHeater.IsValid = True
            If Not mobjBaseWaterHeater Is Nothing Then


                ValidateGeneralInformation(False)
                ValidateBaseCombustionEfficiency()
                ValidateBaseOptionalInformation()

                ValidateBase(Nothing)

                CalculateActualResults()

                ' False marks these arguments as base-side; ProposedEquipmentChanged passes True
                ' with the proposed room index.
                Dim e1 As New UpdateEquipmentArg(Of WaterHeater)(mintBaseBoilerRoomIndex, DirectCast(mobjBaseWaterHeater, WaterHeater), False)
                Dim e2 As New UpdateEquipmentArg(Of BoilerCombustion)(mintBaseBoilerRoomIndex, mobjBaseWaterHeater.Combustion, False)

                RaiseEvent WaterHeaterUpdated(sender, e1)
                RaiseEvent CombustionUpdated(sender, e2)

            End If

            mboolIsloading = False

        End Sub

        ''' <summary>
        ''' Runs the proposed pipeline, which lowers the flag before returning, and then redraws the
        ''' proposed column.
        ''' </summary>
        Public Sub ProposedCboEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsloading Then Exit Sub


            Me.ProposedEquipmentChanged(sender, e)
            RefreshProposed()


        End Sub

        ''' <summary>
        ''' Mirror of BaseEquipmentChanged for the proposed column, using
        ''' ValidateGeneralInformation(True), the proposed validators and the proposed room index.
        ''' </summary>
        Public Sub ProposedEquipmentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

            If mboolIsloading Then Exit Sub

            If mobjProposedWaterHeater Is Nothing Then Exit Sub

            mboolIsloading = True
            mobjProposedWaterHeater.IsValid = True

            If Not mobjProposedWaterHeater Is Nothing Then

                ValidateGeneralInformation(True)
                ValidateProposedCombustionEfficiency()
                ValidateProposedOptionalInformation()
                ValidateProposed(Nothing)

                CalculateActualResults()

                ' True marks the arguments as proposed-side so listeners can tell which column
                ' changed.
                Dim e1 As New UpdateEquipmentArg(Of WaterHeater)(mintProposedBoilerRoomIndex, DirectCast(mobjProposedWaterHeater, WaterHeater), True)
                Dim e2 As New UpdateEquipmentArg(Of BoilerCombustion)(mintProposedBoilerRoomIndex, mobjProposedWaterHeater.Combustion, True)

                RaiseEvent WaterHeaterUpdated(sender, e1)
                RaiseEvent CombustionUpdated(sender, e2)
            End If

            mboolIsloading = False
        End Sub

#End Region


    End Class

End Namespace
