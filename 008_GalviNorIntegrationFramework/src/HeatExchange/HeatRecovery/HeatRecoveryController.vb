' Coordinates the heat-recovery streams of a project by keeping a base model and a proposed model
' side by side and sending each edit, copy, rename, deletion and display request to the right one.
' Other controllers reach it through the tunnel interfaces it implements. It reaches the boiler
' room and thermal equipment controllers through tunnels fetched from the main controller, which
' also receives its update notifications, error log entries and tab requests. Stream changes go
' through UpdateEquipment into a model and then out to the main controller, while the report
' builders read both models to lay base and proposed values in paired columns. The hot utility
' cost routine sets the shared mobjRoom field that FindStreamNameUsingEquipment searches, so that
' field must be set before the lookup runs.
Imports System.Math
Imports GalviNor.Integration.Framework.Boiler_Room
Imports TD.SandDock
Imports GalviNor.Util.UtilModule
Imports GalviNor.Util.Form.Const
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Imports GalviNor.Integration.Framework.CommonResources.FixedStrings
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.BaseMainController
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Progress
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream.FurnaceStreams
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Room
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.Framework.Refrigeration

Namespace HeatExchange.HeatRecovery
    ''' <summary>
    ''' Holds one HeatRecoveryModel per scenario. A flag named IsProposed, or a lookup through
    ''' IsModelBaseOrProposed, decides which of the two a tunnel call works on.
    ''' </summary>
    Public Class HeatRecoveryController
        Inherits ABaseProposedController
        Implements IBoilerToHRTunnel
        Implements IFurnaceToHRTunnel
        Implements IHRModelToControllerTunnel
        Implements IHRViewToControllerTunnel
        Implements IHRResultsBuilderToControllerTunnel

#Region "Events"
        ''' <summary>
        ''' Base/Proposed utility model was modified
        ''' </summary>
        Public Event UtilityModelChanged()
        ''' <summary>
        ''' General informations changed
        ''' </summary>
        Public Event GeneralInformationChanged()
#End Region

        ''' <summary>
        ''' Set at the end of every Dispose call, so a second call skips removing handlers and skips
        ''' the base disposal.
        ''' </summary>
        Private Disposed As Boolean = False
        ''' <summary>
        ''' Base-scenario model, built with False as its second argument. IsModelBaseOrProposed
        ''' compares other models against this one's hash code to tell base from proposed.
        ''' </summary>
        Private WithEvents mobjModelBase As HeatRecoveryModel
        ''' <summary>
        ''' Proposed-scenario model, built with True as its second argument. Most lookups fall back
        ''' to it when a stream is missing from the base model.
        ''' </summary>
        Private WithEvents mobjModelProposed As HeatRecoveryModel
        ''' <summary>
        ''' Root node built by PopulateHeatRecoveryNode; every call replaces it with a fresh node.
        ''' </summary>
        Private mobjHeatRecoveryTreeNode As TreeNode
        ''' <summary>
        ''' Refrigeration room last scanned by CalculateHotUtilityAnnualCost when it met a
        ''' compressor. FindStreamNameUsingEquipment searches this room, so the lookup reads
        ''' whichever room that routine set last, and the field stays Nothing until a compressor has
        ''' been seen.
        ''' </summary>
        Private mobjRoom As Object
        ''' <summary>
        ''' Reentry guard for ShowMakeUpStream. It lets that method retry itself exactly once when
        ''' the feedwater tab was not found on the first pass.
        ''' </summary>
        Private mblnIsReloadingMakeUp As Boolean
        ''' <summary>
        ''' Resource identifiers passed to ResourcesUtil.GetString for the "name in use" warning
        ''' text and its caption. The name prompts in CreateNewStream, Rename and
        ''' CreateNewFeedwaterStream use them.
        ''' </summary>
        Private Const STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE As Integer = 1036
        Private Const STR_WARNING As Integer = 3120
        ''' <summary>
        ''' The tree's node type for heat-recovery streams: a click on such a node is handed back
        ''' as this item type, which opens the stream.
        ''' </summary>
        Private Const TREENODE_TAG_ID As String = "streamNode"
#Region "Properties"
        ''' <summary>
        ''' The setter casts with CType, so assigning a model that is not a HeatRecoveryModel throws
        ''' an invalid cast exception, while Nothing is stored as is.
        ''' </summary>
        Public Property ModelBase As AEquipmentsModel Implements IHRResultsBuilderToControllerTunnel.ModelBase
            Get
                Return Me.mobjModelBase
            End Get
            Set(value As AEquipmentsModel)
                Me.mobjModelBase = CType(value, HeatRecoveryModel)
            End Set
        End Property

        ''' <summary>
        ''' Same cast rule as ModelBase. Equals and the copy constructor read the proposed streams
        ''' through this property.
        ''' </summary>
        Public Property ModelProposed As AEquipmentsModel Implements IHRResultsBuilderToControllerTunnel.ModelProposed
            Get
                Return Me.mobjModelProposed
            End Get
            Set(value As AEquipmentsModel)
                Me.mobjModelProposed = CType(value, HeatRecoveryModel)
            End Set
        End Property

#Region "Other tunnels"
        ''' <summary>
        ''' Asks the main controller's lookup, keyed by this controller's type and the boiler room
        ''' controller type, for the boiler tunnel. Without a main controller it yields Nothing;
        ''' only some callers check for that, and the others assume the tunnel exists.
        ''' </summary>
        Private ReadOnly Property BoilerTunnel As IHRToBoilerTunnel
            Get
                If Not Me._MainController Is Nothing Then
                    Return Me._MainController(Me.GetType(), GetType(BoilerRoomController))
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Return the required tunnel of the Furnace controller.
        ''' </summary>
        Private ReadOnly Property FurnaceTunnel As IHRToFurnaceTunnel
            Get
                ' Same lookup as BoilerTunnel, but for the thermal equipment controller. Every
                ' furnace-specific stream query in this class goes through it.
                If Not Me._MainController Is Nothing Then
                    Return Me._MainController(Me.GetType(), GetType(ThermalEquipmentController))
                End If
                Return Nothing
            End Get
        End Property
#End Region

#End Region

#Region "Creator"
        ''' <summary>
        ''' For the XML serializer (the project file and its cache): the two models and no main
        ''' controller; the main controller takes the streams over through the copy constructor.
        ''' </summary>
        Public Sub New()
            ' No main controller is passed, so the docking manager, unit manager and event
            ' handlers are not set up by this constructor.
            MyBase.New(Nothing)
            Me.mobjModelBase = New HeatRecoveryModel(Me, False)
            Me.mobjModelProposed = New HeatRecoveryModel(Me, True)
        End Sub

        Public Sub New(ByRef MainController As BaseMainController)
            ' The main controller must not be Nothing here: its DockingManager is read right after
            ' the base constructor, and InitializeUnitManager passes it to the new unit manager.
            MyBase.New(MainController)
            Me.mobjModelBase = New HeatRecoveryModel(Me, False)
            Me.mobjModelProposed = New HeatRecoveryModel(Me, True)
            Me.mobjDockingManager = _MainController.DockingManager
            ' Creates the unit manager, which in turn creates the results builder or repoints it,
            ' so the builder exists before any report or results call.
            InitializeUnitManager()
            Me.AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Rebuilds a controller from loaded data. It first runs the main-controller constructor,
        ''' then moves over the loaded streams, unit manager and expanded tree nodes, and finally
        ''' validates everything against the live main controller.
        ''' </summary>
        Public Sub New(ByRef HeatRecoveryData As HeatRecoveryController, ByRef MainController As BaseMainController)
            Me.New(MainController)
            Me.mobjDockingManager = _MainController.DockingManager
            If HeatRecoveryData IsNot Nothing Then
                If Not HeatRecoveryData.ModelBase Is Nothing Then
                    ' Each model gets a new HeatRecoveryStreams collection built from the loaded
                    ' controller's list, instead of reusing the loaded collection object itself.
                    Me.mobjModelBase.Equipments = New HeatRecoveryStreams(HeatRecoveryData.ModelBase.Equipments)
                End If
                If Not HeatRecoveryData.ModelProposed Is Nothing Then
                    Me.mobjModelProposed.Equipments = New HeatRecoveryStreams(HeatRecoveryData.ModelProposed.Equipments)
                End If
                ' The unit manager created by Me.New is detached from the main controller before
                ' it is replaced by the loaded one.
                If Not Me.mobjUnitManager Is Nothing Then
                    Me.mobjUnitManager.MainController = Nothing
                End If
                mobjUnitManager = HeatRecoveryData.UnitManager
                ' A loaded controller without a unit manager falls back to a fresh one, so
                ' mobjUnitManager is never left Nothing past this line.
                If mobjUnitManager Is Nothing Then : Me.InitializeUnitManager() : End If

                ' The adopted unit manager came from a controller without a main controller, so it
                ' is attached here to the live one.
                Me.mobjUnitManager.MainController = _MainController
                ' The results builder is rebuilt around the adopted unit manager; otherwise it
                ' would keep the one made in Me.New.
                Me.mobjResultsBuilder = New HeatRecoveryResultsBuilder(Me.mobjUnitManager, Me)
                marrExpandedTreeNodes = HeatRecoveryData.ExpandedTreeNodes
            End If
            Me.AddEventHandlers()
            ' Validation runs last, after both models and the unit manager are in place. It starts
            ' with no stack, so its findings go straight to the main controller's error log.
            Me.ValidateAll()
        End Sub

#End Region

#Region "Events handlers"
        Private Sub InitializeControllerEventHandlers()
        End Sub
#End Region

#Region "Initialization"
        Protected Overrides Sub InitializeResultsBuilder()
            ' Ties the builder to the current unit manager and to this controller, which serves as
            ' the builder's tunnel back for cost and model data.
            Me.mobjResultsBuilder = New HeatRecoveryResultsBuilder(Me.mobjUnitManager, Me)
        End Sub

        ''' <summary>
        ''' Detaches any previous unit manager from the main controller, then creates a new one. The
        ''' results builder is created on the first run and only repointed on later runs, so
        ''' existing builder state is kept.
        ''' </summary>
        Protected Overrides Sub InitializeUnitManager()
            If Not Me.mobjUnitManager Is Nothing Then
                Me.mobjUnitManager.MainController = Nothing
            End If
            mobjUnitManager = New HeatRecoveryUnitManager(Me._MainController)
            If mobjResultsBuilder Is Nothing Then : Me.InitializeResultsBuilder()
            Else : Me.mobjResultsBuilder.UnitManager = mobjUnitManager
            End If
        End Sub
#End Region

