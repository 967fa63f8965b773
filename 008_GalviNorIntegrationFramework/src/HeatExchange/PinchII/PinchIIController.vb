' Acts as the controller for heat-exchange networks: it owns a PinchIIModel holding the networks
' and turns user actions into model changes, docked tabs, dialogs and report sections. Each open
' network tab is built from four per-name caches that ShowEquipment fills, Rename rekeys, and
' TabClosedHandler or Dispose empties. Networks form retrofit chains through InitialNetworkId.
' Deleting, unlocking, duplicating and finding the root all follow those links through the model.
' Event handlers are bound to the current model and main controller, so they must be removed
' before either is replaced and added back afterwards.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworksTree
Imports MigraDocCore.DocumentObjectModel
Imports System.IO


Namespace HeatExchange.PinchII

	<Serializable()>
	Public Class PinchIIController
		Inherits AEquipmentsController

#Region "Member declarations"

		''' <summary>
		''' The networks this controller edits; every model change goes through it, and most members
		''' return early or do nothing when it is Nothing.
		''' </summary>
		Private _Model As PinchIIModel

		Public Property Model() As PinchIIModel
			Get
				Return _Model
			End Get
			Set(ByVal value As PinchIIModel)
				_Model = value
			End Set
		End Property

		''' <summary>
		''' Set at the end of the first Dispose call so later calls do nothing.
		''' </summary>
		Private Disposed As Boolean = False

		''' <summary>
		''' When True, Delete removes networks without asking the user to confirm.
		''' </summary>
		Public UNIT_TESTING_MODE As Boolean = False
		''' <summary>
		''' Panel returned by CreateNetworksTree; it is disposed and replaced on each call, and
		''' disposed again in Dispose.
		''' </summary>
		Private _panel As Panel

		''' <summary>
		''' The four caches are keyed by network name. ShowEquipment fills them and TabClosedHandler
		''' empties them. The WPF views are held as Object, so the controller (and the project file that holds it)
		''' loads where WPF is absent.
		''' </summary>
		Private _ucNetwork As New Dictionary(Of String, Object)
		Private _wpfHoster As New Dictionary(Of String, Form)
		Private _wpfHosted As New Dictionary(Of String, Object)
		Private _networkCreator As New Dictionary(Of String, Object)

		''' <summary>
		''' Resource identifiers passed to ResourcesUtil.GetString to fetch localized labels and
		''' messages.
		''' </summary>
		Private Const STR_COPY As Integer = 14162
		Private Const STR_CONFIRM_DUPLICATE_NETWORK As Integer = 14160
		Private Const STR_DUPLICATE_NETWORK As Integer = 14161
		Private Const STR_UNLOCK_WARNING As Integer = 14165
		Private Const STR_UNLOCK_HEADER As Integer = 14166
		Private Const STR_IMPORTATION As Integer = 13012
		''' <summary>
		''' Fixed paragraph added under several report headings in place of section content.
		''' </summary>
		Private Const STR_LOREM_IPSUM As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua. Ut enim ad minim veniam, quis nostrud exercitation ullamco laboris nisi ut aliquip ex ea commodo consequat. Duis aute irure dolor in reprehenderit in voluptate velit esse cillum dolore eu fugiat nulla pariatur. Excepteur sint occaecat cupidatat non proident, sunt in culpa qui officia deserunt mollit anim id est laborum."

		''' <summary>
		''' Folder name under the user's temp path that is emptied on a background thread whenever a
		''' controller is built with a main controller.
		''' </summary>
		Friend Shared GAMSTempDirectory As String = "IntegrationTemp"

#End Region

#Region "Constructors"

		''' <summary>
		''' For the XML serializer (the project file and its cache): an empty model and no main
		''' controller; the main controller takes the networks over through the copy constructor.
		''' </summary>
		Public Sub New()
			MyBase.New(Nothing)
			_Model = New PinchIIModel
		End Sub

		''' <summary>
		''' Starts with an empty model, takes the docking manager from the main controller, creates
		''' the unit manager (and through it the results builder), and then attaches handlers so
		''' they bind to this model.
		''' </summary>
		Public Sub New(ByRef MainController As BaseMainController)
			MyBase.New(MainController)

			_Model = New PinchIIModel
			mobjDockingManager = _MainController.DockingManager

			Call InitializeUnitManager()
			Call AddEventHandlers()

			' Running in non-UI thread
			Dim emptyGAMSWorkingDirectoryThread As New System.Threading.Thread(AddressOf EmptyGAMSWorkingDirectory)
			' The temp folder is cleared on a separate thread so construction does not wait on
			' file deletion; failures are swallowed inside EmptyGAMSWorkingDirectory.
			emptyGAMSWorkingDirectoryThread.Start()
		End Sub

		''' <summary>
		''' Builds a live controller from one loaded by the serializer. Me.New runs first, so this
		''' controller already has a model, a unit manager and handlers before the copy's state
		''' replaces them.
		''' </summary>
		Public Sub New(ByVal Copy As PinchIIController, ByRef MainController As BaseMainController)
			Me.New(MainController)

			If _MainController.DockingManager IsNot Nothing Then mobjDockingManager = _MainController.DockingManager

			If Copy IsNot Nothing Then
				If TypeOf Copy.Model Is PinchIIModel Then
					' The handlers move from the new controller's empty model to the copied one.
					Call RemoveEventHandlers()
					Me._Model = DirectCast(Copy.Model.Clone(), PinchIIModel)
					Call AddEventHandlers()
				End If

				' The fresh unit manager is cut off from the main controller before the copy's
				' manager takes its place. If the copy had none, a new one is made. Either way the
				' main controller is set on it and the results builder is pointed at it, so
				' conversions and results use the same manager.
				If mobjUnitManager IsNot Nothing Then mobjUnitManager.MainController = Nothing
				Me.mobjUnitManager = Copy.UnitManager
				If mobjUnitManager Is Nothing Then Call InitializeUnitManager()
				mobjUnitManager.MainController = _MainController
				If mobjResultsBuilder IsNot Nothing Then mobjResultsBuilder.UnitManager = mobjUnitManager
				' Keeps which tree nodes were expanded in the copied controller.
				marrExpandedTreeNodes = Copy.ExpandedTreeNodes

			End If

			' Runs every network's validation tools once the copied model is in place.
			Call ValidateAll()

			' Running in non-UI thread
			Dim emptyGAMSWorkingDirectoryThread As New System.Threading.Thread(AddressOf EmptyGAMSWorkingDirectory)
			emptyGAMSWorkingDirectoryThread.Start()
		End Sub

#End Region

#Region "Initialization helpers"

		''' <summary>
		''' Called from InitializeUnitManager, so the builder always starts with the current unit
		''' manager.
		''' </summary>
		Protected Overrides Sub InitializeResultsBuilder()
			Me.mobjResultsBuilder = New PinchIIResultsBuilder(mobjUnitManager)
		End Sub

		''' <summary>
		''' Replacing the unit manager first clears the old one's MainController reference. The
		''' results builder is created on the first call and only re-pointed on later calls.
		''' </summary>
		Protected Overrides Sub InitializeUnitManager()
			If mobjUnitManager IsNot Nothing Then
				mobjUnitManager.MainController = Nothing
			End If

			mobjUnitManager = New PinchIIUnitManager(_MainController)

			If mobjResultsBuilder Is Nothing Then
				Call InitializeResultsBuilder()
			Else
				mobjResultsBuilder.UnitManager = mobjUnitManager
			End If
		End Sub

#End Region

