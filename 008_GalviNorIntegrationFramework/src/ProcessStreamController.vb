' Holds two layers of process streams, a base set and a proposed set, and keeps each stream's
' heat-recovery divisions in step with the flows and temperatures the main controller calculates.
' Streams come in through UpdateStream. It renames or stores the stream, recalculates the flow for
' boiler feed water and combustion air, and then recomputes divisions for that stream and every
' other stream in the same layer. UpdateStreamDivisions walks division keys 1 to 5 in order,
' carrying a cumulative flow so that no division gets less flow than the one before it, and logs
' validation errors. Validation and division updates both call the main controller, so it must be
' set before they run.
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Physics.Thermodynamics.Humid
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Util

''' <summary>
''' Only the two stream layers carry XML element names. The main controller link is supplied again
''' through the constructors after loading.
''' </summary>
<Serializable()> _
Public Class ProcessStreamController
	Implements IControllerStream, IDisposable, BaseFramework.IFormModule

    Event FormFocused(ByVal SelectedForm As IForm) Implements IControllerStream.FormFocused

    Event ArborescenceChanged() Implements IControllerStream.ArborescenceChanged

    Event NewEquipmentCreated(ByVal Name As String, ByVal Equipment As BaseEquipment, ByVal CurrentForm As IForm, ByVal KeepInitalValue As Boolean) Implements IControllerStream.NewEquipmentCreated

    ''' <summary>
    ''' Set once by Dispose, so a second Dispose call returns at once without touching handlers.
    ''' </summary>
    Private mboolDisposed As Boolean
    ''' <summary>
    ''' Source of every calculation and error log used here. It is Nothing after the parameterless
    ''' constructor and after Dispose, and any division update or top-level validation would then
    ''' fail on it.
    ''' </summary>
    Private mobjMainController As BaseMainController
    Private mobjBaseStreams As ProcessStreams = New ProcessStreams()
    Private mobjProposedStreams As ProcessStreams = New ProcessStreams()
    ''' <summary>
    ''' The division key (1 to 5) whose outlet temperature is pinned to its maximum in
    ''' UpdateStreamDivisions. The default -1 matches no key, so no division is pinned until a
    ''' caller sets it.
    ''' </summary>
    Private mintNewDivisionIndex As Integer = -1

    ''' <summary>
    ''' Resource keys for the layer labels that go with validation messages for base and proposed
    ''' streams.
    ''' </summary>
    Private Const STR_BASE_SMALL As Integer = 900
    Private Const STR_PROPOSED_SMALL As Integer = 901

    <Xml.Serialization.XmlElement("BaseStreams")> _
    Public Property BaseStreams() As ProcessStreams Implements IControllerStream.BaseStreams
        Get
            Return mobjBaseStreams
        End Get
        Set(value As ProcessStreams)
            mobjBaseStreams = value
        End Set
    End Property

    <Xml.Serialization.XmlElement("ProposedStreams")> _
    Public Property ProposedStreams() As ProcessStreams Implements IControllerStream.ProposedStreams
        Get
            Return mobjProposedStreams
        End Get
        Set(value As ProcessStreams)
            mobjProposedStreams = value
        End Set
    End Property

    ''' <summary>
    ''' NewDivision ItemIndex
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property NewDivisionIndex() As Integer Implements IControllerStream.NewDivisionIndex
        Get
            Return mintNewDivisionIndex
        End Get
        Set(ByVal value As Integer)
            mintNewDivisionIndex = value
        End Set
    End Property

    Public Sub New()
        mobjBaseStreams = New ProcessStreams()
        mboolDisposed = False
    End Sub

    ''' <summary>
    ''' Wires the main controller's copy events and this controller's tree-refresh event right away.
    ''' The stream layers start out empty.
    ''' </summary>
    Public Sub New(ByVal MainController As BaseMainController)
        Me.New()
        mobjMainController = MainController
        InitializedControllerEventHandlers()
    End Sub

    ''' <summary>
    ''' Takes over the other controller's two collections by reference, so both controllers share
    ''' the same stream objects afterwards. A Nothing source leaves fresh empty layers.
    ''' </summary>
    Public Sub New(ByVal StreamController As ProcessStreamController, ByVal MainController As BaseMainController)
        Me.New()
        If StreamController IsNot Nothing Then
            mobjBaseStreams = StreamController.BaseStreams
            mobjProposedStreams = StreamController.ProposedStreams
        End If
        mobjMainController = MainController
        ' Called without a stack, so the errors go straight to the main controller. MainController
        ' must therefore not be Nothing here.
        ValidateAll()
        InitializedControllerEventHandlers()
    End Sub

    ''' <summary>
    ''' Removes first so that repeated calls, such as those made around layer copies, never
    ''' subscribe the same handler twice. Without a main controller nothing is attached.
    ''' </summary>
    Public Sub InitializedControllerEventHandlers() Implements BaseFramework.Controller.IControllerStream.InitializedControllerEventHandlers
        RemoveControllerEventHandlers()
        If mobjMainController IsNot Nothing Then
            AddHandler mobjMainController.CopyBaseToProposed, AddressOf Me.CopyBaseToProposed
            AddHandler mobjMainController.CopyProposedToBase, AddressOf Me.CopyProposedToBase
            ' Links this controller's ArborescenceChanged event to the main controller's tree
            ' refresh.
            AddHandler ArborescenceChanged, AddressOf mobjMainController.RefreshTrees
        End If
    End Sub

    ''' <summary>
    ''' Mirrors InitializedControllerEventHandlers exactly. It is a no-op when no main controller is
    ''' set.
    ''' </summary>
    Public Sub RemoveControllerEventHandlers() Implements BaseFramework.Controller.IControllerStream.RemoveControllerEventHandlers
        If mobjMainController Is Nothing = False Then
            RemoveHandler mobjMainController.CopyBaseToProposed, AddressOf Me.CopyBaseToProposed
            RemoveHandler mobjMainController.CopyProposedToBase, AddressOf Me.CopyProposedToBase
            RemoveHandler ArborescenceChanged, AddressOf mobjMainController.RefreshTrees
        End If
    End Sub

    ''' <summary>
    ''' Dipose the current object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements BaseFramework.Controller.IControllerStream.Dispose
        If mboolDisposed = True Then
            Exit Sub
        End If
        ' Handlers are detached before the controller reference is cleared, because
        ' RemoveControllerEventHandlers needs that reference to find them.
        RemoveControllerEventHandlers()
        mobjMainController = Nothing
        mboolDisposed = True
    End Sub

    ''' <summary>
    ''' Rename a form
    ''' </summary>
    ''' <param name="OldName">Old name of the Form</param>
    ''' <param name="NewName">New name of the Form</param>
    ''' <remarks></remarks>
    Public Sub Rename(ByVal OldName As String, ByVal NewName As String, ByVal IsProposed As Boolean) Implements IControllerStream.Rename
        Dim objProcessStream As ProcessStream = Nothing
        If IsProposed = False Then
            objProcessStream = mobjBaseStreams.Find(OldName)
            If objProcessStream Is Nothing = True Then
                Exit Sub
            End If
            objProcessStream.Name = NewName
        Else
            objProcessStream = mobjProposedStreams.Find(OldName)
            If objProcessStream Is Nothing = True Then
                Exit Sub
            End If
            objProcessStream.Name = NewName
        End If
    End Sub

    ''' <summary>
    ''' Combines both layers by XOR, so a missing layer contributes nothing. For example, hashes 6
    ''' and 3 give 5, while two equal hashes such as 7 and 7 cancel to 0.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim objHashCode As Integer = 0
        If mobjBaseStreams Is Nothing = False Then
            objHashCode = objHashCode Xor mobjBaseStreams.GetHashCode()
        End If
        If mobjProposedStreams Is Nothing = False Then
            objHashCode = objHashCode Xor mobjProposedStreams.GetHashCode()
        End If
        Return objHashCode
    End Function

    ''' <summary>
    ''' Copy all equipment from Base panel to proposed
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean)
        ' Handlers are taken off during the swap and put back afterwards, so the controller is
        ' subscribed exactly once when it returns.
        RemoveControllerEventHandlers()
        mobjProposedStreams = Nothing
        mobjProposedStreams = New ProcessStreams(mobjBaseStreams)
        InitializedControllerEventHandlers()
    End Sub

    ''' <summary>
    ''' Copy all equipment from Proposed panel to Base
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CopyProposedToBase(ByVal CopyHeatRecovery As Boolean)
        RemoveControllerEventHandlers()
        mobjBaseStreams = Nothing
        mobjBaseStreams = New ProcessStreams(mobjProposedStreams)
        InitializedControllerEventHandlers()
    End Sub

    ''' <summary>
    ''' Copies only the named streams. Names that are null or empty, or that are absent from the
    ''' base layer, are skipped. A proposed stream with the same name is replaced at its index, so
    ''' list order is kept; otherwise the new stream is appended.
    ''' </summary>
    Public Sub CopyBaseToProposed(ByVal NameList As List(Of String))
        Dim objIndex As Integer = -1
        For Each strName As String In NameList
            If UtilModule.IsNullOrEmptyString(strName) = False AndAlso mobjBaseStreams.Contains(strName) = True Then
                objIndex = mobjProposedStreams.IndexOf(strName)
                If objIndex > -1 Then
                    ' Stores a new ProcessStream built from the base one, not the base instance
                    ' itself.
                    mobjProposedStreams(objIndex) = New ProcessStream(mobjBaseStreams.Find(strName), True)
                Else
                    mobjProposedStreams.Add(New ProcessStream(mobjBaseStreams.Find(strName), True))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rules as the name-list copy above with the layers swapped: an existing base entry is
    ''' overwritten in place, and a missing one is appended at the end.
    ''' </summary>
    Public Sub CopyProposedToBase(ByVal NameList As List(Of String))
        Dim objIndex As Integer = -1
        For Each strName As String In NameList
            If UtilModule.IsNullOrEmptyString(strName) = False AndAlso Me.mobjProposedStreams.Contains(strName) = True Then
                objIndex = mobjBaseStreams.IndexOf(strName)
                If objIndex > -1 Then
                    mobjBaseStreams(objIndex) = New ProcessStream(mobjProposedStreams.Find(strName), True)
                Else
                    mobjBaseStreams.Add(New ProcessStream(mobjProposedStreams.Find(strName), True))
                End If
            End If
        Next
    End Sub

    Public Sub CopyEquipmentBaseToProposed(ByVal EquipmentName As String)
    End Sub

    Public Sub CopyEquipmentProposedToBase(ByVal EquipmentName As String)
    End Sub

    ''' <summary>
    ''' Dispose the Form
    ''' </summary>
    ''' <param name="frmName">Form to dispose</param>
    ''' <remarks></remarks>
    Public Sub Delete(ByVal frmName As String) Implements BaseFramework.Controller.IControllerStream.Delete
    End Sub

    ''' <summary>
    ''' Delete a stream layer
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="IsProposed"></param>
    ''' <remarks></remarks>
    Public Sub Delete(ByVal Name As String, ByVal IsProposed As Boolean) Implements IControllerStream.Delete
        If IsProposed = False Then
            If mobjBaseStreams.Contains(Name) Then mobjBaseStreams.Remove(mobjBaseStreams.Find(Name))
        Else
            If mobjProposedStreams.Contains(Name) Then mobjProposedStreams.Remove(mobjProposedStreams.Find(Name))
        End If
    End Sub

    ''' <summary>
    ''' Display a specific form
    ''' </summary>
    ''' <param name="myFrm">Form to display</param>
    ''' <remarks></remarks>
    Public Sub FormFocus(ByVal myFrm As BaseFramework.View.IForm) Implements BaseFramework.Controller.IControllerStream.FormFocus
    End Sub

    Public Function GenerateExistOnlyInBaseList() As Generic.List(Of System.Windows.Forms.Form) Implements Controller.IControllerStream.GenerateExistOnlyInBaseList
        Return New List(Of System.Windows.Forms.Form)
    End Function

    Public Function GenerateExistOnlyInProposedList() As Generic.List(Of System.Windows.Forms.Form) Implements Controller.IControllerStream.GenerateExistOnlyInProposedList
        Return New List(Of System.Windows.Forms.Form)
    End Function

    ''' <summary>
    ''' Check if the current Form is contain in either the base or proposed layers
    ''' </summary>
    ''' <param name="frmName"></param>
    ''' <returns>True if the form is contain in one or the other layer otherwise false</returns>
    ''' <remarks></remarks>
    Public Function IsContainForm(ByVal frmName As String) As Boolean Implements BaseFramework.Controller.IControllerStream.IsContainForm
        Return Nothing
    End Function

    ''' <summary>
    ''' Check if a new name is valid for the layer selected
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="isProposed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidName(ByVal Name As String, ByVal isProposed As Boolean) As Boolean Implements Controller.IControllerStream.IsValidName
        Return Nothing
    End Function

    ''' <summary>
    ''' Rename a form
    ''' </summary>
    ''' <param name="frmName">Old name of the Form</param>
    ''' <remarks></remarks>
    Public Sub Rename(ByVal frmName As String) Implements BaseFramework.Controller.IControllerStream.Rename
    End Sub

    ''' <summary>
    ''' Validate all stream and return a List of Error
    ''' </summary>
    ''' <param name="ErrorStack">ErrorStack that contain all the error found for the current object</param>
    ''' <returns>ErrorStack that contain all the error found for the current object</returns>
    ''' <remarks></remarks>
    Public Function ValidateAll(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        Dim MainStack As Boolean = False
        If ErrorStack Is Nothing Then
            ErrorStack = New Stack(Of ValidationItem)
            MainStack = True
        End If

        If (mobjBaseStreams Is Nothing = False) Then
            Dim objProcessStream As ProcessStream
            Dim objValidate As IValidateEquipment

            For Each objProcessStream In mobjBaseStreams
                ' Streams that do not implement IValidateEquipment are skipped. Each stream that
                ' does pushes its own errors, labelled with the base layer string.
                If (TypeOf objProcessStream Is IValidateEquipment) = True Then
                    objValidate = DirectCast(objProcessStream, IValidateEquipment)
                    ErrorStack = objValidate.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Current), ErrorStack)
                End If
            Next
        End If

        If mobjProposedStreams Is Nothing = False Then
            Dim objProcessStream As ProcessStream
            Dim objValidate As IValidateEquipment

            For Each objProcessStream In mobjProposedStreams
                If (TypeOf objProcessStream Is IValidateEquipment) = True Then
                    objValidate = DirectCast(objProcessStream, IValidateEquipment)
                    ' Proposed streams are validated after base streams onto the same stack, so
                    ' their errors sit on top when the stack is popped.
                    ErrorStack = objValidate.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Current), ErrorStack)
                End If
            Next
        End If

        If MainStack = True Then
            ' Runs only when this call created the stack, and requires mobjMainController to be
            ' set.
            mobjMainController.AddErrorLog(ErrorStack)
        End If

        Return ErrorStack
    End Function

    Public Function GenerateModuleToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As CustomControl.Divelements.SandBar.ToolBar = Nothing) As CustomControl.Divelements.SandBar.ToolBar Implements BaseFramework.IFormModule.GenerateModuleToolBar
        Return New BaseFramework.CustomControl.Divelements.SandBar.ToolBar
    End Function

    ''' <summary>
    ''' Stores Stream in the chosen layer under NewName and then brings dependent values up to date.
    ''' Order matters: rename, store, recompute this stream's divisions, recalculate its flow by
    ''' fluid type, then recompute every other stream in the layer. A Nothing Stream is ignored;
    ''' NewName must not be Nothing, because Equals is called on it.
    ''' </summary>
    Public Sub UpdateStream(ByVal NewName As String, ByVal Stream As ProcessStream, ByVal IsProposed As Boolean) Implements Controller.IControllerStream.UpdateStream
        Dim objOldName As String
        If Stream Is Nothing = True Then
            Exit Sub
        End If
        Dim objProcessEquipment As ProcessStreams
        ' The old name is kept before any rename, because UpdateStreamDivisions uses it to ask the
        ' main controller for the heating equipment list.
        objOldName = Stream.Name
        If IsProposed = False Then
            objProcessEquipment = Me.BaseStreams
        Else
            objProcessEquipment = Me.ProposedStreams
        End If
        If NewName.Equals(Stream.Name) = False Then
            Rename(Stream.Name, NewName, IsProposed)
        End If
        ' Adds the stream when no entry carries NewName yet; otherwise it overwrites the entry at
        ' that index, keeping its position.
        If objProcessEquipment.Contains(NewName) = False Then
            objProcessEquipment.Add(Stream)
        Else
            objProcessEquipment(objProcessEquipment.IndexOf(NewName)) = Stream
        End If
        '*****************************************************************
        UpdateStreamDivisions(NewName, objOldName, IsProposed)

        '*****************************************************************
        Dim objFlow As MassFlow
        Select Case Stream.FluidType
            Case HeatExchange.Stream.StreamType.enumStreamType.BoilerFeedWater
                objFlow = mobjMainController.CalculateFeedWaterMakeupFlow(Stream.Name, IsProposed)
                ' A makeup flow that is not positive is stored as exactly zero kg/s. For example,
                ' -0.3 becomes 0, while 1.2 is copied into a new MassFlow.
                If objFlow.Value(MassFlow.Unit.KiloPerSecond) > Decimal.Zero Then
                    Stream.FlowRate = New MassFlow(objFlow)
                Else
                    Stream.FlowRate = New MassFlow(Decimal.Zero, MassFlow.Unit.KiloPerSecond)
                End If
                ' Divisions are recomputed a second time because the feed-water flow rate was just
                ' replaced. The combustion-air branch below sets the flow without this second
                ' pass.
                UpdateStreamDivisions(NewName, objOldName, IsProposed)
            Case HeatExchange.Stream.StreamType.enumStreamType.CombustionAir
                Stream.FlowRate = mobjMainController.CalculateCombustionAirFlow(Stream.Name, IsProposed)
        End Select
        '*****************************************************************
        For Each objStream As ProcessStream In objProcessEquipment
            If objStream.Name <> Stream.Name Then
                UpdateStreamDivisions(objStream.Name, objStream.Name, IsProposed)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the divisions of one stream in the chosen layer, visiting keys 1 to 5 in order and
    ''' skipping absent keys. Keys outside that range are never touched. Each step sets the maximum
    ''' and outlet temperatures according to the division's step kind. The flow is then raised to at
    ''' least the previous division's flow and written back only when the entry changed. The stream
    ''' is validated at the end and its errors are logged. An empty name, a missing layer, a missing
    ''' stream or Nothing divisions end the call without any change.
    ''' </summary>
    Public Sub UpdateStreamDivisions(ByVal StreamName As String, ByVal OldName As String, ByVal IsProposed As Boolean)
        If UtilModule.IsNullOrEmptyString(StreamName) = True Then
            Exit Sub
        End If
        Dim objProcessStream As ProcessStream
        Dim objStruct As structDivision
        Dim objAvailableFlow As MassFlow
        Dim objCumulateFlow As New MassFlow(Decimal.Zero)
        Dim objIsFirst As Boolean = True
        ' Built from OldName before the stream is looked up by StreamName. Division names not in
        ' this list are blanked further down.
        Dim objItemList As List(Of String) = mobjMainController.GenerateHeatingEquipmentList(OldName, IsProposed)

        If IsProposed = False Then
            If mobjBaseStreams Is Nothing Then
                Exit Sub
            End If
            objProcessStream = mobjBaseStreams.Find(StreamName)
            If objProcessStream Is Nothing Then
                Exit Sub
            End If
            If objProcessStream.Divisions Is Nothing Then
                Exit Sub
            End If
            ' A stream with no divisions gets a single hot-utility division at key 1. Its outlet
            ' and maximum temperatures both equal the stream's final temperature in Celsius.
            If objProcessStream.Divisions.Count = 0 Then
                objStruct = New structDivision
                objStruct.TemperatureOut = objProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                objStruct.MaxTemperature = objProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                objStruct.Name = Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.HotUtility)
                objProcessStream.Divisions.Add(1, objStruct)
            End If

            ' The running flow starts at the stream's own flow rate, so the first division can
            ' never drop below it.
            objCumulateFlow = New MassFlow(objProcessStream.FlowRate)

            For i As Integer = 1 To 5
                If objProcessStream.Divisions.ContainsKey(i) = True Then
                    objStruct = objProcessStream.Divisions.Item(i)
                    ' Each division starts from the full stream flow. Only the feed-water case
                    ' replaces it, with the controller's feed-water flow.
                    objAvailableFlow = New MassFlow(objProcessStream.FlowRate)
                    Select Case Parser.ParseHeatRecoveryStep(objStruct.Name)
                        Case Parser.enumHeatRecoveryStep.HotUtility
                            objStruct.MaxTemperature = objProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                            objStruct.UseNTUMethod = False
                        Case Parser.enumHeatRecoveryStep.FeedWater
                            objStruct.UseNTUMethod = False
                            Dim objNewTemperature As Decimal
                            Dim j As Integer = 0
                            ' Repeats the maximum-temperature calculation until two results agree
                            ' to 2 decimal places, or until the counter reaches 10. That allows at
                            ' most 9 calls: the check exits before the tenth. For example, 84.3
                            ' followed by 84.301 rounds to 84.30 both times and stops. The outlet
                            ' temperature follows the latest maximum each time.
                            Do
                                j += 1
                                If Not (j < 10) Then
                                    Exit Do
                                End If
                                objNewTemperature = objStruct.MaxTemperature
                                objStruct.MaxTemperature = mobjMainController.CalculateMaxTemperature(objProcessStream.Name, objStruct.Name, IsProposed).Value(Temperature.Unit.Celsius)
                                'make sure the tempearature used is the max value so far
                                objStruct.TemperatureOut = objStruct.MaxTemperature
                            Loop While Math.Round(objNewTemperature, 2) <> Math.Round(objStruct.MaxTemperature, 2)

                            objAvailableFlow = mobjMainController.CalculateFeedWaterFlow(objProcessStream.Name, IsProposed)
                        Case Else
                            objStruct.UseNTUMethod = False
                            ' Flow is raised to the running flow only when UnitUtil.IsValidNumber
                            ' accepts it. Both sides of the And are always evaluated.
                            objStruct.Flow = objAvailableFlow.Value(MassFlow.Unit.KiloPerSecond)
                            If objStruct.Flow < objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond) And UnitUtil.IsValidNumber(objCumulateFlow) = True Then
                                objStruct.Flow = objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond)
                            End If

                            ' The division is written back only if it differs from the stored
                            ' entry, so an unchanged stream keeps its stored value.
                            If objProcessStream.Divisions.Item(i).Equals(objStruct) = False Then
                                objProcessStream.Divisions(i) = objStruct
                            End If

                            objStruct.MaxTemperature = mobjMainController.CalculateMaxTemperature(StreamName, objStruct.Name, IsProposed).Value(Temperature.Unit.Celsius)

                            '******* not sure can do linear.
                            If Parser.ParseHeatRecoveryStep(objStruct.Name) <> Parser.enumHeatRecoveryStep.OtherHeatRecovery And mintNewDivisionIndex = i Then
                                objStruct.TemperatureOut = objStruct.MaxTemperature
                            End If

                            ' A division naming equipment that is no longer in the heating list
                            ' for this stream has its name cleared to an empty string. The flow
                            ' and temperatures stay as computed.
                            If objItemList.Contains(objStruct.Name) = False Then
                                objStruct.Name = ""
                            End If
                    End Select
                    ' Applies to every step kind: the flow is the available flow, raised to the
                    ' previous division's flow if that is larger. For example, with a stream flow
                    ' of 2 kg/s, a feed-water division at key 2 offered 1.5 kg/s still gets 2
                    ' kg/s, because key 1 carried 2.
                    objStruct.Flow = objAvailableFlow.Value(MassFlow.Unit.KiloPerSecond)
                    If objStruct.Flow < objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond) And UnitUtil.IsValidNumber(objCumulateFlow) = True Then
                        objStruct.Flow = objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond)
                    End If

                    If objProcessStream.Divisions.Item(i).Equals(objStruct) = False Then
                        objProcessStream.Divisions(i) = objStruct
                    End If
                    ' The flow just stored becomes the floor for the next key, so division flows
                    ' never decrease from key 1 to key 5.
                    objCumulateFlow = New MassFlow(objStruct.Flow, MassFlow.Unit.KiloPerSecond)
                End If
            Next
            ' Validation of this one stream goes straight to the main controller's log under the
            ' base label.
            Dim objErrorStack As Stack(Of ValidationItem) = objProcessStream.ValidateEquipment(ResourcesUtil.GetString(STR_BASE_SMALL, LanguageSelection.Current), Nothing)
            mobjMainController.AddErrorLog(objErrorStack)
        Else
            If mobjProposedStreams Is Nothing Then
                Exit Sub
            End If
            objProcessStream = mobjProposedStreams.Find(StreamName)
            If objProcessStream Is Nothing Then
                Exit Sub
            End If
            If objProcessStream.Divisions Is Nothing Then
                Exit Sub
            End If
            If objProcessStream.Divisions.Count = 0 Then
                objStruct = New structDivision
                objStruct.TemperatureOut = objProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                objStruct.MaxTemperature = objProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                objStruct.Name = Parser.HeatRecoveryStepToString(Parser.enumHeatRecoveryStep.HotUtility)
                objProcessStream.Divisions.Add(1, objStruct)
            End If

            objCumulateFlow = New MassFlow(objProcessStream.FlowRate)

            For i As Integer = 1 To 5
                If objProcessStream.Divisions.ContainsKey(i) = True Then
                    objStruct = objProcessStream.Divisions.Item(i)
                    objAvailableFlow = New MassFlow(objProcessStream.FlowRate)
                    Select Case Parser.ParseHeatRecoveryStep(objStruct.Name)
                        Case Parser.enumHeatRecoveryStep.HotUtility
                            objStruct.MaxTemperature = objProcessStream.FinalTemperature.Value(Temperature.Unit.Celsius)
                            objStruct.UseNTUMethod = False
                        Case Parser.enumHeatRecoveryStep.FeedWater
                            objStruct.UseNTUMethod = False
                            Dim objNewValue As Decimal
                            Dim j As Integer = 0

                            Do
                                j += 1
                                If Not (j < 10) Then
                                    Exit Do
                                End If
                                objNewValue = objStruct.MaxTemperature
                                objStruct.MaxTemperature = mobjMainController.CalculateMaxTemperature(objProcessStream.Name, objStruct.Name, IsProposed).Value(Temperature.Unit.Celsius)
                                'make sure the tempearature used is the max value so far
                                objStruct.TemperatureOut = objStruct.MaxTemperature
                            Loop While Math.Round(objNewValue, 2) <> Math.Round(objStruct.MaxTemperature, 2)

                            objAvailableFlow = mobjMainController.CalculateFeedWaterFlow(objProcessStream.Name, IsProposed)
                        Case Else
                            ' Only proposed divisions can switch to the NTU method; base divisions
                            ' always have it turned off.
                            objStruct.UseNTUMethod = mobjMainController.UseNTUMethod(objStruct.Name)
                            objStruct.Flow = objAvailableFlow.Value(MassFlow.Unit.KiloPerSecond)
                            If objStruct.Flow < objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond) And UnitUtil.IsValidNumber(objCumulateFlow) = True Then
                                objStruct.Flow = objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond)
                                If objProcessStream.Divisions.Item(i).Equals(objStruct) = False Then
                                    objProcessStream.Divisions(i) = objStruct
                                End If
                            End If


                            objStruct.MaxTemperature = mobjMainController.CalculateMaxTemperature(StreamName, objStruct.Name, IsProposed).Value(Temperature.Unit.Celsius)

                            '******* not sure can do linear.
                            If Parser.ParseHeatRecoveryStep(objStruct.Name) <> Parser.enumHeatRecoveryStep.OtherHeatRecovery And mintNewDivisionIndex = i Then
                                objStruct.TemperatureOut = objStruct.MaxTemperature
                            End If

                            ' With NTU, the main controller's NTU calculator is refreshed for this
                            ' division before it is asked for the temperature, and the result sets
                            ' both the maximum and the outlet temperature. Without NTU, only the
                            ' maximum is recomputed, and the outlet temperature stays as set
                            ' above.
                            If objStruct.UseNTUMethod = True Then
                                mobjMainController.UpdateNTUCalculator(objStruct.Name)
                                objStruct.MaxTemperature = mobjMainController.CalculateNTU(objStruct.Name).Value(Temperature.Unit.Celsius)
                                objStruct.TemperatureOut = objStruct.MaxTemperature
                            Else
                                objStruct.MaxTemperature = mobjMainController.CalculateMaxTemperature(StreamName, objStruct.Name, IsProposed).Value(Temperature.Unit.Celsius)
                            End If

                            If objItemList.Contains(objStruct.Name) = False Then
                                objStruct.Name = ""
                            End If
                    End Select
                    objStruct.Flow = objAvailableFlow.Value(MassFlow.Unit.KiloPerSecond)
                    If objStruct.Flow < objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond) And UnitUtil.IsValidNumber(objCumulateFlow) = True Then
                        objStruct.Flow = objCumulateFlow.Value(MassFlow.Unit.KiloPerSecond)
                    End If

                    If objProcessStream.Divisions.Item(i).Equals(objStruct) = False Then
                        objProcessStream.Divisions(i) = objStruct
                    End If
                    objCumulateFlow = New MassFlow(objStruct.Flow, MassFlow.Unit.KiloPerSecond)
                End If
            Next
            ' Errors for the proposed stream are labelled with the proposed-layer string before
            ' being logged.
            Dim objErrorStack As Stack(Of ValidationItem) = objProcessStream.ValidateEquipment(ResourcesUtil.GetString(STR_PROPOSED_SMALL, LanguageSelection.Current), Nothing)
            mobjMainController.AddErrorLog(objErrorStack)
        End If
    End Sub

    ''' <summary>
    ''' Exposes the stream lookup through the equipment interface, so a missing layer or an unknown
    ''' name gives Nothing.
    ''' </summary>
    Public Function GetEquipment(ByVal Name As String, ByVal IsProposed As Boolean) As BaseEquipment Implements BaseFramework.Controller.IControllerStream.GetEquipment
        Return GetStream(Name, IsProposed)
    End Function

    ''' <summary>
    ''' Searches only the layer chosen by IsProposed. Nothing comes back when that layer is missing
    ''' or holds no stream by this name.
    ''' </summary>
    Public Function GetStream(ByVal Name As String, ByVal IsProposed As Boolean) As ProcessStream
        If IsProposed = False Then
            If mobjBaseStreams Is Nothing Then
                Return Nothing
            Else
                Return mobjBaseStreams.Find(Name)
            End If
        Else
            If mobjProposedStreams Is Nothing Then
                Return Nothing
            Else
                Return mobjProposedStreams.Find(Name)
            End If
        End If
    End Function

    ''' <summary>
    ''' True if either layer holds a stream by this name. The base layer is checked first, and a
    ''' missing layer counts as not containing it.
    ''' </summary>
    Public Function ContainEquipment(ByVal Name As String) As Boolean Implements Controller.IControllerStream.ContainEquipment
        If mobjBaseStreams Is Nothing = False Then
            If mobjBaseStreams.Contains(Name) = True Then
                Return True
            End If
        End If

        If mobjProposedStreams Is Nothing = False Then
            If mobjProposedStreams.Contains(Name) = True Then
                Return True
            End If
        End If

        Return False
    End Function

    Public Sub ShowHeatRecoveryEquipment(ByVal EquipmentName As String) Implements Controller.IControllerStream.ShowHeatRecoveryEquipment

    End Sub

End Class
