' Runs the process heating and cooling diagnosis screen, which has a grid of existing heat
' exchangers, two curve panels and a results table setting the base case beside the remaining
' problem. The shared state lives in the AnalyseGlobaleController: the minimum approach
' temperature, the diagnosis filter, the include-effluent flag and the ignore list. The form
' writes user edits into the controller and redraws when the controller raises DeltaTUpdated,
' DeltaTValidated, IncludeEffluentChanged, DiagnosisListUpdated or ModuleInformationUpdated.
' RefreshForm rebuilds everything on Load, RefreshDiagnosisList fills the grid and
' RefreshDiagnosisResults fills the result lines. The mboolIsLoading flag mutes the form's own
' change handlers while it sets controls itself, so a refresh does not write its values back into
' the controller. The full-screen dialogs hold temporary grid or curve controls that are wired to
' the same handlers and partly unwired once the dialog closes.
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser

Namespace HeatExchange.PinchI
''' <summary>
''' The form implements IForm and IReportBuilderForm. The controller given to the constructor is
''' dereferenced from RefreshControlStatus onward, so it has to be set.
''' </summary>
Public Class frmStreamDiagnosis
	Implements IForm, IReportBuilderForm

#Region "Resources Ids"
	''' <summary>
	''' Ids passed to ResourcesUtil.GetString to get the localized captions for the form, its panels
	''' and the full-screen dialogs.
	''' </summary>
	Private Const STR_UNIT As Integer = 1201
	Private Const STR_BASE_CASE As Integer = 1202
	Private Const STR_RESULTS As Integer = 1229
	Private Const STR_HEAT_RECOVERED As Integer = 1803
	Private Const STR_MINIMUM_TEMP_APPROACH_TMIN As Integer = 3508
	Private Const STR_OK As Integer = 3604
	Private Const STR_MINIMUM_COLD_UTILITY As Integer = 7007
	Private Const STR_INCLUDE_UNMATCHED_UTILITY_WASTE_HEAT_AND_EFFLUENT As Integer = 7022
	Private Const STR_CURVES As Integer = 7138
	Private Const STR_REMAINING_PROBLEM_UPPER As Integer = 8000
	Private Const STR_DIAGNOSIS_OF_EXISTING_HEAT_EXCHANGERS As Integer = 8001
	Private Const STR_PROCESS_HEATING_COOLING_TITLE As Integer = 8019
#End Region

#Region "Class level variables"
	''' <summary>
	''' Assigned once in the constructor and read by nearly every method; it holds the state that
	''' the grid, curves and results all show.
	''' </summary>
	Private mobjController As AnalyseGlobaleController = Nothing
	''' <summary>
	''' Starts as True so that handlers reached while controls are built and wired return early. It
	''' is cleared at the end of the constructor, RefreshForm and the first part of UpdateDeltaT.
	''' </summary>
	Private mboolIsLoading As Boolean = True
	''' <summary>
	''' True only while ExchangerGrid_IgnoreListUpdated pushes a change through the controller.
	''' Controller_ModuleInformationUpdated checks it so that it does not run a full RefreshForm in
	''' the middle of that update.
	''' </summary>
	Private mboolHeatExchangerUpdating As Boolean = False
	''' <summary>
	''' Diagnosis rows last taken from the controller, either the checked exchangers in RefreshForm
	''' or the full list in ShowRemainingCurveGraph.
	''' </summary>
	Private marrDiagnosis As List(Of AnalysisType.structExchangerDiagnosis)
	Private mobjHighlightManager As GalviNor.Util.Form.HighlightManager
	Dim marrCache As New CachedValue(Of Object)
	''' <summary>
	''' Name this form publishes under in ValidateForm.
	''' </summary>
	Public Const FORM_NAME As String = "frmStreamDiagnosis"
#End Region

#Region "Events"
	''' <summary>
	''' The signature matches ExchangerGrid.SetHeatExchangersCollection, so the event can be wired
	''' straight to a grid instance.
	''' </summary>
	Delegate Sub UpdateDiagnosisExchangerListEventHandler(ByVal Filter As Parser.enumStreamDiagnosisFilter, ByVal DTMin As Units.DeltaTemperature, ByVal HeatExchangers As List(Of AnalysisType.structExchangerDiagnosis), ByVal DiagnosisIgnoreList As List(Of String), ByVal EffluentIgnoreList As List(Of String), ByVal IncludeEffluent As Boolean)
	''' <summary>
	''' RefreshDiagnosisList raises this with the same data it gives ExchangerGrid1, so a
	''' full-screen grid subscribed in ShowFullScreen_Exchanger shows the same rows.
	''' </summary>
	Event UpdateDiagnosisExchangerList As UpdateDiagnosisExchangerListEventHandler

#End Region

