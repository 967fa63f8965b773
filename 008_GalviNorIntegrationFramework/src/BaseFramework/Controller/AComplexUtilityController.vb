Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Service
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports System.Windows.Forms

Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.Refrigeration

Imports GalviNor.Units

Namespace BaseFramework.Controller
''' <summary>
''' The XmlInclude attributes let XmlSerializer handle the refrigeration and compression controllers
''' through this base type.
''' </summary>
<Serializable()> _
<Xml.Serialization.XmlInclude(GetType(RefrigerationController))> _
<Xml.Serialization.XmlInclude(GetType(CompressionController))> _
Public MustInherit Class AComplexUtilityController
    Inherits AUtilityController
    Implements IUtilityResultsBuilderToControllerTunnel


#Region " Class Constructor Declarations "

    ''' <summary>
    ''' Constructor of the class
    ''' </summary>
    ''' <param name="MainController">This instance of the controller parent of the module</param>
    ''' <remarks></remarks>
    Protected Sub New(ByRef MainController As BaseMainController)
        MyBase.New(MainController)
    End Sub

#End Region

#Region "  Class Member Declaration "


#Region " Module Members Declaration "
    ''' <summary>
    ''' One model per case. Methods taking IsProposed use the proposed model when True and the base
    ''' model when False.
    ''' </summary>
    Protected mobjModelBase As AUtilityModel
    Protected mobjModelProposed As AUtilityModel


    ''' <summary>
    ''' Builds the equipment placed in the target case when a single equipment is copied between
    ''' cases.
    ''' </summary>
    Protected mobjEquipmentFactory As AEquipementFactory

    ''' <summary>
    ''' Cached by CreateControllerCopyBox and disposed in Dispose.
    ''' </summary>
    Protected mobjControllerCopyBox As Control

#End Region
#End Region

#Region " Class Property Declaration "

    ''' <summary>
    ''' Kept out of XML serialization. Shadows hides the base member of the same name.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Shadows Property MainController() As BaseMainController
        Get
            Return _MainController
        End Get
        Set(value As BaseMainController)
            _MainController = value
        End Set
    End Property

    ''' <summary>
    ''' Return the Modelbase of this controller
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property ModelBase() As AUtilityModel Implements IUtilityResultsBuilderToControllerTunnel.ModelBase
        Get
            Return mobjModelBase
        End Get
        Set(value As AUtilityModel)
            mobjModelBase = value
        End Set
    End Property

    ''' <summary>
    ''' Return the modelProposed of this controller
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property ModelProposed() As AUtilityModel Implements IUtilityResultsBuilderToControllerTunnel.ModelProposed
        Get
            Return mobjModelProposed
        End Get
        Set(value As AUtilityModel)
            mobjModelProposed = value
        End Set
    End Property

#End Region