#Region "Network creation helpers"

		''' <summary>
		''' Used as the wizard's completion callback: stores the network in the model, then opens
		''' its tab. A Nothing network, as from a cancelled wizard, is ignored.
		''' </summary>
		Private Sub AddAndOpenNewNetwork(ByVal network As ANetwork)
			If network Is Nothing Then Return
			Call UpdateEquipment(network)

			Call ShowEquipment(network.Name)
		End Sub

#End Region 'Network creation helpers

		''' <summary>
		''' Shows the import page in a fixed 460 by 420 modal navigation window with no navigation
		''' bar. The two handlers are attached only for as long as ShowDialog blocks, so an imported
		''' network is stored and opened, and name checks are answered against this model, only
		''' while the dialog is open.
		''' </summary>
		Public Sub ShowImportationDialog()
			Dim win As New System.Windows.Navigation.NavigationWindow()
			Dim importManager As New PinchII.Model.Importation.NetworkImportManager(CType(UnitManager, PinchIIUnitManager))
			Dim page As New Importation.ImportPage(importManager)

			AddHandler page.NewNetworkImported, AddressOf HandleNewNetworkImported
			AddHandler importManager.IsNetworkNameAvailable, AddressOf HandleIsNetworkNameAvailable

			win.Title = LanguageResources.ResourcesUtil.GetString(STR_IMPORTATION)
			win.MinHeight = 420
			win.Height = 420
			win.MinWidth = 460
			win.Width = 460
			win.ResizeMode = System.Windows.ResizeMode.NoResize

			win.Content = page
			win.ShowsNavigationUI = False
			win.ShowInTaskbar = False

			win.ShowDialog()
			RemoveHandler page.NewNetworkImported, AddressOf HandleNewNetworkImported
			RemoveHandler importManager.IsNetworkNameAvailable, AddressOf HandleIsNetworkNameAvailable
		End Sub

		''' <summary>
		''' The wizard gets a name check, a root-network lookup and AddAndOpenNewNetwork, so a
		''' network it finishes is stored and then opened in a tab. The wizard opened from a network
		''' tab gets UpdateEquipment instead, which stores without opening.
		''' </summary>
		Public Sub ShowNewNetworkWizard()
			Dim creator As New NetworkCreator(AddressOf ContainEquipment,
			                                  AddressOf GetRootNetwork,
			                                  AddressOf AddAndOpenNewNetwork,
			                                  Me.Model.Equipments)

			CreateNetworkBoxWin32.ShowDialog(creator)
		End Sub

#Region "Delete Equipment"

		''' <summary>
		''' Tells whether the model holds equipment of this name; with no model every name reads as
		''' free.
		''' </summary>
		Public Overrides Function ContainEquipment(ByVal Name As String) As Boolean
			If _Model Is Nothing Then Return False
			Return _Model.Contains(Name)
		End Function

		''' <summary>
		''' Resolves the name to a network and deletes by GUID, so retrofit networks built on it go
		''' too. Unknown names are ignored.
		''' </summary>
		Public Overrides Sub Delete(ByVal Name As String)
			If _Model Is Nothing Then Return
			Dim network = _Model.Networks.Find(Name)

			If network Is Nothing Then
				Return
			End If
			Delete(network.GUID)
		End Sub

		''' <summary>
		''' Deletes a network and the retrofit networks the model reports for it. Their tabs are
		''' closed and their error-log entries removed.
		''' </summary>
		Public Overloads Sub Delete(ByVal networkId As System.Guid)
			If _Model Is Nothing Then Return
			If Not _Model.Networks.Contains(networkId) Then Return

			' The retrofit list is taken before anything is removed, because the links used to
			' find them belong to the network about to go.
			Dim networks = _Model.GetRetrofitNetworks(networkId)
			Dim originNetwork = _Model.Networks.Find(networkId)
			Dim result As System.Windows.MessageBoxResult

			' Outside unit-testing mode the user must confirm, and No is the default button. Only
			' Yes goes on.
			If Not UNIT_TESTING_MODE Then
				result = System.Windows.MessageBox.Show(LanguageResources.ResourcesUtil.GetString(1061) & originNetwork.Name, LanguageResources.ResourcesUtil.GetString(1062), System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question, System.Windows.MessageBoxResult.No)
				If result = System.Windows.MessageBoxResult.No Then Return
			End If


			' The origin network leaves the model first. Then each retrofit network is removed,
			' its tab closed and its error-log entry cleared.
			_Model.RemoveNetwork(networkId)

			For Each network In networks
				_Model.RemoveNetwork(network.GUID)
				Call _MainController.CloseTabbedDocument(network.Name)
				Call _MainController.RemoveItemFromErrorLog(network.Name)
			Next

			' The tree is refreshed before the origin's own tab is closed and its error entry
			' removed.
			RaiseControllerTreeChanged()

			Call _MainController.CloseTabbedDocument(originNetwork.Name)
			Call _MainController.RemoveItemFromErrorLog(originNetwork.Name)
		End Sub

		''' <summary>
		''' Clears every network from the model after closing its tab, dropping its error-log
		''' entries and disposing it, then refreshes the tree.
		''' </summary>
		Public Overrides Sub DeleteAll()
			If _Model Is Nothing Then Return

			For Each network As BaseEquipment In Model.Equipments
				Call _MainController.RemoveItemFromErrorLog(network.Name)
				Call _MainController.CloseTabbedDocument(network.Name)
				Call network.Dispose()
			Next

			For Each network As IEquipment In _Model.Equipments
				DirectCast(network, IDisposable).Dispose()
			Next
			_Model.Equipments.Clear()
			Call RaiseControllerTreeChanged()
		End Sub

		''' <summary>
		''' Any of the four network collection types clears all networks, because this controller
		''' keeps them all in one collection. Other types are ignored.
		''' </summary>
		Public Overrides Sub DeleteCollection(CollectionType As BaseEquipmentType)
			If _Model Is Nothing Then Return
			Select Case CollectionType
				Case BaseEquipmentType.HESIGNNETWORK, BaseEquipmentType.ORIGINAL_NETWORK, BaseEquipmentType.RETROFIT_NETWORK, BaseEquipmentType.TARGETING_NETWORK
					DeleteAll()
			End Select
		End Sub

		Public Overrides Function IsEquipmentTabVisibile(EquipmentName As String) As Boolean

		End Function

#End Region

#Region "Rename Equipment"

		''' <summary>
		''' Asks for a new name until the user gives one that is free, keeps the old name, or leaves
		''' it empty. A taken name shows a warning and asks again. The tree is refreshed once the
		''' loop ends, whatever the outcome.
		''' </summary>
		Public Overrides Sub Rename(OldName As String) 'implements with dialog
			Dim renaming As Boolean = True
			Do While renaming
				Dim inputedName As String = CustomControl.InputBox.GetInput(LanguageResources.ResourcesUtil.GetString(1034) & OldName, LanguageResources.ResourcesUtil.GetString(1035), OldName, False, _MainController.ColorTheme)
				' A name already in the model keeps the loop going, unless it is the old name, in
				' which case the next line stops without renaming.
				renaming = _Model.Equipments.Contains(inputedName)
				If inputedName = OldName Then renaming = False
				If renaming Then
					System.Windows.MessageBox.Show(LanguageResources.ResourcesUtil.GetString(1036), LanguageResources.ResourcesUtil.GetString(3120), System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning)

				ElseIf String.IsNullOrEmpty(inputedName) Then
					renaming = False
				Else
					renaming = False
					Call Rename(OldName, inputedName)
					Call _MainController.RenameTabbedDocument(OldName, inputedName)
				End If
			Loop
			Call RaiseControllerTreeChanged()
		End Sub

		''' <summary>
		''' Renames the model entry and moves every cached view to the new key. The old name's
		''' error-log entry is removed first, because entries are keyed by name.
		''' </summary>
		Public Overrides Sub Rename(OldName As String, NewName As String)
			If _Model Is Nothing Then Return
			Call _MainController.RemoveItemFromErrorLog(OldName)
			Call _Model.RenameEquipment(OldName, NewName)
			' The caches must follow the rename: ShowEquipment looks views up by network name, and
			' TabClosedHandler looks them up by tab text, which RenameTabbedDocument changes to
			' the new name.
			Call RekeyCache(_wpfHoster, OldName, NewName)
			Call RekeyCache(_wpfHosted, OldName, NewName)
			Call RekeyCache(_networkCreator, OldName, NewName)
			Call RekeyCache(_ucNetwork, OldName, NewName)
		End Sub

		''' <summary>
		''' Moves one cache entry from the old key to the new key. It does nothing when the old key
		''' is absent or either name is Nothing, and it overwrites any entry already under the new
		''' name.
		''' </summary>
		Private Shared Sub RekeyCache(Of T)(ByVal cache As Dictionary(Of String, T), ByVal oldName As String, ByVal newName As String)
			If cache Is Nothing OrElse oldName Is Nothing OrElse newName Is Nothing Then Return
			If Not cache.ContainsKey(oldName) Then Return
			' The indexer assigns rather than adds, so an entry already under the new name is
			' replaced instead of raising an error.
			cache(newName) = cache(oldName)
			cache.Remove(oldName)
		End Sub

#End Region

		''' <summary>
		''' Opens the design-comparisons tab. A docked tabbed document whose text matches the
		''' localized title is reused. Otherwise a new one is built that hosts the WPF comparisons
		''' table in an ElementHost on a form.
		''' </summary>
		Public Sub ShowDesignComparisons()
			Dim tabbedDocEquipment As TD.SandDock.TabbedDocument = Nothing
			For Each control As TD.SandDock.DockControl In mobjDockingManager.GetDockControls()
				If TypeOf control IsNot TD.SandDock.TabbedDocument Then
				ElseIf CType(CType(control, TD.SandDock.TabbedDocument), TD.SandDock.DockControl).Text = LanguageResources.ResourcesUtil.GetString(1081) Then
					tabbedDocEquipment = CType(control, TD.SandDock.TabbedDocument)
				End If
			Next

			' No existing tab was found. The table is hosted on a form named with the same title,
			' so the next call finds this tab by its text.
			If tabbedDocEquipment Is Nothing Then
				Dim designComparisonsTable = New NetworkForm.DesignComparisonsTable(Me)
				Dim hostForm = New Form(), wpfHost As New System.Windows.Forms.Integration.ElementHost
				wpfHost.Dock = DockStyle.Fill
				wpfHost.Child = designComparisonsTable
				hostForm.Dock = DockStyle.Fill
				hostForm.Controls.Add(wpfHost)
				hostForm.Name = LanguageResources.ResourcesUtil.GetString(1081)
				' The empty Tag sets this tab apart from network tabs, which carry
				' "equipmentNode".
				tabbedDocEquipment = New TD.SandDock.TabbedDocument(mobjDockingManager, hostForm, hostForm.Name) With {.Tag = ""}

				tabbedDocEquipment.TabImage = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
			End If
			tabbedDocEquipment.Open()
		End Sub