#Region "Initialization Functions"
	''' <summary>
	''' Default constructor
	''' </summary>
	''' <remarks></remarks>
    Public Sub New(ByVal Controller As AnalyseGlobaleController)
        MyBase.New()
        ' Set again before any control exists so that every handler fired during the setup below
        ' returns early.
        mboolIsLoading = True
        mobjController = Controller
        mobjHighlightManager = New Util.Form.HighlightManager
        InitializeComponent()
        ' RefreshControlStatus reads IsStreamOnly, so the controller has to be assigned first, and
        ' InitializeComponent has to have created the panels it hides or shows.
        RefreshControlStatus()
        ' These three styles make WinForms paint the form itself through a back buffer, which cuts
        ' flicker on redraw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        InitializeCboUnits()
        InitializeCombobox()
        GalviNor.Util.Form.DefaultBehavior.DefaultBehavior.InitializeForm(Me)
        ' Handlers are attached only after the unit combo is filled and the default form behaviour
        ' is applied, so that setup does not reach them.
        AddEventHandlers()
        Me.Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_PROCESS_HEATING_COOLING_TITLE)

        ' The theme comes from the main controller when a controller is given, otherwise the
        ' classic theme is used.
        If mobjController IsNot Nothing Then
            ChangeRender(mobjController.MainController.ColorTheme)
        Else
            ChangeRender(GalviNor.Util.Form.ColorThemeType.Classic)
        End If

        ' The grid gets its units, analysis mode, filter and approach temperature before any rows
        ' exist. The rows arrive in RefreshForm when the form loads.
        ExchangerGrid1.DefaultUnits = mobjController.DefaultUnits
        ExchangerGrid1.Mode = enumExchangerGridMode.Analysis
        ExchangerGrid1.FilterMode = mobjController.StreamDiagnosisFilter
        ExchangerGrid1.DTMin = mobjController.DeltaT

        Dim unitTemperature As Units.DeltaTemperature.Unit = mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature)
        ' Both curve panels get a fixed approach temperature range from 0 to 100 in Celsius, and
        ' each panel is given its own Clone of the bounds.
        Dim TMAX As Units.DeltaTemperature = New Units.DeltaTemperature(100, Units.DeltaTemperature.Unit.Celsius)
        Dim TMIN As Units.DeltaTemperature = New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius)

        ExchangerCurves1.Controller = mobjController
        ' The first panel opens on the composite curves of the base case.
        ExchangerCurves1.SelectedGraphic = Parser.CurveType.Composite
        ExchangerCurves1.CaseAnalysed = Parser.enumCaseAnalysed.BaseCase
		ExchangerCurves1.SetIncludeEffluent(mobjController.IncludeEffluent)
		ExchangerCurves1.DTMinimum = TMIN.Clone
		ExchangerCurves1.DTMaximum = TMAX.Clone
        ExchangerCurves2.Controller = mobjController
        ' The second panel opens on the grand composite curve of the base case.
        ExchangerCurves2.SelectedGraphic = Parser.CurveType.GrandComposite
        ExchangerCurves2.CaseAnalysed = Parser.enumCaseAnalysed.BaseCase
        ExchangerCurves2.SetIncludeEffluent(mobjController.IncludeEffluent)
		ExchangerCurves2.DTMinimum = TMIN.Clone
		ExchangerCurves2.DTMaximum = TMAX.Clone

		' When the controller's include-effluent flag changes, the grid, the result lines and both
		' curve panels are redrawn. RemoveEventHandlers detaches these four handlers.
		AddHandler mobjController.IncludeEffluentChanged, AddressOf RefreshDiagnosisList
		AddHandler mobjController.IncludeEffluentChanged, AddressOf RefreshDiagnosisResults
		AddHandler mobjController.IncludeEffluentChanged, AddressOf ExchangerCurves1.SetIncludeEffluent
		AddHandler mobjController.IncludeEffluentChanged, AddressOf ExchangerCurves2.SetIncludeEffluent

		' From here on, grid and text box events are forwarded to the controller.
		mboolIsLoading = False
	End Sub

	''' <summary>
	''' Initialize the controls within the user form
	''' </summary>
	''' <remarks></remarks>
	Private Sub InitializeCombobox()
	End Sub
	''' <summary>
	''' Fills the unit combo with delta temperature units, then locks the control so the user cannot
	''' change the unit txtDT is read in. RefreshForm and UpdateDeltaT unlock it briefly to show the
	''' controller's default unit.
	''' </summary>
	Private Sub InitializeCboUnits()
		Call UnitsHelper.FeedUnitsToComboBox(UcCoolDTMin.ComboBox1, Units.DeltaTemperature.Unit.BaseUnit, 1, Nothing)
		UcCoolDTMin.ReadOnly = True


	End Sub
	''' <summary>
	''' Grid events for details and comments go straight to controller methods, and the controller's
	''' DiagnosisListUpdated goes straight to the grid. The rest come through this form so it can
	''' check mboolIsLoading first.
	''' </summary>
	Private Sub AddEventHandlers() Implements IForm.AddEventHandlers
		AddHandler UcEquipmentBar1.ShowPdfReport, AddressOf ShowPdfReport
		AddHandler UcEquipmentBar1.Print, AddressOf PrintReport
		AddHandler ExchangerGrid1.IgnoreListUpdated, AddressOf ExchangerGrid_IgnoreListUpdated
		AddHandler ExchangerGrid1.RowDoubleClicked, AddressOf ExchangerGrid_RowDoubleClicked
		AddHandler ExchangerGrid1.FilterChanged, AddressOf FilterChanged
		AddHandler ExchangerGrid1.DTminChanged, AddressOf DTMinChanged
		AddHandler ExchangerGrid1.ShowExchangerDetails, AddressOf mobjController.ShowExchangerDetailsForm
		AddHandler ExchangerGrid1.ExchangerCommentChanged, AddressOf mobjController.UpdateExchangerComment
		AddHandler ExchangerCurves1.RenameContainerName, AddressOf RenameCurve1Panel
		AddHandler ExchangerCurves2.RenameContainerName, AddressOf RenameCurve2Panel
		AddHandler cbIncludeEffluent.CheckedChanged, AddressOf IncludeEffluentChanged
        AddHandler mobjController.ModuleInformationUpdated, AddressOf Controller_ModuleInformationUpdated
        AddHandler mobjController.DiagnosisListUpdated, AddressOf ExchangerGrid1.SetHeatExchangersCollection
		AddHandler mobjController.DeltaTUpdated, AddressOf UpdateDeltaT
		' DeltaTValidated has two subscribers: this form colours txtDT and the grid marks its own
		' field. UpdateInvalidTextbox is attached first and puts the error stack back as it found
		' it before the grid reads it.
		AddHandler mobjController.DeltaTValidated, AddressOf UpdateInvalidTextbox
		AddHandler mobjController.DeltaTValidated, AddressOf ExchangerGrid1.UpdateInvalidDeltaT
		AddHandler Me.Enter, AddressOf Form_Enter
		' txtDT commits its value when it loses focus (Validated) and when Enter is pressed,
		' through Key_Pressed.
		AddHandler txtDT.Validated, AddressOf DTMinChanged
		AddHandler txtDT.TextChanged, AddressOf Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
		AddHandler txtDT.KeyPress, AddressOf Key_Pressed
		AddHandler cmdOK.Click, AddressOf CloseForm
		AddHandler panelHeatExchangers.FullScreen, AddressOf ShowFullScreen_Exchanger
		AddHandler PanelCurve1.FullScreen, AddressOf ShowFullScreen_Curve1
		AddHandler PanelCurve2.FullScreen, AddressOf ShowFullScreen_Curve2

        ' Each result line reports a new unit through its own handler, which records the unit with
        ' SetEquipmentFieldUnit.
        AddHandler LinePinchTemperature.UnitChanged, AddressOf PinchTemperatureUnitChanged
        AddHandler LineMinimumUtilityConsumption.UnitChanged, AddressOf MinimumUtilityConsumptionUnitChanged
        AddHandler LineScopeExcludingEffluent.UnitChanged, AddressOf ScopeExcludingEffluentUnitChanged
        AddHandler LineScopeIncludingEffluent.UnitChanged, AddressOf ScopeIncludingEffluentUnitChanged
        AddHandler LineCurrentHeatRecovered.UnitChanged, AddressOf HeatRecoveredUnitChanged
        AddHandler LineHotUtilityLoad.UnitChanged, AddressOf HotUtilityLoadUnitChanged
        AddHandler LineColdUtilityLoad.UnitChanged, AddressOf ColdUtilityLoadUnitChanged
		AddHandler LineTotalHotStreamLoad.UnitChanged, AddressOf TotalHotStreamLoadUnitChanged
		AddHandler LineTotalColdStreamLoad.UnitChanged, AddressOf TotalColdStreamLoadUnitChanged
	End Sub

	''' <summary>
	''' Detaches the handlers on the grid and the curve panels only when those controls still exist,
	''' then detaches the controller and text box subscriptions.
	''' </summary>
	Private Sub RemoveEventHandlers() Implements IForm.RemoveEventHandlers
		If ExchangerGrid1 IsNot Nothing Then
			RemoveHandler ExchangerGrid1.IgnoreListUpdated, AddressOf ExchangerGrid_IgnoreListUpdated
			RemoveHandler ExchangerGrid1.RowDoubleClicked, AddressOf ExchangerGrid_RowDoubleClicked
			RemoveHandler ExchangerGrid1.FilterChanged, AddressOf FilterChanged
			RemoveHandler ExchangerGrid1.DTminChanged, AddressOf DTMinChanged
			RemoveHandler ExchangerGrid1.ShowExchangerDetails, AddressOf mobjController.ShowExchangerDetailsForm
			RemoveHandler ExchangerGrid1.ExchangerCommentChanged, AddressOf mobjController.UpdateExchangerComment
			RemoveHandler mobjController.DiagnosisListUpdated, AddressOf ExchangerGrid1.SetHeatExchangersCollection
			RemoveHandler mobjController.DeltaTValidated, AddressOf ExchangerGrid1.UpdateInvalidDeltaT
		End If
		If ExchangerCurves1 IsNot Nothing Then
			RemoveHandler ExchangerCurves1.RenameContainerName, AddressOf RenameCurve1Panel
			RemoveHandler mobjController.IncludeEffluentChanged, AddressOf ExchangerCurves1.SetIncludeEffluent
		End If
		If ExchangerCurves2 IsNot Nothing Then
			RemoveHandler ExchangerCurves2.RenameContainerName, AddressOf RenameCurve2Panel
			RemoveHandler mobjController.IncludeEffluentChanged, AddressOf ExchangerCurves2.SetIncludeEffluent
		End If
		RemoveHandler mobjController.ModuleInformationUpdated, AddressOf Controller_ModuleInformationUpdated
		RemoveHandler mobjController.IncludeEffluentChanged, AddressOf RefreshDiagnosisList
		RemoveHandler mobjController.IncludeEffluentChanged, AddressOf RefreshDiagnosisResults
        RemoveHandler mobjController.DeltaTUpdated, AddressOf UpdateDeltaT
        RemoveHandler mobjController.DeltaTValidated, AddressOf UpdateInvalidTextbox
        RemoveHandler Me.Enter, AddressOf Form_Enter
        RemoveHandler txtDT.Validated, AddressOf DTMinChanged
		RemoveHandler txtDT.TextChanged, AddressOf Util.Form.DefaultBehavior.DefaultBehavior.Textbox_TextChanged
		RemoveHandler txtDT.KeyPress, AddressOf Key_Pressed
		RemoveHandler cmdOK.Click, AddressOf CloseForm
	End Sub

	''' <summary>
	''' Refresh the entire form
	''' </summary>
	''' <remarks></remarks>
	Public Sub RefreshForm() Implements IForm.RefreshForm
		' Controller events can still reach this method after the form is disposed, so it stops
		' early in that case.
		If Me.IsDisposed Then Return
		' While this flag is set, filling the grid, txtDT and the checkbox does not send those
		' values back to the controller.
		mboolIsLoading = True
		ExchangerGrid1.ClearList()
		' Keeps the checked exchangers from the controller in marrDiagnosis before the grid is
		' filled.
		marrDiagnosis = mobjController.GenerateDiagnosisCheckedExchangers()
		ExchangerGrid1.EnableDTMin(mobjController.GlobalDeltaT)
		RefreshDiagnosisList()
		RefreshDiagnosisResults()

		' The locked unit control is opened just long enough to show the default delta temperature
		' symbol and select that unit. DTMinChanged later reads this selection to parse txtDT.
		UcCoolDTMin.ReadOnly = False
		UcCoolDTMin.Button.Text = mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature).Symbol
		UcCoolDTMin.ComboBox1.SelectedItem = mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature)
		UcCoolDTMin.ReadOnly = True

		' Shows the controller's approach temperature in the default unit with one decimal. For
		' example, 10 °C with Celsius as the default shows as "10.0" under a culture that uses a
		' point.
		txtDT.Text = FormatNumber(mobjController.DeltaT.Value(mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature)), 1)

		' Setting Checked raises CheckedChanged, but IncludeEffluentChanged returns at once
		' because mboolIsLoading is still True.
		cbIncludeEffluent.Checked = mobjController.IncludeEffluent
		RefreshControlStatus()

		UpdateFormLabels()
		mboolIsLoading = False
	End Sub
	''' <summary>
	''' Gets the remaining exchangers for the current filter, the user ignore list and the effluent
	''' ignore list from the controller, and passes all of them with the approach temperature and
	''' effluent flag to the embedded grid. It also raises UpdateDiagnosisExchangerList with the
	''' same values for any open full-screen grid.
	''' </summary>
	Private Sub RefreshDiagnosisList()
		If ExchangerGrid1 Is Nothing Then Return
		Me.Cursor = Cursors.WaitCursor
        Dim DiagnosisExchangers As List(Of AnalysisType.structExchangerDiagnosis) = mobjController.GenerateDiagnosisExchangersRemaining(mobjController.StreamDiagnosisFilter)
        Dim ignoreListDiagnosis As List(Of String) = mobjController.DiagnosisIgnoreList
        Dim ignoreListEffluent As List(Of String) = mobjController.GenerateIgnoreListEffluentExchangers()
        ExchangerGrid1.SetHeatExchangersCollection(mobjController.StreamDiagnosisFilter, mobjController.DeltaT, DiagnosisExchangers, ignoreListDiagnosis, ignoreListEffluent, mobjController.IncludeEffluent)
		RaiseEvent UpdateDiagnosisExchangerList(mobjController.StreamDiagnosisFilter, mobjController.DeltaT, DiagnosisExchangers, ignoreListDiagnosis, ignoreListEffluent, mobjController.IncludeEffluent)
		Me.Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Works out the base-case and remaining-problem results once, then gives both to every
	''' Generate…Line call. Each line therefore shows the two cases under the Base case and
	''' Remaining problem columns set in UpdateFormLabels. Lines hidden in stream-only mode are
	''' filled as well.
	''' </summary>
	Private Sub RefreshDiagnosisResults()
		Me.Cursor = Cursors.WaitCursor
		Dim BaseCaseDiagnosisResults As DiagnosisResults = mobjController.CalculateBaseDiagnosisResults
		Dim RemainingDiagnosisResults As DiagnosisResults = mobjController.CalculateRemainingDiagnosisResults

		LinePinchTemperature.Node = mobjController.GeneratePinchTemperatureLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults, False)
		LineMinimumUtilityConsumption.Node = mobjController.GenerateMinimumUtilityConsumptionLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)
		LineScopeIncludingEffluent.Node = mobjController.GenerateScopeIncludingEffluentLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)
		LineScopeExcludingEffluent.Node = mobjController.GenerateScopeExcludingEffluentLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)
		LineCurrentHeatRecovered.Node = mobjController.GenerateCurrentHeatRecoveredLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)
		LineHotUtilityLoad.Node = mobjController.GenerateHotUtilityLoadLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)
		LineColdUtilityLoad.Node = mobjController.GenerateColdUtilityLoadLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)
		LineTotalHotStreamLoad.Node = mobjController.GenerateTotalHotStreamLoadLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)
		LineTotalColdStreamLoad.Node = mobjController.GenerateTotalColdStreamLoadLine(BaseCaseDiagnosisResults, RemainingDiagnosisResults)

		Me.Cursor = Cursors.Default
	End Sub
