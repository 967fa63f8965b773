' Fills, enables, clears and reads the base and proposed panels of the cooling-system form, and
' sends user edits back into the two models. Most methods come as a base and a proposed branch or
' twin, each touching its own controls and its own equipment object (mobjBaseEquip or
' mobjProposedEquip). While writing to controls, most raise that side's displaying flag, so
' SomethingChanged ignores the events those writes fire. A user edit flows through
' SomethingChanged, which parses the textboxes with ValidateEquipment, runs the direct/indirect
' check and passes a new CoolingSystem built from the edited equipment to the controller's
' UpdateEquipment. The result refreshes recalculate only while the form's tab is visible;
' otherwise they leave mboolMustBeRefresh set for a later pass.
Namespace Compression
Partial Class frmCoolingSystem
    Inherits GalviNor.Integration.Framework.BaseFramework.View.AUtilityEquipmentForm
    Implements ICompressionForm


    ''' <summary>
    ''' Fills the base oil-cooler compressor list from the base model (False argument). It does
    ''' nothing while mboolListIsHaveBeenChanged is set, so a pending list edit is not overwritten.
    ''' The temperature unit is looked up under COOLINGSYSTEM key 11 and falls back to Celsius when
    ''' the unit manager returns Nothing. Compressors that are not checked get their Tout replaced
    ''' by SanitizeToutForUncheckedStage before the control receives the dictionary.
    ''' </summary>
    Public Sub RefreshBaseOilcooler_CompressorsList()
        If mboolListIsHaveBeenChanged Then Return

        ' Raised for the whole refresh so that any control events from the assignments below that
        ' reach SomethingChanged are ignored. It is set even when there is no base equipment.
        mboolIsDisplayingInBase = True
        If Not mobjBaseEquip Is Nothing Then
            Dim tmpAllList As New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)
            Dim tmpDisabledList As New List(Of String)
            Dim tmpCheckedList As New List(Of String)
            Dim tAllUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, 11)
            If tAllUnit Is Nothing Then tAllUnit = Units.Temperature.Unit.Celsius

            tmpAllList = mobjCompressionController.GenerateCoolingSystem_AllCompressorsList(BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, False)
            tmpDisabledList = mobjCompressionController.GenerateCoolingSystem_DisabledCompressorsList(BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, mobjBaseEquip.Name, False)
            tmpCheckedList = mobjCompressionController.GenerateCoolingSystem_CheckedCompressorsList(BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, mobjBaseEquip.Name, False)
            tmpAllList = SanitizeToutForUncheckedStage(tmpAllList, tmpCheckedList)

            ' The unit is assigned before the items, and the disabled and checked lists follow
            ' AllItems, the same order used by all four list refreshes.
            ucBaseOilcoolerCompList.TemperatureUnit = tAllUnit
            ucBaseOilcoolerCompList.AllItems = tmpAllList
            ucBaseOilcoolerCompList.DisabledItems = tmpDisabledList
            ucBaseOilcoolerCompList.CheckedItems = tmpCheckedList

        End If
        mboolIsDisplayingInBase = False

    End Sub

    ''' <summary>
    ''' Proposed twin of the base oil-cooler refresh, with the same unit key 11 and Celsius
    ''' fallback. The generators get True so they read the proposed model, and the proposed
    ''' displaying flag guards the writes.
    ''' </summary>
    Public Sub RefreshProposedOilcooler_CompressorsList()
        If mboolListIsHaveBeenChanged Then Return

        mboolIsDisplayingInProposed = True
        If Not mobjProposedEquip Is Nothing Then
            Dim tmpAllList As New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)
            Dim tmpDisabledList As New List(Of String)
            Dim tmpCheckedList As New List(Of String)
            Dim tAllUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, 11)
            If tAllUnit Is Nothing Then tAllUnit = Units.Temperature.Unit.Celsius

            tmpAllList = mobjCompressionController.GenerateCoolingSystem_AllCompressorsList(BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, True)
            tmpDisabledList = mobjCompressionController.GenerateCoolingSystem_DisabledCompressorsList(BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, mobjProposedEquip.Name, True)
            tmpCheckedList = mobjCompressionController.GenerateCoolingSystem_CheckedCompressorsList(BaseFramework.BaseEquipmentType.OILCOOLERCOMPRESSEDAIR, mobjProposedEquip.Name, True)
            tmpAllList = SanitizeToutForUncheckedStage(tmpAllList, tmpCheckedList)
            ucProposedOilcoolerCompList.TemperatureUnit = tAllUnit
            ucProposedOilcoolerCompList.AllItems = tmpAllList
            ucProposedOilcoolerCompList.DisabledItems = tmpDisabledList
            ucProposedOilcoolerCompList.CheckedItems = tmpCheckedList

        End If
        mboolIsDisplayingInProposed = False
    End Sub

    ''' <summary>
    ''' Base intercooler version of the list refresh. It differs only in the INTERCOOLER equipment
    ''' type, the intercooler list control and unit key 9 for the temperature unit.
    ''' </summary>
    Public Sub RefreshBaseIntercooler_CompressorsList()
        If mboolListIsHaveBeenChanged Then Return

        mboolIsDisplayingInBase = True

        If Not mobjBaseEquip Is Nothing Then
            Dim tmpAllList As New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)
            Dim tmpDisabledList As New List(Of String)
            Dim tmpCheckedList As New List(Of String)
            Dim tAllUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, 9)
            If tAllUnit Is Nothing Then tAllUnit = Units.Temperature.Unit.Celsius

            tmpAllList = mobjCompressionController.GenerateCoolingSystem_AllCompressorsList(BaseFramework.BaseEquipmentType.INTERCOOLER, False)
            tmpDisabledList = mobjCompressionController.GenerateCoolingSystem_DisabledCompressorsList(BaseFramework.BaseEquipmentType.INTERCOOLER, mobjBaseEquip.Name, False)
            tmpCheckedList = mobjCompressionController.GenerateCoolingSystem_CheckedCompressorsList(BaseFramework.BaseEquipmentType.INTERCOOLER, mobjBaseEquip.Name, False)
            tmpAllList = SanitizeToutForUncheckedStage(tmpAllList, tmpCheckedList)

            ucBaseIntercoolerCompList.TemperatureUnit = tAllUnit
            ucBaseIntercoolerCompList.AllItems = tmpAllList
            ucBaseIntercoolerCompList.DisabledItems = tmpDisabledList
            ucBaseIntercoolerCompList.CheckedItems = tmpCheckedList
        End If

        mboolIsDisplayingInBase = False

    End Sub

    ''' <summary>
    ''' Proposed intercooler list refresh: INTERCOOLER type, unit key 9, proposed model (True) and
    ''' the proposed equipment's name.
    ''' </summary>
    Public Sub RefreshProposedIntercooler_CompressorsList()
        If mboolListIsHaveBeenChanged Then Return

        mboolIsDisplayingInProposed = True


        If Not mobjProposedEquip Is Nothing Then
            Dim tmpAllList As New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)
            Dim tmpDisabledList As New List(Of String)
            Dim tmpCheckedList As New List(Of String)

            Dim tAllUnit = mobjController.UnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COOLINGSYSTEM, 9)
            If tAllUnit Is Nothing Then tAllUnit = Units.Temperature.Unit.Celsius

            tmpAllList = mobjCompressionController.GenerateCoolingSystem_AllCompressorsList(BaseFramework.BaseEquipmentType.INTERCOOLER, True)
            tmpDisabledList = mobjCompressionController.GenerateCoolingSystem_DisabledCompressorsList(BaseFramework.BaseEquipmentType.INTERCOOLER, mobjProposedEquip.Name, True)
            tmpCheckedList = mobjCompressionController.GenerateCoolingSystem_CheckedCompressorsList(BaseFramework.BaseEquipmentType.INTERCOOLER, mobjProposedEquip.Name, True)
            tmpAllList = SanitizeToutForUncheckedStage(tmpAllList, tmpCheckedList)

            ucProposedIntercoolerCompList.TemperatureUnit = tAllUnit
            ucProposedIntercoolerCompList.AllItems = tmpAllList
            ucProposedIntercoolerCompList.DisabledItems = tmpDisabledList
            ucProposedIntercoolerCompList.CheckedItems = tmpCheckedList
        End If
        mboolIsDisplayingInProposed = False

    End Sub

    ''' <summary>
    ''' Loads the chosen model's heat-recovery stream names into that side's stream link and selects
    ''' the equipment's stored stream name. When that side has no equipment, it returns without
    ''' touching the control. Unlike the list refreshes, it raises no displaying flag.
    ''' </summary>
    Private Sub RefreshStreamList(ByVal IsProposed As Boolean)

        If IsProposed = False Then
            If mobjBaseEquip Is Nothing Then Exit Sub
            UcBaseStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(False)
            UcBaseStreamLink.StreamName = mobjBaseEquip.StreamName
        Else
            If mobjProposedEquip Is Nothing Then Exit Sub
            UcProposedStreamLink.StreamsList = mobjController.GenerateHeatRecoveryStreamsNames(True)
            UcProposedStreamLink.StreamName = mobjProposedEquip.StreamName
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables every editable control of one side. Only the proposed branch also
    ''' toggles cbDefineHxToBeReuse and cmdHxDefinition. The displaying flag is held during the
    ''' changes so that any resulting events reaching SomethingChanged are skipped.
    ''' </summary>
    Public Overrides Sub SetControlsEnableStatus(ByVal IsEnabled As Boolean, ByVal IsProposed As Boolean)
        If IsProposed = False Then
            mboolIsDisplayingInBase = True
            tbBaseCoolingType.Enabled = IsEnabled
            tbBaseCoolingWaterAirTemperature.Enabled = IsEnabled
            ucBaseIntercoolerCompList.Enabled = IsEnabled
            ucBaseAftercoolerCompList.Enabled = IsEnabled
            ucBaseOilcoolerCompList.Enabled = IsEnabled
            rbBaseDirectHeatRecovery.Enabled = IsEnabled
            rbBaseIndirectHeatRecovery.Enabled = IsEnabled
            tbBaseDeltaTHX.Enabled = IsEnabled
            tbBaseBuildingHeating.Enabled = IsEnabled
            tbBaseCombustionAir.Enabled = IsEnabled
            UcBaseStreamLink.Enabled = IsEnabled
            mboolIsDisplayingInBase = False
        Else
            mboolIsDisplayingInProposed = True
            tbProposedCoolingType.Enabled = IsEnabled
            tbProposedCoolingWaterAirTemperature.Enabled = IsEnabled
            ucProposedIntercoolerCompList.Enabled = IsEnabled
            ucProposedAftercoolerCompList.Enabled = IsEnabled
            ucProposedOilcoolerCompList.Enabled = IsEnabled
            rbProposedDirectHeatRecovery.Enabled = IsEnabled
            rbProposedIndirectHeatRecovery.Enabled = IsEnabled
            tbProposedDeltaTHX.Enabled = IsEnabled
            tbProposedBuildingHeating.Enabled = IsEnabled
            tbProposedCombustionAir.Enabled = IsEnabled
            UcProposedStreamLink.Enabled = IsEnabled
            cbDefineHxToBeReuse.Enabled = IsEnabled
            cmdHxDefinition.Enabled = IsEnabled
            mboolIsDisplayingInProposed = False
        End If


    End Sub
    ''' <summary>
    ''' Blanks one side: textboxes get empty strings, each compressor list gets a fresh empty
    ''' dictionary, and both heat-recovery radios are unchecked, so neither mode is selected
    ''' afterwards. Only AllItems is reset on the lists, and the stream link is left as it is. The
    ''' proposed branch also unchecks cbDefineHxToBeReuse.
    ''' </summary>
    Public Overrides Sub InitializeControls(ByVal IsProposed As Boolean)

        Dim tmpString As String = ""

        If IsProposed = False Then
            mboolIsDisplayingInBase = True
            tbBaseCoolingType.Text = tmpString
            tbBaseCoolingWaterAirTemperature.Text = tmpString

            ucBaseIntercoolerCompList.AllItems = New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)

            ucBaseAftercoolerCompList.AllItems = New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)

            ucBaseOilcoolerCompList.AllItems = New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)

            rbBaseDirectHeatRecovery.Checked = False
            rbBaseIndirectHeatRecovery.Checked = False
            tbBaseDeltaTHX.Text = tmpString
            tbBaseBuildingHeating.Text = tmpString
            tbBaseCombustionAir.Text = tmpString
            mboolIsDisplayingInBase = False

        Else
            mboolIsDisplayingInProposed = True
            tbProposedCoolingType.Text = tmpString
            tbProposedCoolingWaterAirTemperature.Text = tmpString

            ucProposedIntercoolerCompList.AllItems = New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)

            ucProposedAftercoolerCompList.AllItems = New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)

            ucProposedOilcoolerCompList.AllItems = New Dictionary(Of String, BaseFramework.StructCoolingSystemLink)

            rbProposedDirectHeatRecovery.Checked = False
            rbProposedIndirectHeatRecovery.Checked = False
            tbProposedDeltaTHX.Text = tmpString
            tbProposedBuildingHeating.Text = tmpString
            tbProposedCombustionAir.Text = tmpString
            cbDefineHxToBeReuse.Checked = False
            mboolIsDisplayingInProposed = False

        End If

    End Sub


    ''' <summary>
    ''' Sets Tout to Decimal.MaxValue for each entry whose key is not in CheckedList and leaves
    ''' checked entries as they are. For example, keys A, B and C with CheckedList {B} leave A and C
    ''' with a Tout of MaxValue. The passed dictionary is changed in place and the same instance is
    ''' returned. A Nothing List returns Nothing; CheckedList must not be Nothing whenever List has
    ''' entries.
    ''' </summary>
    Public Overloads Function SanitizeToutForUncheckedStage(ByVal List As Dictionary(Of String, BaseFramework.StructCoolingSystemLink), ByVal CheckedList As List(Of String)) As Dictionary(Of String, BaseFramework.StructCoolingSystemLink)

        If List Is Nothing Then Return Nothing

        ' Keys are gathered first because assigning List(eq) while enumerating List.Keys would
        ' change the dictionary mid-enumeration and make the For Each throw.
        Dim ToBeVoid As List(Of String) = New List(Of String)
        For Each pair As String In List.Keys
            If Not CheckedList.Contains(pair) Then
                ToBeVoid.Add(pair)
            End If
        Next

        For Each eq As String In ToBeVoid
            ' The entry is copied to a local, changed, and written back by key; the write-back is
            ' what stores the change when the entry type is a structure.
            Dim Tmp = List(eq)
            Tmp.Tout = New Units.Temperature(Decimal.MaxValue)
            List(eq) = Tmp
        Next

        Return List

    End Function

    ''' <summary>
    ''' Applies the base theme first, then extends it to FlowLayoutPanel4 and UcEquipmentBar1.
    ''' </summary>
    Public Overloads Sub ChangeRender(ByVal ColorTheme As GalviNor.Util.Form.ColorThemeType)
        MyBase.ChangeRender(ColorTheme)

        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.FlowLayoutPanel4, ColorTheme)
        GalviNor.Util.Form.ColorTheme.ApplyThemeTo(Me.UcEquipmentBar1, ColorTheme)
    End Sub

    Public Overrides Sub RefreshPotentialResults()

        If mobjController.MainController.IsTabbedDocumentVisible(Me.Name) = False Then
            mboolMustBeRefresh = True
            Exit Sub
        End If

        If Not mobjBaseEquip Is Nothing Then
            ' Each side is calculated by equipment name in its own model's room, and the result is
            ' stored on that side's equipment before any line is built.
            mobjBaseEquip.CoolingSystemResults = CType(mobjModelBase.Room.CalculateEquipment(mobjBaseEquip.Name, BaseFramework.BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
        End If
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.CoolingSystemResults = CType(mobjModelProposed.Room.CalculateEquipment(mobjProposedEquip.Name, BaseFramework.BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
        End If
        ' Each node comes from the results builder, given a fixed line id and this form's name;
        ' the ids are passed as they stand.
        LineEnergyAvailable.Node = mobjController.ResultsBuilder.BuildLine(30, Me.Name)
        LineInitialCompressedAirTemperature.Node = mobjController.ResultsBuilder.BuildLine(31, Me.Name)
        LineFinalCompressedAirTemperature.Node = mobjController.ResultsBuilder.BuildLine(32, Me.Name)
        LineInitialCoolingWaterAirTemperatureWithoutHR.Node = mobjController.ResultsBuilder.BuildLine(33, Me.Name)
        LineAirFlowRate.Node = mobjController.ResultsBuilder.BuildLine(34, Me.Name)
        LineInitialOilTemperature.Node = mobjController.ResultsBuilder.BuildLine(35, Me.Name)
        LineOilReturnTemperature.Node = mobjController.ResultsBuilder.BuildLine(36, Me.Name)
        LineOilFlowRate.Node = mobjController.ResultsBuilder.BuildLine(37, Me.Name)

        mboolMustBeRefresh = False
    End Sub

    Public Overrides Sub RefreshHeatRecoveryResults()

        If mobjController.MainController.IsTabbedDocumentVisible(Me.Name) = False Then
            mboolMustBeRefresh = True
            Exit Sub
        End If
        If Not mobjBaseEquip Is Nothing Then
            mobjBaseEquip.CoolingSystemResults = CType(mobjModelBase.Room.CalculateEquipment(mobjBaseEquip.Name, BaseFramework.BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
        End If
        If Not mobjProposedEquip Is Nothing Then
            mobjProposedEquip.CoolingSystemResults = CType(mobjModelProposed.Room.CalculateEquipment(mobjProposedEquip.Name, BaseFramework.BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
        End If
        LineHeatRecovered.Node = mobjController.ResultsBuilder.BuildLine(60, Me.Name)
        LineRemainingEnergyAvailable.Node = mobjController.ResultsBuilder.BuildLine(61, Me.Name)
        LineInletCoolingWaterAirTemperature.Node = mobjController.ResultsBuilder.BuildLine(62, Me.Name)
        LineOutletCoolingWaterAirTemperature.Node = mobjController.ResultsBuilder.BuildLine(63, Me.Name)
        LineCoolingWaterAirFlowRate.Node = mobjController.ResultsBuilder.BuildLine(64, Me.Name)
        LineStream.Node = mobjCompressionController.GenerateCoolingSystem_StreamLine(Me.Name)
        LineLMTDInHeatExchanger.Node = mobjController.ResultsBuilder.BuildLine(70, Me.Name)
        LineBypassFlowRate.Node = mobjController.ResultsBuilder.BuildLine(71, Me.Name)
        LineEquipmentNotRequired.Node = mobjController.ResultsBuilder.BuildLine(72, Me.Name)

        mboolMustBeRefresh = False

    End Sub
    ''' <summary>
    ''' Shared change handler: the sender's Tag, "base" or "proposed", picks the side, and senders
    ''' that are not controls or carry another Tag are ignored. An edit is processed only while that
    ''' side's displaying flag is False, which filters out events raised by the form's own writes.
    ''' </summary>
    Public Overrides Sub SomethingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is System.Windows.Forms.Control Then
            If TryCast(sender, System.Windows.Forms.Control).Tag = "base" Then
                ' A heat-recovery radio whose mode already matches the equipment's
                ' IsDirectHeatRecovery is skipped, so on a mode switch only the radio naming the
                ' new mode goes on. Because And evaluates both operands, mobjBaseEquip must exist
                ' whenever any base control raises this event.
                If sender.Equals(rbBaseDirectHeatRecovery) And mobjBaseEquip.IsDirectHeatRecovery = True Then Exit Sub
                If sender.Equals(rbBaseIndirectHeatRecovery) And mobjBaseEquip.IsDirectHeatRecovery = False Then Exit Sub
                If mboolIsDisplayingInBase = False Then
                    ' Marks the base side as being edited until the model update below has
                    ' finished.
                    mboolSomethingChangingInBase = True
                    ' When the direct radio fires, a default ΔT HX of 0 is written; for indirect,
                    ' 5 is written, formatted with the DeltaThx precision. The flag around the
                    ' write makes the textbox's own change event skip if it arrives here. The
                    ' default is written before ValidateEquipment so that it is parsed into
                    ' DeltaTHX in the same pass.
                    If sender.Equals(rbBaseDirectHeatRecovery) Then
                        mboolIsDisplayingInBase = True
                        tbBaseDeltaTHX.Text = GalviNor.Util.UtilModule.FormatNumber(0D, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                        mboolIsDisplayingInBase = False
                    ElseIf sender.Equals(rbBaseIndirectHeatRecovery) Then
                        mboolIsDisplayingInBase = True
                        tbBaseDeltaTHX.Text = GalviNor.Util.UtilModule.FormatNumber(5D, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                        mboolIsDisplayingInBase = False
                    End If

                    ' ValidateEquipment first copies the textbox values into mobjBaseEquip, and
                    ' the direct/indirect check then runs on that state. Only after both is a new
                    ' CoolingSystem built from the equipment and sent to UpdateEquipment for the
                    ' base model.
                    ValidateEquipment(False)
                    ValidateDirectIndirectHeatRecovery(False)
                    mobjController.UpdateEquipment(New CoolingSystem(mobjBaseEquip, True), mobjModelBase, True)
                    mboolSomethingChangingInBase = False
                End If
            ElseIf TryCast(sender, System.Windows.Forms.Control).Tag = "proposed" Then
                If sender.Equals(rbProposedDirectHeatRecovery) And mobjProposedEquip.IsDirectHeatRecovery = True Then Exit Sub
                If sender.Equals(rbProposedIndirectHeatRecovery) And mobjProposedEquip.IsDirectHeatRecovery = False Then Exit Sub
                If mboolIsDisplayingInProposed = False Then
                    mboolSomethingChangingInProposed = True
                    ' On each processed proposed edit, the checkbox state is copied into
                    ' UseNTUMethod before the update is sent.
                    mobjProposedEquip.UseNTUMethod = cbDefineHxToBeReuse.Checked
                    If sender.Equals(rbProposedDirectHeatRecovery) Then
                        mboolIsDisplayingInProposed = True
                        tbProposedDeltaTHX.Text = GalviNor.Util.UtilModule.FormatNumber(0D, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                        mboolIsDisplayingInProposed = False
                    ElseIf sender.Equals(rbProposedIndirectHeatRecovery) Then
                        mboolIsDisplayingInProposed = True
                        tbProposedDeltaTHX.Text = GalviNor.Util.UtilModule.FormatNumber(5D, CoolingSystem.GetDecimalPrecision(enumCoolingSystem.DeltaThx), Nothing)
                        mboolIsDisplayingInProposed = False
                    End If

                    ValidateEquipment(True)
                    ValidateDirectIndirectHeatRecovery(True)
                    mobjController.UpdateEquipment(New CoolingSystem(mobjProposedEquip, True), mobjModelProposed, True)
                    mboolSomethingChangingInProposed = False
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Colors one side's four validated textboxes. All four are first reset to VALID_FORECOLOR.
    ''' Then each error item whose Name matches, case-insensitively, this form's name joined with
    ''' resource string 900 (base) or 901 (proposed) turns the textbox for its PropertyID to
    ''' INVALID_FORECOLOR. Items for other forms, sides or properties leave the colors unchanged.
    ''' </summary>
    Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of BaseFramework.ValidationItem), ByVal IsProposed As Boolean)
        Dim ReverseStack As New Stack(Of BaseFramework.ValidationItem)
        Dim ValidationItem As New BaseFramework.ValidationItem
        If IsProposed = False Then
            tbBaseBuildingHeating.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            tbBaseCombustionAir.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            tbBaseDeltaTHX.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            tbBaseCoolingWaterAirTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR

            ' The stack is emptied so every item is inspected, and each popped item is pushed onto
            ' ReverseStack. Popping ReverseStack back restores the order: top-to-bottom X, Y, Z
            ' becomes Z, Y, X in ReverseStack, then X, Y, Z again in ErrorStack, so the caller's
            ' stack ends unchanged.
            Do While ErrorStack.Count > 0
                ValidationItem = ErrorStack.Pop
                ReverseStack.Push(ValidationItem)
                If ValidationItem.Name.ToLower = String.Concat(Me.Name, LanguageResources.ResourcesUtil.GetString(900, LanguageResources.LanguageSelection.Default)).ToLower Then

                    Select Case ValidationItem.PropertyID
                        Case enumCoolingSystem.BuildingHeating
                            tbBaseBuildingHeating.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case enumCoolingSystem.CombustionAir
                            tbBaseCombustionAir.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case enumCoolingSystem.DeltaThx
                            tbBaseDeltaTHX.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case enumCoolingSystem.CoolingWaterInletAirTemp
                            tbBaseCoolingWaterAirTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    End Select
                End If
            Loop

            Do While ReverseStack.Count > 0
                ErrorStack.Push(ReverseStack.Pop)
            Loop
        Else
            tbProposedBuildingHeating.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            tbProposedCombustionAir.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            tbProposedDeltaTHX.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR
            tbProposedCoolingWaterAirTemperature.ForeColor = GalviNor.Util.Constants.VALID_FORECOLOR

            Do While ErrorStack.Count > 0
                ValidationItem = ErrorStack.Pop
                ReverseStack.Push(ValidationItem)
                If ValidationItem.Name.ToLower = String.Concat(Me.Name, LanguageResources.ResourcesUtil.GetString(901, LanguageResources.LanguageSelection.Default)).ToLower Then
                    Select Case ValidationItem.PropertyID
                        Case enumCoolingSystem.BuildingHeating
                            tbProposedBuildingHeating.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case enumCoolingSystem.CombustionAir
                            tbProposedCombustionAir.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case enumCoolingSystem.DeltaThx
                            tbProposedDeltaTHX.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                        Case enumCoolingSystem.CoolingWaterInletAirTemp
                            tbProposedCoolingWaterAirTemperature.ForeColor = GalviNor.Util.Constants.INVALID_FORECOLOR
                    End Select

                End If
            Loop

            Do While ReverseStack.Count > 0
                ErrorStack.Push(ReverseStack.Pop)
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Reads one side's four numeric textboxes into its equipment. BuildingHeating and
    ''' CombustionAir are parsed directly into the equipment properties. The two temperatures are
    ''' wrapped in unit objects, using the units selected in UcCoolCoolingWaterAirTemperature and
    ''' UcCoolDeltaTHX for both sides; a failed parse stores a MaxValue object built without a unit.
    ''' It returns True on every path, so parse outcomes show only in the stored values.
    ''' </summary>
    Public Overrides Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        Dim tdecValue As Decimal = Decimal.MaxValue
        Dim tAirTemperatureUnit As Units.AUnit = UcCoolCoolingWaterAirTemperature.ComboBox1.SelectedItem
        Dim tDeltaTHXUnit As Units.AUnit = UcCoolDeltaTHX.ComboBox1.SelectedItem

        ' With no unit selected, Temperature falls back to Celsius for the air temperature and
        ' DeltaTemperature does the same for ΔT HX.
        If tAirTemperatureUnit Is Nothing Then tAirTemperatureUnit = Units.Temperature.Unit.Celsius
        If tDeltaTHXUnit Is Nothing Then tDeltaTHXUnit = Units.DeltaTemperature.Unit.Celsius

        If IsProposed = False Then
            ' Passing a property ByRef makes VB copy the parsed value back into it. On failure
            ' TryParse yields 0, which the next line replaces with MaxValue, so unparseable text
            ' such as "abc" ends as MaxValue rather than 0. Parsing uses the current culture.
            If Decimal.TryParse(tbBaseBuildingHeating.Text, mobjBaseEquip.BuildingHeating) = False Then
                mobjBaseEquip.BuildingHeating = Decimal.MaxValue
            End If

            If Decimal.TryParse(tbBaseCombustionAir.Text, mobjBaseEquip.CombustionAir) = False Then
                mobjBaseEquip.CombustionAir = Decimal.MaxValue
            End If

            ' tdecValue is shared by both temperatures but read only after a successful parse, so
            ' a value from an earlier parse never reaches the result.
            If Decimal.TryParse(tbBaseCoolingWaterAirTemperature.Text, tdecValue) = False Then
                mobjBaseEquip.CoolingWaterAirTemp = New Units.Temperature(Decimal.MaxValue)
            Else
                mobjBaseEquip.CoolingWaterAirTemp = New Units.Temperature(tdecValue, tAirTemperatureUnit)
            End If

            If Decimal.TryParse(tbBaseDeltaTHX.Text, tdecValue) = False Then
                mobjBaseEquip.DeltaTHX = New Units.DeltaTemperature(Decimal.MaxValue)
            Else
                mobjBaseEquip.DeltaTHX = New Units.DeltaTemperature(tdecValue, tDeltaTHXUnit)
            End If
        Else 'proposed
            If Decimal.TryParse(tbProposedBuildingHeating.Text, mobjProposedEquip.BuildingHeating) = False Then
                mobjProposedEquip.BuildingHeating = Decimal.MaxValue
            End If

            If Decimal.TryParse(tbProposedCombustionAir.Text, mobjProposedEquip.CombustionAir) = False Then
                mobjProposedEquip.CombustionAir = Decimal.MaxValue
            End If

            If Decimal.TryParse(tbProposedCoolingWaterAirTemperature.Text, tdecValue) = False Then
                mobjProposedEquip.CoolingWaterAirTemp = New Units.Temperature(Decimal.MaxValue)
            Else
                mobjProposedEquip.CoolingWaterAirTemp = New Units.Temperature(tdecValue, tAirTemperatureUnit)
            End If

            If Decimal.TryParse(tbProposedDeltaTHX.Text, tdecValue) = False Then
                mobjProposedEquip.DeltaTHX = New Units.DeltaTemperature(Decimal.MaxValue)
            Else
                mobjProposedEquip.DeltaTHX = New Units.DeltaTemperature(tdecValue, tDeltaTHXUnit)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Handles a new NTU calculator for the proposed side only. A Nothing calculator or missing
    ''' proposed equipment is ignored. Otherwise, a new NTUCalculator constructed from the received
    ''' one is stored on the equipment, and a new CoolingSystem goes to the proposed model without
    ''' passing through ValidateEquipment.
    ''' </summary>
    Private Sub NTUCalculatorChanged(ByVal NTUCalculator As HeatExchange.HeatExchanger.NTU.NTUCalculator)
        If NTUCalculator Is Nothing Then Exit Sub
        If mobjProposedEquip Is Nothing Then Exit Sub

        mobjProposedEquip.NTUCalculator = New Integration.Framework.HeatExchange.HeatExchanger.NTU.NTUCalculator(NTUCalculator)
        mobjController.UpdateEquipment(New CoolingSystem(mobjProposedEquip, True), mobjModelProposed, True)
    End Sub
End Class
End Namespace