#Region "Dispose"
        ''' <summary>
        ''' Handlers are removed on every first call. References are cleared only when disposing is
        ''' False, and then the base class finishes the disposal.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If Not Me.Disposed Then
                Me.RemoveEventHandlers()
                If Not disposing Then
                    Me.mobjControllerToolBox = Nothing
                    Me.mobjControllerTree = Nothing
                    Me.mobjDockingManager = Nothing
                    Me.mobjHeatRecoveryTreeNode = Nothing
                    _MainController = Nothing
                    Me.mobjModelBase = Nothing
                    Me.mobjModelProposed = Nothing
                    Me.mobjResultsBuilder = Nothing
                    Me.mobjUnitManager = Nothing
                End If
                MyBase.Dispose(disposing)
            End If
            ' Set whether or not the body ran, so repeated calls do nothing further.
            Me.Disposed = True
        End Sub
#End Region

#Region "Equipments utilities"
        ''' <summary>
        ''' Check if the given equipment name exist in the model
        ''' </summary>
        Public Overrides Function ContainEquipment(ByVal Name As String) As Boolean
            ' True when either model holds the name. Or evaluates both checks, so both models must
            ' be non-null here.
            If mobjModelBase.Contains(Name) Or mobjModelProposed.Contains(Name) Then : Return True
            Else : Return False
            End If
        End Function

        ''' <summary>
        ''' Check if the given equipment name exist in the model
        ''' </summary>
        Public Overrides Function ContainEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean Implements IUtilityControllerToHRTunnel.ContainHeatRecoveryStream
            ' Only the model chosen by IsProposed is searched; this overload also serves the
            ' utility controller's stream query.
            Dim objModel As HeatRecoveryModel
            If IsProposed Then : objModel = mobjModelProposed
            Else : objModel = mobjModelBase
            End If
            Return objModel.Contains(Name)
        End Function

        ''' <summary>
        ''' Copy a stream of the base model as a new stream
        ''' </summary>
        ''' <param name="EquipmentName"></param>
        Public Overrides Sub CopyAsNewEquipment(ByVal EquipmentName As String)
            ' Copies a base stream under a fresh unique name and a new GUID, stores the copy in
            ' the base model only, announces it and opens its tab. A name missing from the base
            ' model does nothing.
            Dim objStream As HeatRecoveryStream
            Dim objNewStream As HeatRecoveryStream
            Dim strNewName As String
            objStream = mobjModelBase.Equipments.Find(EquipmentName)
            If Not objStream Is Nothing Then
                strNewName = GetNewEquipmentName(objStream.Name)
                objNewStream = New HeatRecoveryStream(objStream)
                ' A new identifier keeps the copy from sharing the GUID of the stream it was
                ' cloned from.
                objNewStream.GUID = Guid.NewGuid
                objNewStream.Name = strNewName
                ' CheckIfEqual is left at True, but the name is new, so the stream is stored and
                ' the controller tree is refreshed.
                UpdateEquipment(objNewStream, False)
                RaiseNewEquipmentCreated(strNewName)
                ShowEquipment(strNewName)
            End If
        End Sub


        ''' <summary>
        ''' Builds a copy name that no base stream uses. Proposed-only names are not checked.
        ''' Example: for "Pump" the first try is "Pump - " plus the copy text; if that is taken, the
        ''' counter goes from 1 to 2 before its first use, so the next tries are "(2)", "(3)" and so
        ''' on, appended directly after the copy text.
        ''' </summary>
        Private Function GetNewEquipmentName(ByVal currentName As String) As String
            Dim lstEquipmentName As List(Of String) = New List(Of String)
            Dim strNewName As String
            Dim iCounter As Integer
            Dim strTempName As String
            Dim objStream As HeatRecoveryStream
            ' Collects the distinct base stream names once, so each try in the loop below is a
            ' list lookup.
            For Each objStream In mobjModelBase.Equipments
                If Not lstEquipmentName.Contains(objStream.Name) Then _
                    lstEquipmentName.Add(objStream.Name)
            Next
            strNewName = currentName + String.Format(" - {0}", ResourcesUtil.GetString(STR_COPY))
            If lstEquipmentName.Contains(strNewName) Then
                iCounter = 1
                ' The format string takes the counter through {0:0}, which writes it as a whole
                ' number.
                strTempName = currentName + " - " + ResourcesUtil.GetString(STR_COPY) + "({0:0})"
                Do While lstEquipmentName.Contains(strNewName)
                    iCounter += 1
                    strNewName = String.Format(strTempName, iCounter)
                Loop
            End If
            Return strNewName
        End Function

        ''' <summary>
        ''' Copy the specified equipment from base room to proposed.
        ''' </summary>
        ''' <param name="EquipmentName"></param>
        Public Overrides Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
            ' Clones a base stream into the proposed model. Any name that does not resolve to a
            ' HeatRecoveryStream, including a missing one, is ignored.
            Dim objEquipment As BaseEquipment = mobjModelBase.Equipments.Find(EquipmentName)
            If Not TypeOf (objEquipment) Is HeatRecoveryStream Then : Exit Sub
            End If
            Dim objCurrentStream As HeatRecoveryStream = CType(objEquipment.Clone(), HeatRecoveryStream)
            ' Walks the exchangers from last to first, so removing one does not shift the indexes
            ' still to be visited.
            For lngCpt As Integer = objCurrentStream.Exchangers.Count - 1 To 0 Step -1
                If TypeOf (objCurrentStream.Exchangers(lngCpt)) Is EquipmentExchanger Then
                    ' Equipment exchangers are rebound to the proposed-side equipment of the same
                    ' name. Exchangers whose equipment has no proposed counterpart are dropped
                    ' from the copy.
                    objEquipment = _MainController.GetEquipment(objCurrentStream.Exchangers(lngCpt).Name, True)
                    If objEquipment Is Nothing Then
                        objCurrentStream.Exchangers.Remove(objCurrentStream.Exchangers(lngCpt).Name)
                    Else
                        CType(objCurrentStream.Exchangers(lngCpt), EquipmentExchanger).Equipment = objEquipment
                    End If
                End If
            Next
            UpdateEquipment(objCurrentStream, True)
            ' A single feedwater copy also brings its make-up and condensate return streams and
            ' its boiler and deaerator links. A bulk copy skips this, because the bulk loop
            ' already copies every stream itself.
            If TypeOf objCurrentStream Is FeedwaterStream And Not isBulkCopying Then
                CopyEquipmentBaseToProposed(CType(objCurrentStream, FeedwaterLoopElement).MakeUpName, False)
                CopyEquipmentBaseToProposed(CType(objCurrentStream, FeedwaterLoopElement).CondensateReturnName, False)
                CopyFeedwaterConnections(EquipmentName, True)
            End If
        End Sub

        ''' <summary>
        ''' Copy the specified equipment from proposed room to base.
        ''' </summary>
        ''' <param name="EquipmentName"></param>
        Public Overrides Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String, ByVal isBulkCopying As Boolean)
            ' Mirror of CopyEquipmentBaseToProposed: it reads from the proposed model, rebinds
            ' exchangers to base-side equipment and stores the copy in the base model.
            Dim objEquipment As BaseEquipment = mobjModelProposed.Equipments.Find(EquipmentName)
            If Not TypeOf (objEquipment) Is HeatRecoveryStream Then : Exit Sub
            End If
            Dim objCurrentStream As HeatRecoveryStream = CType(objEquipment.Clone(), HeatRecoveryStream)
            For lngCpt As Integer = objCurrentStream.Exchangers.Count - 1 To 0 Step -1
                If TypeOf (objCurrentStream.Exchangers(lngCpt)) Is EquipmentExchanger Then
                    objEquipment = _MainController.GetEquipment(objCurrentStream.Exchangers(lngCpt).Name, False)
                    If objEquipment Is Nothing Then
                        objCurrentStream.Exchangers.Remove(objCurrentStream.Exchangers(lngCpt).Name)
                    Else
                        CType(objCurrentStream.Exchangers(lngCpt), EquipmentExchanger).Equipment = objEquipment
                    End If
                End If
            Next
            UpdateEquipment(objCurrentStream, False)
            If TypeOf objCurrentStream Is FeedwaterStream And Not isBulkCopying Then
                CopyEquipmentProposedToBase(CType(objCurrentStream, FeedwaterLoopElement).MakeUpName, False)
                CopyEquipmentProposedToBase(CType(objCurrentStream, FeedwaterLoopElement).CondensateReturnName, False)
                CopyFeedwaterConnections(EquipmentName, False)
            End If
        End Sub

        ''' <summary>
        ''' Reads the boiler and deaerator link tables with blnIsBase, which is the opposite of
        ''' FromBaseToProposed. It then calls LinkEquipmentToFeedwater with the negated flag for
        ''' every entry marked as linked. Unlinked entries are left untouched, and BoilerTunnel must
        ''' be available.
        ''' </summary>
        Private Sub CopyFeedwaterConnections(ByVal FeedwaterName As String, ByVal FromBaseToProposed As Boolean)
            Dim blnIsBase As Boolean = True
            If FromBaseToProposed Then : blnIsBase = False : End If
            Dim dicBoilerList As Dictionary(Of String, LinkedEquipmentInfo) = BoilerTunnel.GetBoilersLinkedToFeedwaterInfo(FeedwaterName, blnIsBase)
            For Each strName As String In dicBoilerList.Keys
                If dicBoilerList(strName).IsLinked Then : BoilerTunnel.LinkEquipmentToFeedwater(strName, FeedwaterName, True, Not blnIsBase)
                End If
            Next
            Dim dicDeaeratorList As Dictionary(Of String, LinkedEquipmentInfo) = BoilerTunnel.GetDeaeratorsLinkedToFeedwaterInfo(FeedwaterName, blnIsBase)
            For Each strName As String In dicDeaeratorList.Keys
                If dicDeaeratorList(strName).IsLinked Then : BoilerTunnel.LinkEquipmentToFeedwater(strName, FeedwaterName, True, Not blnIsBase)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Replaces the whole proposed model with copies of the base streams, passing the bulk flag
        ''' so feedwater companions are not copied twice.
        ''' </summary>
        Public Overrides Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean)
            Dim lstEquipments As List(Of String)
            ' The old names are captured before the clear so that tabs of streams that did not
            ' come back can be closed afterwards.
            lstEquipments = mobjModelProposed.Equipments.NameList
            mobjModelProposed.Equipments.Clear()
            For Each objEquipment As BaseEquipment In mobjModelBase.Equipments
                CopyEquipmentBaseToProposed(objEquipment.Name, True)
            Next
            ' Example: if the proposed model held "A" and "B" and the base holds only "A", the tab
            ' named "B" is closed.
            For Each strName As String In lstEquipments
                If Not mobjModelProposed.Contains(strName) Then : _MainController.CloseTabbedDocument(strName)
                End If
            Next
            RaiseControllerTreeChanged()
        End Sub

        ''' <summary>
        ''' Mirror of CopyBaseToProposed in the proposed-to-base direction, closing tabs of base
        ''' names that are not restored.
        ''' </summary>
        Public Overrides Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean)
            Dim lstEquipments As List(Of String)
            lstEquipments = mobjModelBase.Equipments.NameList
            mobjModelBase.Equipments.Clear()
            For Each eEquipment As BaseEquipment In mobjModelProposed.Equipments
                CopyEquipmentProposedToBase(eEquipment.Name, True)
            Next
            For Each strName As String In lstEquipments
                If Not mobjModelBase.Contains(strName) Then : _MainController.CloseTabbedDocument(strName)
                End If
            Next
            RaiseControllerTreeChanged()
        End Sub

        ''' <summary>
        ''' Create a new stream with a name asked from the user.
        ''' </summary>
        Public Sub CreateNewStream()
            ' Prompts until the name is free in both models or the user gives an empty name. Text
            ' and title come from the two resource identifiers below.
            Dim intStringMessage As Integer = 5001
            Dim intTitleMessage As Integer = 5002
            Dim blnAgain As Boolean = True

            Dim objInput As StructInput = Nothing
            Do While blnAgain
                objInput = InputBox.GetInputAndCaseType(ResourcesUtil.GetString(intStringMessage), ResourcesUtil.GetString(intTitleMessage), "")
                ' An empty or missing name ends the method without creating or opening anything.
                If IsNullOrEmptyString(objInput.Name) Then : Exit Sub
                End If
                ' The name must be free in the base model and then in the proposed model. A clash
                ' in either one shows the warning and prompts again.
                blnAgain = IsNameAlreadyUsed(objInput.Name, False)
                '-------------------------------------------------------------
                If Not blnAgain Then : blnAgain = IsNameAlreadyUsed(objInput.Name, True)
                End If
                '-------------------------------------------------------------
                If blnAgain Then
                    MessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE), _
                    ResourcesUtil.GetString(STR_WARNING), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    blnAgain = False
                    'Ajout du nouvel équipement
                    If objInput.IsBase Then : UpdateEquipment(New HeatRecoveryStream(objInput.Name), False)
                    End If
                    If objInput.IsProposed Then : UpdateEquipment(New HeatRecoveryStream(objInput.Name), True)
                    End If
                    'Débute l'affichage de la nouvelle équipement
                    RaiseNewEquipmentCreated(objInput.Name)
                End If
            Loop
            ' Reached only after a free name was accepted. ShowEquipment does nothing if neither
            ' model received the stream.
            ShowEquipment(objInput.Name)
        End Sub

        ''' <summary>
        '''	Delete the specified equipment.
        ''' </summary>
        ''' <param name="Name"></param>
        Public Overrides Sub Delete(ByVal Name As String)
            ' Asks which scenario to delete from, then delegates to the three-argument overload.
            ' Answering No cancels.
            Dim objResponse As StructModeMessageBox
            Dim blnDisplayOnlyIsProposed As Boolean = False

            If IsNullOrEmptyString(Name) Then : Exit Sub
            End If
            ' The dialog is told when the name exists in both models, and its IsBase and
            ' IsProposed answers choose the targets.
            If mobjModelBase.Contains(Name) And mobjModelProposed.Contains(Name) Then
                blnDisplayOnlyIsProposed = True
            End If
            objResponse = ModeMessageBox.Show( _
                            ResourcesUtil.GetString(1061) + Name, _
                            ResourcesUtil.GetString(1062), _
                            blnDisplayOnlyIsProposed, _
                            _MainController.ColorTheme)
            If objResponse.Result = DialogResult.No Then : Exit Sub
            End If
            Delete(Name, objResponse.IsBase, objResponse.IsProposed)
        End Sub

        ''' <summary>
        ''' Removes the stream from the selected models, refreshes the tree, closes the tab only
        ''' when no model still holds the name, and clears the stream's error log entries for the
        ''' chosen scenarios.
        ''' </summary>
        Public Overrides Sub Delete(ByVal Name As String, ByVal DeleteInBase As Boolean, ByVal DeleteInProposed As Boolean) Implements IUtilityControllerToHRTunnel.DeleteStream
            'If DeleteInBase = True, the equipment is deleted in the base room
            'If DeleteInProposed = True, the equipment is deleted in the proposed room
            If DeleteInBase Then
                mobjModelBase.DeleteEquipment(Name)
            End If
            If DeleteInProposed Then
                mobjModelProposed.DeleteEquipment(Name)
            End If
            RaiseControllerTreeChanged()

            ' Example: deleting only from base while the proposed model still has the name leaves
            ' the tab open, because the form still shows the proposed side.
            If DeleteInBase And DeleteInProposed Then : _MainController.CloseTabbedDocument(Name)
            ElseIf DeleteInBase And Not ModelProposed.Contains(Name) Then : _MainController.CloseTabbedDocument(Name)
            ElseIf DeleteInProposed And Not ModelBase.Contains(Name) Then : _MainController.CloseTabbedDocument(Name)
            End If
            'Supprime les erreurs reliés à celle-ci
            _MainController.RemoveItemFromErrorLog(Name, DeleteInBase, DeleteInProposed)
        End Sub

        ''' <summary>
        ''' Deletes every stream from both models by name. Each Delete call targets both scenarios,
        ''' so the proposed pass only meets names that were not in the base model.
        ''' </summary>
        Public Overrides Sub DeleteAll()
            If mobjModelBase.Equipments.Count > 0 Then
                ' Iterates downward so each deletion leaves lower indexes in place.
                For i As Integer = mobjModelBase.Equipments.Count - 1 To 0 Step -1
                    ' Skips an index that is past the end when the list shrank by more than one
                    ' entry during an earlier deletion.
                    If mobjModelBase.Equipments.Count > i Then
                        Delete(mobjModelBase.Equipments(i).Name, True, True)
                    End If
                Next
            End If
            If mobjModelProposed.Equipments.Count > 0 Then
                For i As Integer = mobjModelProposed.Equipments.Count - 1 To 0 Step -1
                    If mobjModelProposed.Equipments.Count > i Then
                        Delete(mobjModelProposed.Equipments(i).Name, True, True)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Clears every stream whatever collection type is passed in.
        ''' </summary>
        Public Overrides Sub DeleteCollection(ByVal CollectionType As BaseEquipmentType)
            DeleteAll()
        End Sub

        ''' <summary>
        ''' Delegates to the chosen model. Returns Nothing when that model is missing.
        ''' </summary>
        Public Function GenerateHeatExchangers(ByVal IsProposed As Boolean) As HeatExchange.HeatExchanger.ExchangerList Implements IBoilerToHRTunnel.GenerateHeatExchangers
            Dim objModel As HeatRecoveryModel
            If IsProposed Then : objModel = mobjModelProposed
            Else : objModel = mobjModelBase
            End If
            If objModel Is Nothing Then : Return Nothing
            End If
            Return objModel.GenerateHeatExchangers(IsProposed)
        End Function

        ''' <summary>
        ''' Returns Nothing when the chosen model is missing; otherwise the model's own lookup
        ''' decides.
        ''' </summary>
        Public Overrides Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment Implements IHRModelToControllerTunnel.GetHeatRecoveryStream
            Dim objModel As AEquipmentsModel
            If IsProposed Then : objModel = mobjModelProposed
            Else : objModel = mobjModelBase
            End If
            If objModel Is Nothing Then : Return Nothing
            End If
            Return objModel.GetEquipment(Name)

        End Function

        Public Overrides Function IsEquipmentTabVisibile(ByVal EquipmentName As String) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Check if the given equipment name is still free in the model.
        ''' </summary>
        Public Overrides Function IsValidName(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
            ' Reports a name as valid when the chosen model is missing or does not hold it. The
            ' other model is not consulted.
            If Not IsProposed Then 'Controle si le nom existe dans le modèle de base.
                If mobjModelBase Is Nothing Then : Return True
                End If
                If mobjModelBase.Contains(Name) = False Then : Return True
                End If
            Else
                If mobjModelProposed Is Nothing Then : Return True
                End If
                If mobjModelProposed.Contains(Name) = False Then : Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Prompts for a new name until it is free in both models, equals the old name, or is
        ''' empty. It then renames, closes the old tab and opens the renamed stream. The tree is
        ''' refreshed on every exit.
        ''' </summary>
        Public Overrides Sub Rename(ByVal OldName As String)
            Dim blnAgain As Boolean = True
            Dim strNewName As String
            Do While blnAgain
                strNewName = InputBox.GetInput(ResourcesUtil.GetString(1034) + OldName, _
                                               ResourcesUtil.GetString(1035), _
                                               "", _
                                               False, _
                                               _MainController.ColorTheme)
                ' Or evaluates both lookups, so a name taken in either model counts as used.
                blnAgain = (Me.mobjModelBase.Equipments.Contains(strNewName) Or _
                            Me.mobjModelProposed.Equipments.Contains(strNewName))
                ' Entering the old name again is not treated as a clash, so it goes through the
                ' rename branch below.
                If strNewName = OldName Then
                    blnAgain = False
                End If
                If blnAgain Then           'The name is already used
                    MessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE), _
                                    ResourcesUtil.GetString(STR_WARNING), _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Warning)
                ElseIf String.IsNullOrEmpty(strNewName) Then
                    blnAgain = False
                Else
                    blnAgain = False
                    'Renomme l'ancien équipment
                    Rename(OldName, strNewName)
                    'Ferme l'ancien équipement
                    _MainController.CloseTabbedDocument(OldName)
                    'Affiche le nouvel équipement
                    ShowEquipment(strNewName)
                End If
            Loop
            RaiseControllerTreeChanged()
        End Sub

        ''' <summary>
        ''' Logs two validation items keyed on the old name plus resource text, then renames the
        ''' stream in both models. A model that lacks the name is left to its own RenameEquipment.
        ''' </summary>
        Public Overrides Sub Rename(ByVal OldName As String, ByVal NewName As String)
            Dim colNameKey As Stack(Of ValidationItem)
            'Problème dans le nom de la balance
            colNameKey = New Stack(Of ValidationItem)
            colNameKey.Push(New ValidationItem(OldName + ResourcesUtil.GetString(900) _
                                               , "", -1, BaseEquipmentType.NONE))
            _MainController.AddErrorLog(colNameKey)

            'Changement dans le procédé
            colNameKey = New Stack(Of ValidationItem)
            colNameKey.Push(New ValidationItem(OldName + ResourcesUtil.GetString(901), _
                                              "", -1, BaseEquipmentType.NONE))
            _MainController.AddErrorLog(colNameKey)

            Me.mobjModelBase.RenameEquipment(OldName, NewName)
            Me.mobjModelProposed.RenameEquipment(OldName, NewName)
        End Sub

        ''' <summary>
        ''' Renames an exchanger entry inside the streams of one model; it does nothing when that
        ''' model is missing.
        ''' </summary>
        Public Sub RenameStreamDivision(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean)
            Dim objModel As HeatRecoveryModel
            If IsProposed Then : objModel = mobjModelProposed
            Else : objModel = mobjModelBase
            End If
            If objModel Is Nothing Then : Exit Sub
            End If
            objModel.RenameStreamExchanger(OldName, NewName)
        End Sub

        ''' <summary>
        ''' Removes the named exchanger from one stream in the chosen model; the model's method
        ''' handles a missing stream or exchanger.
        ''' </summary>
        Public Sub RemoveDivisionFrom(ByVal DivisionName As String, ByVal StreamName As String, ByVal IsProposed As Boolean)
            If IsProposed Then
                mobjModelProposed.RemoveExchangerFrom(DivisionName, StreamName)
            Else
                mobjModelBase.RemoveExchangerFrom(DivisionName, StreamName)
            End If
        End Sub


        ''' <summary>
        ''' Remove the specified items from all exchangers.
        ''' </summary>
        ''' <param name="DivisionName"></param>
        ''' <param name="IsProposed"></param>
        Public Sub RemoveDivisionFromAllStreams(ByVal DivisionName As String, ByVal IsProposed As Boolean)
            ' Same removal as RemoveDivisionFrom, applied to every stream of the chosen model.
            If IsProposed Then
                mobjModelProposed.RemoveExchangerFromAllStreams(DivisionName)
            Else
                mobjModelBase.RemoveExchangerFromAllStreams(DivisionName)
            End If
        End Sub


        ''' <summary>
        ''' Display a specific equipment.
        ''' </summary>
        ''' <param name="EquipmentName">Name of the specific equipment to display.</param>
        Public Overrides Sub ShowEquipment(ByVal EquipmentName As String) Implements IUtilityControllerToHRTunnel.ShowHeatRecoveryStream
            ' Names held by neither model are ignored.
            If Not ContainEquipment(EquipmentName) Then
                Exit Sub
            End If

            ' An open tab for the name is only brought forward, so a second form is never built
            ' for the same stream.
            If _MainController.ChangeSelectedTab(EquipmentName) Then : Exit Sub
            End If

            ' The stream form (and the make-up and condensate tabs in it) hosts WPF.
            ShowWpfScreen(Sub() ShowStreamForm(EquipmentName))
        End Sub

        ''' <summary>
        ''' Builds the stream form with both models and both versions of the stream. Make-up and
        ''' condensate return streams have no form of their own; they are shown as tabs of their
        ''' feedwater's form.
        ''' </summary>
        Private Sub ShowStreamForm(ByVal EquipmentName As String)
            Dim objBase As BaseEquipment = Nothing
            Dim objProposed As BaseEquipment = Nothing
            Dim objForm As Form = Nothing

            objBase = mobjModelBase.GetEquipment(EquipmentName)
            objProposed = mobjModelProposed.GetEquipment(EquipmentName)
            If objBase Is Nothing And objProposed Is Nothing Then : Exit Sub
            End If

            ' Type checks on Nothing give False, so a stream present in only one model still
            ' routes by its type.
            If TypeOf objBase Is MakeUpStream Or TypeOf objProposed Is MakeUpStream Then   'MAKEUP
                ShowMakeUpStream(EquipmentName)

            ElseIf TypeOf objBase Is CondensateReturnStream Or TypeOf objProposed Is CondensateReturnStream Then 'CONDENSATE RETURN
                ShowCondensateReturnStream(EquipmentName)
            Else
                ' Furnace loop elements are flagged CanBeDisplayed on both sides before the form
                ' is built. PopulateHeatRecoveryNode reads the same flag to decide whether a
                ' stream gets a tree node.
                If TypeOf objBase Is FurnaceLoopElement Or _
                    TypeOf objProposed Is FurnaceLoopElement Then               'Special case with the furnace

                    If Not objBase Is Nothing Then _
                        CType(objBase, FurnaceLoopElement).CanBeDisplayed = True
                    If Not objProposed Is Nothing Then _
                        CType(objProposed, FurnaceLoopElement).CanBeDisplayed = True
                End If

                ' The form receives both models and both streams, either of which may be Nothing
                ' when the stream exists in one scenario only.
                objForm = New frmHeatRecovery(Me, mobjModelBase, mobjModelProposed, _
                                              objBase, objProposed)
                objForm.Name = EquipmentName
                objForm.Dock = DockStyle.Fill
                ' The tab text is the stream name. ChangeSelectedTab and the make-up and
                ' condensate lookups find the tab by matching this text.
                Dim objDock As TabbedDocument = New TabbedDocument(mobjDockingManager, objForm, EquipmentName)
                objDock.TabImage = EquipmentTypetoImage(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumImageSize._16x16pixel)
                objDock.Open()
            End If
        End Sub


        ''' <summary>
        '''	Display the specified Heat Recovery item.
        ''' </summary>
        ''' <param name="Name"></param>
        Public Sub ShowHeatRecoveryEquipment(ByVal Name As String)
            ' Without a main controller there is nowhere to send the request, so it is dropped.
            If _MainController Is Nothing Then
                Exit Sub
            End If
            _MainController.ShowHeatRecoveryEquipment(Name)
        End Sub

        ''' <summary>
        ''' Modify the equipment with the new one in the specified model.
        ''' </summary>
        ''' <param name="Equipment"></param>
        Public Overrides Sub UpdateEquipment(ByVal Equipment As BaseEquipment, ByVal IsProposed As Boolean, Optional CheckIfEqual As Boolean = True) Implements IUtilityControllerToHRTunnel.UpdateHeatRecoveryStream
            ' Picks the model from IsProposed and forwards to the model-based overload.
            If Not IsProposed Then
                Me.UpdateEquipment(Equipment, mobjModelBase, CheckIfEqual)
            Else
                Me.UpdateEquipment(Equipment, mobjModelProposed, CheckIfEqual)
            End If
        End Sub

        ''' <summary>
        ''' Stores a stream in the given model and tells the main controller. Nothing for either
        ''' argument is ignored. With CheckIfEqual, a stream equal to the stored one is skipped, so
        ''' no update notification is raised.
        ''' </summary>
        Public Overloads Sub UpdateEquipment(ByVal Equipment As BaseEquipment, ByVal Model As HeatRecoveryModel, Optional CheckIfEqual As Boolean = True)
            If Equipment Is Nothing Then
                Exit Sub
            ElseIf Model Is Nothing Then
                Exit Sub
            End If
            Dim objStream As BaseEquipment = Model.Equipments.Find(Equipment.Name)
            Dim blnIsNew As Boolean = False
            ' The scenario flag reported to the main controller comes from IsModelBaseOrProposed
            ' and is True for the proposed model.
            Dim blnIsProposed As Boolean = IsModelBaseOrProposed(Model)
            ' Newness is measured before the store, because only a new name changes the tree.
            If Not Model.Equipments.Contains(Equipment.Name) Then : blnIsNew = True
            End If

            If CheckIfEqual Then
                ' When the name is new, objStream is Nothing and the equality test decides whether
                ' the store goes ahead.
                If Equipment.Equals(objStream) Then : Exit Sub
                End If
            End If

            Model.UpdateEquipment(Equipment)
            _MainController.HeatRecoveryStreamUpdated(Equipment.Name, Equipment, blnIsProposed)
            If blnIsNew Then
                RaiseControllerTreeChanged()
            End If
        End Sub

        ''' <summary>
        ''' Validate all Heat Recovery items.
        ''' </summary>
        ''' <param name="ErrorStack"></param>
        Public Overrides Function ValidateAll(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem) Implements IUtilityControllerToHRTunnel.ValidateAllHeatRecoveryStream
            ' A call without a stack starts one and owns it: both models add their findings, then
            ' the stack goes to the error log. A call with a stack only adds to it and returns it,
            ' leaving the logging to the caller.
            Dim blnIsMainStack As Boolean = False

            If ErrorStack Is Nothing Then
                ErrorStack = New Stack(Of ValidationItem)
                blnIsMainStack = True
            End If
            If Not mobjModelBase Is Nothing Then : ErrorStack = mobjModelBase.ValidateAll(ErrorStack)
            End If
            If Not mobjModelProposed Is Nothing Then : ErrorStack = mobjModelProposed.ValidateAll(ErrorStack)
            End If
            If blnIsMainStack Then : _MainController.AddErrorLog(ErrorStack)
            End If
            Return ErrorStack
        End Function

#End Region

#Region "Reporting functions"
        ''' <summary>
        ''' Looks the name up in base first, then in proposed. Feedwater loop elements get the
        ''' feedwater layout and other streams the generic layout; an unknown name leaves the
        ''' document unchanged.
        ''' </summary>
        Public Overrides Function BuildEquipmentReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal EquipmentName As String) As MigraDocCore.DocumentObjectModel.Document
            Dim objEquipment As BaseEquipment

            objEquipment = mobjModelBase.Equipments.Find(EquipmentName)
            If objEquipment Is Nothing Then
                objEquipment = mobjModelProposed.Equipments.Find(EquipmentName)
            End If

            If objEquipment Is Nothing Then
                Return Document
            ElseIf TypeOf objEquipment Is FeedwaterLoopElement Then
                Return BuildFeedwaterStreamReport(Document, EquipmentName)
            Else
                Return BuildHeatRecoveryStreamReport(Document, EquipmentName)
            End If
        End Function

        ''' <summary>
        ''' Writes every base stream of the given type, then the proposed streams of that type whose
        ''' names are not in base, so a stream held in both models appears once. A page break
        ''' follows each report.
        ''' </summary>
        Public Overrides Function BuildEquipmentsReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal EquipmentType As BaseEquipmentType) As MigraDocCore.DocumentObjectModel.Document
            Dim objBaseHE As BaseEquipment
            For Each objBaseHE In mobjModelBase.Equipments
                If objBaseHE.EquipmentType = EquipmentType Then
                    Document = BuildEquipmentReport(Document, objBaseHE.Name)
                    Document.LastSection.AddPageBreak()
                End If
            Next
            Dim objProposedHE As BaseEquipment
            For Each objProposedHE In mobjModelProposed.Equipments
                If objProposedHE.EquipmentType = EquipmentType And Not mobjModelBase.Equipments.Contains(objProposedHE.Name) Then
                    Document = BuildEquipmentReport(Document, objProposedHE.Name)
                    Document.LastSection.AddPageBreak()
                End If
            Next
            Return Document
        End Function

        ''' <summary>
        ''' Reports a feedwater together with its make-up and condensate return streams for both
        ''' scenarios. It writes an information table, three heating-sequence sections and a results
        ''' table.
        ''' </summary>
        Private Function BuildFeedwaterStreamReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal FeedwaterName As String, Optional ByVal ReportType As enumReportType = enumReportType.ProjectReport) As MigraDocCore.DocumentObjectModel.Document
            Dim objPar As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim lstInputLine As List(Of InputLine) = Nothing
            Dim lstLines As List(Of AbstractLineNode) = Nothing

            Dim objFeedwaterBaseLoopElement As FeedwaterStream
            Dim objMakeUpBaseStream As MakeUpStream
            Dim objCondensateReturnBaseStream As CondensateReturnStream

            Dim objFeedwaterProposedLoopElement As FeedwaterStream
            Dim objMakeUpProposedStream As MakeUpStream
            Dim objCondensateReturnProposedStream As CondensateReturnStream

            ' Companion names are derived from the feedwater name with the same generators used
            ' when the three streams are created.
            Dim strMakeUpName As String = MakeUpStream.GenerateMakeUpName(FeedwaterName)
            Dim strCondensateReturnName As String = CondensateReturnStream.GenerateCondensateReturnName(FeedwaterName)

            'First check if all streams exist in their models
            objFeedwaterBaseLoopElement = mobjModelBase.Equipments.Find(FeedwaterName)
            objMakeUpBaseStream = mobjModelBase.Equipments.Find(strMakeUpName)
            objCondensateReturnBaseStream = mobjModelBase.Equipments.Find(strCondensateReturnName)

            objFeedwaterProposedLoopElement = mobjModelProposed.Equipments.Find(FeedwaterName)
            objMakeUpProposedStream = mobjModelProposed.Equipments.Find(strMakeUpName)
            objCondensateReturnProposedStream = mobjModelProposed.Equipments.Find(strCondensateReturnName)

            ' Returns the document unchanged when AreNothing holds for the six lookups.
            If AreNothing(objFeedwaterBaseLoopElement, objMakeUpBaseStream, objCondensateReturnBaseStream, _
                          objFeedwaterProposedLoopElement, objMakeUpProposedStream, objCondensateReturnProposedStream) Then
                Return Document
            End If

            ' These three units and the heat-load unit are fetched here but not used in the tables
            ' built below.
            Dim objRefTemperature As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._Temperature)
            Dim objRefFlowrate As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._MassFlow)
            Dim objRefSpecificEnergy As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._SpecificEnergy)

            Dim objRefHeatload As AUnit = UnitUtil.SymbolToUnit(HeatLoad.Unit.KiloWatt.Symbol, HeatLoad.Unit.BaseUnit)

            ' The text of FormatNumber(Decimal.MaxValue, 1) is the placeholder used in every
            ' report cell whose scenario or value is absent.
            Dim strBaseMakeupPressure As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseMakeupTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseCondensateReturnPressure As String = FormatNumber(Decimal.MaxValue, 1)

            Dim strProposedMakeupPressure As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedMakeupTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedCondensateReturnPressure As String = FormatNumber(Decimal.MaxValue, 1)

            If IsNotNothing(objFeedwaterBaseLoopElement) Then
                ' Despite its name, this variable holds the text of the linked-boilers list, and
                ' the Temperature variable below holds the linked-deaerators list. An empty list
                ' text falls back to the placeholder.
                strBaseMakeupPressure = LinkedEquipmentInfo.LinkedEquipmentListToString(GetLinkedBoilersInfo(objFeedwaterBaseLoopElement.Name, mobjModelBase))
                strBaseMakeupTemperature = LinkedEquipmentInfo.LinkedEquipmentListToString(GetLinkedDeaeratorsInfo(objFeedwaterBaseLoopElement.Name, mobjModelBase))
                ' The condensate return percentage is shown with one decimal, under the "%" unit
                ' column.
                strBaseCondensateReturnPressure = FormatNumber(objFeedwaterBaseLoopElement.CondensateReturnPercentage, 1)
                If IsNullOrEmptyString(strBaseMakeupPressure) Then : strBaseMakeupPressure = FormatNumber(Decimal.MaxValue, 1)
                End If
                If IsNullOrEmptyString(strBaseMakeupTemperature) Then : strBaseMakeupTemperature = FormatNumber(Decimal.MaxValue, 1)
                End If
            End If
            If IsNotNothing(objFeedwaterProposedLoopElement) Then
                strProposedMakeupPressure = LinkedEquipmentInfo.LinkedEquipmentListToString(GetLinkedBoilersInfo(objFeedwaterProposedLoopElement.Name, mobjModelProposed))
                strProposedMakeupTemperature = LinkedEquipmentInfo.LinkedEquipmentListToString(GetLinkedDeaeratorsInfo(objFeedwaterProposedLoopElement.Name, mobjModelProposed))
                strProposedCondensateReturnPressure = FormatNumber(objFeedwaterProposedLoopElement.CondensateReturnPercentage, 1)
                If IsNullOrEmptyString(strProposedMakeupPressure) Then : strProposedMakeupPressure = FormatNumber(Decimal.MaxValue, 1)
                End If
                If IsNullOrEmptyString(strProposedMakeupTemperature) Then : strProposedMakeupTemperature = FormatNumber(Decimal.MaxValue, 1)
                End If
            End If
            'Écrit le nom de la section.
            objPar = Document.LastSection.AddParagraph(ResourcesUtil.GetString(5010) + " - " + FeedwaterName, "Equipments")
            objPar.AddLineBreak()
            objPar.AddLineBreak()

            'Sous titre : Informations 
            objPar = Document.LastSection.AddParagraph(CapitalizedWords(ResourcesUtil.GetString("Informations")), "Equipment sub section")
            objPar.AddLineBreak()

            'Specifics informations
            lstInputLine = New List(Of InputLine)
            ' The unit column of the two link rows also holds the placeholder text.
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString("Chaudière(s) alimentées(s) par ce courant d'eau d'alimentation (sans dégazeur)"), _
                                           FormatNumber(Decimal.MaxValue, 1), _
                                           strBaseMakeupPressure, _
                                           strProposedMakeupPressure))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString("Dégazeur(s) alimenté(s) par ce courant d'eau d'alimentation"), _
                                           FormatNumber(Decimal.MaxValue, 1), _
                                           strBaseMakeupTemperature, _
                                           strProposedMakeupTemperature))

            lstInputLine.Add(New InputLine(ResourcesUtil.GetString("Pourcentage du retour de condensat"), _
                                           "%", _
                                           strBaseCondensateReturnPressure, _
                                           strProposedCondensateReturnPressure))
            Document = BuildTable_HeatRecoveryInput(Document, lstInputLine)

            ' Sections are written in make-up, condensate return, feedwater order. Each call
            ' appends to Document in place.
            BuildPreheatingSequenceSection(Document, ResourcesUtil.GetString("Make Up"), objMakeUpBaseStream, objMakeUpProposedStream)
            BuildPreheatingSequenceSection(Document, ResourcesUtil.GetString("Condensate Return"), objCondensateReturnBaseStream, objCondensateReturnProposedStream)
            BuildPreheatingSequenceSection(Document, ResourcesUtil.GetString("Feedwater"), objFeedwaterBaseLoopElement, objFeedwaterProposedLoopElement)


            'Sous titre : Results
            objPar = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1093), "Equipment sub section")
            objPar.AddLineBreak()
            lstLines = New List(Of AbstractLineNode)
            ' Result rows come from the results builder by line identifier. The first row is for
            ' the make-up stream and the rest are for the feedwater.
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(3, strMakeUpName))
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(3, FeedwaterName))
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(1, FeedwaterName))
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(306, FeedwaterName))
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(102, FeedwaterName))
            Document = BuildTable_Results(Document, lstLines)

            Return Document
        End Function


        ''' <summary>
        ''' Reports one ordinary stream: an information table of base and proposed values, its
        ''' heating sequence, and result lines. If both scenarios lack the stream, the document is
        ''' returned unchanged.
        ''' </summary>
        Private Function BuildHeatRecoveryStreamReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal EquipmentName As String, Optional ByVal ReportType As enumReportType = enumReportType.ProjectReport) As MigraDocCore.DocumentObjectModel.Document
            Dim objPar As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim lstInputLine As List(Of InputLine) = Nothing
            Dim lstLines As List(Of AbstractLineNode) = Nothing
            Dim objStreamBase As HeatRecoveryStream = mobjModelBase.Equipments.Find(EquipmentName)
            Dim objStreamProposed As HeatRecoveryStream = mobjModelProposed.Equipments.Find(EquipmentName)
            If objStreamBase Is Nothing And objStreamProposed Is Nothing Then
                Return Document
            End If
            ' Every cell starts as the placeholder, so a scenario without the stream shows the
            ' placeholder throughout its column.
            Dim strBaseStreamInitialTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseStreamFinalTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseStreamFlowrate As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseStreamType As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseStreamSubstance As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseStreamCp As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseStreamFuel As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strBaseStreamEfficiency As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamInitialTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamFinalTemperature As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamFlowrate As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamType As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamSubstance As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamCp As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamFuel As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedStreamEfficiency As String = FormatNumber(Decimal.MaxValue, 1)
            Dim objRefTemperature As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._Temperature)
            Dim objRefFlowrate As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._MassFlow)
            Dim objRefSpecificEnergy As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._SpecificEnergy)
            Dim objRefHeatload As AUnit = UnitUtil.SymbolToUnit(HeatLoad.Unit.KiloWatt.Symbol, HeatLoad.Unit.BaseUnit)
            If Not objStreamBase Is Nothing Then
                ' Temperatures, flow and Cp are converted to the unit manager's units for
                ' heat-recovery streams before formatting, and the same symbols are shown in the
                ' unit column.
                strBaseStreamInitialTemperature = FormatNumber(objStreamBase.InitialTemperature.Value(objRefTemperature), 1)
                strBaseStreamFinalTemperature = FormatNumber(objStreamBase.FinalTemperature.Value(objRefTemperature), 1)
                strBaseStreamFlowrate = FormatNumber(objStreamBase.FlowRate.Value(objRefFlowrate), 1)
                strBaseStreamType = HeatExchange.Stream.StreamType.StreamTypeToString(objStreamBase.StreamType)
                strBaseStreamSubstance = objStreamBase.Substance.ToString
                strBaseStreamCp = FormatNumber(objStreamBase.Substance.Cp.Value(objRefSpecificEnergy), 2)
                strBaseStreamFuel = objStreamBase.FuelType.Name
                ' Efficiency is shown with no decimals, while temperatures and flow use one and Cp
                ' uses two.
                strBaseStreamEfficiency = FormatNumber(objStreamBase.UtilityEfficiency, 0)
            End If
            If Not objStreamProposed Is Nothing Then
                strProposedStreamInitialTemperature = FormatNumber(objStreamProposed.InitialTemperature.Value(objRefTemperature), 1)
                strProposedStreamFinalTemperature = FormatNumber(objStreamProposed.FinalTemperature.Value(objRefTemperature), 1)
                strProposedStreamFlowrate = FormatNumber(objStreamProposed.FlowRate.Value(objRefFlowrate), 1)
                strProposedStreamType = HeatExchange.Stream.StreamType.StreamTypeToString(objStreamProposed.StreamType)
                strProposedStreamSubstance = objStreamProposed.Substance.ToString
                strProposedStreamCp = FormatNumber(objStreamProposed.Substance.Cp.Value(objRefSpecificEnergy), 2)
                strProposedStreamFuel = objStreamProposed.FuelType.Name
                strProposedStreamEfficiency = FormatNumber(objStreamProposed.UtilityEfficiency, 0)
            End If
            'Écrit le nom de la section.
            objPar = Document.LastSection.AddParagraph(ResourcesUtil.GetString(5010) + " - " + EquipmentName, "Equipments")
            objPar.AddLineBreak()
            objPar.AddLineBreak()

            'Sous titre : Informations
            objPar = Document.LastSection.AddParagraph(CapitalizedWords(ResourcesUtil.GetString("Informations")), "Equipment sub section")
            objPar.AddLineBreak()

            'Specifics informations
            lstInputLine = New List(Of InputLine)
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString(1304), _
                                           objRefTemperature.Symbol, _
                                           strBaseStreamInitialTemperature, _
                                           strProposedStreamInitialTemperature))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString(1413), _
                                           objRefTemperature.Symbol, _
                                           strBaseStreamFinalTemperature, _
                                           strProposedStreamFinalTemperature))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString(1306), _
                                           objRefFlowrate.Symbol, _
                                           strBaseStreamFlowrate, _
                                           strProposedStreamFlowrate))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString(4200), _
                                           "", _
                                           strBaseStreamType, _
                                           strProposedStreamType))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString("Substance"), _
                                           "", _
                                           strBaseStreamSubstance, _
                                           strProposedStreamSubstance))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString(4202), _
                                           objRefSpecificEnergy.Symbol, _
                                           strBaseStreamCp, _
                                           strProposedStreamCp))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString("Source d'énergie utilisée"), _
                                           "", _
                                           strBaseStreamFuel, _
                                           strProposedStreamFuel))
            lstInputLine.Add(New InputLine(ResourcesUtil.GetString(957), _
                                           "%", _
                                           strBaseStreamEfficiency, _
                                           strProposedStreamEfficiency))
            Document = BuildTable_HeatRecoveryInput(Document, lstInputLine)

            BuildPreheatingSequenceSection(Document, ResourcesUtil.GetString("Séquence de chauffage"), objStreamBase, objStreamProposed)

            'Sous titre : Results
            objPar = Document.LastSection.AddParagraph(ResourcesUtil.GetString(1093), "Equipment sub section")
            objPar.AddLineBreak()
            lstLines = New List(Of AbstractLineNode)
            ' One extra result line is added first when either side is a furnace loop element; the
            ' other three lines appear for every stream.
            If TypeOf objStreamBase Is FurnaceLoopElement Or _
               TypeOf objStreamProposed Is FurnaceLoopElement Then

                lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(3, EquipmentName))
            End If
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(102, EquipmentName))
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(104, EquipmentName))
            lstLines.Add(CType(mobjResultsBuilder, HeatRecoveryResultsBuilder).BuildLine(105, EquipmentName))
            Document = BuildTable_Results(Document, lstLines)

            Return Document
        End Function

        ''' <summary>
        ''' Writes the heating-sequence table for a pair of streams, matching exchangers by
        ''' position. Example: with 2 base and 3 proposed exchangers, rows 0 and 1 show both sides
        ''' and row 2 shows the proposed side next to placeholders. With no base stream, every row
        ''' comes from the proposed side.
        ''' </summary>
        Private Function BuildPreheatingSequenceSection(ByRef Document As MigraDocCore.DocumentObjectModel.Document, ByVal SectionHeader As String, ByVal BaseStream As HeatRecoveryStream, ByVal ProposedStream As HeatRecoveryStream) As MigraDocCore.DocumentObjectModel.Document
            Dim objPar As MigraDocCore.DocumentObjectModel.Paragraph = Nothing
            Dim objRefTemperature As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._Temperature)
            Dim objRefFlowrate As AUnit = mobjUnitManager.GetUnitFor(BaseEquipmentType.HEAT_RECOVERY_STREAM, enumUnitType_HR._MassFlow)
            Dim objRefHeatload As AUnit = UnitUtil.SymbolToUnit(HeatLoad.Unit.KiloWatt.Symbol, HeatLoad.Unit.BaseUnit)
            objPar = Document.LastSection.AddParagraph(SectionHeader, "Equipment sub section")
            objPar.AddLineBreak()

            'Preheating Sequence section
            Dim lstHeatingSequence As List(Of HeatingSequenceLine) = New List(Of HeatingSequenceLine)
            Dim objLine As HeatingSequenceLine = New HeatingSequenceLine
            ' Counts the base rows already written, so the proposed pass starts where the paired
            ' rows stopped.
            Dim lngCptExchangers As Integer = 0
            Dim strBaseFormat As String = FormatNumber(Decimal.MaxValue, 1)
            Dim strProposedFormat As String = FormatNumber(Decimal.MaxValue, 1)

            If Not BaseStream Is Nothing Then
                ' The starting temperature of each side is handed to the table builder separately
                ' from the exchanger rows.
                strBaseFormat = FormatNumber(BaseStream.InitialTemperature.Value(objRefTemperature), 1) + _
                                 objRefTemperature.Symbol
                lngCptExchangers = BaseStream.Exchangers.Count
                For lngCpt As Integer = 0 To BaseStream.Exchangers.Count - 1
                    Dim Exchanger As AHRExchanger = BaseStream.Exchangers(lngCpt)
                    objLine = New HeatingSequenceLine
                    objLine.BaseSource = Exchanger.Name
                    objLine.BaseTout = ResourcesUtil.GetString(4100) + ": " + FormatNumber(Exchanger.ColdSide.FinalTemperature.Value(objRefTemperature), 1) + _
                    objRefTemperature.Symbol
                    If TypeOf Exchanger Is EquipmentExchanger Then
                        objLine.BaseTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(CType(Exchanger, EquipmentExchanger).ColdSide.MaxTemperature.Value(objRefTemperature), 1) + _
                        objRefTemperature.Symbol
                    Else : objLine.BaseTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(Decimal.MaxValue, 1)
                    End If
                    ' The duty is looked up on the stream by the exchanger's GUID and converted to
                    ' kilowatts.
                    objLine.BaseDuty = ResourcesUtil.GetString(956) + ": " + FormatNumber(BaseStream.GetExchangerEnergy(Exchanger.GUID).Value(objRefHeatload), 1) + _
                                        objRefHeatload.Symbol
                    ' With no proposed stream, the proposed half of each paired row gets
                    ' placeholders.
                    If Not ProposedStream Is Nothing Then
                        If ProposedStream.Exchangers(lngCpt) Is Nothing Then
                            objLine.ProposedSource = FormatNumber(Decimal.MaxValue, 1)
                            objLine.ProposedTout = ResourcesUtil.GetString(4100) + ": " + FormatNumber(Decimal.MaxValue, 1)
                            objLine.ProposedTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(Decimal.MaxValue, 1)
                            objLine.ProposedDuty = ResourcesUtil.GetString(956) + ": " + FormatNumber(Decimal.MaxValue, 1)
                        Else
                            Dim objProposedExchanger As AHRExchanger = ProposedStream.Exchangers(lngCpt)
                            objLine.ProposedSource = objProposedExchanger.Name
                            objLine.ProposedTout = ResourcesUtil.GetString(4100) + ": " + FormatNumber(objProposedExchanger.ColdSide.FinalTemperature.Value(objRefTemperature), 1) + _
                            objRefTemperature.Symbol
                            If TypeOf objProposedExchanger Is EquipmentExchanger Then
                                ' The proposed maximum temperature uses the decimal precision
                                ' defined for division Tmax, while the base side uses one decimal.
                                objLine.ProposedTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(CType(objProposedExchanger, EquipmentExchanger).ColdSide.MaxTemperature.Value(objRefTemperature), ProcessStream.GetDecimalPrecision(enumProcessStream.DivisionTMax)) + objRefTemperature.Symbol
                            Else
                                objLine.ProposedTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(Decimal.MaxValue, 1)
                            End If
                            objLine.ProposedDuty = ResourcesUtil.GetString(956) + ": " + FormatNumber(ProposedStream.GetExchangerEnergy(objProposedExchanger.GUID).Value(objRefHeatload), 1) + _
                                                    objRefHeatload.Symbol
                        End If
                    Else
                        objLine.ProposedSource = FormatNumber(Decimal.MaxValue, 1)
                        objLine.ProposedTout = ResourcesUtil.GetString(4100) + ": " + FormatNumber(Decimal.MaxValue, 1)
                        objLine.ProposedTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(Decimal.MaxValue, 1)
                        objLine.ProposedDuty = ResourcesUtil.GetString(956) + ": " + FormatNumber(Decimal.MaxValue, 1)
                    End If
                    lstHeatingSequence.Add(objLine)
                Next
            End If

            If Not ProposedStream Is Nothing Then
                strProposedFormat = FormatNumber(ProposedStream.InitialTemperature.Value(objRefTemperature), 1) + _
                                    objRefTemperature.Symbol
                ' Only proposed exchangers beyond the base count are added here; entries that are
                ' Nothing are skipped.
                If ProposedStream.Exchangers.Count > lngCptExchangers Then
                    For lngCpt As Integer = lngCptExchangers To ProposedStream.Exchangers.Count - 1
                        If Not ProposedStream.Exchangers(lngCpt) Is Nothing Then
                            objLine = New HeatingSequenceLine
                            objLine.BaseSource = FormatNumber(Decimal.MaxValue, 1)
                            objLine.BaseTout = ResourcesUtil.GetString(4100) + ": " + FormatNumber(Decimal.MaxValue, 1)
                            objLine.BaseTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(Decimal.MaxValue, 1)
                            objLine.BaseDuty = ResourcesUtil.GetString(956) + ": " + FormatNumber(Decimal.MaxValue, 1)
                            Dim objProposedExchanger As AHRExchanger = ProposedStream.Exchangers(lngCpt)
                            objLine.ProposedSource = objProposedExchanger.Name
                            objLine.ProposedTout = ResourcesUtil.GetString(4100) + ": " + FormatNumber(objProposedExchanger.ColdSide.FinalTemperature.Value(objRefTemperature), 1) + _
                            objRefTemperature.Symbol
                            If TypeOf objProposedExchanger Is EquipmentExchanger Then
                                objLine.ProposedTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(CType(objProposedExchanger, EquipmentExchanger).ColdSide.MaxTemperature.Value(objRefTemperature), ProcessStream.GetDecimalPrecision(enumProcessStream.DivisionTMax)) + objRefTemperature.Symbol
                            Else
                                objLine.ProposedTmax = ResourcesUtil.GetString(3512) + ": " + FormatNumber(Decimal.MaxValue, 1)
                            End If
                            objLine.ProposedDuty = ResourcesUtil.GetString(956) + ": " + FormatNumber(ProposedStream.GetExchangerEnergy(objProposedExchanger.GUID).Value(objRefHeatload), 1) + _
                                                    objRefHeatload.Symbol
                            lstHeatingSequence.Add(objLine)
                        End If
                    Next
                End If
            End If
            ' Document is ByRef, so assigning the builder's result also updates the caller's
            ' reference.
            Document = BuildTable_HeatingSequenceInput(Document, lstHeatingSequence, strBaseFormat, strProposedFormat)
            Return Document
        End Function

        ''' <summary>
        ''' Returns the document unchanged; this controller has no report of its own at this level.
        ''' </summary>
        Public Overrides Function BuildReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document) As MigraDocCore.DocumentObjectModel.Document
            Return Document
        End Function
#End Region

#Region "ToolBox functions"
        ''' <summary>
        ''' With Reinitialize, the existing toolbox is unhooked from ToolBoxItem_Click and disposed,
        ''' then a new one is built. Otherwise an existing toolbox is refreshed and returned.
        ''' </summary>
        Public Overrides Function CreateControllerToolBox(Optional ByVal Reinitialize As Boolean = False) As CustomControl.ucToolBox
            If Reinitialize Then
                If Not mobjControllerToolBox Is Nothing Then
                    RemoveHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                    mobjControllerToolBox.Dispose()
                End If
                mobjControllerToolBox = Nothing
            End If

            If Not mobjControllerToolBox Is Nothing Then
                RefreshControllerToolBox()
                Return mobjControllerToolBox

            Else
                ' The toolbox takes the main controller's color theme, so a main controller is
                ' required at this point.
                mobjControllerToolBox = New ucToolBox(_MainController.ColorTheme)

                Return mobjControllerToolBox
            End If
        End Function

        Public Overrides Sub RefreshControllerToolBox()
        End Sub

        Public Overrides Sub ToolBoxItem_Click(ByVal ItemName As String)
        End Sub

#End Region

#Region "Tree functions"
        Public Overrides Function InitializeControllerTree() As Control
            ' An empty control; this controller's streams are listed through
            ' PopulateHeatRecoveryNode instead.
            Return New Control
        End Function

        Public Overrides Sub ShowControllerTreeItem(ByVal ItemName As String, ByVal ItemType As String, ByVal OpenBeside As Boolean)
        End Sub

        ''' <summary>
        ''' Builds a new root node holding one child per displayable stream: all base streams first,
        ''' then proposed streams whose names are not in base. Each child gets the stream tag and an
        ''' equipment-level context menu.
        ''' </summary>
        Public Function PopulateHeatRecoveryNode() As TreeNode
            mobjHeatRecoveryTreeNode = New TreeNode
            mobjHeatRecoveryTreeNode.Text = ResourcesUtil.GetString(5009)
            mobjHeatRecoveryTreeNode.Name = "nodeUtility Heat Recovery"
            mobjHeatRecoveryTreeNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
            mobjHeatRecoveryTreeNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel)
            Dim objSubNode As TreeNode
            Dim objEquipment As HeatRecoveryStream
            For Each objEquipment In mobjModelBase.Equipments
                If objEquipment.CanBeDisplayed Then
                    objSubNode = New TreeNode
                    mobjHeatRecoveryTreeNode.Nodes.Add(objSubNode)
                    objSubNode.Text = objEquipment.Name
                    objSubNode.Name = "node" + objEquipment.Name
                    ' A click on a node carrying this tag opens the stream through the tag's item
                    ' type.
                    objSubNode.Tag = TREENODE_TAG_ID   'Tag to recognize the opening document type
                    objSubNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel)
                    objSubNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel)

                    ' Furnace loop elements are listed with delete disabled in their context menu;
                    ' every other stream can be deleted from the tree.
                    Dim blnIsDeleteEnabled As Boolean = True
                    If TypeOf objEquipment Is FurnaceLoopElement Then : blnIsDeleteEnabled = False
                    End If
                    objSubNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(objEquipment.Name, BaseEquipmentType.STREAM, blnIsDeleteEnabled)
                End If
            Next
            Dim objProposedEquipment As HeatRecoveryStream
            ' Proposed streams that share a name with a base stream are skipped, so each name
            ' appears once in the tree.
            For Each objProposedEquipment In mobjModelProposed.Equipments
                If objProposedEquipment.CanBeDisplayed Then
                    'S'assure que le nom dans le modèle proposé n'existe pas dans le modèle de base
                    If Not mobjModelBase.Equipments.Contains(objProposedEquipment.Name) Then
                        objSubNode = New TreeNode
                        mobjHeatRecoveryTreeNode.Nodes.Add(objSubNode)
                        objSubNode.Text = objProposedEquipment.Name
                        objSubNode.Name = "node" + objProposedEquipment.Name
                        objSubNode.Tag = TREENODE_TAG_ID   'Tag to recognize the opening document type
                        objSubNode.ImageKey = EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel)
                        objSubNode.SelectedImageKey = EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel)
                        Dim blnIsDeleteEnabled As Boolean = True
                        If TypeOf objProposedEquipment Is FurnaceLoopElement Then : blnIsDeleteEnabled = False
                        End If
                        objSubNode.ContextMenuStrip = _MainController.GenerateContextMenu_LevelEquipment(objProposedEquipment.Name, BaseEquipmentType.STREAM, blnIsDeleteEnabled)
                    End If
                End If
            Next
            Return mobjHeatRecoveryTreeNode
        End Function