#End Region

#Region "Form Override"
	''' <summary>
	''' The form is fully loaded
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub frmStreamDiagnosis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loading the data is left until Load, so it runs after construction, handler wiring and
        ' theming are complete.
        RefreshForm()
    End Sub
#End Region

#Region "Delta T functions"
	''' <summary>
	''' Update the minimum temperature approach shown on the form
	''' </summary>
	''' <param name="DeltaT"></param>
	''' <remarks></remarks>
	Private Sub UpdateDeltaT(ByVal DeltaT As Units.DeltaTemperature)
		' Handles the controller's DeltaTUpdated. It stops early if the form has been disposed,
		' since the controller can outlive it.
		If Me.IsDisposed Then Return
		Me.Cursor = Cursors.WaitCursor
		mboolIsLoading = True
		' The grid is reassigned only when its value differs. Any DTminChanged event it raises
		' meanwhile is ignored because mboolIsLoading is True.
		If Not ExchangerGrid1.DTMin.Equals(DeltaT) Then ExchangerGrid1.DTMin = DeltaT

		UcCoolDTMin.ReadOnly = False
		UcCoolDTMin.Button.Text = mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature).Symbol
		UcCoolDTMin.ComboBox1.SelectedItem = mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature)
		UcCoolDTMin.ReadOnly = True

		txtDT.Text = FormatNumber(mobjController.DeltaT.Value(mobjController.DefaultUnits(Units.enumUnitType.DeltaTemperature)), 1)
		' The flag is cleared before the refreshes, which read the controller and do not set any
		' input controls.
		mboolIsLoading = False

		RefreshDiagnosisList()
		' The controller's exchanger data is recalculated only when at least one curve panel shows
		' the remaining problem. When both panels show the base case, this step is skipped.
		If ExchangerCurves1.CaseAnalysed = Parser.enumCaseAnalysed.RemainingProblem Or ExchangerCurves2.CaseAnalysed = Parser.enumCaseAnalysed.RemainingProblem Then mobjController.UpdateDataExchangerList()
		RefreshDiagnosisResults()
		Me.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Show the minimum temperature approach textbox as invalid when the validation fails
	''' </summary>
	''' <param name="ErrorStack"></param>
	''' <remarks></remarks>
	Private Sub UpdateInvalidTextbox(ByVal ErrorStack As Stack(Of ValidationItem))
		' Resets txtDT to the valid colour, then checks every item for the name "Process Heating
		' and Cooling" with PropertyID 1 and colours the text invalid on a match. Items are popped
		' into TempStack and pushed back, so the caller's stack keeps its order. For example,
		' top-to-bottom A,B,C becomes C,B,A in TempStack and returns to A,B,C.
		Dim TempStack As New Stack(Of ValidationItem)
		Dim objItem As ValidationItem = Nothing

		txtDT.ForeColor = Util.Constants.VALID_FORECOLOR
		While ErrorStack.Count > 0
			objItem = ErrorStack.Pop()
			TempStack.Push(objItem)
			If objItem.Name = "Process Heating and Cooling" Then
				Select Case objItem.PropertyID
					Case 1
						txtDT.ForeColor = Util.Constants.INVALID_FORECOLOR
				End Select
			End If
		End While
		While TempStack.Count > 0
			ErrorStack.Push(TempStack.Pop())
		End While
	End Sub
