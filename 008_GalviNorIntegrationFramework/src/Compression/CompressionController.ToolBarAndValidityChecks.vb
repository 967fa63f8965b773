' Builds the compressed-air toolbar and the room context menu for the compression controller, and
' holds the checks on how compressor coolers may link to cooling systems. Each model-based check
' picks the base or the proposed CompressionModel from mobjModelBase or mobjModelProposed by a
' flag, finds equipment by name, and compares cooling types. Two of the checks first recalculate
' the linked cooling system through Room.CalculateEquipment and store the result on it. The
' warning dialogs return 1 only when the user picks the second choice. The parameterised dialog
' also writes Water into the chosen cooler before returning, so the caller only has to react to
' the returned value.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Compression.EquipmentForm
Imports GalviNor.Integration.Framework.Compression.FormPackage
Imports GalviNor.Integration.Framework.Compression.FormPackage.CompresorFormPackage
Imports GalviNor.Integration.Framework.Compression.FormPackage.EvaporatorFormPackage
Imports GalviNor.Integration.Framework.Compression.ModelPackage
Imports GalviNor.Integration.Framework.Compression.ModelPackage.ProjectInfo
Imports GalviNor.Integration.Framework.Compression.Tunnel
Imports GalviNor.Integration.Framework.Compression.Tunnel.Eer
Imports GalviNor.Integration.Framework.Compression.Tunnel.Fd
Imports GalviNor.Integration.Framework.Compression.Utility
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Util.Controls
Imports GalviNor.Util.Form
Imports GalviNor.Util.Collections
Imports System.Windows.Forms
Namespace Compression
Partial Public Class CompressionController
    Inherits AComplexUtilityController
    Implements ICompressionResultsBuilderToControllerTunnel
#Region "LanguageCloseBracketnstances"

