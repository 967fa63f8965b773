' Supplies the shared event delegate signatures, per-field display units for the results summary,
' and three cached UI pieces for the controller: a one-item toolbox, a radio box choosing
' heat-exchanger (existing plant) or stream-only analysis, and an import box. The flag
' mboolIsStreamOnly is the shared state that ties them together: it decides the radio buttons'
' states, which label the toolbox item carries, and which warning is shown on a mode switch. A
' mode switch that would drop existing data asks the user, may save and reset, then raises
' AnalasisTypeChanged and renames the toolbox item. Each widget is built once, kept in a field,
' and rebuilt only when Reinitialize is passed.
Imports System.Windows.Forms

Imports GalviNor.Util.Form
Imports GalviNor.Integration.LanguageResources

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Util.Collections

Namespace HeatExchange.PinchI

    Partial Public Class AnalyseGlobaleController
        Inherits AUIController
        Implements IComparer(Of ProcessStream)

#Region " Declaration "

        ''' <summary>
        ''' Signatures for the events this controller raises; AnalasisTypeChanged, raised below
        ''' after a mode switch, uses this one with the new mode.
        ''' </summary>
        Public Delegate Sub AnalasisTypeChangedEventHandler(ByVal NewType As AnalysisType.enumAnalysisType)
        Public Delegate Sub DeltaTUpdatedEventHandler(ByVal DeltaT As DeltaTemperature)
        Public Delegate Sub DeltaTValidatedEventHandler(ByVal ErrorStack As Stack(Of ValidationItem))
        ''' <summary>
        ''' Carries the whole diagnosis context in one call: the filter, the minimum approach, the
        ''' exchanger diagnoses, both ignore lists and the effluent flag.
        ''' </summary>
        Public Delegate Sub DiagnosisListUpdatedEventHandler(ByVal Filter As Parser.enumStreamDiagnosisFilter, ByVal DTMin As DeltaTemperature, ByVal HeatExchangers As List(Of AnalysisType.structExchangerDiagnosis), ByVal DiagnosisIgnoreList As List(Of String), ByVal EffluentIgnoreList As List(Of String), ByVal IncludeEffluent As Boolean)
        Public Delegate Sub ExchangerCommentChangedEventHandler(ByVal ExchangerName As String, ByVal Comment As String)
        Public Delegate Sub ExchangerValidatedEventHandler(ByVal ErrorStack As Stack(Of ValidationItem))
        Public Delegate Sub HeatExchangersUpdatedEventHandler(ByVal HeatExchangers As HeatExchangers, ByVal Streams As ProcessStreams)
        Public Delegate Sub IncludeEffluentChangedEventHandler(ByVal IncludeEffluent As Boolean)
        Public Delegate Sub ModuleInformationUpdatedEventHandler(ByVal UpdatingFormName As String)
        Public Delegate Sub StreamsUpdatedEventHandler(ByVal Streams As ProcessStreams)
        Public Delegate Sub UnmatchedStreamValidatedEventHandler(ByVal ErrorStack As Stack(Of ValidationItem))

        ' Main data

        'Summary Fields

        'Analysis and Import

#End Region