#End Region

#Region "Child forms open functions"
	''' <summary>
	''' Show the selected row details on the exchanger details
	''' </summary>
	''' <param name="Exchanger">Exchanger selected in the datagrid</param>
	''' <remarks></remarks>
	Private Sub ExchangerGrid_RowDoubleClicked(ByVal Exchanger As HeatExchanger.structExchanger)
		' Opens the details form modally for the exchanger by its name, and blocks until that form
		' closes.
		Dim frmNewDetails As New frmDetails(mobjController, Exchanger.ExchangerName)
		frmNewDetails.ShowDialog()
	End Sub

#End Region

#Region "Grid Modified function"
	''' <summary>
	''' Updates the ignore list with the Heat exchangers which have been diagnosed
	''' </summary>
	''' <remarks></remarks>
	Private Sub ExchangerGrid_IgnoreListUpdated(ByVal Names As List(Of String), ByVal IsSelected As Boolean)
		' Ignored while loading, so filling the grid cannot change the ignore list. A selected
		' name is taken out of DiagnosisIgnoreList and a deselected name is added, and the
		' Contains checks stop duplicates: deselecting "E1" twice leaves one entry.
		If mboolIsLoading Then Return
		' Set before the controller is touched, so a ModuleInformationUpdated raised during this
		' update does not start a RefreshForm.
		mboolHeatExchangerUpdating = True
		For Each objExchangerName As String In Names
			If IsSelected Then
				If mobjController.DiagnosisIgnoreList.Contains(objExchangerName) Then mobjController.DiagnosisIgnoreList.Remove(objExchangerName)
			Else
				If mobjController.DiagnosisIgnoreList.Contains(objExchangerName) = False Then mobjController.DiagnosisIgnoreList.Add(objExchangerName)
			End If
		Next

		' Results and list are recomputed from the updated ignore list. The exchanger data is then
		' recalculated before both curve panels redraw from it.
		RefreshDiagnosisResults()
		RefreshDiagnosisList()

		mobjController.UpdateDataExchangerList()
		ExchangerCurves1.RefreshForm()
		ExchangerCurves2.RefreshForm()
		mboolHeatExchangerUpdating = False
	End Sub

#End Region

#Region "Refresh the form"
	''' <summary>
	''' Update the controls status
	''' </summary>
	''' <remarks></remarks>
	Private Sub RefreshControlStatus()
		' In stream-only mode the exchanger grid and the exchanger-based result lines are hidden
		' and the approach temperature panel is shown, and the reverse otherwise. This runs in the
		' constructor and on every RefreshForm.
		If mobjController.IsStreamOnly Then
			panelHeatExchangers.Visible = False
			LineCurrentHeatRecovered.Visible = False
			LineHotUtilityLoad.Visible = False
			LineColdUtilityLoad.Visible = False
			LineScopeExcludingEffluent.Visible = False
			LineScopeIncludingEffluent.Visible = False
			PanelMinimumTemperatureApproach.Visible = True
		Else
			panelHeatExchangers.Visible = True
			LineCurrentHeatRecovered.Visible = True
			LineHotUtilityLoad.Visible = True
			LineColdUtilityLoad.Visible = True
			LineScopeExcludingEffluent.Visible = True
			LineScopeIncludingEffluent.Visible = True
			PanelMinimumTemperatureApproach.Visible = False
		End If
	End Sub
	''' <summary>
	''' Update the labels on the form
	''' </summary>
	''' <remarks></remarks>
	Private Sub UpdateFormLabels()
		' Captions are read again from the resource strings on every RefreshForm.
		Me.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_PROCESS_HEATING_COOLING_TITLE)
		UcEquipmentBar1.Title = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_PROCESS_HEATING_COOLING_TITLE)
		lbDTMin.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_TMIN)
        panelHeatExchangers.HeaderTitle = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAGNOSIS_OF_EXISTING_HEAT_EXCHANGERS)
		UcCollapsiblePanel1.HeaderTitle = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_RESULTS)
		' The three column headers line up with the unit, base case and remaining problem values
		' on each result line.
		UcCollapsiblePanel1.HeaderCol1 = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_UNIT)
		UcCollapsiblePanel1.HeaderCol2 = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_BASE_CASE)
		UcCollapsiblePanel1.HeaderCol3 = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_REMAINING_PROBLEM_UPPER)
		cbIncludeEffluent.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_INCLUDE_UNMATCHED_UTILITY_WASTE_HEAT_AND_EFFLUENT)
		cmdOK.Text = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_OK)
	End Sub
#End Region

#Region "Validate form"
	''' <summary>
	''' Validate all value on this form
	''' </summary>
	''' <remarks></remarks>
	Public Sub ValidateForm()
		' Announces an update to the controller under this form's name.
		mobjController.PublishUpdate(Me.FORM_NAME)
	End Sub
	''' <summary>
	''' Calculate the heat exchanger diagnosis results
	''' </summary>
	''' <remarks></remarks>
	Private Sub Controller_ModuleInformationUpdated(ByVal UpdatingFormName As String)
		' Skipped while this form's own ignore-list update is in progress. Otherwise every module
		' update rebuilds the whole form, and the name of the updating form is not checked.
		If mboolHeatExchangerUpdating Then Return
		If mobjController.IsStreamOnly Then
		End If
		RefreshForm()
	End Sub

#End Region

#Region "Chane render"
	''' <summary>
	''' Public so the theme can be changed after construction. It sets the form's own colours,
	''' themes the layout panel and equipment bar, then updates the back colours of the form's
	''' controls.
	''' </summary>
	Public Sub ChangeRender(ByVal ColorTheme As Util.Form.ColorThemeType)
        BackColor = Util.Form.ColorTheme.WindowColor(ColorTheme)
		ForeColor = Util.Form.ColorTheme.ForeColor(ColorTheme)
		Util.Form.ColorTheme.ApplyThemeTo(FlowLayoutPanel1, ColorTheme)
		Util.Form.ColorTheme.ApplyThemeTo(UcEquipmentBar1, ColorTheme)
		Util.Form.ColorTheme.RefreshControlBackColor(Me, ColorTheme)
    End Sub