#End Region

#Region "Implements HRModel Tunnel"
        ''' <summary>
        ''' Add the specified ValidationItems from the Heat Recovery Model to the Error Log.
        ''' </summary>
        ''' <param name="ValidationItems"></param>
        Private Sub IHRModelToControllerTunnel_AddErrorLog(ByVal ValidationItems As System.Collections.Generic.Stack(Of ValidationItem)) Implements IHRModelToControllerTunnel.AddErrorLog
            ' Forwards model validation results to the base controller's error log.
            MyBase.AddErrorLog(ValidationItems)
        End Sub

        ''' <summary>
        ''' Calculates the annual hot utility cost saved for the specified stream.
        ''' </summary>
        ''' <param name="Stream"></param>
        Private Function CalculateHotUtilityAnnualCost(ByRef Stream As HeatRecoveryStream) As Decimal Implements IHRResultsBuilderToControllerTunnel.CalculateHotUtilityAnnualCost
            ' Returns the yearly hot utility cost saved by a stream, or Decimal.MaxValue when any
            ' input is missing, invalid, has a zero efficiency denominator, or the calculation
            ' throws.
            Try
                If Stream Is Nothing Then : Return Decimal.MaxValue
                End If
                If _MainController Is Nothing Then : Return Decimal.MaxValue
                End If
                If _MainController.GeneralInformations Is Nothing Then : Return Decimal.MaxValue
                End If

                ' The fuel cost is read in dollars per gigajoule, matching the kilowatt-hour to
                ' gigajoule scaling below.
                Dim decCostToUse As Decimal = Stream.FuelType.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule)
                If Not UnitUtil.AreValidNumbers(Stream.HotUtilityUsage) Then : Return Decimal.MaxValue
                End If
                If Not AreValidNumbers(Stream.UtilityEfficiency, decCostToUse, Stream.UtilityOperatingHours) Then
                    Return Decimal.MaxValue
                End If
                If Not IsValidDenominator(Stream.UtilityEfficiency) Then : Return Decimal.MaxValue
                End If

                ' kW times hours times 3600 gives kJ, and dividing by 1000 twice gives GJ.
                ' Example: 100 kW over 8000 h is 2880 GJ; at 10 $/GJ and 80 % efficiency that
                ' costs 2880 * 10 / 0.8 = 36000.
                Dim decHotUtilityCost As Decimal = Stream.HotUtilityUsageWithoutRecup.Value(HeatLoad.Unit.KiloWatt) * (Stream.UtilityOperatingHours * 3600 / 1000 / 1000) * decCostToUse / (Stream.UtilityEfficiency / 100)

                'we need to get the hot utility price when there is cogeneration
                Dim objCompressor As Compressor = Nothing
                ' Looks for a refrigeration compressor in the base room whose linked equipment
                ' leads to this stream. The room is stored in mobjRoom before each name lookup,
                ' and a later match overwrites an earlier one.
                For Each objEquipment As BaseEquipment In _MainController.RefrigerationController.BaseRoom.Equipments
                    If objEquipment.EquipmentType = BaseEquipmentType.COMPRESSORREFRIGERATION Then
                        mobjRoom = _MainController.RefrigerationController.BaseRoom
                        If FindStreamNameUsingEquipment(objEquipment.Name) = Stream.Name Then
                            objCompressor = objEquipment
                        End If
                    End If
                Next
                ' The proposed room is searched only when no base compressor matched.
                If objCompressor Is Nothing Then
                    For Each objEquipment As BaseEquipment In _MainController.RefrigerationController.ProposedRoom.Equipments
                        If objEquipment.EquipmentType = BaseEquipmentType.COMPRESSORREFRIGERATION Then
                            mobjRoom = _MainController.RefrigerationController.ProposedRoom
                            If FindStreamNameUsingEquipment(objEquipment.Name) = Stream.Name Then
                                objCompressor = objEquipment
                            End If
                        End If
                    Next
                End If

                ' Integer.MaxValue lets Math.Min below pick the stream's own operating hours when
                ' no compressor is linked.
                Dim intCogPeriode As Object = Integer.MaxValue
                If Not objCompressor Is Nothing Then
                    intCogPeriode = objCompressor.OperatingHours
                End If

                Dim objDecTemp As Object = Stream.HotUtilityUsageWithRecup.Value(HeatLoad.Unit.KiloWatt)
                ' Same scaling applied to the usage with recovery, over the shorter of the two
                ' running periods. Example: 60 kW over min(8000, 4000) h is 864 GJ, so 8640 / 0.8
                ' = 10800, and the method returns 36000 - 10800 = 25200.
                Dim decHotUtilityCogenPrice As Decimal = ((objDecTemp * (Math.Min(Stream.UtilityOperatingHours, intCogPeriode) * 3600 / 1000 / 1000) * decCostToUse) / (Stream.UtilityEfficiency / 100))
                Return decHotUtilityCost - decHotUtilityCogenPrice
            Catch ex As Exception
                ' Any failure is recorded through ExceptionAppend and reported as
                ' Decimal.MaxValue, like the invalid-input cases.
                ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Follows a refrigeration equipment's links until a part with a stream name is found,
        ''' searching the room in mobjRoom. An empty name, an unknown name, or a type not listed
        ''' below gives an empty string.
        ''' </summary>
        Public Function FindStreamNameUsingEquipment(ByVal EquipmentName As String) As String
            'return the utility & process stream name associated to this equipment
            If IsNullOrEmptyString(EquipmentName) Then : Return ""
            End If
            Dim objEquipment As BaseEquipment = mobjRoom.Equipments.Find(EquipmentName)

            If objEquipment Is Nothing Then : Return ""
            End If

            Dim strValue As String = ""
            Select Case objEquipment.EquipmentType
                ' Compressors try their desuperheater, oil cooler, subcooler and supercharger in
                ' that order; the first link that yields a name wins.
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                    If Not IsNullOrEmptyString(objCompressor.DesuperheaterName) Then
                        strValue = FindStreamNameUsingEquipment(objCompressor.DesuperheaterName)
                        If Not IsNullOrEmptyString(strValue) Then : Return strValue
                        End If
                    End If
                    If Not IsNullOrEmptyString(objCompressor.OilCoolerName) Then
                        strValue = FindStreamNameUsingEquipment(objCompressor.OilCoolerName)
                        If Not IsNullOrEmptyString(strValue) Then : Return strValue
                        End If
                    End If
                    If Not IsNullOrEmptyString(objCompressor.SubcoolerName) Then
                        strValue = FindStreamNameUsingEquipment(objCompressor.SubcoolerName)
                        If Not IsNullOrEmptyString(strValue) Then : Return strValue
                        End If
                    End If
                    If Not IsNullOrEmptyString(objCompressor.SuperchargerName) Then
                        strValue = FindStreamNameUsingEquipment(objCompressor.SuperchargerName)
                        If Not IsNullOrEmptyString(strValue) Then : Return strValue
                        End If
                    End If
                ' A desuperheater's own stream name wins; otherwise its condenser and then its
                ' supercharger are followed.
                Case BaseEquipmentType.DESUPERHEATER
                    Dim objDesuperheater As Desuperheater = CType(objEquipment, Desuperheater)
                    If Not IsNullOrEmptyString(objDesuperheater.StreamName) Then : Return objDesuperheater.StreamName
                    End If
                    If Not IsNullOrEmptyString(objDesuperheater.CondenserName) Then
                        strValue = FindStreamNameUsingEquipment(objDesuperheater.CondenserName)
                        If Not IsNullOrEmptyString(strValue) Then : Return strValue
                        End If
                    End If
                    If Not IsNullOrEmptyString(objDesuperheater.SuperchargerName) Then
                        strValue = FindStreamNameUsingEquipment(objDesuperheater.SuperchargerName)
                        If Not IsNullOrEmptyString(strValue) Then : Return strValue
                        End If
                    End If
                ' Oil coolers, subcoolers and superchargers return their stream name directly,
                ' even when that name is empty.
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    Dim objOilCooler As Oilcooler = CType(objEquipment, Oilcooler)
                    Return objOilCooler.StreamName
                Case BaseEquipmentType.SUBCOOLER
                    Dim objSubcooler As Subcooler = CType(objEquipment, Subcooler)
                    Return objSubcooler.StreamName
                Case BaseEquipmentType.SUPERCHARGER
                    Dim objSupercharger As Supercharger = CType(objEquipment, Supercharger)
                    Return objSupercharger.StreamName
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Calculate the Maximum temperature for the specified stream and exchanger.
        ''' </summary>
        ''' <param name="StreamName"></param>
        ''' <param name="EquipmentName"></param>
        ''' <param name="IsProposed"></param>
        Private Function IHRModelToControllerTunnel_CalculateMaxTemperature(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As Temperature Implements IHRModelToControllerTunnel.CalculateMaxTemperature
            ' Temperature.Null is the answer whenever there is no main controller to compute with.
            If _MainController Is Nothing Then : Return Temperature.Null
            End If
            Return _MainController.CalculateMaxTemperature(StreamName, EquipmentName, IsProposed)
        End Function

        ''' <summary>
        ''' Calculate the NTU value for the specified equipment.
        ''' </summary>
        ''' <param name="EquipmentName"></param>
        Private Function IHRModelToControllerTunnel_CalculateNTU(ByVal EquipmentName As String) As Temperature Implements IHRModelToControllerTunnel.CalculateNTU
            ' Delegates to the main controller and gives Temperature.Null when there is none.
            If _MainController Is Nothing Then : Return Temperature.Null
            End If
            Return _MainController.CalculateNTU(EquipmentName)
        End Function

        ''' <summary>
        ''' Calculate the demand Flowrate for the specified stream in the specified model.
        ''' </summary>
        ''' <param name="Stream"></param>
        ''' <param name="IsProposed"></param>
        Private Function IHRModelToControllerTunnel_CalculateStreamFlowrate(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As Object Implements IHRModelToControllerTunnel.CalculateStreamFlowrate
            ' Make-up and condensate return flows come from the boiler tunnel by feedwater name,
            ' and furnace loop element flows come from the furnace tunnel. Other streams return a
            ' clone of their stored flow, so callers cannot change the stream through it.
            If Stream Is Nothing Then
                Return MassFlow.Null

            ElseIf TypeOf Stream Is MakeUpStream Then       'Calculate the makeup flowrate.
                Return Me.BoilerTunnel.GetMakeUpFlowrate(CType(Stream, MakeUpStream).FeedwaterName, IsProposed)

            ElseIf TypeOf Stream Is CondensateReturnStream Then 'Calculate the condensate return flowrate.
                Return Me.BoilerTunnel.GetCondensateReturnFlowrate(CType(Stream, CondensateReturnStream).FeedwaterName, _
                                                                   IsProposed)

            ElseIf TypeOf Stream Is FurnaceLoopElement Then
                Return Me.FurnaceTunnel.GetStreamFlowRate(Stream.Name, IsProposed)

            End If
            Return Stream.FlowRate.Clone
        End Function

        ''' <summary>
        ''' False when the base stream is missing. If either side is a furnace loop element, the
        ''' furnace controller decides; any other base stream may be copied.
        ''' </summary>
        Private Function IHRViewToControllerTunnel_CanCopyFromBaseToProposed(ByVal StreamName As String) As Boolean Implements IHRViewToControllerTunnel.CanCopyFromBaseToProposed
            Dim objStreamBase As HeatRecoveryStream = GetEquipment(StreamName, False)
            Dim objStreamProposed As HeatRecoveryStream = GetEquipment(StreamName, True)
            If objStreamBase Is Nothing Then : Return False

            ElseIf TypeOf objStreamBase Is FurnaceLoopElement Or TypeOf objStreamProposed Is FurnaceLoopElement Then
                Return Me.FurnaceTunnel.CanCopyStreamFromBaseToProposed(StreamName)

            Else : Return True
            End If
        End Function

        ''' <summary>
        ''' False when the proposed stream is missing. Furnace loop elements defer to the furnace
        ''' controller, as in the opposite direction.
        ''' </summary>
        Private Function IHRViewToControllerTunnel_CanCopyFromProposedToBase(ByVal StreamName As String) As Boolean Implements IHRViewToControllerTunnel.CanCopyFromProposedToBase
            Dim objStreamBase As HeatRecoveryStream = GetEquipment(StreamName, False)
            Dim objStreamProposed As HeatRecoveryStream = GetEquipment(StreamName, True)
            If objStreamProposed Is Nothing Then : Return False

            ElseIf TypeOf objStreamBase Is FurnaceLoopElement Or TypeOf objStreamProposed Is FurnaceLoopElement Then
                Return Me.FurnaceTunnel.CanCopyStreamFromProposedToBase(StreamName)

            Else : Return True
            End If
        End Function

        ''' <summary>
        ''' Check if the specified Form name is a child from the controller.
        ''' </summary>
        ''' <param name="FormName"></param>
        Public Overrides Function ContainForm(ByVal FormName As String) As Boolean
            ' Stream forms are opened as tabbed documents by name, so this check reports False.
            Return False
        End Function

        Public Overrides Function CreateControllerToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As CustomControl.Divelements.SandBar.ToolBar
            Return New CustomControl.Divelements.SandBar.ToolBar
        End Function

        ''' <summary>
        ''' Two controllers are equal when both of their models are equal; nothing else is compared.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If Not TypeOf obj Is HeatRecoveryController Then
                Return False
            End If
            Dim objHeatRecoveryController As HeatRecoveryController = CType(obj, HeatRecoveryController)
            If Not Me.mobjModelBase.Equals(objHeatRecoveryController.ModelBase) Then
                Return False
            End If
            If Not Me.mobjModelProposed.Equals(objHeatRecoveryController.ModelProposed) Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Function to use when you're in the View.
        ''' </summary>
        ''' <param name="Model"></param>
        Private Function GetAllExchangers(ByRef Model As HeatRecoveryModel) As List(Of AHRExchanger) Implements IHRViewToControllerTunnel.GetAllExchangers
            ' Converts the model to its scenario flag, which is True for the proposed model, and
            ' uses the flag-based overload.
            Dim blnIsProposed As Boolean = IsModelBaseOrProposed(Model)
            Return Me.GetAllExchangers(blnIsProposed)
        End Function

        ''' <summary>
        ''' Lists the exchangers a stream can choose from. It puts an "other" placeholder and a
        ''' hot-utility placeholder first, then the heating equipment the main controller offers,
        ''' then clones of equipment exchangers already used on this model's streams that are not in
        ''' the list yet.
        ''' </summary>
        Private Function GetAllExchangers(ByVal IsProposed As Boolean) As System.Collections.Generic.List(Of AHRExchanger) Implements IHRViewToControllerTunnel.GetAllExchangers
            Dim lstExchanger As List(Of AHRExchanger) = New List(Of AHRExchanger)
            ' Both placeholder exchangers are built from Decimal.MaxValue values and Nothing, so
            ' they stand for a choice rather than a sized exchanger.
            Dim dummyHot As HotUtilityExchanger = New HotUtilityExchanger(New Temperature(Decimal.MaxValue), New MassFlow(Decimal.MaxValue), New Temperature(Decimal.MaxValue), New Temperature(Decimal.MaxValue), Nothing)
            Dim dummyOther As OtherHeatRecoveryExchanger = New OtherHeatRecoveryExchanger(New Temperature(Decimal.MaxValue), New MassFlow(Decimal.MaxValue), New Temperature(Decimal.MaxValue), New Temperature(Decimal.MaxValue), Nothing)

            Dim oModel2 As HeatRecoveryModel
            If IsProposed Then : oModel2 = mobjModelProposed
            Else : oModel2 = mobjModelBase
            End If


            lstExchanger.Add(dummyOther)
            lstExchanger.Add(dummyHot)

            lstExchanger.AddRange(_MainController.GenerateAvailableHeatingEquipments(IsProposed))

            For Each obj As HeatRecoveryStream In oModel2.Equipments
                For Each objExchanger As AHRExchanger In obj.Exchangers
                    If TypeOf objExchanger Is EquipmentExchanger Then
                        ' Contains compares by the exchanger's Equals, so equipment already
                        ' offered by the main controller is not added twice.
                        If Not lstExchanger.Contains(objExchanger) Then
                            lstExchanger.Add(objExchanger.Clone)
                        End If
                    End If
                Next
            Next

            Return lstExchanger

        End Function

        ''' <summary>
        ''' Gives 0 when the chosen model is missing, otherwise the model's hash code.
        ''' </summary>
        Private Function IUtilityControllerToHRTunnel_GetHeatRecoveryModelHashCode(ByVal IsProposed As Boolean) As Integer Implements IUtilityControllerToHRTunnel.GetHeatRecoveryModelHashCode
            Dim objModel As HeatRecoveryModel = Nothing
            If IsProposed Then : objModel = mobjModelProposed
            Else : objModel = mobjModelBase
            End If
            If objModel Is Nothing Then : Return 0
            End If
            Return objModel.GetHashCode
        End Function

        ''' <summary>
        ''' Find the specified equipment through the main controller.
        ''' </summary>
        ''' <param name="Name"></param>
        ''' <param name="IsProposed"></param>
        Private Function GetHeatingEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment Implements IHRModelToControllerTunnel.GetHeatingEquipment
            ' Any equipment the main controller knows by this name and scenario can be used as a
            ' heating source.
            Return _MainController.GetEquipment(Name, IsProposed)
        End Function

        ''' <summary>
        ''' Furnace loop elements take their initial temperature from the furnace controller; other
        ''' streams return a clone of their stored value.
        ''' </summary>
        Private Function IHRModelToControllerTunnel_GetStreamInitialTemperature(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As Temperature Implements IHRModelToControllerTunnel.GetStreamInitialTemperature
            If Stream Is Nothing Then : Return Temperature.Null
            End If
            If TypeOf Stream Is FurnaceLoopElement Then
                Return Me.FurnaceTunnel.GetStreamInitialTemperature(Stream.Name, IsProposed)
            Else : Return CType(Stream.InitialTemperature.Clone, Temperature)
            End If
        End Function

        ''' <summary>
        ''' Find the actual stream type from the specified stream.
        ''' </summary>
        ''' <param name="Stream"></param>
        ''' <param name="IsProposed"></param>
        Private Function IHRModelToControllerTunnel_GetStreamType(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As StreamType.enumStreamType Implements IHRModelToControllerTunnel.GetStreamType
            ' Only furnace load streams ask the furnace controller for their type, a narrower test
            ' than the furnace loop element test used by the other lookups. Nothing gives Other.
            If Stream Is Nothing Then : Return StreamType.enumStreamType.Other
            End If
            If TypeOf Stream Is FurnaceLoadStream Then
                Return Me.FurnaceTunnel.GetFurnaceLoadStreamType(Stream.Name, IsProposed)
            Else : Return Stream.StreamType
            End If
        End Function

        ''' <summary>
        ''' Returns the actual stream substance of the specified Heat Recovery stream.
        ''' </summary>
        ''' <param name="Stream"></param>
        ''' <param name="IsProposed"></param>
        Private Function IHRModelToControllerTunnel_GetStreamSubstance(ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean) As ASubstance Implements IHRModelToControllerTunnel.GetStreamSubstance
            ' Furnace loop elements get their substance from the furnace controller; other streams
            ' return a clone, and Nothing gives Nothing.
            If Stream Is Nothing Then : Return Nothing
            End If
            If TypeOf Stream Is FurnaceLoopElement Then
                Return Me.FurnaceTunnel.GetStreamSubstance(Stream.Name, IsProposed)
            Else : Return CType(Stream.Substance.Clone, ASubstance)
            End If
        End Function

        ''' <summary>
        '''    Find out if the given model is proposed or base
        ''' </summary>
        ''' <param name="Model"></param>
        Public Function IsModelBaseOrProposed(ByRef Model As AEquipmentsModel) As Boolean
            ' Returns False for Nothing or for a model whose hash code matches the base model's,
            ' and True for any other model. Callers use the result as the proposed flag.
            If Model Is Nothing Then : Return False
            End If
            If Model.GetHashCode.Equals(Me.mobjModelBase.GetHashCode) Then : Return False
            Else : Return True
            End If
        End Function

        ''' <summary>
        ''' Update the specified NTUCalculator.
        ''' </summary>
        ''' <param name="EquipmentName"></param>
        Private Sub IHRModelToControllerTunnel_UpdateNTUCalculator(ByVal EquipmentName As String) Implements IHRModelToControllerTunnel.UpdateNTUCalculator
            ' Dropped when there is no main controller.
            If _MainController Is Nothing Then : Exit Sub
            Else
                _MainController.UpdateNTUCalculator(EquipmentName)
            End If
        End Sub

#End Region

#Region "Implements BoilerTunnel"
        ''' <summary>
        ''' Prompts until the name is free in this controller and valid in the main controller, for
        ''' both scenarios, or until the name is empty. It then creates the make-up, condensate
        ''' return and feedwater streams in each chosen scenario. An empty name in the returned
        ''' input means nothing was created.
        ''' </summary>
        Private Function IBoilerToHRTunnel_CreateNewFeedwaterStream() As StructInput Implements IBoilerToHRTunnel.CreateNewFeedwaterStream
            Dim intStringMessage As Integer = 1059
            Dim intTitleMessage As Integer = 1060
            Dim blnAgain As Boolean = True
            Dim objInput As StructInput = New StructInput
            Do While blnAgain
                objInput = InputBox.GetInputAndCaseType(ResourcesUtil.GetString(intStringMessage), ResourcesUtil.GetString(intTitleMessage), "")
                If IsNullOrEmptyString(objInput.Name) Then : Return objInput
                End If
                ' Each scenario needs the name free here and accepted by the main controller's
                ' IsValidName, so a name used by any other equipment is rejected too.
                blnAgain = IsNameAlreadyUsed(objInput.Name, False) Or Not _MainController.IsValidName(objInput.Name, False)
                '-------------------------------------------------------------
                If Not blnAgain Then : blnAgain = IsNameAlreadyUsed(objInput.Name, True) Or Not _MainController.IsValidName(objInput.Name, True)
                End If
                '-------------------------------------------------------------
                If blnAgain Then
                    MessageBox.Show(ResourcesUtil.GetString(STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE), _
                        ResourcesUtil.GetString(STR_WARNING), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    blnAgain = False
                    'Ajout du nouvel équipement
                    If objInput.IsBase Then
                        ' The companion names are generated from the feedwater name; the report
                        ' and the make-up and condensate lookups rely on the same generators.
                        UpdateEquipment(New MakeUpStream(MakeUpStream.GenerateMakeUpName(objInput.Name)), False, True)
                        UpdateEquipment(New CondensateReturnStream(CondensateReturnStream.GenerateCondensateReturnName(objInput.Name)), False, True)
                        UpdateEquipment(New FeedwaterStream(objInput.Name, 40D), False, True)
                    End If
                    If objInput.IsProposed Then
                        UpdateEquipment(New MakeUpStream(MakeUpStream.GenerateMakeUpName(objInput.Name)), True, True)
                        UpdateEquipment(New CondensateReturnStream(CondensateReturnStream.GenerateCondensateReturnName(objInput.Name)), True, True)
                        UpdateEquipment(New FeedwaterStream(objInput.Name, 40D), True, True)
                    End If
                    'Débute l'affichage de la nouvelle équipement
                    RaiseNewEquipmentCreated(objInput.Name)
                End If
            Loop
            Return objInput
        End Function

        ''' <summary>
        ''' Lists only the names of streams that are feedwater streams in the chosen model.
        ''' </summary>
        Private Function IBoilerToHRTunnel_GenerateFeedwaterStreamNames(ByVal IsProposed As Boolean) As List(Of String) Implements IBoilerToHRTunnel.GenerateFeedwaterStreamNames
            If Not IsProposed Then
                Return Me.mobjModelBase.Equipments.NameList(GetType(FeedwaterStream))
            Else
                Return Me.mobjModelProposed.Equipments.NameList(GetType(FeedwaterStream))
            End If
        End Function

        ''' <summary>
        ''' Serves both the boiler tunnel and the view tunnel. The model resolves the stream by
        ''' condensate return name or by feedwater name, and a missing model gives Nothing.
        ''' </summary>
        Private Function GetCondensateReturnStream(ByVal IsProposed As Boolean, _
                                                    Optional ByVal CondensateReturnName As String = "", _
                                                    Optional ByVal FeedwaterName As String = "") As CondensateReturnStream Implements IBoilerToHRTunnel.GetCondensateReturnStream, IHRViewToControllerTunnel.GetCondensateReturnStream
            Dim objHeatRecoveryModel As HeatRecoveryModel
            If Not IsProposed Then : objHeatRecoveryModel = Me.mobjModelBase
            Else : objHeatRecoveryModel = Me.mobjModelProposed
            End If
            If objHeatRecoveryModel Is Nothing Then : Return Nothing
            Else : Return objHeatRecoveryModel.GetCondensateReturnStream(CondensateReturnName, FeedwaterName)
            End If
        End Function

        ''' <summary>
        ''' Model lookup by feedwater name; Nothing when the model is missing.
        ''' </summary>
        Private Function GetFeedwaterStream(ByVal Name As String, ByVal IsProposed As Boolean) As FeedwaterStream Implements IBoilerToHRTunnel.GetFeedwaterStream
            Dim objHeatRecoveryModel As HeatRecoveryModel
            If Not IsProposed Then : objHeatRecoveryModel = Me.mobjModelBase
            Else : objHeatRecoveryModel = Me.mobjModelProposed
            End If
            If objHeatRecoveryModel Is Nothing Then : Return Nothing
            Else : Return objHeatRecoveryModel.GetFeedwaterStream(Name)
            End If
        End Function

        ''' <summary>
        ''' Make-up counterpart of GetCondensateReturnStream, with the same name-or-feedwater
        ''' lookup.
        ''' </summary>
        Private Function GetMakeUpStream(ByVal IsProposed As Boolean, _
                                     Optional ByVal MakeUpName As String = "", _
                                     Optional ByVal FeedwaterName As String = "") As MakeUpStream Implements IBoilerToHRTunnel.GetMakeUpStream, IHRViewToControllerTunnel.GetMakeUpStream
            Dim objHeatRecoveryModel As HeatRecoveryModel
            If Not IsProposed Then : objHeatRecoveryModel = Me.mobjModelBase
            Else : objHeatRecoveryModel = Me.mobjModelProposed
            End If
            If objHeatRecoveryModel Is Nothing Then : Return Nothing
            Else : Return objHeatRecoveryModel.GetMakeUpStream(MakeUpName, FeedwaterName)
            End If
        End Function

        ''' <summary>
        ''' Returns Nothing without a boiler tunnel. Otherwise it passes the result of
        ''' IsModelBaseOrProposed, which is True for the proposed model, as the tunnel's scenario
        ''' argument.
        ''' </summary>
        Private Function GetLinkedBoilersInfo(ByVal FeedwaterName As String, ByVal Model As HeatRecoveryModel) As System.Collections.Generic.Dictionary(Of String, LinkedEquipmentInfo) Implements IHRViewToControllerTunnel.GetLinkedBoilersInfo
            If BoilerTunnel Is Nothing Then : Return Nothing
            End If
            Dim blnIsBase As Boolean = Me.IsModelBaseOrProposed(Model)
            Return BoilerTunnel.GetBoilersLinkedToFeedwaterInfo(FeedwaterName, blnIsBase)
        End Function

        Private Function GetLinkedDeaeratorsInfo(ByVal FeedwaterName As String, ByVal Model As HeatRecoveryModel) As System.Collections.Generic.Dictionary(Of String, LinkedEquipmentInfo) Implements IHRViewToControllerTunnel.GetLinkedDeaeratorsInfo
            If BoilerTunnel Is Nothing Then : Return Nothing
            End If
            Dim blnIsBase As Boolean = Me.IsModelBaseOrProposed(Model)
            Return BoilerTunnel.GetDeaeratorsLinkedToFeedwaterInfo(FeedwaterName, blnIsBase)
        End Function

        ''' <summary>
        ''' Forwards a link change to the boiler controller with the same scenario argument rule as
        ''' GetLinkedBoilersInfo, and does nothing without a boiler tunnel.
        ''' </summary>
        Private Sub IHRViewToControllerTunnel_LinkEquipmentToFeedwater(ByVal EquipmentName As String, ByVal FeedwaterName As String, ByVal IsLinked As Boolean, ByVal Model As HeatRecoveryModel) Implements IHRViewToControllerTunnel.LinkEquipmentToFeedwater
            If BoilerTunnel Is Nothing Then : Exit Sub
            End If
            Dim blnIsBase As Boolean = Me.IsModelBaseOrProposed(Model)
            Me.BoilerTunnel.LinkEquipmentToFeedwater(EquipmentName, FeedwaterName, IsLinked, blnIsBase)
        End Sub

        ''' <summary>
        ''' Removes the condensate suffix resource from the name to get the feedwater name, opens
        ''' that feedwater's form, then selects the condensate tab in the first tabbed document
        ''' whose text matches.
        ''' </summary>
        Private Sub ShowCondensateReturnStream(ByVal StreamName As String)
            Dim strFeedName As String = StreamName.Replace(" " + ResourcesUtil.GetString(5114), "")
            ShowEquipment(strFeedName)
            Dim objDocuments() As DockControl = Me.mobjDockingManager.GetDockControls
            For lngCpt As Integer = 0 To objDocuments.Length - 1
                If TypeOf objDocuments(lngCpt) Is TabbedDocument Then
                    If CType(objDocuments(lngCpt), TabbedDocument).Text = strFeedName Then
                        objDocuments(lngCpt).Open()
                        For Each ctrl As Control In CType(objDocuments(lngCpt), TabbedDocument).Controls
                            If TypeOf ctrl Is frmHeatRecovery Then : CType(ctrl, frmHeatRecovery).ChangeSelectedTab(ResourcesUtil.GetString(5111))
                            End If
                        Next
                        ' The first matching document ends the search.
                        Exit Sub
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Make-up counterpart of ShowCondensateReturnStream. It checks every matching document
        ''' and, if none was found, opens the feedwater again and retries once.
        ''' </summary>
        Private Sub ShowMakeUpStream(ByVal StreamName As String)
            Dim strFeedName As String = StreamName.Replace(" " + ResourcesUtil.GetString(5113), "")
            Dim blnIsLoaded As Boolean = False
            ShowEquipment(strFeedName)
            Dim objDocuments() As DockControl = Me.mobjDockingManager.GetDockControls
            For lngCpt As Integer = 0 To objDocuments.Length - 1
                If TypeOf objDocuments(lngCpt) Is TabbedDocument Then
                    If CType(objDocuments(lngCpt), TabbedDocument).Text = strFeedName Then
                        objDocuments(lngCpt).Open()
                        For Each ctrl As Control In CType(objDocuments(lngCpt), TabbedDocument).Controls
                            If TypeOf ctrl Is frmHeatRecovery Then : CType(ctrl, frmHeatRecovery).ChangeSelectedTab(ResourcesUtil.GetString(5110))
                            End If
                        Next
                        blnIsLoaded = True
                    End If
                End If
            Next
            ' The flag allows exactly one nested retry; without it a feedwater that never opens
            ' would recurse without end.
            If Not blnIsLoaded And Not mblnIsReloadingMakeUp Then
                mblnIsReloadingMakeUp = True
                ShowEquipment(strFeedName)
                ShowMakeUpStream(StreamName)
                mblnIsReloadingMakeUp = False
            End If
        End Sub

#End Region

#Region "IFurnaceToHRTunnel Members"

        ''' <summary>
        ''' Combustion air, furnace load and other air streams are named from the furnace name by
        ''' their generators, and the getters below find them by those same names.
        ''' </summary>
        Private Sub IFurnaceToHRTunnel_CreateNewCombustionAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) Implements IFurnaceToHRTunnel.CreateNewCombustionAirStream
            UpdateEquipment(New CombustionAirStream(CombustionAirStream.GenerateCombustionAirName(FurnaceName)), IsProposed, True)
        End Sub

        Private Sub IFurnaceToHRTunnel_CreateNewFurnaceLoadStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) Implements IFurnaceToHRTunnel.CreateNewFurnaceLoadStream
            UpdateEquipment(New FurnaceLoadStream(FurnaceLoadStream.GenerateFurnaceLoadName(FurnaceName)), IsProposed, True)
        End Sub

        Private Sub IFurnaceToHRTunnel_CreateNewOtherAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) Implements IFurnaceToHRTunnel.CreateNewOtherAirStream
            UpdateEquipment(New OtherAirStream(OtherAirStream.GenerateOtherAirName(FurnaceName)), IsProposed, True)
        End Sub

        ''' <summary>
        ''' Returns Nothing when the model is missing or when the stream under the generated name is
        ''' not a combustion air stream.
        ''' </summary>
        Private Function IFurnaceToHRTunnel_GetCombustionAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) As CombustionAirStream Implements IFurnaceToHRTunnel.GetCombustionAirStream
            Dim objCurrentModel As HeatRecoveryModel
            If IsProposed Then : objCurrentModel = Me.mobjModelProposed
            Else : objCurrentModel = Me.mobjModelBase
            End If
            If objCurrentModel Is Nothing Then : Return Nothing
            End If

            Dim objStream As HeatRecoveryStream = objCurrentModel.GetHeatRecoveryStream(CombustionAirStream.GenerateCombustionAirName(FurnaceName))
            If Not TypeOf (objStream) Is CombustionAirStream Then : Return Nothing
            End If
            Return CType(objStream, CombustionAirStream)
        End Function

        ''' <summary>
        ''' Same lookup as the combustion air getter, for the furnace load stream name.
        ''' </summary>
        Private Function IFurnaceToHRTunnel_GetFurnaceLoadStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) As FurnaceLoadStream Implements IFurnaceToHRTunnel.GetFurnaceLoadStream
            Dim objCurrentModel As HeatRecoveryModel
            If IsProposed Then : objCurrentModel = Me.mobjModelProposed
            Else : objCurrentModel = Me.mobjModelBase
            End If
            If objCurrentModel Is Nothing Then : Return Nothing
            End If

            Dim objStream As HeatRecoveryStream = objCurrentModel.GetHeatRecoveryStream(FurnaceLoadStream.GenerateFurnaceLoadName(FurnaceName))
            If Not TypeOf (objStream) Is FurnaceLoadStream Then : Return Nothing
            End If
            Return CType(objStream, FurnaceLoadStream)
        End Function

        ''' <summary>
        ''' Same lookup as the combustion air getter, for the other air stream name.
        ''' </summary>
        Private Function IFurnaceToHRTunnel_GetOtherAirStream(ByVal FurnaceName As String, ByVal IsProposed As Boolean) As OtherAirStream Implements IFurnaceToHRTunnel.GetOtherAirStream
            Dim objCurrentModel As HeatRecoveryModel
            If IsProposed Then : objCurrentModel = Me.mobjModelProposed
            Else : objCurrentModel = Me.mobjModelBase
            End If
            If objCurrentModel Is Nothing Then : Return Nothing
            End If

            Dim objStream As HeatRecoveryStream = objCurrentModel.GetHeatRecoveryStream(OtherAirStream.GenerateOtherAirName(FurnaceName))
            If Not TypeOf (objStream) Is OtherAirStream Then : Return Nothing
            End If
            Return CType(objStream, OtherAirStream)
        End Function

