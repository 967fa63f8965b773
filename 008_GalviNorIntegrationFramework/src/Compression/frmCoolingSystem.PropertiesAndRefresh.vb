' Keeps a cooling-system form in step with two models, a base and a proposed one, each shown in
' its own column of controls. The model setters store a model and re-run AddEventHandlers, and the
' equipment properties wrap values in new CoolingSystem objects going in and out.
' RefreshBaseEquipment and RefreshProposedEquipment reload that side's equipment from its model
' unless an edit is underway there, rebuild the compressor lists, call RefreshForm, then
' recalculate, validate and log errors. RefreshForm and the list refreshers set the matching
' mboolIsDisplayingIn... flag to True while they write to controls and reset it to False
' afterwards.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Form.ColorTheme
Imports UtilModule = GalviNor.Util.UtilModule
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Namespace Compression
Public Partial Class frmCoolingSystem
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm

#Region "Properties"

    ''' <summary>
    ''' Overloads hides the base class property of the same name; the setter stores the model first
    ''' and then calls AddEventHandlers, so handler registration runs on every assignment and sees
    ''' the new model.
    ''' </summary>
    Public Overloads Property ModelBase() As BaseFramework.Model.AUtilityModel
        Get
            Return mobjModelBase
        End Get
        Set(ByVal value As BaseFramework.Model.AUtilityModel)
            mobjModelBase = value
            AddEventHandlers()
        End Set
    End Property

    ''' <summary>
    ''' Mirrors ModelBase for the proposed side; both setters end in the same AddEventHandlers call.
    ''' </summary>
    Public Overloads Property ModelProposed() As BaseFramework.Model.AUtilityModel
        Get
            Return mobjModelProposed
        End Get
        Set(ByVal value As BaseFramework.Model.AUtilityModel)
            mobjModelProposed = value
            AddEventHandlers()
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when no base equipment is held; otherwise it builds a new CoolingSystem from
    ''' the held one using the two-argument constructor, so callers get a new instance rather than
    ''' the field itself. The setter also wraps the value in a new CoolingSystem, through the
    ''' one-argument constructor.
    ''' </summary>
    Public Overrides Property EquipmentBase() As BaseEquipment
        Get
            If mobjBaseEquip Is Nothing Then
                Return Nothing
            End If
            Return New CoolingSystem(mobjBaseEquip, True)
        End Get
        Set(ByVal value As BaseEquipment)
            mobjBaseEquip = New CoolingSystem(value)
        End Set
    End Property

    ''' <summary>
    ''' Same wrapping as EquipmentBase, applied to the proposed field.
    ''' </summary>
    Public Overrides Property EquipmentProposed() As BaseEquipment
        Get
            If mobjProposedEquip Is Nothing Then
                Return Nothing
            End If
            Return New CoolingSystem(mobjProposedEquip, True)
        End Get
        Set(ByVal value As BaseEquipment)
            mobjProposedEquip = New CoolingSystem(value)
        End Set
    End Property
#End Region

#Region "Create Form/Initialization and Translation"


    ''' <summary>
    ''' Fills the five unit comboboxes: four with units of the Temperature family and one with
    ''' DeltaTemperature units. RefreshForm later selects units in these boxes, so they need their
    ''' items before a stored unit can match one.
    ''' </summary>
    Private Sub InitializeCboUnits()
        UnitsHelper.FeedUnitsToComboBox(UcCoolCoolingWaterAirTemperature.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
        UnitsHelper.FeedUnitsToComboBox(UcCoolDeltaTHX.ComboBox1, DeltaTemperature.Unit.BaseUnit, 1, Nothing)
        UnitsHelper.FeedUnitsToComboBox(UcCoolIntercoolerAssociated.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
        UnitsHelper.FeedUnitsToComboBox(UcCoolAftercoolerAssociated.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
        UnitsHelper.FeedUnitsToComboBox(UcCoolOilcoolerAssociated.ComboBox1, Temperature.Unit.BaseUnit, 1, Nothing)
    End Sub

    ''' <summary>
    ''' Initialize form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()
        'Initialize contex menu
        Dim contextMenu As New ContextMenuStrip
        ' Rename is added at index 0 and Delete at index 1; the Name assignments and handler
        ' hookups below address the items by these positions, so the Add order must stay in step
        ' with them.
        contextMenu.Items.Add(ResourcesUtil.GetString(STR_RENAME, 0))
        contextMenu.Items.Add(ResourcesUtil.GetString(STR_DELETE, 0))
        contextMenu.Items(0).Name = "cmdRename"
        contextMenu.Items(1).Name = "cmdDelete"
        Me.ContextMenuStrip = contextMenu
        AddHandler contextMenu.Items(0).Click, AddressOf Rename
        AddHandler contextMenu.Items(1).Click, AddressOf Delete

    End Sub

#End Region


    ''' <summary>
    ''' Selects the stored units in the comboboxes, then fills the base column and then the proposed
    ''' column. When both pieces of equipment exist, the proposed block runs second, so the window
    ''' text and equipment bar title end up showing the proposed name.
    ''' </summary>
    Public Overrides Sub RefreshForm()
        ' These two units are reused below to convert DeltaTHX and CoolingWaterAirTemp for
        ' display, so each textbox shows its number in the unit selected in the combobox beside
        ' it.
        Dim outletUnit As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 5)
        Dim outletUnitDT As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 4)

        'Restore the units used last time
        UcCoolCoolingWaterAirTemperature.ComboBox1.SelectedItem = outletUnit
        UcCoolDeltaTHX.ComboBox1.SelectedItem = outletUnitDT

        ' Key 10 is also the key the aftercooler compressor-list refreshers use for the list's
        ' temperature unit.
        UcCoolAftercoolerAssociated.ComboBox1.SelectedItem = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 10)
        UcCoolOilcoolerAssociated.ComboBox1.SelectedItem = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 11)
        UcCoolIntercoolerAssociated.ComboBox1.SelectedItem = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 9)
        '---------------------------
        'Display for Base
        'If the object is not nothing, then we can display the result
        mboolIsDisplayingInBase = True

        ' When base equipment exists and no base edit is underway, results are recalculated and
        ' every base field is rewritten. During an edit, only the cooling type is refreshed, from
        ' the results already stored on the object, and the base textboxes keep their current
        ' text.
        If mobjBaseEquip IsNot Nothing Then
            If Not mboolSomethingChangingInBase Then
                ' The equipment is looked up by name in the base model's room, and the results are
                ' stored on the form's own copy.
                mobjBaseEquip.CoolingSystemResults = mobjController.ModelBase.Room.CalculateEquipment(CType(mobjBaseEquip, BaseEquipment).Name, BaseEquipmentType.COOLINGSYSTEM)
                Me.Text = ResourcesUtil.GetString(STR_COOLING_SYSTEM_SMALL, 0) & " " & "(" & CType(mobjBaseEquip, BaseEquipment).Name & ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COOLING_SYSTEM_SMALL, 0) & " - " & CType(mobjBaseEquip, BaseEquipment).Name

                ' The IsDirectHeatRecovery flag decides which of the two base radio buttons is
                ' set.
                If CType(mobjBaseEquip, CoolingSystem).IsDirectHeatRecovery Then
                    rbBaseDirectHeatRecovery.Checked = True
                Else
                    rbBaseIndirectHeatRecovery.Checked = True
                End If
                ' Each number gets the precision CoolingSystem.GetDecimalPrecision returns for its
                ' field. BuildingHeating and CombustionAir are formatted as stored, while DeltaTHX
                ' and CoolingWaterAirTemp are first converted with Value(unit).
                tbBaseBuildingHeating.Text = UtilModule.FormatNumber(mobjBaseEquip.BuildingHeating, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.BuildingHeating), Nothing)
                tbBaseCombustionAir.Text = UtilModule.FormatNumber(mobjBaseEquip.CombustionAir, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CombustionAir), Nothing)
                tbBaseDeltaTHX.Text = UtilModule.FormatNumber(mobjBaseEquip.DeltaTHX.Value(outletUnitDT), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                tbBaseCoolingWaterAirTemperature.Text = UtilModule.FormatNumber(mobjBaseEquip.CoolingWaterAirTemp.Value(outletUnit), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CoolingWaterAirTemperature), Nothing)
            End If

            'Displayed result in the texbox
            tbBaseCoolingType.Text = Parser.CompressorCoolingToString(mobjBaseEquip.CoolingSystemResults.CoolingType)
        End If
        ' Reset after the block whether or not base equipment exists.
        mboolIsDisplayingInBase = False

        '------------------------------
        'Display for Proposed
        mboolIsDisplayingInProposed = True
        ' Follows the base block step for step, and adds cbDefineHxToBeReuse, which is set from
        ' UseNTUMethod on the proposed side only.
        If mobjProposedEquip IsNot Nothing Then
            If Not mboolSomethingChangingInProposed Then
                mobjProposedEquip.CoolingSystemResults = mobjController.ModelProposed.Room.CalculateEquipment(CType(mobjProposedEquip, BaseEquipment).Name, BaseEquipmentType.COOLINGSYSTEM)
                Me.Text = ResourcesUtil.GetString(STR_COOLING_SYSTEM_SMALL, 0) & " " & "(" & CType(mobjProposedEquip, BaseEquipment).Name & ")"
                UcEquipmentBar1.Title = ResourcesUtil.GetString(STR_COOLING_SYSTEM_SMALL, 0) & " - " & CType(mobjProposedEquip, BaseEquipment).Name

                If CType(mobjProposedEquip, CoolingSystem).IsDirectHeatRecovery Then
                    rbProposedDirectHeatRecovery.Checked = True
                Else
                    rbProposedIndirectHeatRecovery.Checked = True
                End If

                tbProposedBuildingHeating.Text = UtilModule.FormatNumber(mobjProposedEquip.BuildingHeating, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.BuildingHeating), Nothing)
                tbProposedCombustionAir.Text = UtilModule.FormatNumber(mobjProposedEquip.CombustionAir, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CombustionAir), Nothing)

                tbProposedDeltaTHX.Text = UtilModule.FormatNumber(mobjProposedEquip.DeltaTHX.Value(outletUnitDT), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                tbProposedCoolingWaterAirTemperature.Text = UtilModule.FormatNumber(mobjProposedEquip.CoolingWaterAirTemp.Value(outletUnit), CoolingSystem.GetDecimalPrecision(enumCoolingSystem.CoolingWaterAirTemperature), Nothing)

                cbDefineHxToBeReuse.Checked = mobjProposedEquip.UseNTUMethod
            End If
            ' During a proposed edit, this shows the CoolingSystemResults last assigned to the
            ' object, not a fresh calculation.
            tbProposedCoolingType.Text = Parser.CompressorCoolingToString(mobjProposedEquip.CoolingSystemResults.CoolingType)
        End If
        mboolIsDisplayingInProposed = False

        ' After both columns are done, labels and help are updated, the copy combobox is told
        ' which sides have equipment, and the theme colors are reapplied to the form's controls.
        UpdateFormLabels()
        UpdateHelpInfo()
        UcEquipmentBar1.UpdateCopyCombobox(mobjBaseEquip IsNot Nothing, mobjProposedEquip IsNot Nothing)
        RefreshControlBackColor(Me, mobjController.MainController.ColorTheme)
    End Sub

    ''' <inheritdoc/>
    Public Overrides Sub RefreshBaseEquipment()
        ' The form's own Name serves as the key for finding the equipment in the model and its
        ' room.
        Dim equipName As String = Name

        'Refresh object
        'First is backup original
        If Not mboolSomethingChangingInBase Then

            ' Comparing the held copy with the model's lookup shows whether the equipment has
            ' appeared or disappeared. If it appeared, the base controls are enabled; if it
            ' disappeared, they are reset and disabled. When both exist or neither does, the
            ' enabled state is left alone.
            Dim tempEquip = mobjModelBase.GetEquipment(equipName)

            'have to agree, but with my modif, should not occur
            If mobjBaseEquip Is Nothing And tempEquip IsNot Nothing Then
                'the user just added the object in the room
                'enable controls
                SetControlsEnableStatus(True, False)

            ElseIf mobjBaseEquip IsNot Nothing And tempEquip Is Nothing Then
                'The user just delete the object from the room, probably by an undo action
                'disable control
                InitializeControls(False)
                SetControlsEnableStatus(False, False)
            End If

            ' The held copy is replaced by a new CoolingSystem built from the model's equipment,
            ' so values held only on the previous copy are discarded.
            If tempEquip IsNot Nothing Then
                mobjBaseEquip = New CoolingSystem(tempEquip)
            Else
                mobjBaseEquip = Nothing
            End If
            ' False selects the base side here, as the proposed counterpart passes True.
            RefreshStreamList(False)
            RefreshBaseAftercooler_CompressorsList()
            RefreshBaseOilcooler_CompressorsList()
            RefreshBaseIntercooler_CompressorsList()
        End If
        ' These run even while a base edit is underway; only the reload above is skipped.
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
        RefreshForm()

        ' After RefreshForm, results are recalculated whether or not an edit is underway. The base
        ' room's validation errors then mark invalid textboxes, are added to the controller's
        ' error log, and the control states are updated.
        If mobjBaseEquip IsNot Nothing Then
            mobjBaseEquip.CoolingSystemResults = mobjController.ModelBase.Room.CalculateEquipment(equipName, BaseEquipmentType.COOLINGSYSTEM)
            Dim dicoError = mobjModelBase.Room.ValidateEquipment(equipName, ResourcesUtil.GetString(STR_BASE_SMALL, 0), Nothing)
            UpdateInvalidTextbox(dicoError, False)
            mobjController.AddErrorLog(dicoError)
            UpdateControlsStatus()
        End If

    End Sub

    ''' <inheritdoc/>
    Public Overrides Sub RefreshProposedEquipment()
        ' Mirrors RefreshBaseEquipment for the proposed model, with True passed wherever the base
        ' side passes False.
        Dim equipName As String = Name
        'First is backup original
        If Not mboolSomethingChangingInProposed Then

            Dim tempEquip = mobjModelProposed.GetEquipment(equipName)
            'have to agree, but with my modif, should not occur
            If mobjProposedEquip Is Nothing And tempEquip IsNot Nothing Then
                'the user just added the object in the room
                'enable controls
                SetControlsEnableStatus(True, True)

            ElseIf mobjProposedEquip IsNot Nothing And tempEquip Is Nothing Then
                'The user just delete the object from the room, probably by an undo action
                'disable control
                InitializeControls(True)
                SetControlsEnableStatus(False, True)
            End If

            ' Does the same job as the base side's If/Else, written as a single If expression.
            mobjProposedEquip = If(tempEquip IsNot Nothing, New CoolingSystem(tempEquip), Nothing)
            RefreshStreamList(True)
            RefreshProposedAftercooler_CompressorsList()
            RefreshProposedOilcooler_CompressorsList()
            RefreshProposedIntercooler_CompressorsList()
        End If
        RefreshPotentialResults()
        RefreshHeatRecoveryResults()
        RefreshForm()

        If mobjProposedEquip IsNot Nothing Then
            mobjProposedEquip.CoolingSystemResults = mobjController.ModelProposed.Room.CalculateEquipment(equipName, BaseEquipmentType.COOLINGSYSTEM)
            Dim dicoError = mobjModelProposed.Room.ValidateEquipment(equipName, ResourcesUtil.GetString(STR_PROPOSED_SMALL, 0), Nothing)
            UpdateInvalidTextbox(dicoError, True)
            mobjController.AddErrorLog(dicoError)
            UpdateControlsStatus()
        End If

    End Sub

    ''' <summary>
    ''' Returns at once while mboolListIsHaveBeenChanged is set, leaving the list control as it is.
    ''' Otherwise it asks the compression controller for all, disabled and checked aftercooler
    ''' compressors for this cooling system, with False selecting the base side.
    ''' </summary>
    Public Sub RefreshBaseAftercooler_CompressorsList()
        If mboolListIsHaveBeenChanged Then
            'It may not be the best way ...
            ' Not good for maintenance
            ' If we change the model OR the setup, we do not perform any other refresh on combobox content
            Return
        End If

        mboolIsDisplayingInBase = True

        If mobjBaseEquip IsNot Nothing Then
            Dim itemToutList = New Dictionary(Of String, StructCoolingSystemLink)
            Dim disabledItemList = New List(Of String)
            Dim checkedItemList = New List(Of String)

            ' Falls back to Celsius when the unit manager has no stored unit for this key.
            Dim tUnit As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 10)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.Celsius
            End If

            itemToutList = mobjCompressionController.GenerateCoolingSystem_AllCompressorsList(BaseEquipmentType.AFTERCOOLER, False)
            disabledItemList = mobjCompressionController.GenerateCoolingSystem_DisabledCompressorsList(BaseEquipmentType.AFTERCOOLER, mobjBaseEquip.Name, False)
            checkedItemList = mobjCompressionController.GenerateCoolingSystem_CheckedCompressorsList(BaseEquipmentType.AFTERCOOLER, mobjBaseEquip.Name, False)

            ' The full item list goes through SanitizeToutForUncheckedStage together with the
            ' checked names before it reaches the control.
            itemToutList = SanitizeToutForUncheckedStage(itemToutList, checkedItemList)

            ucBaseAftercoolerCompList.TemperatureUnit = tUnit
            ucBaseAftercoolerCompList.AllItems = itemToutList
            ucBaseAftercoolerCompList.DisabledItems = disabledItemList
            ucBaseAftercoolerCompList.CheckedItems = checkedItemList


        End If

        '--------------------------------------------
        mboolIsDisplayingInBase = False
    End Sub

    ''' <summary>
    ''' Mirrors the base version for the proposed equipment and list control: it passes True, uses
    ''' the proposed name and sets the proposed display flag.
    ''' </summary>
    Public Sub RefreshProposedAftercooler_CompressorsList()
        If mboolListIsHaveBeenChanged Then
            'It may not be the best way ...
            ' Not good for maintenance
            ' If we change the model OR the setup, we do not perform any other refresh on combobox content
            Return
        End If

        mboolIsDisplayingInProposed = True

        If mobjProposedEquip IsNot Nothing Then
            Dim itemToutList = New Dictionary(Of String, StructCoolingSystemLink)
            Dim disabledItemList = New List(Of String)
            Dim checkedItemList = New List(Of String)

            Dim tUnit As AUnit = mobjController.UnitManager.GetUnitFor(BaseEquipmentType.COOLINGSYSTEM, 10)

            If tUnit Is Nothing Then
                tUnit = Temperature.Unit.Celsius
            End If

            itemToutList = mobjCompressionController.GenerateCoolingSystem_AllCompressorsList(BaseEquipmentType.AFTERCOOLER, True)
            disabledItemList = mobjCompressionController.GenerateCoolingSystem_DisabledCompressorsList(BaseEquipmentType.AFTERCOOLER, mobjProposedEquip.Name, True)
            checkedItemList = mobjCompressionController.GenerateCoolingSystem_CheckedCompressorsList(BaseEquipmentType.AFTERCOOLER, mobjProposedEquip.Name, True)

            itemToutList = SanitizeToutForUncheckedStage(itemToutList, checkedItemList)

            ucProposedAftercoolerCompList.TemperatureUnit = tUnit
            ucProposedAftercoolerCompList.AllItems = itemToutList
            ucProposedAftercoolerCompList.DisabledItems = disabledItemList
            ucProposedAftercoolerCompList.CheckedItems = checkedItemList


        End If
        '--------------------------------------------
        mboolIsDisplayingInProposed = False
    End Sub

End Class
End Namespace