#End Region

#Region "Show the graphic"
	''' <summary>
	''' Show the composite list
	''' </summary>
	''' <remarks></remarks>
	Public Sub ShowRemainingCurveGraph()
		' Publishes the form's state and recalculates the exchanger data first, so the diagnosis
		' reads current values.
		ValidateForm()

		Dim objStream As Stream.ProcessStream = Nothing
		Dim objShownStreams As New Stream.ProcessStreams

		Call mobjController.UpdateDataExchangerList()     ''Refresh all calculation values

		' Uses the All filter whatever the grid shows, so every exchanger is considered.
		marrDiagnosis = mobjController.CalculateDiagnosis(Parser.enumStreamDiagnosisFilter.All)

		''generate the list of all streams in the remaining problem
		For Each objExchanger As AnalysisType.structExchangerDiagnosis In marrDiagnosis
			''Add the hot stream and the cold stream
			If objExchanger.IsChecked Then
				' Each checked exchanger adds its hot and cold streams, looked up by exchanger
				' name and stream name. A stream that is not found is skipped.
				objStream = mobjController.AllStreams.Find(objExchanger.Name, objExchanger.HotStreamName)
				If objStream IsNot Nothing Then objShownStreams.Add(objStream)
				objStream = mobjController.AllStreams.Find(objExchanger.Name, objExchanger.ColdStreamName)
				If objStream IsNot Nothing Then objShownStreams.Add(objStream)
			End If
		Next
	End Sub