#Region " Class Method Declarations "

    ''' <summary>
    ''' Create a new equipment of the type provided into the modeldestination
    ''' </summary>
    ''' <param name="Type">The type of the new equipment</param>
    ''' <param name="DisplayFormImmediately"></param>
    ''' <remarks></remarks>
    ''' Form return is only useful for auto-component addition
    Public MustOverride Function NewEquipment(Type As BaseEquipmentType, Optional DisplayFormImmediately As Boolean = True) As StructInput


    ''' <summary>
    ''' AUtilityController method to show the Input_Form for a new stream.
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Sub NewStream()

    ''' <summary>
    ''' Create a new Heat Recovery Stream
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Sub NewHeatRecoveryStream()

    ''' <summary>
    ''' Show the form associated to the given equipment
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="OpenBeside"></param>
    ''' <remarks></remarks>
    Public MustOverride Overloads Sub ShowEquipment(Name As String, OpenBeside As Boolean)


    ''' <summary>
    ''' Update the form associated to this stream in the project
    ''' </summary>
    ''' <param name="StreamName"></param>
    ''' <param name="IsProposed"></param>
    ''' <remarks></remarks>
    Public MustOverride Sub Update_Stream(StreamName As String, IsProposed As Boolean)
    ''' <summary>
    ''' Model is ByRef. When a field is passed, an override that assigns Model replaces that field.
    ''' </summary>
    Public MustOverride Overloads Sub UpdateEquipment(Equipment As BaseEquipment, ByRef Model As GalviNor.Integration.Framework.BaseFramework.Model.AUtilityModel, Optional CheckIfEqual As Boolean = True)

    ''' <summary>
    ''' Return the equipment outlet temperature calculated by the NTU calculator in the proposed case
    ''' </summary>
    ''' <param name="EquipmentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CalculateNTU_EquipmentTout(EquipmentName As String) As Temperature
        ' Returns Decimal.MaxValue when there is no proposed model. Callers must test for that
        ' value.
        If (mobjModelProposed Is Nothing) Then Return New Temperature(Decimal.MaxValue)

        Dim objEquipment As BaseEquipment
        Dim objResults As IHeatRecoveryEquipmentResults = Nothing
        ' Looks up the name in Room.Equipments. Equipment that is not
        ' IHeatRecoveryEquipmentResults also ends with Decimal.MaxValue.
        objEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
        If TypeOf objEquipment Is IHeatRecoveryEquipmentResults Then objResults = CType(objEquipment, IHeatRecoveryEquipmentResults)

        If (objResults Is Nothing) Then Return New Temperature(Decimal.MaxValue)
        ' Calls CalculateNTU on every call, and nothing is cached here.
        Return objResults.NTUCalculator.CalculateNTU().EquipmentTout
    End Function

    ''' <summary>
    ''' Return the stream outlet temperature calculated by the NTU calculator in the proposed case
    ''' </summary>
    ''' <param name="EquipmentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CalculateNTU_StreamTout(EquipmentName As String) As Temperature
        ' Same lookup and Decimal.MaxValue results as CalculateNTU_EquipmentTout, but returns the
        ' stream outlet.
        If (mobjModelProposed Is Nothing) Then Return New Temperature(Decimal.MaxValue)

        Dim objEquipment As BaseEquipment
        Dim objResults As IHeatRecoveryEquipmentResults = Nothing
        objEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
        If TypeOf objEquipment Is IHeatRecoveryEquipmentResults Then objResults = CType(objEquipment, IHeatRecoveryEquipmentResults)

        If (objResults Is Nothing) Then Return New Temperature(Decimal.MaxValue)
        Return objResults.NTUCalculator.CalculateNTU().StreamTout
    End Function

    ''' <summary>
    ''' Return the max temperature of the equipment in the requested case
    ''' </summary>
    ''' <param name="StreamName"></param>
    ''' <param name="EquipmentName"></param>
    ''' <param name="IsProposed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CalculateTMax(StreamName As String, EquipmentName As String, IsProposed As Boolean) As Temperature
        ' StreamName is not used. The selected model must be set.
        If Not IsProposed Then
            Return mobjModelBase.GetMaxTemperature(EquipmentName)
        Else
            Return mobjModelProposed.GetMaxTemperature(EquipmentName)
        End If
    End Function

    ''' <summary>
    ''' Return true if the equipment exists in the base case or the proposed case
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ContainEquipment(Name As String) As Boolean
        ' A model that is Nothing is skipped, so the result is False when neither case is set.
        If (mobjModelBase IsNot Nothing) Then
            If mobjModelBase.Contains(Name) Then Return True
        End If
        If (mobjModelProposed IsNot Nothing) Then
            If mobjModelProposed.Contains(Name) Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Return true if the equipment exists in the requested case
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="IsProposed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ContainEquipment(Name As String, IsProposed As Boolean) As Boolean
        ' The selected model must be set.
        Dim objModel As AEquipmentsModel
        If IsProposed Then
            objModel = mobjModelProposed
        Else
            objModel = mobjModelBase
        End If
        Return objModel.Contains(Name)
    End Function

    ''' <summary>
    ''' Return true if the form exists in the base case or the proposed case
    ''' </summary>
    ''' <param name="FormName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ContainForm(FormName As String) As Boolean
        ' Both models must be set. Or evaluates both sides and does not short-circuit.
        Return mobjModelBase.Contains(FormName) Or mobjModelProposed.Contains(FormName)
    End Function

#End Region

#Region "Copy Base to proposed Methods "

    ''' <summary>
    ''' Copy the base case in this module to the proposed case in this module,
    ''' overiding any existing data in the proposed case
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overloads Sub CopyBaseToProposed(sender As Object, e As EventArgs)

        'Verify the command with user
        Dim rs As DialogResult = System.Windows.Forms.MessageBox.Show(
            ResourcesUtil.GetString(585, LanguageSelection.Default) & Chr(13) & Chr(13) &
            ResourcesUtil.GetString(580, LanguageSelection.Default),
            ResourcesUtil.GetString(582, LanguageSelection.Default), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        ' With YesNo buttons, anything other than No means Yes, so the copy runs.
        If (rs = System.Windows.Forms.DialogResult.No) Then Return

        'Do copy
        CopyBaseToProposed(True)
    End Sub

    ''' <summary>
    ''' Copy the proposed case in this module to the base case in this module,
    ''' overiding any existing data in the base case
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overloads Sub CopyProposedToBase(sender As Object, e As EventArgs)

        'Verify the command with user
        Dim rs As DialogResult = System.Windows.Forms.MessageBox.Show(ResourcesUtil.GetString(591, LanguageSelection.Default) & Chr(13) & Chr(13) & ResourcesUtil.GetString(580, LanguageSelection.Default),
                                                                ResourcesUtil.GetString(588, LanguageSelection.Default), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        ' Same confirmation rule as CopyBaseToProposed.
        If (rs = System.Windows.Forms.DialogResult.No) Then Return

        'Do Copy
        CopyProposedToBase(True)

    End Sub

    ''' <summary>
    ''' Copy the equipment data struct from the base case to the proposed case
    ''' </summary>
    ''' <param name="EquipmentName"></param>
    ''' <remarks></remarks>
    Public Overrides Sub CopyEquipmentBaseToProposed(EquipmentName As String, isBulkCopying As Boolean)
        'Check param
        If (String.IsNullOrEmpty(EquipmentName)) Then Return

        ' Does nothing when the base case lacks the equipment, and the proposed entry is then left
        ' as it was.
        If (Not mobjModelBase.Contains(EquipmentName)) Then Return

        'Remove the current data in the proposed case
        If (mobjModelProposed.Contains(EquipmentName)) Then mobjModelProposed.DeleteEquipment(EquipmentName)

        'Add the data in the basecase to the proposed case
        Dim objBaseEquipment As BaseEquipment = mobjModelBase.Equipments.Find(EquipmentName)
        ' Any existing proposed entry was deleted first, so the factory-built equipment replaces
        ' it instead of sitting beside it.
        mobjModelProposed.UpdateEquipment(CType(mobjEquipmentFactory.CreateEquipment(objBaseEquipment, False), BaseEquipment))

    End Sub

    ''' <summary>
    ''' Copy the equipment data struct from the proposed case to the basecase
    ''' </summary>
    ''' <param name="EquipmentName"></param>
    ''' <remarks></remarks>
    Public Overrides Sub CopyEquipmentProposedToBase(EquipmentName As String, isBulkCopying As Boolean)
        'Check param
        If (String.IsNullOrEmpty(EquipmentName)) Then Return

        ' Mirror of CopyEquipmentBaseToProposed: nothing happens unless the proposed case holds
        ' the name.
        If (Not mobjModelProposed.Contains(EquipmentName)) Then Return

        'Remove the current data in the basecase
        If (mobjModelBase.Contains(EquipmentName)) Then mobjModelBase.DeleteEquipment(EquipmentName)

        'Add the data in the proposed case to the basecase
        Dim objProposedEquipment As BaseEquipment = mobjModelProposed.Equipments.Find(EquipmentName)
        ' Any existing base entry was deleted first, so this equipment replaces it.
        mobjModelBase.UpdateEquipment(CType(mobjEquipmentFactory.CreateEquipment(objProposedEquipment, False), BaseEquipment))

    End Sub

    ''' <summary>
    ''' Create a groupbox containing icon and shortcut for copy/paste data from base to proposed
    ''' </summary>
    ''' <param name="Reinitialize">Set to true to return a new instance of the toolbox</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateControllerCopyBox(Optional Reinitialize As System.Boolean = False) As Control

        ' Reinitialize forces a new panel. Otherwise the cached panel is returned, so click
        ' handlers are attached only once per panel.
        If Reinitialize Then mobjControllerCopyBox = Nothing
        If (Me.mobjControllerCopyBox IsNot Nothing) Then Return Me.mobjControllerCopyBox

        'Create copy box
        mobjControllerCopyBox = New FlowLayoutPanel()
        mobjControllerCopyBox.BackColor = System.Drawing.Color.Transparent
        CType(mobjControllerCopyBox, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown

        ' Add the copy base to proposed action.
        Dim mitCopyBaseToProposed As RibbonStyle.RibbonMenuButton = ButtonBuilder.CreateRibbonButton("", ResourcesUtil.GetString(30009, LanguageSelection.Default), _MainController.ColorTheme)
        ' Routes to the sender/e overloads, which ask for confirmation before copying.
        AddHandler mitCopyBaseToProposed.Click, AddressOf CopyBaseToProposed
        mobjControllerCopyBox.Controls.Add(mitCopyBaseToProposed)

        ' Add the copy proposed to base action.
        Dim mitCopyProposedToBase As RibbonStyle.RibbonMenuButton = ButtonBuilder.CreateRibbonButton("", ResourcesUtil.GetString(30010, LanguageSelection.Default), _MainController.ColorTheme)
        AddHandler mitCopyProposedToBase.Click, AddressOf CopyProposedToBase
        mobjControllerCopyBox.Controls.Add(mitCopyProposedToBase)

        Return mobjControllerCopyBox
    End Function

#End Region


    ''' <summary>
    ''' Delete the equipment with the given name in the Base or Proposed case
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="DeleteInBase"></param>
    ''' <param name="DeleteInProposed"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Delete(Name As String, DeleteInBase As Boolean, DeleteInProposed As Boolean)

        'Check param
        If (Not DeleteInBase And Not DeleteInProposed) Then Return

        'Delete
        If (DeleteInBase) Then
            ' The selected model must be set. DeleteInBase and DeleteInProposed are tested
            ' independently, so both can run.
            mobjModelBase.DeleteEquipment(Name)
            ' Removes divisions named after this equipment from every stream in the same case,
            ' where False is the base case.
            _MainController.RemoveDivisionFromAllStream(Name, False)
        End If
        If (DeleteInProposed) Then
            mobjModelProposed.DeleteEquipment(Name)
            _MainController.RemoveDivisionFromAllStream(Name, True)
        End If

        ' Raised after the model deletes so tree listeners see the new contents.
        RaiseControllerTreeChanged()

        ' The tab closes only once the name exists in neither case, checked after the deletes.
        If (DeleteInBase And DeleteInProposed) Then
            _MainController.CloseTabbedDocument(Name)
        ElseIf (DeleteInBase And Not ModelProposed.Contains(Name)) Then
            _MainController.CloseTabbedDocument(Name)
        ElseIf (DeleteInProposed And Not ModelBase.Contains(Name)) Then
            _MainController.CloseTabbedDocument(Name)
        End If
        
        ' Clears error-log entries only for the cases that were deleted.
        _MainController.RemoveItemFromErrorLog(Name, DeleteInBase, DeleteInProposed)

    End Sub

    ''' <summary>
    ''' Returns a list of available heating equipment with defined NTU Calculator as an AHRExchanger
    ''' </summary>
    ''' <param name="IsProposed">determines if we use the basecase or proposed case</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GenerateAvailableHeatingEquipments(IsProposed As Boolean) As List(Of HeatExchange.Stream.Exchanger.AHRExchanger)
        ' Only INTUEquipment with a null or empty StreamName is listed, meaning equipment not yet
        ' tied to a stream.
        Dim arrAvailableHeatingEquipments As New List(Of AHRExchanger)

        Dim objModelSource As AUtilityModel

        If (IsProposed = False) Then
            objModelSource = mobjModelBase
        Else
            objModelSource = mobjModelProposed
        End If

        For Each objEquip As BaseEquipment In objModelSource.Equipments
            If TypeOf objEquip Is INTUEquipment Then
                If (UtilModule.IsNullOrEmptyString(CType(objEquip, INTUEquipment).StreamName)) Then
                    'Equipment not associated to a stream
                    Dim objEquipmentClone As BaseEquipment = CType(objEquip.Clone, BaseEquipment)
                    ' Wraps the result of Clone. All four temperatures and the mass flow are
                    ' Decimal.MaxValue, and the last argument is Nothing.
                    Dim objExchangerEquipment As New EquipmentExchanger(objEquipmentClone,
                                                                        New Temperature(Decimal.MaxValue),
                                                                        New Temperature(Decimal.MaxValue),
                                                                        New MassFlow(Decimal.MaxValue),
                                                                        New Temperature(Decimal.MaxValue),
                                                                        New Temperature(Decimal.MaxValue),
                                                                        Nothing)

                    arrAvailableHeatingEquipments.Add(objExchangerEquipment)
                End If
            End If
        Next

        Return arrAvailableHeatingEquipments
    End Function

    ''' <summary>
    ''' Return the equipment
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="IsProposed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetEquipment(Name As String, IsProposed As Boolean) As BaseEquipment
        ' Returns Nothing when the requested model is not set.
        If Not IsProposed Then
            If (mobjModelBase Is Nothing) Then Return Nothing
            Return mobjModelBase.Room.Equipments.Find(Name)
        Else

            If (mobjModelProposed Is Nothing) Then Return Nothing
            Return mobjModelProposed.Room.Equipments.Find(Name)
        End If

    End Function

    ''' <summary>
    ''' XORs the two room hashes and gives 0 when neither model is set. XOR ignores order, so
    ''' swapping the rooms gives the same value, and 6 Xor 3 = 5.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim ihash As Integer = 0

        If mobjModelBase IsNot Nothing Then ihash = ihash Xor mobjModelBase.Room.GetHashCode()
        If mobjModelProposed IsNot Nothing Then ihash = ihash Xor mobjModelProposed.Room.GetHashCode()

        Return ihash

    End Function

    ''' <summary>
    ''' Validate if the given model is the base case or the proposed case
    ''' </summary>
    ''' <param name="Model"></param>
    ''' <returns>false if the model is Nothing or is the base case of this module, true otherwise</returns>
    ''' <remarks></remarks>
    Public Function IsModelBaseOrProposed(ByRef Model As AUtilityModel) As Boolean
        ' Needs mobjModelBase to be set. The match is by model hash code, not by reference.
        If Model Is Nothing Then Return False
        ' Any non-null model whose hash differs from the base model's returns True, including a
        ' model that belongs to neither case.
        If Model.GetHashCode().Equals(mobjModelBase.GetHashCode()) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Validate the name
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="IsProposed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function IsValidName(Name As String, IsProposed As Boolean) As Boolean
        ' Only the requested case is checked, so a name used only in the other case is accepted. A
        ' model that is Nothing accepts any name.
        If Not IsProposed Then
            'Basecase
            If mobjModelBase Is Nothing Then Return True
            If Not mobjModelBase.Contains(Name) Then Return True
        Else
            'Proposed
            If mobjModelProposed Is Nothing Then Return True
            If Not mobjModelProposed.Contains(Name) Then Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Rename the given equipment object
    ''' </summary>
    ''' <param name="OldName"></param>
    ''' <param name="NewName"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Rename(OldName As String, NewName As String)

        'Rename equipement
        Dim objControlToRename As Control = Nothing

        'Update tabbed document
        If mobjDockingManager IsNot Nothing Then
            ' Renames only the first tabbed document whose text is OldName, because Exit For stops
            ' the search there.
            For Each objDockControl As TD.SandDock.DockControl In OpenDockControls()
                If TypeOf objDockControl Is TD.SandDock.TabbedDocument Then
                    If CType(objDockControl, TD.SandDock.TabbedDocument).Text = OldName Then
                        CType(objDockControl, TD.SandDock.TabbedDocument).Text = NewName
                        For Each objDockControlContent As Control In objDockControl.Controls
                            If objDockControlContent.Name = OldName Then
                                objControlToRename = objDockControlContent
                            End If
                        Next
                        Exit For
                    End If
                End If
            Next
        End If

        ' The inner control is renamed only when the matching document holds a control named
        ' OldName.
        If objControlToRename IsNot Nothing Then objControlToRename.Name = NewName

        Dim arrErrorList As New Stack(Of ValidationItem)
        ' Each message goes into its own stack and AddErrorLog call. The -1 and
        ' BaseEquipmentType.NONE values are the same for both.
        arrErrorList.Push(New ValidationItem(OldName & ResourcesUtil.GetString(STR_BASE_BRACKETS, LanguageSelection.Default), "", -1, BaseEquipmentType.NONE))

        _MainController.AddErrorLog(arrErrorList)

        arrErrorList = New Stack(Of ValidationItem)
        arrErrorList.Push(New ValidationItem(OldName & ResourcesUtil.GetString(STR_PROPOSED_BRACKETS, LanguageSelection.Default), "", -1, BaseEquipmentType.NONE))

        _MainController.AddErrorLog(arrErrorList)

        ' Changing Utility equipement (modelBase&Proposed) names
        mobjModelBase.RenameEquipment(OldName, NewName)
        ' Both models must be set. The equipment is renamed in both cases even if it exists in
        ' only one.
        mobjModelProposed.RenameEquipment(OldName, NewName)

        ' Renaming exchanger stream names
        _MainController.RenameStreamExchanger(OldName, NewName, False)
        ' Stream exchangers are renamed in the base case (False) and then in the proposed case
        ' (True).
        _MainController.RenameStreamExchanger(OldName, NewName, True)

        RaiseControllerTreeChanged()

    End Sub

    ''' <summary>
    ''' Show the default Form
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ShowEquipment(EquipmentName As String)
        ShowEquipment(EquipmentName, False)
    End Sub

    ''' <summary>
    ''' Show the first equipment of the type in the treeview. If not possible, return false
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function ShowFirstEquipment(EquipementType As BaseEquipmentType) As Boolean

        ' The base case is searched before the proposed case, and the first match of the type
        ' wins. Returns False when neither case has that type.
        Dim objBaseEquipement As BaseEquipment

        'Try on the base case
        
        For Each objBaseEquipement In mobjModelBase.Room.Equipments
            If (objBaseEquipement.EquipmentType = EquipementType) Then
                'Show the first equipement of the same type
                ShowEquipment(objBaseEquipement.Name)
                Return True
            End If
        Next
        'Try on the proposed case
        
        For Each objBaseEquipement In mobjModelProposed.Room.Equipments
            If (objBaseEquipement.EquipmentType = EquipementType) Then
                'Show the first equipement of the same type
                ShowEquipment(objBaseEquipement.Name)
                Return True
            End If
        Next

        Return False
    End Function

    Public Sub ShowStream(StreamName As String, Optional OpenBeside As Boolean = False)
        _MainController.HeatRecoveryController.ShowEquipment(StreamName)
    End Sub


    Public Sub ShowStreamNEW(StreamName As String, Optional OpenBeside As Boolean = False)
        _MainController.HeatRecoveryController.ShowEquipment(StreamName)

    End Sub
    ''' <summary>
    ''' Called by the HeatRecoveryController when a stream is updated
    ''' Updates the associated stream variables
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="Stream"></param>
    ''' <param name="IsProposed"></param>
    ''' <remarks></remarks>
    Public Overrides Sub OnHeatRecoveryStreamUpdated(Name As String, Stream As HeatExchange.Stream.HeatRecoveryStream, IsProposed As Boolean)

        ' Only the model for the given case is updated. If that model is not set, the update is
        ' ignored.
        If (Not IsProposed) Then 'Basecase
            If (mobjModelBase IsNot Nothing) Then
                mobjModelBase.StreamUpdatedNEW(Name,Stream,IsProposed)
            End If
        Else 'Proposed
            If (mobjModelProposed IsNot Nothing) Then
                mobjModelProposed.StreamUpdatedNEW(Name,Stream,IsProposed)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the field itself ByRef, so an override that assigns Model replaces mobjModelBase or
    ''' mobjModelProposed.
    ''' </summary>
    Public Overrides Sub UpdateEquipment(Equipment As BaseEquipment, IsProposed As Boolean, Optional CheckIfEqual As Boolean = True)
        If (IsProposed = False) Then
            UpdateEquipment(Equipment, mobjModelBase, CheckIfEqual)
        Else
            UpdateEquipment(Equipment, mobjModelProposed, CheckIfEqual)
        End If
    End Sub

    ''' <summary>
    ''' Should return true if the tabbed equipment document is visible
    ''' </summary>
    ''' <param name="EquipmentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function IsEquipmentTabVisibile(EquipmentName As String) As Boolean
        ' Returns False when no main controller is attached.
        If _MainController Is Nothing Then Return False
        Return _MainController.IsTabbedDocumentVisible(EquipmentName)
    End Function

#Region " IDisposable Support "


    ''' <summary>
    ''' flag for ensuring Dispose logic is performed only once
    ''' </summary>
    Private Disposed As Boolean = False

    ''' <summary>
    ''' Dispose the object
    ''' </summary>
    ''' <param name="disposing"><b>True</b> to release both managed and unmanaged resources; False to release only unmanaged resources.</param>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The models are disposed only if they implement IDisposable. The fields below are cleared
        ' on both paths.
        If Not Disposed Then

            If (disposing) Then
                Me.RemoveEventHandlers()
                If (mobjModelBase IsNot Nothing) Then
                    If (TypeOf (mobjModelBase) Is IDisposable) Then CType(mobjModelBase, IDisposable).Dispose()
                End If
                If (mobjModelProposed IsNot Nothing) Then
                    If (TypeOf (mobjModelProposed) Is IDisposable) Then CType(mobjModelProposed, IDisposable).Dispose()
                End If
                If (mobjControllerCopyBox IsNot Nothing) Then mobjControllerCopyBox.Dispose()
                If (mobjControllerToolBox IsNot Nothing) Then mobjControllerToolBox.Dispose()
                If (mobjUnitManager IsNot Nothing) Then mobjUnitManager.Dispose()
            End If

            mobjModelBase = Nothing
            mobjModelProposed = Nothing
            mobjControllerCopyBox = Nothing
            mobjControllerToolBox = Nothing
            mobjControllerTree = Nothing
            mobjEquipmentFactory = Nothing
            mobjResultsBuilder = Nothing
            mobjUnitManager = Nothing
        End If

        ' Runs on every call, outside the Disposed guard. AUIController.Dispose has its own guard.
        MyBase.Dispose(disposing)
    End Sub

#End Region
    ''' <summary>
    ''' Creates a sub total of interstage cooler and regular cooler in the case of compressor with intercooler
    ''' </summary>
    ''' <param name="Document"></param>
    ''' <param name="EquipmentType">:Cooler or compressor</param>
    ''' <returns>Document</returns>
    ''' <remarks></remarks>
    Public Overrides Function BuildEquipmentsReport(ByRef Document As MigraDocCore.DocumentObjectModel.Document, EquipmentType As Integration.Framework.BaseFramework.BaseEquipmentType) As MigraDocCore.DocumentObjectModel.Document
        'Basecase
        For Each Equipment As Integration.Framework.BaseFramework.BaseEquipment In mobjModelBase.Equipments
            ' Base equipment is reported first, one report per equipment of the type, each
            ' followed by a page break.
            If Equipment.EquipmentType = EquipmentType Then
                Document = BuildEquipmentReport(Document, Equipment.Name)
                ' A page break follows every report, including the last one.
                Document.LastSection.AddPageBreak()
            End If
        Next

        'Proposed Case
        For Each Equipment As Integration.Framework.BaseFramework.BaseEquipment In mobjModelProposed.Equipments
            ' Equipment present in both cases is reported once, through the base loop. And
            ' evaluates both operands.
            If Equipment.EquipmentType = EquipmentType And Not mobjModelBase.Equipments.Contains(Equipment.Name) Then
                Document = BuildEquipmentReport(Document, Equipment.Name)
                Document.LastSection.AddPageBreak()
            End If
        Next

        Return Document
    End Function

End Class
End Namespace