#Region "Show Equipment"

		''' <summary>
		''' Opens a network in a docked tab. It stops if the name is unknown, or if the main
		''' controller reports it has switched to a tab of that name. Otherwise it gets the host
		''' form, the ElementHost, the network creator and the network view for that name, reusing
		''' any cached entry and caching new ones. It then wires them together inside a new tabbed
		''' document.
		''' </summary>
		Public Overrides Sub ShowEquipment(NetworkName As String)
			Dim network As ANetwork = Me.Model.GetEquipment(NetworkName)
			If network Is Nothing Then Return

			' An already open tab is brought forward instead of being opened a second time.
			If _MainController.ChangeSelectedTab(NetworkName) Then Return

			Dim hostForm As Form
			' Each cache lookup returns the same objects for a name until TabClosedHandler
			' disposes and removes them.
			If _wpfHoster.ContainsKey(NetworkName) Then
				hostForm = _wpfHoster(NetworkName)

			Else
				hostForm = New Form
				_wpfHoster.Add(NetworkName, hostForm)
			End If


			Dim wpfHost As System.Windows.Forms.Integration.ElementHost
			If _wpfHosted.ContainsKey(NetworkName) Then
				wpfHost = _wpfHosted(NetworkName)
			Else
				wpfHost = New System.Windows.Forms.Integration.ElementHost()
				_wpfHosted.Add(NetworkName, wpfHost)
			End If

			Dim networkCreatorForm As NetworkCreator
			If _networkCreator.ContainsKey(NetworkName) Then
				networkCreatorForm = _networkCreator(NetworkName)
			Else
				' This creator's completion callback is UpdateEquipment, so networks made from an
				' open tab are stored in the model but not opened.
				networkCreatorForm = New NetworkCreator(AddressOf ContainEquipment,
				                                        AddressOf GetRootNetwork,
				                                        AddressOf UpdateEquipment,
				                                        Me.Model.Equipments)
				_networkCreator.Add(NetworkName, networkCreatorForm)
			End If

			Dim networkControl As NetworkMain
			If _ucNetwork.ContainsKey(NetworkName) Then
				networkControl = _ucNetwork(NetworkName)
			Else
				networkControl = New NetworkMain(network, networkCreatorForm, AddressOf Me.LockNetwork, AddressOf Me.UnlockNetwork, CType(UnitManager, PinchIIUnitManager))
				_ucNetwork.Add(NetworkName, networkControl)
			End If

			wpfHost.Dock = DockStyle.Fill
			wpfHost.Child = networkControl
			hostForm.BackColor = Global.GalviNor.Util.Form.ColorTheme.WindowColor(ColorTheme)
			hostForm.ForeColor = Global.GalviNor.Util.Form.ColorTheme.ForeColor(ColorTheme)

			hostForm.Dock = DockStyle.Fill
			hostForm.Controls.Add(wpfHost)
			hostForm.Name = NetworkName
			' The tab text is the network name. TabClosedHandler relies on this to find the cache
			' entries to dispose.
			Dim tabbedDocEquipment As New TD.SandDock.TabbedDocument(mobjDockingManager, hostForm, NetworkName) With {.Tag = "equipmentNode"}

			tabbedDocEquipment.TabImage = BaseMainController.EquipmentTypetoImage(network.EquipmentType, enumImageSize._16x16pixel)
			tabbedDocEquipment.Open()
			' Hooked after Open so that closing this tab releases the cached views for its name.
			AddHandler tabbedDocEquipment.Closed, AddressOf TabClosedHandler

		End Sub

		''' <summary>
		''' Runs when a network tab closes. Using the tab text as the key, it disposes the host
		''' form, the ElementHost, the network creator and the network view, and removes each from
		''' its cache. Then it detaches itself and disposes the tab.
		''' </summary>
		Private Sub TabClosedHandler(ByVal sender As Object, ByVal e As EventArgs)
			Dim tabDoc As TD.SandDock.TabbedDocument = CType(sender, TD.SandDock.TabbedDocument)
			If _wpfHoster.ContainsKey(tabDoc.Text) Then
				_wpfHoster(tabDoc.Text).Dispose()
				_wpfHoster.Remove(tabDoc.Text)
			End If

			If _wpfHosted.ContainsKey(tabDoc.Text) Then
				_wpfHosted(tabDoc.Text).Dispose()
				_wpfHosted.Remove(tabDoc.Text)
			End If

			If _networkCreator.ContainsKey(tabDoc.Text) Then
				_networkCreator(tabDoc.Text).Dispose()
				_networkCreator.Remove(tabDoc.Text)
			End If

			If _ucNetwork.ContainsKey(tabDoc.Text) Then
				_ucNetwork(tabDoc.Text).Dispose()
				_ucNetwork.Remove(tabDoc.Text)
			End If
			' Detaching the handler keeps the closed tab from holding a reference to this
			' controller.
			RemoveHandler DirectCast(sender, TD.SandDock.TabbedDocument).Closed, AddressOf TabClosedHandler

			If TypeOf sender Is IDisposable Then
				sender.Dispose()
			End If

		End Sub