#Region "Summary Fields"
        ''' <summary>
        ''' Records the display unit a summary field should use, as a zero-valued measure in
        ''' marrResultsSummaryFieldsUnit; Nothing there means the field follows the main
        ''' controller's default unit. If Value matches neither the default unit nor the field's
        ''' unit type, the entry is left unchanged, and fields not listed in any Case are ignored.
        ''' </summary>
        Private Sub SetAnalysisResultsFieldUnit(ByVal Field As AnalysisType.enumAnalysisResults, ByVal Value As AUnit)
            Select Case Field
                Case AnalysisType.enumAnalysisResults.PinchTemperature,
                     AnalysisType.enumAnalysisResults.HotPinchTemperature,
                     AnalysisType.enumAnalysisResults.ColdPinchTemperature,
                     AnalysisType.enumAnalysisResults.MinimumTemperatureForHotUtilityUsage,
                     AnalysisType.enumAnalysisResults.MaximumTemperatureForColdUtilityUsage

                    ' The default is resolved from the main controller's current temperature
                    ' symbol each call, so a later change to the default is honoured. For example,
                    ' if Value equals that resolved unit the entry is cleared; a different
                    ' Temperature.Unit is stored as Temperature(0, Value).
                    Dim objBaseUnit As AUnit = UnitUtil.SymbolToUnit(CType(_MainController.DefaultUnitTemperature, AMeasure).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    If objBaseUnit.Equals(Value) Then
                        marrResultsSummaryFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is Temperature.Unit Then
                        marrResultsSummaryFieldsUnit(Field) = New Temperature(0, CType(Value, Temperature.Unit))
                    End If

                ' The minimum approach is a temperature difference, so it is compared against the
                ' default delta-temperature unit, not the absolute one.
                Case AnalysisType.enumAnalysisResults.MinimumTemperatureApproach

                    Dim objBaseUnit As AUnit = UnitUtil.SymbolToUnit(CType(_MainController.DefaultUnitDeltaTemperature, AMeasure).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    If objBaseUnit.Equals(Value) Then
                        marrResultsSummaryFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is DeltaTemperature.Unit Then
                        marrResultsSummaryFieldsUnit(Field) = New DeltaTemperature(0, CType(Value, DeltaTemperature.Unit))
                    End If

                ' Every energy-rate result shares the default heat-load unit and is stored as a
                ' zero HeatLoad.
                Case AnalysisType.enumAnalysisResults.MinimumUtilityConsumption,
                     AnalysisType.enumAnalysisResults.MinimumHotUtility,
                     AnalysisType.enumAnalysisResults.MinimumColdUtility,
                     AnalysisType.enumAnalysisResults.Penalty,
                     AnalysisType.enumAnalysisResults.ScopeIncludingEffluent,
                     AnalysisType.enumAnalysisResults.ScopeExcludingEffluent,
                     AnalysisType.enumAnalysisResults.HeatRecoveryPotentialFromEffluent,
                     AnalysisType.enumAnalysisResults.TotalHotStreamLoad,
                     AnalysisType.enumAnalysisResults.TotalColdStreamLoad,
                     AnalysisType.enumAnalysisResults.HotUtilityLoad,
                     AnalysisType.enumAnalysisResults.ColdUtilityLoad,
                     AnalysisType.enumAnalysisResults.NonRequiredEffluentHeat

                    Dim objBaseUnit As AUnit = UnitUtil.SymbolToUnit(CType(_MainController.DefaultUnitHeatLoad, AMeasure).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    If objBaseUnit.Equals(Value) Then
                        marrResultsSummaryFieldsUnit(Field) = Nothing
                    ElseIf TypeOf (Value) Is HeatLoad.Unit Then
                        marrResultsSummaryFieldsUnit(Field) = New HeatLoad(0, CType(Value, HeatLoad.Unit))
                    End If

            End Select
        End Sub

#End Region

#Region "Get Default Unit"
        ''' <summary>
        ''' Falls back to the Celsius symbol while no main controller is attached, so callers always
        ''' get a symbol.
        ''' </summary>
        Public Function GetDefaultTemperatureSymbol() As String
            If _MainController Is Nothing Then
                Return Temperature.Unit.Celsius.Symbol
            End If
            Return CType(_MainController.DefaultUnitTemperature, AMeasure).CurrentUnitSymbol
        End Function

        ''' <summary>
        ''' Falls back to the kilowatt symbol while no main controller is attached.
        ''' </summary>
        Public Function GetDefaultHeatLoadSymbol() As String
            If _MainController Is Nothing Then
                Return HeatLoad.Unit.KiloWatt.Symbol
            End If
            Return CType(_MainController.DefaultUnitHeatLoad, AMeasure).CurrentUnitSymbol
        End Function
#End Region

#Region " TreeView ToolBox Display "

        ''' <summary>
        ''' Returns an empty TreeView; nothing is added to it here.
        ''' </summary>
        Public Overrides Function InitializeControllerTree() As Control
            Dim objTreeView As New TreeView
            Return objTreeView
        End Function

        ''' <summary>
        ''' Intentionally a no-op for this controller.
        ''' </summary>
        Public Overrides Sub ShowControllerTreeItem(ItemName As String, ItemType As String, OpenBeside As Boolean)

        End Sub

#End Region

#Region "Toolbox"
        ''' <summary>
        ''' With Reinitialize, the old toolbox is unhooked from ToolBoxItem_Click and disposed
        ''' before it is dropped, so a discarded instance cannot still route clicks here. A cached
        ''' toolbox is refreshed and returned instead of rebuilt.
        ''' </summary>
        Public Overloads Overrides Function CreateControllerToolBox(Optional ByVal Reinitialize As Boolean = False) As ucToolBox
            If Reinitialize Then
                If mobjControllerToolBox IsNot Nothing Then
                    RemoveHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                    mobjControllerToolBox.Dispose()
                End If
                mobjControllerToolBox = Nothing
            End If

            If mobjControllerToolBox Is Nothing Then
                ' Needs _MainController for the colour theme, unlike the guarded builders below.
                mobjControllerToolBox = New ucToolBox(_MainController.ColorTheme)
                Dim arrToolBoxItems As New Dictionary(Of String, ucToolBox.ToolBoxItem)

                ' Only one entry is built, with the same image in both modes; its label is
                ' resource 7801 in heat-exchanger mode and 7182 in stream-only mode, the same pair
                ' that AnalysisBasedOn_Changed swaps with RenameItem.
                If Not mboolIsStreamOnly Then
                    arrToolBoxItems.Add(ResourcesUtil.GetString(7801), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.ANALYSEDATA, enumImageSize._32x32pixel), True))
                Else
                    arrToolBoxItems.Add(ResourcesUtil.GetString(7182), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.ANALYSEDATA, enumImageSize._32x32pixel), True))
                End If
                mobjControllerToolBox.Items = arrToolBoxItems

                AddHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                Return mobjControllerToolBox
            Else
                RefreshControllerToolBox()
                Return mobjControllerToolBox
            End If
        End Function

        ''' <summary>
        ''' If no toolbox exists yet, creation does the work; CreateControllerToolBox does not call
        ''' back here on a fresh build, so there is no loop. Otherwise whichever of the two mode
        ''' labels is present gets enabled and the control is repainted.
        ''' </summary>
        Public Overrides Sub RefreshControllerToolBox()
            If mobjControllerToolBox Is Nothing Then
                CreateControllerToolBox()
                Exit Sub
            End If

            If mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(7182)) Then
                mobjControllerToolBox.Items(ResourcesUtil.GetString(7182)).Enabled = True
            ElseIf mobjControllerToolBox.Items.ContainsKey(ResourcesUtil.GetString(7801)) Then
                mobjControllerToolBox.Items(ResourcesUtil.GetString(7801)).Enabled = True
            End If
            mobjControllerToolBox.Refresh()
        End Sub

        ''' <summary>
        ''' Both sides are lower-cased, so either mode's label opens the data form regardless of
        ''' case.
        ''' </summary>
        Public Overrides Sub ToolBoxItem_Click(ByVal ItemName As String)

            Select Case ItemName.ToLower
                Case ResourcesUtil.GetString(7182).ToLower,
                    ResourcesUtil.GetString(7801).ToLower

                    ShowDataForm(False)
            End Select
        End Sub

#End Region

#Region "Create Analysis Based On Radio Box"
        ''' <summary>
        ''' Returns Nothing when no main controller is attached, since the theme colours come from
        ''' it. The heat-exchanger button starts checked, and RefreshAnalysisBasedOnBox then aligns
        ''' both buttons with the current mode.
        ''' </summary>
        Public Function CreateAnalysisBasedOnBox(Optional ByVal Reinitialize As Boolean = False) As Control
            If _MainController Is Nothing Then Return Nothing
            If Reinitialize Then mobjAnalysisBasedOnBox = Nothing
            If mobjAnalysisBasedOnBox IsNot Nothing Then
                RefreshAnalysisBasedOnBox()
                Return mobjAnalysisBasedOnBox
            Else

                mobjAnalysisBasedOnBox = New FlowLayoutPanel()
                mobjAnalysisBasedOnBox.BackColor = System.Drawing.Color.Transparent
                CType(mobjAnalysisBasedOnBox, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown

                mrbHeatExchanger = New RadioButton()
                mrbHeatExchanger.Text = ResourcesUtil.GetString(30003)
                mrbHeatExchanger.AutoSize = True
                mrbHeatExchanger.Checked = True
                mrbHeatExchanger.ForeColor = GalviNor.Util.Form.ColorTheme.TreeView_ForeColor(_MainController.ColorTheme)
                mobjAnalysisBasedOnBox.Controls.Add(mrbHeatExchanger)

                mrbStreamOnly = New RadioButton()
                mrbStreamOnly.Text = ResourcesUtil.GetString(30004)
                mrbStreamOnly.AutoSize = True
                mrbStreamOnly.ForeColor = GalviNor.Util.Form.ColorTheme.TreeView_ForeColor(_MainController.ColorTheme)
                mobjAnalysisBasedOnBox.Controls.Add(mrbStreamOnly)

                ' Click is handled rather than CheckedChanged, so the programmatic Checked changes
                ' in RefreshAnalysisBasedOnBox do not re-enter the handler.
                AddHandler mrbHeatExchanger.Click, AddressOf AnalysisBasedOn_Changed
                AddHandler mrbStreamOnly.Click, AddressOf AnalysisBasedOn_Changed

                RefreshAnalysisBasedOnBox()

                Return mobjAnalysisBasedOnBox
            End If

        End Function

        ''' <summary>
        ''' Forces the buttons to match mboolIsStreamOnly, setting Checked only where it differs;
        ''' used after creation, after a cancelled switch and after a completed one.
        ''' </summary>
        Private Sub RefreshAnalysisBasedOnBox()
            If mobjAnalysisBasedOnBox Is Nothing Then
                CreateAnalysisBasedOnBox()
                Exit Sub
            End If

            If mboolIsStreamOnly Then
                If Not mrbStreamOnly.Checked Then mrbStreamOnly.Checked = True
                If mrbHeatExchanger.Checked Then mrbHeatExchanger.Checked = False
            Else
                If mrbStreamOnly.Checked Then mrbStreamOnly.Checked = False
                If Not mrbHeatExchanger.Checked Then mrbHeatExchanger.Checked = True
            End If
        End Sub

        ''' <summary>
        ''' The flag is flipped before the user is asked, so a Cancel must restore it and the
        ''' buttons, and it returns without raising the event or renaming the toolbox. A click on
        ''' the button that already matches the mode exits at once.
        ''' </summary>
        Private Sub AnalysisBasedOn_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)

            'Stream Only
            If mrbStreamOnly.Checked Then
                If mboolIsStreamOnly Then Exit Sub
                mboolIsStreamOnly = True

                ' Switching to stream-only only warns when heat exchangers exist; Yes saves
                ' through the main controller and then resets, No resets without saving.
                If mobjHeatExchangers.Count > 0 Then
                    Select Case ShowAnalysisBasedOnWarning(AnalysisType.enumAnalysisType.StreamOnly)
                        Case Windows.Forms.DialogResult.Yes
                            _MainController.SaveDialog()
                            ResetData()
                        Case Windows.Forms.DialogResult.No
                            ResetData()
                        Case Windows.Forms.DialogResult.Cancel
                            mboolIsStreamOnly = False
                            RefreshAnalysisBasedOnBox()
                            Exit Sub
                    End Select
                End If

                RaiseEvent AnalasisTypeChanged(AnalysisType.enumAnalysisType.StreamOnly)
            Else

                'Existing Plant
                If Not mboolIsStreamOnly Then Exit Sub
                mboolIsStreamOnly = False

                ' Switching back to existing plant warns when any streams exist, with the same
                ' Yes/No/Cancel handling as above.
                If mobjAllStreams.Count > 0 Then
                    Select Case ShowAnalysisBasedOnWarning(AnalysisType.enumAnalysisType.ExistingPlant)
                        Case Windows.Forms.DialogResult.Yes
                            _MainController.SaveDialog()
                            ResetData()
                        Case Windows.Forms.DialogResult.No
                            ResetData()
                        Case Windows.Forms.DialogResult.Cancel
                            mboolIsStreamOnly = True
                            RefreshAnalysisBasedOnBox()
                            Exit Sub
                    End Select
                End If
                RaiseEvent AnalasisTypeChanged(AnalysisType.enumAnalysisType.ExistingPlant)
            End If

            RefreshAnalysisBasedOnBox()
            RefreshTabName()

            ' Renames the single toolbox entry to the new mode's label; for example, after a
            ' switch to stream-only, the 7801 label becomes 7182, which is what
            ' RefreshControllerToolBox and ToolBoxItem_Click then look for.
            If mobjControllerToolBox IsNot Nothing Then
                Dim strOldName As String
                Dim strNewName As String
                If Not mboolIsStreamOnly Then
                    strOldName = ResourcesUtil.GetString(7182)
                    strNewName = ResourcesUtil.GetString(7801)
                Else
                    strOldName = ResourcesUtil.GetString(7801)
                    strNewName = ResourcesUtil.GetString(7182)
                End If
                mobjControllerToolBox.RenameItem(strOldName, strNewName)
            End If

        End Sub

        ''' <summary>
        ''' Shows a Yes/No/Cancel warning whose text depends on the mode being switched to.
        ''' </summary>
        Private Function ShowAnalysisBasedOnWarning(ByVal AnalysisType As AnalysisType.enumAnalysisType) As DialogResult
            Select Case AnalysisType

                Case PinchI.AnalysisType.enumAnalysisType.ExistingPlant
                    Return MessageBox.Show(ResourcesUtil.GetString(7806), ResourcesUtil.GetString(7807), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)

                Case PinchI.AnalysisType.enumAnalysisType.StreamOnly
                    Return MessageBox.Show(ResourcesUtil.GetString(7805), ResourcesUtil.GetString(7207), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
            End Select
        End Function

        ''' <summary>
        ''' Programmatic mode switch: it does nothing when already in the requested mode; otherwise
        ''' it checks the matching button and calls the handler directly, because setting Checked
        ''' does not raise Click. The radio buttons must already exist, so CreateAnalysisBasedOnBox
        ''' has to have run first.
        ''' </summary>
        Public Sub ChangeAnalysisBasedOn(ByVal AnalysisMode As AnalysisType.enumAnalysisType)
            Select Case AnalysisMode
                Case AnalysisType.enumAnalysisType.ExistingPlant
                    If Not mboolIsStreamOnly Then Exit Sub
                    mrbHeatExchanger.Checked = True

                Case AnalysisType.enumAnalysisType.StreamOnly
                    If mboolIsStreamOnly Then Exit Sub
                    mrbStreamOnly.Checked = True

            End Select

            ' The handler ignores sender, so Nothing is passed; it may still prompt, and a Cancel
            ' there reverts the switch.
            AnalysisBasedOn_Changed(Nothing, System.EventArgs.Empty)
        End Sub

#End Region

#Region "Create Import Box"
        ''' <summary>
        ''' Built once and returned as is afterwards; the two buttons need no refresh because they
        ''' do not depend on the analysis mode.
        ''' </summary>
        Public Function CreateImportBox(Optional ByVal Reinitialize As Boolean = False) As Control
            If Reinitialize Then mobjImportBox = Nothing
            If mobjImportBox IsNot Nothing Then Return mobjImportBox
            mobjImportBox = New FlowLayoutPanel()
            mobjImportBox.BackColor = System.Drawing.Color.Transparent
            CType(mobjImportBox, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown

            Dim objImportButton As RibbonStyle.RibbonMenuButton
            objImportButton = ButtonBuilder.CreateRibbonButton("", ResourcesUtil.GetString(30006), _MainController.ColorTheme)
            ' The first button starts the Excel import and the second starts extraction from the
            ' utility system.
            AddHandler objImportButton.Click, AddressOf ImportFromExcel
            mobjImportBox.Controls.Add(objImportButton)

            objImportButton = ButtonBuilder.CreateRibbonButton("", ResourcesUtil.GetString(30007), _MainController.ColorTheme)
            AddHandler objImportButton.Click, AddressOf ExtractDataFromUtilitySystem
            mobjImportBox.Controls.Add(objImportButton)

            Return mobjImportBox
        End Function
#End Region

    End Class
End Namespace