#End Region
    ''' <summary>
    ''' Asks the user how to resolve an indirect heat-recovery link to a cooler that is not water
    ''' cooled. It returns 1 after setting that cooler's cooling type to Water in the chosen model.
    ''' It returns 0 when the user keeps the cooler unlinked, cancels or picks any other index, or
    ''' when no equipment of the expected kind is found.
    ''' </summary>
    Public Function ShowIndirectAndAirWarning(ByVal EquipmentName As String, ByVal CoolerType As BaseEquipmentType, ByVal IsProposedCase As Boolean) As Integer

        Dim mdl As CompressionModel
        Dim CompressorType As String = ""
        Dim StageIndex As Integer

        Dim WarningTitle As String = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE)

        ' The flag picks which scenario model is read and, on choice 1, changed.
        If Not IsProposedCase Then
            mdl = DirectCast(mobjModelBase, CompressionModel)
        Else
            mdl = DirectCast(mobjModelProposed, CompressionModel)
        End If

        ' EquipmentName can carry a stage as well as the compressor name, since
        ' ParseCompressorStageIndex is applied to it below, so the parsed name is what is looked
        ' up in the room.
        Dim eqpt As BaseEquipment = mdl.Room.Equipments.Find(mdl.ParseCompressorName(mdl.ParseCompressorName(EquipmentName)))

        ' Unknown equipment returns 0 without showing any dialog, so nothing is changed.
        If eqpt Is Nothing Then
            Return 0
        End If

        ' A centralized aftercooler keeps its cooling type on itself, while intercoolers,
        ' aftercoolers and oil coolers keep theirs on an entry of the compressor's
        ' CompressorStage, so the two groups are handled apart.
        Select Case CoolerType
            Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                Dim caftc As CentralizedAftercooler = Nothing
                If TypeOf eqpt Is CentralizedAftercooler Then
                    caftc = DirectCast(eqpt, CentralizedAftercooler)
                End If

                ' The name resolved to equipment of another kind, so there is nothing to change
                ' and 0 is returned silently.
                If caftc Is Nothing Then Return 0

                Dim WarningMessage As String = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_FOR_INDIRECT_HEAT_RECOVERY_COOLING_SYSTEM_THE_COOLING_TYPE_MUST_BE_WATER)
                Dim ChoiceList As New List(Of String)
                ' The order of the choices matters: index 0 is "leave unlinked" and index 1 is
                ' "set to water", matching the Select on GetSelectedIndex below.
                ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_UNLINKED) _
                                   & caftc.Name & LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COOLING_SYSTEM))

                ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_CENTRALIZED_AFTERCOOLER) _
                                   & caftc.Name & LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_AS_WATER))


                Dim cAftercoolerWarningDialogBox As New DescisionDialogBox(WarningTitle, WarningMessage, ChoiceList)
                ' Only index 1 changes the model; every other result, including a dismissed
                ' dialog, falls to 0.
                Select Case cAftercoolerWarningDialogBox.GetSelectedIndex()
                    Case 0
                        Return 0
                    Case 1
                        caftc.CoolingType = Parser.enumCoolingType.Water
                        Return 1
                    Case Else
                        Return 0
                End Select
            Case BaseEquipmentType.INTERCOOLER, BaseEquipmentType.AFTERCOOLER, BaseEquipmentType.OILCOOLERCOMPRESSEDAIR

                Dim cmpt As Compressor = Nothing
                ' The stage index is used only by the intercooler branch, both in the choice text
                ' and as the CompressorStage key to update.
                StageIndex = mdl.ParseCompressorStageIndex(EquipmentName)

                If TypeOf eqpt Is Compressor Then
                    cmpt = DirectCast(eqpt, Compressor)
                End If
                If cmpt Is Nothing Then Return 0

                'warning message
                If cmpt.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                    Select Case cmpt.CompressorStage.Item(OILCOOLER_INDEX).CoolingType
                        Case Parser.enumCoolingType.Air
                            CompressorType = Parser.CompressorCoolingToString(Parser.enumCoolingType.Water)
                        Case Parser.enumCoolingType.Water
                            CompressorType = Parser.CompressorCoolingToString(Parser.enumCoolingType.Air)
                    End Select
                End If

                Dim WarningMessage As String = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_FOR_INDIRECT_HEAT_RECOVERY_COOLING_SYSTEM_THE_COOLING_TYPE_MUST_BE_WATER)
                'choice list
                Dim ChoiceList As New List(Of String)
                ' As for the centralized aftercooler, choice 0 is "leave unlinked" and choice 1,
                ' added next, is the cooler-specific "set to water" text.
                ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_UNLINKED) _
                                   & cmpt.Name & LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COOLING_SYSTEM))


                ' Only the intercooler text names a stage number. The aftercooler and oil cooler
                ' are single fixed entries keyed by AFTERCOOLER_INDEX and OILCOOLER_INDEX.
                Select Case CoolerType
                    Case BaseEquipmentType.AFTERCOOLER
                        ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_OF) _
                        & cmpt.Name & LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_TO_WATER))
                    Case BaseEquipmentType.INTERCOOLER
                        ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_INTERCOOLER_COOLING_TYPE_OF_STAGE) _
                        & StageIndex & LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_COMPRESSOR) _
                        & cmpt.Name & LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_TO_WATER))
                    Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                        ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_OIL_COOLER_COOLING_TYPE_OF) _
                         & cmpt.Name & LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_TO_WATER))

                End Select

                Dim CoolingWarningDialogBox As New DescisionDialogBox(WarningTitle, WarningMessage, ChoiceList)
                Select Case CoolingWarningDialogBox.GetSelectedIndex()
                    Case 0
                        Return 0
                    Case 1
                        ' The stage entry written here is picked by the same CoolerType that built
                        ' the choice text, so the change matches what the user read. For example,
                        ' an intercooler with a parsed stage 2 updates CompressorStage.Item(2).
                        Select Case CoolerType
                            Case BaseEquipmentType.AFTERCOOLER
                                cmpt.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Water
                            Case BaseEquipmentType.INTERCOOLER
                                cmpt.CompressorStage.Item(StageIndex).CoolingType = Parser.enumCoolingType.Water
                            Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                                cmpt.CompressorStage.Item(OILCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Water
                        End Select

                        Return 1
                    Case Else
                        Return 0
                End Select

        End Select

        ' Reached only for cooler types other than the four handled above.
        Return 0
    End Function

    ''' <summary>
    ''' Unlike the overload above, this one changes nothing. It only reports the choice: 0 keeps the
    ''' cooling system as direct heat recovery, and 1 means the caller should make it indirect and
    ''' unlink every equipment.
    ''' </summary>
    Public Function ShowIndirectAndAirWarning() As Integer
        Dim WarningTitle As String = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE)
        Dim WarningMessage As String = LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_FOR_INDIRECT_HEAT_RECOVERY_COOLING_SYSTEM_THE_COOLING_TYPE_MUST_BE_WATER)
        Dim ChoiceList As New List(Of String)
        ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOX_LET_THE_COOLING_SYSTEM_AS_DIRECT_HEAT_RECOVERY))
        ChoiceList.Add(LanguageResources.ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_SYSTEM_AS_INDIRECT_HEAT_RECOVERY_AND_UNLINKED_EVRY_EQUIPMENT_OF_THIS_COOLING_SYSTEM))
        Dim thirdPartywarningDialogBox As New DescisionDialogBox(WarningTitle, WarningMessage, ChoiceList)
        Select Case thirdPartywarningDialogBox.GetSelectedIndex()
            Case 0
                Return 0
            Case 1
                Return 1
        End Select
        ' A dismissed dialog or any unexpected index is treated as keeping direct heat recovery.
        Return 0
    End Function
#Region "GUI"

    ''' <summary>
    ''' Fills either the supplied toolbar or a new one with four buttons, in this order: compressor,
    ''' cooling system, heat recovery, results summary. The filled toolbar is returned.
    ''' </summary>
    Public Overrides Function CreateControllerToolBar(ByVal DisplayName As Boolean, ByVal DisplaySeparator As Boolean, Optional ByRef CurrentToolBar As Global.GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar = Nothing) As Global.GalviNor.Integration.Framework.BaseFramework.CustomControl.Divelements.SandBar.ToolBar
        Dim ControllerToolBar As TD.SandBar.ToolBar

        If CurrentToolBar IsNot Nothing Then
            ControllerToolBar = CurrentToolBar
        Else
            ControllerToolBar = New BaseFramework.CustomControl.Divelements.SandBar.ToolBar
        End If

        ' Clearing first lets a caller pass the same toolbar again to rebuild it without
        ' duplicated buttons.
        ControllerToolBar.Items.Clear()
        ControllerToolBar.Text = LanguageResources.ResourcesUtil.GetString(STR_COMPRESSED_AIR)
        ' Text is localised, but Tag stays a fixed English string, so code that matches on Tag
        ' works in every language.
        ControllerToolBar.Tag = "Compressed Air"

        Dim button As New TD.SandBar.ButtonItem
        ControllerToolBar.Items.Add(button)
        If DisplayName Then button.Text = LanguageResources.ResourcesUtil.GetString(STR_COMPRESSOR)
        button.ToolTipText = LanguageResources.ResourcesUtil.GetString(2243)
        button.Tag = "Compressor"
        button.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)
        ' The same DisplaySeparator value is given to every button, so when True each button
        ' starts its own group.
        button.BeginGroup = DisplaySeparator
        AddHandler button.Activate, AddressOf NewCompressor


        button = New TD.SandBar.ButtonItem
        ControllerToolBar.Items.Add(button)
        If DisplayName Then button.Text = LanguageResources.ResourcesUtil.GetString(STR_COOLING_SYSTEM_SMALL)
        button.ToolTipText = LanguageResources.ResourcesUtil.GetString(STR_COOLING_SYSTEM_SMALL)
        button.Tag = "Cooling system"
        button.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)
        ' Cooling systems need a compressor to attach to, so this button follows
        ' ContainAtLeastOneCompressor. The value is read when the toolbar is built, and nothing
        ' here updates it afterwards.
        button.Enabled = ContainAtLeastOneCompressor()
        button.BeginGroup = DisplaySeparator
        AddHandler button.Activate, AddressOf NewCoolingSystem


        button = New TD.SandBar.ButtonItem
        ControllerToolBar.Items.Add(button)
        If DisplayName Then button.Text = LanguageResources.ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)
        button.ToolTipText = LanguageResources.ResourcesUtil.GetString(STR_HEAT_RECOVERY_SMALL)
        button.Tag = "Heat recovery"
        button.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.HEATRECOVERY, enumImageSize._16x16pixel)
        ' Heat recovery is likewise enabled only when the model already has a compressor.
        button.Enabled = ContainAtLeastOneCompressor()
        button.BeginGroup = DisplaySeparator
        AddHandler button.Activate, AddressOf NewHeatRecoveryStream


        button = New TD.SandBar.ButtonItem
        ControllerToolBar.Items.Add(button)
        If DisplayName Then button.Text = LanguageResources.ResourcesUtil.GetString(STR_RESULTS_SUMMARY_SMALL)
        button.ToolTipText = LanguageResources.ResourcesUtil.GetString(STR_RESULTS_SUMMARY_SMALL)
        button.Tag = "Results summary"
        button.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
        ' The results summary has nothing to show without a compressor, so it follows the same
        ' test.
        button.Enabled = ContainAtLeastOneCompressor()
        button.BeginGroup = DisplaySeparator
        AddHandler button.Activate, AddressOf ShowGlobalResults_Click

        Return ControllerToolBar
    End Function

    ''' <summary>
    ''' Appends the room-level entries to the supplied menu and returns that same menu. A Nothing
    ''' menu gets a new, empty menu back, with no entries added.
    ''' </summary>
    Public Function GenerateContextMenu_LevelRoom(ByRef Menu As CustomContextMenuStrip) As CustomContextMenuStrip
        If Menu Is Nothing Then Return New CustomContextMenuStrip
        Dim Item As ToolStripMenuItem
        ' Read once and shared by the cooling-system and results-summary entries. The
        ' heat-recovery entry stays enabled, is wired to NewStream, and does not use this value.
        Dim Value As Boolean = ContainAtLeastOneCompressor()
        'New compressor
        Item = New ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_NEW_COMPRESSOR_DOTS))
        AddHandler Item.Click, AddressOf NewCompressor
        Item.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, enumImageSize._16x16pixel)
        Menu.Items.Add(Item)

        'New Cooling System
        Item = New ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_NEW_COOLING_SYSTEM_DOTS))
        Item.Enabled = Value
        AddHandler Item.Click, AddressOf NewCoolingSystem
        Item.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.COOLINGSYSTEM, enumImageSize._16x16pixel)
        Menu.Items.Add(Item)

        'separator
        Menu.Items.Add(New ToolStripSeparator)

        'New heat recovery
        Item = New ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_NEW_HEAT_RECOVERY_DOTS))
        AddHandler Item.Click, AddressOf NewStream
        Item.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.HEATRECOVERY, enumImageSize._16x16pixel)
        Menu.Items.Add(Item)

        'separator
        Menu.Items.Add(New ToolStripSeparator)

        'View summary
        Item = New ToolStripMenuItem(LanguageResources.ResourcesUtil.GetString(STR_RESULTS_SUMMARY))
        Item.Enabled = Value
        AddHandler Item.Click, AddressOf ShowGlobalResults_Click
        Item.Image = BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel)
        Menu.Items.Add(Item)
        Return Menu
    End Function

#End Region


    ''' <summary>
    ''' True if at least one of the base or proposed equipment has a non-empty StreamName. Both
    ''' Nothing, or both names empty, gives False.
    ''' </summary>
    Public Function IsValidStreamInfoList(ByVal baseEquip As IHeatRecoveryEquipment, ByVal proposedEquip As IHeatRecoveryEquipment) As Boolean
        If baseEquip IsNot Nothing Then
            If Not UtilModule.IsNullOrEmptyString(baseEquip.StreamName) Then Return True
        End If

        If proposedEquip IsNot Nothing Then
            If Not UtilModule.IsNullOrEmptyString(proposedEquip.StreamName) Then Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' A stage with no CoolingSystemName counts as valid. A linked stage is valid only when the
    ''' linked cooling system's freshly calculated CoolingType equals the stage's. A missing model
    ''' or stage gives False.
    ''' </summary>
    Public Function IsCoolingTypeValidForCoolingSystem(ByVal Stage As CompressorStage, ByVal Model As CompressionModel) As Boolean
        If Model Is Nothing Then Return False
        If Stage Is Nothing Then Return False
        If UtilModule.IsNullOrEmptyString(Stage.CoolingSystemName) Then Return True

        Dim eqpt As BaseEquipment = Model.Equipments.Find(Stage.CoolingSystemName)
        ' This also covers a name that is not found, because TypeOf on Nothing is False.
        If Not TypeOf eqpt Is CoolingSystem Then Return False
        Dim CoolingSystemLink As CoolingSystem = DirectCast(eqpt, CoolingSystem)
        ' Overwrites the results stored on the cooling system, so after this check other code
        ' reading CoolingSystemResults sees the recalculated values.
        CoolingSystemLink.CoolingSystemResults = DirectCast(Model.Room.CalculateEquipment(CoolingSystemLink.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)

        If CoolingSystemLink.CoolingSystemResults.CoolingType = Stage.CoolingType Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Only a stage passed with index -1 is constrained, and only while a centralized aftercooler
    ''' name is given. In that case the stage must be Centralized. For example, index 2 gives True
    ''' whatever the type, while index -1 with a name and Water cooling gives False.
    ''' </summary>
    Public Function IsCoolingTypeValidForCentralizedAftercooler(ByVal Stage As CompressorStage, ByVal StageIndex As Integer, ByVal CentralizedAftercoolerName As String) As Boolean
        If UtilModule.IsNullOrEmptyString(CentralizedAftercoolerName) Then Return True
        If Not StageIndex = -1 Then Return True

        If Stage.CoolingType = Parser.enumCoolingType.Centralized Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Name-based check: returns False only when the compressor exists and is ScrewOilFree,
    ''' Reciprocating or Centrifugal, the types this code treats as having no oil cooler. An unknown
    ''' name or non-compressor equipment gives True, and a missing model gives False.
    ''' </summary>
    Public Function IsCompressorTypeValidForOilcooler(ByVal CompressorName As String, ByVal isProposedCase As Boolean) As Boolean
        Dim Model As CompressionModel
        If Not isProposedCase Then
            Model = DirectCast(mobjModelBase, CompressionModel)
        Else
            Model = DirectCast(mobjModelProposed, CompressionModel)
        End If

        If Model Is Nothing Then Return False

        ' Strips any stage part from the name, so the lookup uses the bare compressor name.
        CompressorName = Model.ParseCompressorName(CompressorName)

        If Model.Contains(CompressorName) Then
            Dim eqpt As BaseEquipment = Model.Equipments.Find(CompressorName)
            If TypeOf eqpt Is Compressor Then
                Dim cmpr As Compressor = DirectCast(eqpt, Compressor)
                Select Case cmpr.Type_Compressor
                    Case Parser.CompressorType.ScrewOilFree, Parser.CompressorType.Reciprocating, Parser.CompressorType.Centrifugal
                        Return False
                End Select
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Object-based check: an oil-injected screw compressor is always valid. Any other type is
    ''' valid only while its oil-cooler stage is absent or not linked to a cooling system. A Nothing
    ''' compressor gives True.
    ''' </summary>
    Public Function IsCompressorTypeValidForOilcooler(ByVal Compressor As Compressor) As Boolean
        If Compressor Is Nothing Then Return True
        If Compressor.Type_Compressor = Parser.CompressorType.ScrewOilInjected Then
            Return True
        Else
            If Not Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then Return True
            If UtilModule.IsNullOrEmptyString(Compressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName) Then Return True
            Return False
        End If
    End Function

    ''' <summary>
    ''' Direct heat-recovery cooling systems accept any cooler. For an indirect system, the named
    ''' cooler must exist, be of the expected kind and have Water cooling, otherwise the result is
    ''' False.
    ''' </summary>
    Public Function IsCoolingSystemValid(ByVal CoolingSystem As CoolingSystem, ByVal CoolerType As BaseEquipmentType, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As Boolean
        If CoolingSystem Is Nothing Then Return False
        If CoolingSystem.IsDirectHeatRecovery Then Return True

        Dim cmpt As Compressor = Nothing
        Dim Model As CompressionModel
        If Not IsProposed Then
            Model = DirectCast(mobjModelBase, CompressionModel)
        Else
            Model = DirectCast(mobjModelProposed, CompressionModel)
        End If

        ' Unlike ShowIndirectAndAirWarning, the name is parsed once here before the room lookup.
        Dim eqpt As BaseEquipment = Model.Room.Equipments.Find(Model.ParseCompressorName(EquipmentName))
        If eqpt Is Nothing Then Return False

        Select Case CoolerType
            Case BaseEquipmentType.AFTERCOOLER
                If TypeOf eqpt Is Compressor Then
                    cmpt = DirectCast(eqpt, Compressor)
                Else
                    Return False
                End If

                'Return False if the aftercooler is linked to none
                If Not cmpt.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then Return False

                'Return true if the aftercooler is of type indirect
                If cmpt.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Water Then Return True
                Return False

            Case BaseEquipmentType.INTERCOOLER
                If TypeOf eqpt Is Compressor Then
                    cmpt = DirectCast(eqpt, Compressor)
                Else
                    Return False
                End If

                ' The stage number comes from the same EquipmentName, so an intercooler of stage 3
                ' is checked through CompressorStage.Item(3).
                Dim StageIndex As Integer = Model.ParseCompressorStageIndex(EquipmentName)
                'Return False if the compressor stage index is not linked to anything
                If Not cmpt.CompressorStage.ContainsKey(StageIndex) Then Return False

                'Return true if the compressor stage is of type indirect
                If cmpt.CompressorStage.Item(StageIndex).CoolingType = Parser.enumCoolingType.Water Then Return True
                Return False

            Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                If TypeOf eqpt Is Compressor Then
                    cmpt = DirectCast(eqpt, Compressor)
                Else
                    Return False
                End If

                ' A compressor without an oil-cooler entry cannot be linked indirectly.
                If Not cmpt.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then Return False

                'Return true if the oil cooler is of type Indirect
                If cmpt.CompressorStage.Item(OILCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Water Then Return True
                Return False

            ' A centralized aftercooler is checked on its own CoolingType and not through a
            ' compressor stage.
            Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                Dim caftc As CentralizedAftercooler

                If TypeOf eqpt Is CentralizedAftercooler Then
                    caftc = DirectCast(eqpt, CentralizedAftercooler)
                Else
                    Return False
                End If

                'Return true if the centralized after cooler is of type water
                If caftc.CoolingType = Parser.enumCoolingType.Water Then Return True
                Return False
        End Select
        ' Reached for any other cooler type, which is never accepted for an indirect system.
        Return False
    End Function

    ''' <summary>
    ''' Checks if the aftercooler coolin type can be changed.
    ''' </summary>
    ''' <param name="Compressor">The aftercooler compressor</param>
    ''' <param name="NewCoolingType">The aftercooler new cooling type</param>
    ''' <param name="IsProposed">The is proposed Model.</param>
    ''' <returns>True: If the aftercooler can change to the new cooling type, False: If the aftercooler cannot change to the new cooling type</returns>
    Public Function IsAftercoolerCoolingTypeValid(ByRef Compressor As Compressor, ByVal NewCoolingType As String, ByVal IsProposed As Boolean) As Boolean
        ' A Nothing compressor gives False here, where
        ' IsCompressorTypeValidForOilcooler(Compressor) gives True.
        If Compressor Is Nothing Then Return False
        'Get the compressor model
        Dim Model As CompressionModel
        If Not IsProposed Then
            Model = DirectCast(mobjModelBase, CompressionModel)
        Else
            Model = DirectCast(mobjModelProposed, CompressionModel)
        End If

        'Check if the aftercooler is valid
        If Not Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then Return False

        ' There are three cases. A link to a cooling system is checked first and wins over a
        ' centralized aftercooler name. With that link, the new type must match the system's
        ' recalculated type. A centralized-aftercooler link allows only Centralized. With neither
        ' link, any type is accepted.
        If Not UtilModule.IsNullOrEmptyString(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName) Then

            Dim eqpt As BaseEquipment = Model.Room.Equipments.Find(Compressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName)
            ' A name that resolves to nothing, or to equipment other than a cooling system,
            ' refuses the change.
            If eqpt Is Nothing Then Return False

            Dim cs As CoolingSystem = Nothing
            If TypeOf eqpt Is CoolingSystem Then
                cs = DirectCast(eqpt, CoolingSystem)
            End If

            If cs Is Nothing Then Return False
            ' Recalculating first means the comparison below uses the cooling system's current
            ' type, not a stale stored one. This also replaces the results kept on the cooling
            ' system.
            cs.CoolingSystemResults = DirectCast(Model.Room.CalculateEquipment(cs.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)


            'If the new cooling type is centralized, return false.
            'This should never append.
            If Parser.ParseCompressorCooling(NewCoolingType) = Parser.enumCoolingType.Centralized Then Return False

            '(Do not let the cooling type of the aftercooler be different
            'than the cooling type of the cooling system it is linked to).
            If Not cs.CoolingSystemResults.CoolingType = Parser.ParseCompressorCooling(NewCoolingType) Then Return False
            Return True

        ElseIf Not UtilModule.IsNullOrEmptyString(Compressor.CentralizedAftercoolerName) Then
            'If the aftercooler is linked to a centralized aftercooler
            'accept only the Centralized cooling type.
            Select Case Parser.ParseCompressorCooling(NewCoolingType)
                ' Centralized matches here and falls through to the final Return True. Every other
                ' parsed type is refused.
                Case Parser.enumCoolingType.Centralized
                Case Else
                    Return False
            End Select
        End If
        'If linked to no cooling syste and no cenytralzied afetercoolr, return true.
        Return True
    End Function

End Class
End Namespace