#End Region

#Region "Events Register"
        ''' <summary>
        ''' General Informations changed.
        ''' </summary>
        Private Sub OnGeneralInformationChanged()
            RaiseEvent GeneralInformationChanged()
        End Sub

        ''' <summary>
        ''' Removing the stream from the controllers list.
        ''' </summary>
        ''' <param name="StreamName"></param>
        ''' <param name="Model"></param>
        Private Sub OnStreamDeleted(ByVal StreamName As String, ByRef Model As HeatRecoveryModel)
            ' Tells the main controller which scenario lost the stream; does nothing without a
            ' main controller.
            If _MainController Is Nothing Then : Exit Sub
            End If
            Dim blnIsProposed As Boolean = Me.IsModelBaseOrProposed(Model)
            _MainController.OnHeatRecoveryStreamDeleted(StreamName, blnIsProposed)
        End Sub


        Private Sub OnStreamRenamed(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean)
            If _MainController Is Nothing Then : Exit Sub
            End If
            ' Passes the scenario flag through unchanged.
            _MainController.OnHeatRecoveryStreamRenamed(OldName, NewName, IsProposed)
        End Sub

        ''' <summary>
        ''' Updating the stream from the controllers list.
        ''' </summary> 
        ''' <param name="Stream"></param>
        ''' <param name="Model"></param>
        Private Sub OnStreamUpdated(ByRef Stream As HeatRecoveryStream, ByRef Model As AEquipmentsModel)
            ' Notifies the main controller and raises UtilityModelChanged, then re-stores every
            ' other stream in the same model whose mix includes this one, so mixed results follow
            ' their source.
            Dim strStreamName As String = ""
            Dim blnIsProposed As Boolean = Me.IsModelBaseOrProposed(Model)
            If Stream IsNot Nothing Then : strStreamName = Stream.Name
            End If
            'Raise the events handler to the MainController
            _MainController.HeatRecoveryStreamUpdated(strStreamName, Stream, blnIsProposed)
            OnUtilityModelChanged()

            'Update recursivly streams that contained one or more exchanger.
            ' -not the feedwaterLoopElement, because it contains itself this stream.
            If Not TypeOf (Stream) Is FeedwaterLoopElement Then
                ' Mixed streams are gathered first and updated afterwards, so the model's
                ' collection is not changed while it is being enumerated.
                Dim lstMixedStreams As List(Of BaseEquipment) = New List(Of BaseEquipment)
                For Each objCurrentEquipment As BaseEquipment In Model.Equipments
                    If Not objCurrentEquipment.Name.Equals(strStreamName) Then
                        If TypeOf (objCurrentEquipment) Is HeatRecoveryStream Then
                            If CType(objCurrentEquipment, HeatRecoveryStream).IsResultingFromAMixOf(strStreamName) Then
                                lstMixedStreams.Add(objCurrentEquipment)
                            End If
                        End If
                    End If
                Next
                For Each objMixedStream As BaseEquipment In lstMixedStreams
                    ' CheckIfEqual is False because the mixed stream itself did not change, and an
                    ' equality check would skip the update.
                    Me.UpdateEquipment(objMixedStream, CType(Model, HeatRecoveryModel), False)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Raising the UtilityModel changed event.
        ''' </summary>
        Public Sub OnUtilityModelChanged()
            RaiseEvent UtilityModelChanged()
        End Sub

        ''' <summary>
        ''' Sets the serialization mode for both HeatRecoveryModel and PinchIIModel together.
        ''' </summary>
        Public Shared Sub SetManualSerialization(ByVal Value As Boolean)
            HeatRecoveryModel.SetManualSerialization(Value)
            PinchIIModel.SetManualSerialization(Value)
        End Sub

        Public Sub ReconciliateLists()
            ' Each model that exists reconciles its own lists; a missing model is skipped.
            If mobjModelBase IsNot Nothing Then : mobjModelBase.ReconciliateLists()
            End If
            If mobjModelProposed IsNot Nothing Then : mobjModelProposed.ReconciliateLists()
            End If
        End Sub

#End Region

    End Class
End Namespace