#End Region

#Region "Diagnosis option changed function"
	''' <summary>
	''' A control in modified, save the form values 
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub SomethingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Called from Key_Pressed when Enter is pressed in a control other than txtDT. It clears
		' the grid and publishes before recomputing the results and the list.
		If mboolIsLoading Then Return
		ExchangerGrid1.ClearList()
		ValidateForm()
		RefreshDiagnosisResults()
		RefreshDiagnosisList()
	End Sub
	''' <summary>
	''' Stores the grid's filter in the controller, where RefreshDiagnosisList and the full-screen
	''' grid read it back.
	''' </summary>
	Private Sub FilterChanged(ByVal Filter As Parser.enumStreamDiagnosisFilter)
		mobjController.StreamDiagnosisFilter = Filter
	End Sub
	''' <summary>
	''' Overload for the grid's DTminChanged. It only writes the controller, and this form redraws
	''' from the controller's DeltaTUpdated in UpdateDeltaT.
	''' </summary>
	Private Sub DTMinChanged(ByVal DTMin As Units.DeltaTemperature)
		If mboolIsLoading Then Return
		mobjController.DeltaT = DTMin
	End Sub
	''' <summary>
	''' Overload for txtDT. It parses the text in the unit chosen in the locked combo, with Celsius
	''' if none is chosen, so "12.5" becomes 12.5 °C. Text that fails to parse, such as an empty
	''' box, produces a DeltaTemperature of Decimal.MaxValue from the single-argument constructor.
	''' </summary>
	Private Sub DTMinChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If mboolIsLoading Then Return
		Dim objUnit As Units.AUnit = CType(UcCoolDTMin.ComboBox1.SelectedItem, Units.AUnit)
		If objUnit Is Nothing Then objUnit = Units.DeltaTemperature.Unit.Celsius
		Dim DeltaT As Decimal
		If Decimal.TryParse(txtDT.Text, DeltaT) Then
			mobjController.DeltaT = New Units.DeltaTemperature(DeltaT, CType(objUnit, Units.DeltaTemperature.Unit))
		Else
			mobjController.DeltaT = New Units.DeltaTemperature(Decimal.MaxValue)
		End If

	End Sub
	''' <summary>
	''' Show or hide the effluent labels
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub IncludeEffluentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Only writes the checkbox state. The redraw comes from the controller's
		' IncludeEffluentChanged handlers attached in the constructor.
		If mboolIsLoading Then Return
		mobjController.IncludeEffluent = cbIncludeEffluent.Checked
	End Sub

	''' <summary>
	''' Show full screen heat exchanger datagrid
	''' </summary>
	''' <remarks></remarks>
	Private Sub ShowFullScreen_Exchanger()
		' Builds a new grid with the same handlers as ExchangerGrid1, so edits made in the dialog
		' follow the same paths.
		Dim objGrid As New ExchangerGrid
		AddHandler objGrid.IgnoreListUpdated, AddressOf ExchangerGrid_IgnoreListUpdated
		AddHandler objGrid.RowDoubleClicked, AddressOf ExchangerGrid_RowDoubleClicked
		AddHandler objGrid.ShowExchangerDetails, AddressOf mobjController.ShowExchangerDetailsForm
		AddHandler objGrid.FilterChanged, AddressOf FilterChanged
		AddHandler objGrid.DTminChanged, AddressOf DTMinChanged
		AddHandler objGrid.ExchangerCommentChanged, AddressOf mobjController.UpdateExchangerComment
		' The new grid is fed both by the controller and by this form's
		' UpdateDiagnosisExchangerList, so refreshes reach it as they reach ExchangerGrid1.
		AddHandler mobjController.DiagnosisListUpdated, AddressOf objGrid.SetHeatExchangersCollection
		AddHandler UpdateDiagnosisExchangerList, AddressOf objGrid.SetHeatExchangersCollection
		objGrid.Mode = enumExchangerGridMode.Analysis
		objGrid.FilterMode = mobjController.StreamDiagnosisFilter
		objGrid.DTMin = mobjController.DeltaT

		Dim frmDialog As Form = New Integration.Framework.BaseFramework.CustomControl.FinishDialogBox(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAGNOSIS_OF_EXISTING_HEAT_EXCHANGERS), objGrid, mobjController.MainController.ColorTheme, False)

		' Units are set before the list is cleared and loaded, and the data comes from the same
		' controller calls RefreshDiagnosisList uses.
		objGrid.DefaultUnits = mobjController.DefaultUnits
		objGrid.ClearList()
		objGrid.SetHeatExchangersCollection(mobjController.StreamDiagnosisFilter, mobjController.DeltaT, mobjController.GenerateDiagnosisExchangersRemaining(mobjController.StreamDiagnosisFilter), mobjController.DiagnosisIgnoreList, mobjController.GenerateIgnoreListEffluentExchangers(), mobjController.IncludeEffluent)

		' ShowDialog blocks, and the two data-feed subscriptions are removed after it so later
		' refreshes no longer reach the closed grid.
		frmDialog.ShowDialog()
		RemoveHandler mobjController.DiagnosisListUpdated, AddressOf objGrid.SetHeatExchangersCollection
		RemoveHandler UpdateDiagnosisExchangerList, AddressOf objGrid.SetHeatExchangersCollection
	End Sub


	''' <summary>
	''' Show full screen curves of the first panel
	''' </summary>
	''' <remarks></remarks>
	Private Sub ShowFullScreen_Curve1()
		' Copies the first panel's graphic, analysed case, range, steps and effluent flag into a
		' new full-screen curves control so the dialog opens on the same view. Changes made in the
		' dialog are not copied back.
		Dim objCurve As New ExchangerCurves(mobjController, enumScreenSize.FullScreen)
		Dim frmDialog As Form = New Integration.Framework.BaseFramework.CustomControl.FinishDialogBox(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_CURVES), objCurve, mobjController.MainController.ColorTheme, False)
		' While the dialog is open, a rename from the curves control retitles the dialog window.
		AddHandler objCurve.RenameContainerName, AddressOf CType(frmDialog, Integration.Framework.BaseFramework.CustomControl.FinishDialogBox).RenameForm

		objCurve.SelectedGraphic = ExchangerCurves1.SelectedGraphic
		objCurve.CaseAnalysed = ExchangerCurves1.CaseAnalysed
		objCurve.DTMinimum = ExchangerCurves1.DTMinimum.Clone
		objCurve.DTMaximum = ExchangerCurves1.DTMaximum.Clone
		objCurve.DTSteps = ExchangerCurves1.DTSteps.Clone
		objCurve.SetIncludeEffluent(ExchangerCurves1.GetIncludeEffluent())

		' After the modal dialog closes, the rename handler is detached and the dialog is
		' disposed.
		frmDialog.ShowDialog()
		RemoveHandler objCurve.RenameContainerName, AddressOf CType(frmDialog, Integration.Framework.BaseFramework.CustomControl.FinishDialogBox).RenameForm
		frmDialog.Dispose()
		objCurve = Nothing
	End Sub


	''' <summary>
	''' Show full screen curves of the second panel
	''' </summary>
	''' <remarks></remarks>
	Private Sub ShowFullScreen_Curve2()
		' Does the same as ShowFullScreen_Curve1, but starts from the second panel's settings.
		Dim objCurve As New ExchangerCurves(mobjController, enumScreenSize.FullScreen)
		Dim frmDialog As Form = New Integration.Framework.BaseFramework.CustomControl.FinishDialogBox(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_CURVES), objCurve, mobjController.MainController.ColorTheme, False)
		AddHandler objCurve.RenameContainerName, AddressOf CType(frmDialog, Integration.Framework.BaseFramework.CustomControl.FinishDialogBox).RenameForm


		objCurve.SelectedGraphic = ExchangerCurves2.SelectedGraphic
		objCurve.CaseAnalysed = ExchangerCurves2.CaseAnalysed
		objCurve.DTMinimum = ExchangerCurves2.DTMinimum.Clone
		objCurve.DTMaximum = ExchangerCurves2.DTMaximum.Clone
		objCurve.DTSteps = ExchangerCurves2.DTSteps.Clone
		objCurve.SetIncludeEffluent(ExchangerCurves2.GetIncludeEffluent())

		frmDialog.ShowDialog()

		RemoveHandler objCurve.RenameContainerName, AddressOf CType(frmDialog, Integration.Framework.BaseFramework.CustomControl.FinishDialogBox).RenameForm
		frmDialog.Dispose()
		objCurve = Nothing
	End Sub

	''' <summary>
	''' Keeps the panel header in step with the name the curves control reports.
	''' </summary>
	Private Sub RenameCurve1Panel(ByVal Name As String)
		PanelCurve1.HeaderTitle = Name
	End Sub

	Private Sub RenameCurve2Panel(ByVal Name As String)
		PanelCurve2.HeaderTitle = Name
	End Sub