#End Region

#Region "Update and Validate"

		''' <summary>
		''' Adds or replaces the network in the model through the model's UpdateEquipment; a Nothing
		''' network or model makes it do nothing.
		''' </summary>
		Public Sub UpdateEquipment(ByVal Network As ANetwork, Optional ByVal CheckIfEqual As Boolean = True)
			If Network Is Nothing Then Return
			If _Model Is Nothing Then Return

			_Model.UpdateEquipment(Network)

		End Sub

		''' <summary>
		''' Runs validation on every network. Design networks run their streams, grid and economic
		''' tools; targeting networks run their single tool; other equipment is skipped.
		''' </summary>
		Public Overrides Function ValidateAll(Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

			If _Model Is Nothing Then Return ErrorStack
			Dim designNetwork As ADesignNetwork = Nothing
			Dim targeting As TargetingNetwork = Nothing
			For Each network As BaseEquipment In Me.Model.Equipments
				If TypeOf network Is ADesignNetwork Then
					designNetwork = CType(network, ADesignNetwork)
					designNetwork.StreamsValidationTool.ValidateNetwork()
					designNetwork.GridValidationTool.ValidateNetwork()
					designNetwork.EconomicValidationTool.ValidateNetwork()
				ElseIf TypeOf network Is TargetingNetwork Then
					targeting = CType(network, TargetingNetwork)
					targeting.ValidationTool.ValidateNetwork()
				End If
			Next
			' The stack is returned as it came in (Nothing by default); this method adds no items
			' to it.
			Return ErrorStack
		End Function

#End Region

#Region "Report"
		''' <summary>
		''' Writes the single-network report for a named network. An unknown name or non-network
		''' equipment leaves the document unchanged.
		''' </summary>
		Public Overrides Function BuildEquipmentReport(ByRef Document As Document, EquipmentName As String) As Document
			Dim equipment = _Model.GetEquipment(EquipmentName)
			If equipment Is Nothing Then Return Document
			If Not (TypeOf equipment Is ANetwork) Then Return Document
			Return BuildSingleNetworkReport(Document, DirectCast(equipment, ANetwork), BaseFramework.Reporting.enumReportType.EquipmentReport)

		End Function

		Public Overloads Overrides Function BuildEquipmentsReport(ByRef Document As Document, EquipmentType As BaseEquipmentType) As Document
			Return Nothing
		End Function

#Region "Project report"

		''' <summary>
		''' The project report gets nothing from this controller; the document is returned as is.
		''' </summary>
		Public Overrides Function BuildReport(ByRef Document As Document) As Document
			Return Document
		End Function

#Region "Project report subsection of Equipments"

		''' <summary>
		''' Appends one network's report to the document's last section, under a heading with the
		''' "Equipments" style. The sections that follow depend on the network type, with page
		''' breaks between groups. Each helper returns the document it was given, and that value is
		''' assigned back to Document.
		''' </summary>
		Public Overloads Function BuildSingleNetworkReport(ByRef Document As Document, Network As ANetwork, Optional ReportType As BaseFramework.Reporting.enumReportType = BaseFramework.Reporting.enumReportType.ProjectReport) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing

			' AddParagraph with a style name needs that style ("Equipments", and "Equipment sub
			' section" in the helpers) to already be defined in the document.
			parCurrentParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(8019), "Equipments")
			parCurrentParagraph.AddLineBreak()
			parCurrentParagraph.AddLineBreak()

			If TypeOf Network Is ADesignNetwork Then
				Document = BuildDesignStreamsTableReport(Document, Network)

				Document.LastSection.AddPageBreak()
				Document = buildNetworkGridReport(Document, Network)

				Document.LastSection.AddPageBreak()
				Document = BuildCompositeCurveReport(Document, Network)
				Document = BuildGrandCompositeCurveReport(Document, Network)

				Document.LastSection.AddPageBreak()
				Document = BuildDiagnosisExchangerReport(Document, Network)

				Document.LastSection.AddPageBreak()
				' The economic section appears only for design networks in Economic optimization
				' mode, followed by its own page break.
				If DirectCast(Network, ADesignNetwork).OptimizationMode = PinchII.Model.OptimizationMode.enumOptimizationMode.Economic Then
					Document = BuildEconomicReport(Document, Network)
					Document.LastSection.AddPageBreak()
				End If

				Document = BuildResultsReport(Document, Network)
			Else
				' Any network that is not a design network goes this way. Heat-exchanger input
				' gets exchangers, curves, diagnosis and results. Every other analysis type gets
				' streams, curves and results, with no diagnosis.
				If TargetingTool.GetAnalysisType(Network) = InputDataFormatUtil.InputDataFormat.HeatExchangers Then
					Document = BuildTargetingExchangersReport(Document, Network)
					Document.LastSection.AddPageBreak()


					Document = BuildCompositeCurveReport(Document, Network)
					Document = BuildGrandCompositeCurveReport(Document, Network)

					Document.LastSection.AddPageBreak()
					Document = BuildDiagnosisExchangerReport(Document, Network)

					Document.LastSection.AddPageBreak()
					Document = BuildResultsReport(Document, Network)
				Else 'No need stream data for Growth analysis
					Document = BuildTargetingStreamsReport(Document, Network)
					Document.LastSection.AddPageBreak()


					Document = BuildCompositeCurveReport(Document, Network)
					Document = BuildGrandCompositeCurveReport(Document, Network)

					Document.LastSection.AddPageBreak()
					Document = BuildResultsReport(Document, Network)

				End If

			End If
			Return Document
		End Function

		''' <summary>
		''' Adds the streams heading and the fixed STR_LOREM_IPSUM paragraph.
		''' </summary>
		Private Function BuildDesignStreamsTableReport(document As Document, network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			parCurrentParagraph = document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(14179), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()
			parCurrentParagraph = document.LastSection.AddParagraph(STR_LOREM_IPSUM)
			parCurrentParagraph.AddLineBreak()

			Return document
		End Function

		''' <summary>
		''' Renders the network grid to a PNG in a temp file and adds it as an image under the grid
		''' heading. The diagram is measured, drawn at 96 dpi on a white background, turned a
		''' quarter turn, encoded and written to the file, and the file path is passed to MigraDoc.
		''' </summary>
		Private Function buildNetworkGridReport(ByVal document As Document, ByVal network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			Dim objResultLine As BaseFramework.Reporting.DiagnosisExchangerLine

			' Get path of the temp file
			Dim imagePath As String = System.IO.Path.GetTempFileName()

			' open the file in writing mode and write to the stream
			Dim fs As New FileStream(imagePath, FileMode.Create)
			' Measuring against infinite space lets the diagram report its full natural size
			' instead of a size clipped to some window.
			Dim printSize As System.Windows.Size = New System.Windows.Size(Double.PositiveInfinity, Double.PositiveInfinity)
			Dim encoderPNG As System.Windows.Media.Imaging.BitmapEncoder = New System.Windows.Media.Imaging.PngBitmapEncoder()
			Dim backgroundColor As System.Windows.Media.Color = System.Windows.Media.Colors.White

			parCurrentParagraph = document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(14048), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()

			Dim gridControl As New NetworkGrid(network, CType(Me.UnitManager, PinchIIUnitManager))
			' Avoid changing the content of the grid
			gridControl.IsReadOnly = True

			' Calculate dimension of printing
			gridControl.Measure(printSize)
			Dim rotatedImage As New System.Windows.Media.Imaging.TransformedBitmap()
			Try
				Dim upLeftPrintCorner = New System.Windows.Point(-5.0, -25.0)

				' The diagram's desired size from the measure pass becomes the bitmap size. The
				' checks below raise it to fixed minimum bounds.
				printSize = gridControl.objDiagram.DesiredSize
				' Set bound to avoid a white margin
				If printSize.Height <= 725 Then
					printSize.Height = 725 + upLeftPrintCorner.X
				End If
				If printSize.Width <= 961 Then
					printSize.Width = 961 + upLeftPrintCorner.Y
				End If
				gridControl.objDiagram.Background = New System.Windows.Media.SolidColorBrush(backgroundColor)
				' The bitmap is rotated 90 degrees before encoding, so the image placed in the
				' report is the grid turned on its side.
				Dim rotation As System.Windows.Media.Transform = New System.Windows.Media.RotateTransform(90, 0.5, 0.5)
				Dim trans As System.Windows.Media.Transform = New System.Windows.Media.MatrixTransform()
				' The corner offset of (-5, -25) shifts where the capture starts relative to the
				' diagram's panel.
				Dim bsource As System.Windows.Media.Imaging.BitmapSource = gridControl.objDiagram.Panel.MakeBitmap(printSize, 96, upLeftPrintCorner, 1.0)
				rotatedImage.BeginInit()
				rotatedImage.Source = bsource
				rotatedImage.Transform = rotation
				rotatedImage.EndInit()
			Finally
				' Output to the stream
				Dim frame As System.Windows.Media.Imaging.BitmapFrame = System.Windows.Media.Imaging.BitmapFrame.Create(rotatedImage)
				' Encoding, flushing and closing happen in Finally, so the temp file stream is
				' closed and the grid control disposed even when rendering throws.
				encoderPNG.Frames.Add(frame)
				encoderPNG.Save(fs)
				fs.Flush()
				fs.Close()
				' MigraDoc loads the image from the file path, so the file must be complete and
				' closed before this call.
				parCurrentParagraph.AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(imagePath))
				gridControl.Dispose()
			End Try

			Return document
		End Function

		''' <summary>
		''' Adds the economic heading and the fixed STR_LOREM_IPSUM paragraph.
		''' </summary>
		Private Function BuildEconomicReport(ByVal document As Document, ByVal network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			parCurrentParagraph = document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(13258), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()
			parCurrentParagraph = document.LastSection.AddParagraph(STR_LOREM_IPSUM)
			parCurrentParagraph.AddLineBreak()
			Return document
		End Function

		''' <summary>
		''' Adds the targeting-exchangers heading and the fixed STR_LOREM_IPSUM paragraph.
		''' </summary>
		Private Function BuildTargetingExchangersReport(document As Document, network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			parCurrentParagraph = document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(14131), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()
			parCurrentParagraph = document.LastSection.AddParagraph(STR_LOREM_IPSUM)
			parCurrentParagraph.AddLineBreak()

			Return document
		End Function

		''' <summary>
		''' Adds the diagnosis heading and the fixed STR_LOREM_IPSUM paragraph.
		''' </summary>
		Private Function BuildDiagnosisExchangerReport(ByVal Document As Document, ByVal Network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			parCurrentParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(13289), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()
			parCurrentParagraph = Document.LastSection.AddParagraph(STR_LOREM_IPSUM)
			parCurrentParagraph.AddLineBreak()

			Return Document
		End Function

		''' <summary>
		''' Adds the targeting-streams heading and the fixed STR_LOREM_IPSUM paragraph.
		''' </summary>
		Private Function BuildTargetingStreamsReport(document As Document, network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			parCurrentParagraph = document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(14133), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()
			parCurrentParagraph = document.LastSection.AddParagraph(STR_LOREM_IPSUM)
			parCurrentParagraph.AddLineBreak()

			Return document
		End Function

		''' <summary>
		''' Adds the composite-curve heading, a 605 by 400 image of the composite curves, and an
		''' italic note saying whether effluent streams are included. A temporary ExchangerCurves
		''' object is built with the network's effluent setting so the image matches what the note
		''' states.
		''' </summary>
		Private Function BuildCompositeCurveReport(ByVal Document As Document, ByVal Network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			Dim objResultLine As BaseFramework.Reporting.DiagnosisExchangerLine
			parCurrentParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(7000), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()

			Dim graph = New NetworkForm.ExchangerCurves(Network, BaseFramework.enumScreenSize.Normal, CType(Me.UnitManager, PinchIIUnitManager))
			graph.SetIncludeEffluent(Network.TargetingTool.IncludeEffluent)
			' GraphToImagePath writes the chart to a file and returns its path, which MigraDoc
			' then loads.
			parCurrentParagraph.AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(graph.GraphToImagePath(605, 400, BaseFramework.Parser.CurveType.Composite)))
			graph.Dispose()

			AddEffluentStreamsCommment(Document, Network.TargetingTool.IncludeEffluent)

			Return Document
		End Function

		''' <summary>
		''' Appends an "ItalicComment" paragraph: an asterisk, a label, then one of two bold
		''' underlined phrases chosen by whether effluents are included.
		''' </summary>
		Private Function AddEffluentStreamsCommment(ByRef Document As Document, ByVal AreEffluentsInclude As Boolean) As Document
			Dim Paragraph = Document.LastSection.AddParagraph()
			Paragraph.Style = "ItalicComment"
			Paragraph.AddText("* " & LanguageResources.ResourcesUtil.GetString(7185) & " ")

			If AreEffluentsInclude Then
				Paragraph.AddFormattedText(LanguageResources.ResourcesUtil.GetString(7187), TextFormat.Bold Or TextFormat.Underline)
			Else
				Paragraph.AddFormattedText(LanguageResources.ResourcesUtil.GetString(7186), TextFormat.Bold Or TextFormat.Underline)
			End If

			Return Document
		End Function


		''' <summary>
		''' Same as the composite-curve section, but renders the grand composite curve under its own
		''' heading.
		''' </summary>
		Private Function BuildGrandCompositeCurveReport(ByVal Document As Document, ByVal Network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			Dim objResultLine As BaseFramework.Reporting.DiagnosisExchangerLine
			parCurrentParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(7003), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()

			Dim graph = New NetworkForm.ExchangerCurves(Network, BaseFramework.enumScreenSize.Normal, CType(Me.UnitManager, PinchIIUnitManager))
			graph.SetIncludeEffluent(Network.TargetingTool.IncludeEffluent)
			parCurrentParagraph.AddImage(MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes.ImageSource.FromFile(graph.GraphToImagePath(605, 400, BaseFramework.Parser.CurveType.GrandComposite)))
			graph.Dispose()
			AddEffluentStreamsCommment(Document, Network.TargetingTool.IncludeEffluent)

			Return Document
		End Function

		''' <summary>
		''' Adds the results heading and the fixed STR_LOREM_IPSUM paragraph.
		''' </summary>
		Private Function BuildResultsReport(ByVal Document As Document, ByVal Network As ANetwork) As Document
			Dim parCurrentParagraph As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
			parCurrentParagraph = Document.LastSection.AddParagraph(LanguageResources.ResourcesUtil.GetString(13204), "Equipment sub section")
			parCurrentParagraph.AddLineBreak()
			parCurrentParagraph = Document.LastSection.AddParagraph(STR_LOREM_IPSUM)
			parCurrentParagraph.AddLineBreak()

			Return Document
		End Function


#End Region

#End Region

#End Region

#Region "Framework Toolbox"

		Public Overrides Function CreateControllerToolBox(Optional ByVal Reinitialize As Boolean = False) As Framework.BaseFramework.CustomControl.ucToolBox
			Return Nothing
		End Function

		Public Overrides Sub RefreshControllerToolBox()
		End Sub

		Public Overrides Sub ToolBoxItem_Click(ItemName As String)
		End Sub
#End Region

#Region "FrameworkTree"

		Public Overrides Function InitializeControllerTree() As Control
			Return Nothing
		End Function

		''' <summary>
		''' Builds a fresh panel hosting the WPF networks tree for this controller and model,
		''' disposing the previous panel first, so only one panel is alive at a time.
		''' </summary>
		Public Function CreateNetworksTree() As Control
			If _panel IsNot Nothing Then _panel.Dispose()
			_panel = New Panel
			Dim host = New System.Windows.Forms.Integration.ElementHost
			Dim networksTree = New ag(Me, Me.Model)
			_panel.BackColor = System.Drawing.Color.White
			' The host is docked to the top and sizes to its content, so once the tree is taller
			' than the panel, the panel's AutoScroll shows a scrollbar.
			host.Dock = DockStyle.Top
			host.Child = networksTree
			host.BackColor = System.Drawing.Color.White
			host.AutoSize = True
			_panel.Dock = DockStyle.Fill
			_panel.AutoScroll = True
			_panel.Controls.Add(host)

			Return _panel
		End Function

		Public Overrides Sub ShowControllerTreeItem(ItemName As String, ItemType As String, OpenBeside As Boolean)
		End Sub

		Private _projectsBox As Control
		''' <summary>
		''' Returns the cached button column for creating networks and opening design comparisons,
		''' and builds it only on the first call or when reinitialize is True.
		''' </summary>
		Public Function CreateProjectsBox(Optional reinitialize As Boolean = False) As Control
			' Reinitialize drops the cached reference without disposing it, so whoever placed the
			' old box still owns it.
			If reinitialize Then _projectsBox = Nothing
			If _projectsBox IsNot Nothing Then Return _projectsBox

			_projectsBox = New FlowLayoutPanel
			_projectsBox.BackColor = System.Drawing.Color.Transparent
			DirectCast(_projectsBox, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown

			Dim btn As RibbonStyle.RibbonMenuButton

			btn = ButtonBuilder.CreateRibbonButton("", LanguageResources.ResourcesUtil.GetString(576), _MainController.ColorTheme)
			AddHandler btn.Click, AddressOf HandleCreateProjectClick
			_projectsBox.Controls.Add(btn)

			btn = ButtonBuilder.CreateRibbonButton("", LanguageResources.ResourcesUtil.GetString(1081), _MainController.ColorTheme)
			AddHandler btn.Click, AddressOf HandleShowDesignComparisonsClick
			_projectsBox.Controls.Add(btn)

			Return _projectsBox
		End Function

		''' <summary>
		''' The wizard and the comparisons view are opened through ShowWpfScreen instead of being
		''' called directly.
		''' </summary>
		Private Sub HandleCreateProjectClick(sender As Object, e As EventArgs)
			BaseMainController.ShowWpfScreen(AddressOf Me.ShowNewNetworkWizard)
		End Sub

		Private Sub HandleShowDesignComparisonsClick(sender As Object, e As EventArgs)
			BaseMainController.ShowWpfScreen(AddressOf Me.ShowDesignComparisons)
		End Sub

		Private _otherBox As Control
		''' <summary>
		''' Cached like the projects box; holds the single import button.
		''' </summary>
		Public Function CreateOthersBox(Optional reinitialize As Boolean = False) As Control
			If reinitialize Then _otherBox = Nothing
			If _otherBox IsNot Nothing Then Return _otherBox

			_otherBox = New FlowLayoutPanel
			_otherBox.BackColor = System.Drawing.Color.Transparent
			DirectCast(_otherBox, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown

			Dim btn As RibbonStyle.RibbonMenuButton
			btn = ButtonBuilder.CreateRibbonButton("", LanguageResources.ResourcesUtil.GetString(STR_IMPORTATION), _MainController.ColorTheme)
			AddHandler btn.Click, AddressOf HandleImportClick
			_otherBox.Controls.Add(btn)

			Return _otherBox
		End Function
		Private Sub HandleImportClick(sender As Object, e As EventArgs)
			BaseMainController.ShowWpfScreen(AddressOf Me.ShowImportationDialog)
		End Sub

#End Region

#Region "Methods"

		''' <summary>
		''' Combines the networks' hash codes with XOR, so the result does not depend on their
		''' order. An empty model gives 0, and two networks with equal hashes cancel each other out.
		''' </summary>
		Public Overrides Function GetHashCode() As Integer
			Dim HashCode As Integer = 0
			For Each Item As ANetwork In _Model.Networks
				If Item IsNot Nothing Then
					HashCode = HashCode Xor Item.GetHashCode
				End If
			Next

			Return HashCode
		End Function

		Public Overrides Function ContainForm(FormName As String) As Boolean
			Return False
		End Function

		''' <summary>
		''' Stores a copy of a network as a new root. Targeting and original networks are cloned,
		''' and a retrofit network is rebuilt as an OriginalNetwork from its design. The copy gets a
		''' new GUID, a unique copy name and reset retrofit settings, and is then stored in the
		''' model. A Nothing argument throws ArgumentNullException.
		''' </summary>
		Public Sub CopyAsNewRoot(ByVal network As ANetwork)
			If network Is Nothing Then Throw New ArgumentNullException()

			'It could be Targeting or Original and we must process it differently
			Dim copy As ANetwork = Nothing
			If TypeOf network Is TargetingNetwork OrElse _
				TypeOf network Is OriginalNetwork Then
				copy = DirectCast(network.Clone, ANetwork)

			ElseIf TypeOf network Is RetrofitNetwork Then
				' Building an OriginalNetwork from the retrofit network is what turns the copy
				' into a root with no parent link.
				copy = New OriginalNetwork(DirectCast(network, ADesignNetwork))
			End If

			' Tools and updating stay suspended while the copy is changed below, and restart only
			' after the copy is stored in the model.
			copy.SuspendNetworkTools()
			copy.SuspendUpdating()

			' A new GUID keeps the copy from being mistaken for its source in GUID lookups and
			' retrofit links.
			copy.GUID = Guid.NewGuid
			copy.Name = GetNetworkCopyName(copy.Name)


			Dim item As IWasRetrofitted = Nothing
			' Any item that implements IWasRetrofitted goes back to its original-network settings,
			' so the new root carries no retrofit changes; other items are left as they are.
			For Each networkItem As INetworkItem In copy.NetworkItems.Values
				item = TryCast(networkItem, IWasRetrofitted)

				If item Is Nothing Then
					Continue For
				End If

				item.ResetToOriginalNetworkSettings()
			Next

			' Design copies rebuild their grid diagram model after the items change.
			If TypeOf copy Is ADesignNetwork Then
				DirectCast(copy, ADesignNetwork).RebuiltGridDiagramModel()
			End If

			If copy IsNot Nothing Then Call Me.UpdateEquipment(copy)


			copy.RestartNetworkTools()
			copy.RestartUpdating()
		End Sub

#End Region

		''' <summary>
		''' Detaches handlers, disposes the tree panel and every cached tab object, then drops the
		''' cache dictionaries and calls the base. Only the first call does any work.
		''' </summary>
		Protected Overrides Sub Dispose(ByVal disposing As Boolean)

			If Not Disposed Then

				If disposing Then
					' Handlers are removed while _MainController is still set, because
					' RemoveEventHandlers skips the main controller's event once it is Nothing.
					RemoveEventHandlers()
					If _panel IsNot Nothing Then _panel.Dispose()
					If _MainController IsNot Nothing Then _MainController = Nothing

					If _wpfHoster IsNot Nothing Then
						For Each network As Form In _wpfHoster.Values
							network.Dispose()
						Next
					End If
					If _wpfHosted IsNot Nothing Then
						For Each networkControl As IDisposable In _wpfHosted.Values
							networkControl.Dispose()
						Next
					End If
					If _networkCreator IsNot Nothing Then
						For Each creator As NetworkCreator In _networkCreator.Values
							creator.Dispose()
						Next
					End If
					If _ucNetwork IsNot Nothing Then
						For Each mainControl As IDisposable In _ucNetwork.Values
							mainControl.Dispose()
						Next
					End If
				End If

				' The caches are set to Nothing even when disposing is False.
				_wpfHoster = Nothing
				_wpfHosted = Nothing
				_networkCreator = Nothing
				_ucNetwork = Nothing

				Disposed = True
				MyBase.Dispose(disposing)
			End If
		End Sub

		''' <summary>
		''' Duplicates a network, and optionally every retrofit network built on it, keeping the
		''' parent links among the copies. A network with no retrofits is copied without asking.
		''' Otherwise Yes copies the whole chain, No copies only this network, and Cancel does
		''' nothing.
		''' </summary>
		Public Sub DuplicateNetwork(ByVal network As ANetwork)
			If network Is Nothing Then Return
			' A retrofit copy keeps the same parent as its source; other networks pass Guid.Empty,
			' meaning no parent.
			Dim originalNetworkId = Guid.Empty
			If TypeOf network Is RetrofitNetwork Then
				originalNetworkId = DirectCast(network, RetrofitNetwork).InitialNetworkId
			End If
			Dim retrofitNetworks As List(Of RetrofitNetwork) = DirectCast(_Model.GetRetrofitNetworks(network.GUID), List(Of RetrofitNetwork))
			'No retrofit networks based on this network
			If retrofitNetworks.Count = 0 Then
				'No condition, just duplicate
				_Model.UpdateEquipment(GetDuplicateNetwork(network, originalNetworkId))
			Else
				'Ask if we duplicate retro-cascade.
				Dim result = System.Windows.MessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_CONFIRM_DUPLICATE_NETWORK),
				                                            LanguageResources.ResourcesUtil.GetString(STR_DUPLICATE_NETWORK),
				                                            System.Windows.MessageBoxButton.YesNoCancel, System.Windows.MessageBoxImage.Warning, System.Windows.MessageBoxResult.Yes)
				' Yes is the default button of the three-way prompt.
				Select Case result
					Case System.Windows.MessageBoxResult.Yes
						'if yes find all child recursively
						Dim processedMap = New Dictionary(Of ANetwork, ANetwork)
						' The map goes from each source network to its copy, and is seeded with
						' the selected network.
						processedMap.Add(network, GetDuplicateNetwork(network, originalNetworkId))
						While retrofitNetworks.Count > 0
							'Find all equipment which have already been processed. Search in list
							For Each alreadyCopiedNetwork In processedMap.Keys
								'We search from the end to find element which are based on it
								For i = retrofitNetworks.Count - 1 To 0 Step -1
									' Finds a retrofit whose parent has already been copied. Its
									' copy is pointed at the parent's copy. For example, with
									' original O, R1 built on O and R2 built on R1: O maps to O',
									' R1' gets O'.GUID and R2' gets R1'.GUID.
									If retrofitNetworks(i).InitialNetworkId = alreadyCopiedNetwork.GUID Then
										originalNetworkId = processedMap(alreadyCopiedNetwork).GUID
										processedMap.Add(retrofitNetworks(i), _
										  GetDuplicateNetwork(retrofitNetworks(i), originalNetworkId))
										retrofitNetworks.RemoveAt(i)
										' Restarting the While after each match leaves the For
										' Each before the map it walks is enumerated again, and
										' rescans from the start with the new entry included.
										Continue While
									End If
								Next
							Next
						End While
						' Copies are stored only after all of them exist, so every parent link is
						' already set when the model receives them.
						For Each network2 In processedMap.Values
							_Model.UpdateEquipment(network2)
						Next
					Case System.Windows.MessageBoxResult.No
						'We only duplicate the selected 
						_Model.UpdateEquipment(GetDuplicateNetwork(network, originalNetworkId))
					Case Else

				End Select
			End If
		End Sub

		''' <summary>
		''' Deletes the contents of the temp working folder named by GAMSTempDirectory, if the
		''' folder exists. It runs on its own thread from the constructors.
		''' </summary>
		Private Sub EmptyGAMSWorkingDirectory()
			Dim workingDirectoryGAMS As Object = Path.GetTempPath() + PinchIIController.GAMSTempDirectory
			' Every exception is swallowed; a folder that cannot be emptied leaves construction
			' unaffected.
			Try
				If Directory.Exists(workingDirectoryGAMS) Then
					Global.GalviNor.Util.IO.IO.EmptyDirectory(workingDirectoryGAMS, False)
				End If
			Catch ex As Exception

			End Try
		End Sub
#Region "ITEM Equality"
		''' <summary>
		''' Two controllers are equal when their models are equal; any other type of object is not
		''' equal.
		''' </summary>
		Public Overrides Function Equals(obj As Object) As Boolean
			If Not (TypeOf obj Is PinchIIController) Then Return False
			Dim other = CType(obj, PinchIIController)
			If Not _Model.Equals(other.Model) Then Return False

			Return True
		End Function
#End Region
		''' <summary>
		''' Clones a network with a new GUID and a unique copy name. A retrofit copy gets the given
		''' parent ID, and design copies rebuild their grid diagram model. A Nothing input returns
		''' Nothing.
		''' </summary>
		Private Function GetDuplicateNetwork(ByVal network As ANetwork, ByVal initialNetworkId As Guid) As ANetwork
			If network Is Nothing Then Return Nothing

			Dim networkCopy = DirectCast(network.Clone, ANetwork)
			networkCopy.GUID = Guid.NewGuid
			networkCopy.Name = GetNetworkCopyName(networkCopy.Name)
			If TypeOf networkCopy Is RetrofitNetwork Then
				DirectCast(networkCopy, RetrofitNetwork).InitialNetworkId = initialNetworkId
			End If

			If TypeOf networkCopy Is ADesignNetwork Then
				DirectCast(networkCopy, ADesignNetwork).RebuiltGridDiagramModel()
			End If

			Return networkCopy
		End Function

#Region "Auxilary method"
		''' <summary>
		''' Makes a name of the form "name - label", where label is the localized STR_COPY text. If
		''' that name is taken, it appends "(2)", "(3)" and so on, using the first number no network
		''' has. For example, with "A - label" and "A - label(2)" taken, the result is "A -
		''' label(3)". With no model it returns an empty string.
		''' </summary>
		Private Function GetNetworkCopyName(ByVal originalName As String) As String
			If Me.Model Is Nothing Then Return String.Empty

			Dim name = String.Format("{0} - {1}", originalName, LanguageResources.ResourcesUtil.GetString(STR_COPY))
			If Not Model.Contains(name) Then Return name
			Dim count As Integer = 2
			Dim contained As Boolean = False
			' Each pass scans every network for the current numbered name. A hit increases count
			' and starts the scan again; a pass with no hit returns that name.
			While True
				contained = False
				For Each network As ANetwork In Me.Model.Networks
					If network.Name = String.Format("{0}({1})", name, count) Then
						contained = True
					End If
					If contained Then
						count += 1
						Exit For
					End If
				Next
				If contained = False Then
					Return String.Format("{0}({1})", name, count)
				End If
			End While
		End Function
#End Region

#Region "Root and Retro"
		''' <summary>
		''' Follows InitialNetworkId links from a network up to the original network it derives
		''' from. It returns Nothing for networks that are not design networks, for types other than
		''' original or retrofit, and when a link points to a GUID the model cannot find, since Find
		''' then gives Nothing and neither type test matches.
		''' </summary>
		Private Function GetRootNetwork(ByVal startNetwork As ANetwork) As OriginalNetwork
			If startNetwork Is Nothing Then Return Nothing
			Dim retroNetwork As ADesignNetwork = TryCast(startNetwork, ADesignNetwork)

			If retroNetwork Is Nothing Then
				Return Nothing
			End If

			While True
				If TypeOf retroNetwork Is OriginalNetwork Then
					Return CType(retroNetwork, OriginalNetwork)
				ElseIf Not TypeOf retroNetwork Is RetrofitNetwork Then
					Return Nothing
				End If

				If DirectCast(retroNetwork, RetrofitNetwork).InitialNetworkId = Guid.Empty Then
					Return TryCast(retroNetwork, OriginalNetwork)
				End If
				' Steps to the parent network looked up by GUID in the model's equipment.
				retroNetwork = DirectCast(_Model.Equipments.Find(DirectCast(retroNetwork, RetrofitNetwork).InitialNetworkId), ADesignNetwork)
			End While
		End Function
#End Region

#Region "Lock and unlock network"
		''' <summary>
		''' Marks a design network as locked; Nothing or an already locked network is left alone.
		''' </summary>
		Public Sub LockNetwork(ByVal network As ADesignNetwork)
			If network Is Nothing Then Return
			If network.IsLocked Then Return
			network.IsLocked = True
		End Sub
		''' <summary>
		''' Unlocks a design network. If no retrofit networks are built on it, the lock is simply
		''' cleared. Otherwise the user is warned, and only Yes unlocks it and removes every such
		''' retrofit network, closing its tab and disposing it.
		''' </summary>
		Public Sub UnlockNetwork(ByVal network As ADesignNetwork)
			If network Is Nothing Then Return
			If network.IsLocked = False Then Return
			Try
				Dim retroNetworks As IEnumerable(Of RetrofitNetwork) = Model.GetRetrofitNetworks(network.GUID)
				' With no dependent retrofit networks there is nothing to discard, so no prompt is
				' shown.
				If retroNetworks.Count = 0 Then
					network.IsLocked = False
					Return
				End If
				Dim result = System.Windows.MessageBox.Show(LanguageResources.ResourcesUtil.GetString(STR_UNLOCK_WARNING), LanguageResources.ResourcesUtil.GetString(STR_UNLOCK_HEADER), _
				                                            System.Windows.MessageBoxButton.YesNoCancel, System.Windows.MessageBoxImage.Warning)
				' No or Cancel leaves the network locked and its retrofit networks untouched.
				If result <> System.Windows.MessageBoxResult.Yes Then Return
				network.IsLocked = False
				' Each dependent network is removed from the model before its tab is closed and
				' the network is disposed.
				For Each retroNetwork As RetrofitNetwork In retroNetworks
					Me.Model.RemoveNetwork(retroNetwork.GUID)
					_MainController.CloseTabbedDocument(retroNetwork.Name)
					retroNetwork.Dispose()
				Next
			Catch ex As Exception
				' The exception is passed on unchanged.
				Throw
			End Try
		End Sub
#End Region


		Public Function ContainsAtLeastOneNetwork() As Boolean
			If _Model.Equipments.Count > 0 Then Return True
			Return False
		End Function

		''' <summary>
		''' On top of the base's, the main controller's general information and the model's
		''' equipment updates reach their handlers.
		''' </summary>
		Protected Overrides Sub AddEventHandlers()
			MyBase.AddEventHandlers()
			If _MainController IsNot Nothing Then AddHandler _MainController.GeneralInformationChanged, AddressOf OnGeneralInformationChanged
			If _Model IsNot Nothing Then AddHandler DirectCast(_Model, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnModelUpdated
		End Sub

		''' <summary>
		''' Mirrors AddEventHandlers. It must run before _Model or _MainController is replaced so
		''' the handlers come off the objects they were attached to, as the copy constructor and
		''' Dispose do.
		''' </summary>
		Protected Overrides Sub RemoveEventHandlers()
			MyBase.RemoveEventHandlers()
			If _MainController IsNot Nothing Then RemoveHandler _MainController.GeneralInformationChanged, AddressOf OnGeneralInformationChanged
			If _Model IsNot Nothing Then RemoveHandler DirectCast(_Model, BaseFramework.Model.IEquipmentsModel).EquipmentUpdated, AddressOf OnModelUpdated
		End Sub

		Private Sub OnGeneralInformationChanged()
		End Sub

		Private Sub OnModelUpdated(sender As Object, e As EventArgs)


		End Sub


		''' <summary>
		''' Stores a network handed over by the wizard in the model without opening it.
		''' </summary>
		Private Sub HandleWizardNetworkCreated(network As ANetwork)
			Call Me.UpdateEquipment(network)
		End Sub

		''' <summary>
		''' Receives a network from the import page. Its targeting results are computed before it is
		''' stored, so it enters the model with results, and then its tab is opened. Events without
		''' a network are ignored.
		''' </summary>
		Private Sub HandleNewNetworkImported(sender As Object, e As Importation.ImportPage.NetworkImportEventArgs)
			If e.Network IsNot Nothing Then
				e.Network.TargetingTool.TargetingResults = TargetingTool.CalculateTargetingResults(e.Network)
				Call Me.UpdateEquipment(e.Network)
				Call Me.ShowEquipment(e.Network.Name)
			End If
		End Sub


		''' <summary>
		''' Answers the import manager's query: a name is free when no equipment in the model
		''' already has it.
		''' </summary>
		Private Sub HandleIsNetworkNameAvailable(sender As Object, e As PinchII.Model.Importation.NetworkImportManager.IsNetworkNameAvailableArgument)
			e.IsAvailable = Not _Model.Equipments.Contains(e.Name)
		End Sub
	End Class

End Namespace