#End Region

#Region "Keypress events"
	''' <summary>
	''' Enter commits the value, through DTMinChanged for txtDT or SomethingChanged for any other
	''' sender, and then moves focus on.
	''' </summary>
	Private Sub Key_Pressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
		If e.KeyChar = ChrW(Keys.Enter) Then     ''Move to the next control
			' Marking Enter as handled stops the text box from processing the key any further.
			e.Handled = True
			If sender.Equals(txtDT) Then
				DTMinChanged(sender, e)
			Else
				SomethingChanged(sender, e)
			End If
			If TypeOf sender Is Control Then
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
		ElseIf IsValidDigit(e.KeyChar) = False Then
			e.Handled = True
		End If
	End Sub
	Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs)
		Call Me.Close()
	End Sub
#End Region

#Region "Other events"
	''' <summary>
	''' Forwards Enter to OnGotFocus, so GotFocus logic also runs when focus enters a child control.
	''' </summary>
	Private Sub Form_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
		Call Me.OnGotFocus(e)
	End Sub
	''' <summary>
	''' Disposes the form as soon as it closes, which is why RefreshForm and UpdateDeltaT check
	''' IsDisposed.
	''' </summary>
	Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Call Dispose(True)
	End Sub

#End Region

	''' <summary>
	''' Change the values on the pinch temperature line
	''' </summary>
	''' <param name="Unit"></param>
	''' <param name="Tag"></param>
	''' <remarks></remarks>
    Private Sub PinchTemperatureUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        ' Records the pinch temperature line's chosen unit for five results summary fields. The
        ' Tag argument is not used.
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 1, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 2, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 3, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 5, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 6, Unit)
    End Sub
    ''' <summary>
    ''' Change the values on the minimum utility consumption line
    ''' </summary>
    ''' <param name="Unit"></param>
    ''' <param name="Tag"></param>
    ''' <remarks></remarks>
    Private Sub MinimumUtilityConsumptionUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        ' Records the minimum utility consumption line's unit for five results summary fields.
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 7, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 10, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 8, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 9, Unit)
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 11, Unit)
    End Sub
    ''' <summary>
    ''' Change the values on the Scope (including effluent) line
    ''' </summary>
    ''' <param name="Unit"></param>
    ''' <param name="Tag"></param>
    ''' <remarks></remarks>
    Private Sub ScopeIncludingEffluentUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        ' Records the unit for the one results summary field behind the scope line that includes
        ' effluent.
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 13, Unit)
    End Sub
    ''' <summary>
    ''' Change the values on the scope (Excluding effluent) line
    ''' </summary>
    ''' <param name="Unit"></param>
    ''' <param name="Tag"></param>
    ''' <remarks></remarks>
    Private Sub ScopeExcludingEffluentUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        ' Records the unit for the one field behind the scope line that excludes effluent.
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 12, Unit)
    End Sub
    ''' <summary>
    ''' Change the values on the heat recovered line
    ''' </summary>
    ''' <param name="Unit"></param>
    ''' <param name="Tag"></param>
    ''' <remarks></remarks>
    Private Sub HeatRecoveredUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        ' Records the unit for the one field behind the heat recovered line.
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 14, Unit)
    End Sub
    ''' <summary>
    ''' Change the values on the hot utility unit
    ''' </summary>
    ''' <param name="Unit"></param>
    ''' <param name="Tag"></param>
    ''' <remarks></remarks>
    Private Sub HotUtilityLoadUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        ' Records the unit for the one field behind the hot utility load line.
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 15, Unit)
    End Sub

    ''' <summary>
    ''' Change the values on the cold utility unit
    ''' </summary>
    ''' <param name="Unit"></param>
    ''' <param name="Tag"></param>
    ''' <remarks></remarks>
    Private Sub ColdUtilityLoadUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
        ' Records the unit for the one field behind the cold utility load line.
        mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 16, Unit)
    End Sub

	Private Sub TotalHotStreamLoadUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
		' Records the unit for the one field behind the total hot stream load line.
		mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 17, Unit)
	End Sub

	Private Sub TotalColdStreamLoadUnitChanged(ByVal Unit As Units.AUnit, ByVal Tag As Integer)
		' Records the unit for the one field behind the total cold stream load line.
		mobjController.SetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 18, Unit)
	End Sub

	Public Sub PrintReport() Implements IReportBuilderForm.PrintReport
		' Printing is passed to the controller; the equipment bar's Print event reaches it through
		' AddEventHandlers.
		mobjController.PrintReport()
	End Sub

	Public Sub ShowPdfReport() Implements IReportBuilderForm.ShowPdfReport
        ' The PDF report is passed to the controller in the same way, from the equipment bar's
        ' ShowPdfReport event.
        mobjController.ShowPdfReport()
    End Sub
End Class
End Namespace
