' Builds modal warning dialogs for cooling-type conflicts between linked equipment and acts on the
' user's choice. Four functions share a sequence of steps. Each looks up a compressor or
' centralized aftercooler by name in either the base or the proposed model held by the controller.
' It works out the opposite of its Air/Water cooling type, offers two choices, and writes the
' flipped type back only when the user picks the second. The intercooler routine instead reverts a
' combo box or overwrites a stage's cooling system name. The last two functions only ask and
' return the chosen index, leaving any change to their caller.
#Region "Imports"
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.Compression.Old.Model
#End Region 'Imports
Namespace Compression
Partial Public Class CompressionController
    Inherits AComplexUtilityController

#Region "Variable Declaration"

    'Language Tag

#End Region 'Variable Declaration

#Region "Cooling Type Dialog Boxes"

    ''' <summary>
    ''' Looks up the named compressor and offers to flip the cooling type of its oil-cooler stage
    ''' between Air and Water. Returns 1 only when the user picks the second choice and the stage
    ''' was changed. Returns 0 when no compressor is found, when the first choice is picked, or when
    ''' the dialog reports any other index, so callers can read 0 as "nothing changed".
    ''' </summary>
    Public Function ShowOilcoolerCoolingTypeForOilcooler(ByVal CompressorName As String, ByVal isProposedCase As Boolean) As Integer
        Dim objModel As CompressionModel
        Dim objCompressor As Compressor = Nothing
        Dim strNewCoolingType As String = ""
        ' isProposedCase picks which of the controller's two models is both searched and modified;
        ' False works on the base model.
        If Not isProposedCase Then
            objModel = CType(mobjModelBase, CompressionModel)
        Else
            objModel = CType(mobjModelProposed, CompressionModel)
        End If
        ' The name goes through ParseCompressorName before Find. A Nothing result and an equipment
        ' of another type both leave objCompressor Nothing, which ends in the Return 0 below.
        Dim objEquipment As BaseEquipment = objModel.Room.Equipments.Find(objModel.ParseCompressorName(CompressorName))
        If objEquipment IsNot Nothing Then
            If TypeOf objEquipment Is Compressor Then objCompressor = CType(objEquipment, Compressor)
        End If
        If objCompressor Is Nothing Then
            Return 0
        Else
            ' Only Air and Water are swapped. For example, a stage currently at Air yields the
            ' Water display string, which the dialog then offers as the new type.
            Select Case objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingType
                Case enumCoolingType.Air
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Water)
                Case enumCoolingType.Water
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Air)
            End Select
            Dim strTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE, LanguageSelection.Default)
            Dim strMessage As String = ResourcesUtil.GetString(STR_DIALBOX_THE_COOLING_TYPE_FOR_THIS_OIL_COOLING_MUST_BE_SAME_AS_OTHER_EQUIPMENT_ALREADY_SELECTED, LanguageSelection.Default)
            ' Choice order is significant: index 0 is the keep-and-unlink option and index 1 the
            ' change option, matching the Select Case on the dialog result.
            Dim lstChoices As New List(Of String)
            ' A closing single quote is appended after the compressor name to end the quoted name
            ' in the resource text.
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLER_COOLING_TYPE_AND_UNLINKED_THIS_OIL_COOLER_OF, LanguageSelection.Default) & objCompressor.Name & "'")
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_OIL_COOLER_COOLING_TYPE_AS, LanguageSelection.Default) & strNewCoolingType & ResourcesUtil.GetString(STR_DIALBOXCHOICE_IN_COMPRESSOR, LanguageSelection.Default) & objCompressor.Name & "'")
            Dim dlgDecision As New DescisionDialogBox(strTitle, strMessage, lstChoices)
            ' The dialog is built with title, message and choice list, and GetSelectedIndex
            ' reports which choice was taken.
            Select Case dlgDecision.GetSelectedIndex()
                Case 0
                    Return 0
                Case 1
                    ' The new type is round-tripped: converted to a display string for the choice
                    ' text, then parsed back by ParseCompressorCooling. The stored value is
                    ' therefore whatever the parser makes of that string.
                    objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingType = Parser.ParseCompressorCooling(strNewCoolingType)
                    Return 1
            End Select
            ' Reached when the dialog returns an index other than 0 or 1; the stage is left
            ' untouched.
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same lookup, flip and return convention as the oil-cooler function, but applied to the stage
    ''' at AFTERCOOLER_INDEX and worded for an aftercooler. A Water aftercooler is offered Air, and
    ''' returns 1 only if that is applied.
    ''' </summary>
    Public Function ShowAftercoolerCoolingTypeForAftercooler(ByVal CompressorName As String, ByVal isProposedCase As Boolean) As Integer
        Dim objModel As CompressionModel
        Dim objCompressor As Compressor = Nothing
        Dim strNewCoolingType As String = ""
        If Not isProposedCase Then
            objModel = CType(mobjModelBase, CompressionModel)
        Else
            objModel = CType(mobjModelProposed, CompressionModel)
        End If
        Dim objEquipment As BaseEquipment = objModel.Room.Equipments.Find(objModel.ParseCompressorName(CompressorName))
        If objEquipment IsNot Nothing Then
            If TypeOf objEquipment Is Compressor Then objCompressor = CType(objEquipment, Compressor)
        End If
        If objCompressor Is Nothing Then
            Return 0
        Else
            ' Reads the current aftercooler type so the opposite one can be offered; for Water
            ' this yields the Air string.
            Select Case objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingType
                Case enumCoolingType.Air
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Water)
                Case enumCoolingType.Water
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Air)
            End Select
            Dim strTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE, LanguageSelection.Default)
            Dim strMessage As String = ResourcesUtil.GetString(STR_DIALBOX_THE_COOLING_TYPE_FOR_THIS_AFTERCOOLER_MUST_BE_SAME_AS_OTHER_EQUIPMENT_ALREADY_SELECTED, LanguageSelection.Default)
            Dim lstChoices As New List(Of String)
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_AFTERCOOLER_COOLING_TYPE_AND_UNLINKED_THIS_AFTERCOOLER_OF, LanguageSelection.Default) & objCompressor.Name & "'")
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_AFTERCOOLER_AS, LanguageSelection.Default) & strNewCoolingType & ResourcesUtil.GetString(STR_DIALBOXCHOICE_IN_COMPRESSOR, LanguageSelection.Default) & objCompressor.Name & "'")
            Dim dlgDecision As New DescisionDialogBox(strTitle, strMessage, lstChoices)
            Select Case dlgDecision.GetSelectedIndex()
                Case 0
                    Return 0
                Case 1
                    ' Writes the flipped type into the aftercooler stage of the same compressor
                    ' object found in the chosen model.
                    objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingType = Parser.ParseCompressorCooling(strNewCoolingType)
                    Return 1
            End Select
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Acts on a CentralizedAftercooler itself rather than a compressor stage, flipping its own
    ''' CoolingType on choice 1. The lookup uses the same ParseCompressorName conversion as the
    ''' compressor functions, and a non-matching equipment type returns 0.
    ''' </summary>
    Public Function ShowCoolingSystem_CoolingTypeForCentralizedAftercooler(ByVal CentralizedAftercoolerName As String, ByVal isProposedCase As Boolean) As Integer
        Dim objModel As CompressionModel
        Dim objCentralizedAftercooler As CentralizedAftercooler = Nothing
        Dim strNewCoolingType As String = ""
        If Not isProposedCase Then
            objModel = CType(mobjModelBase, CompressionModel)
        Else
            objModel = CType(mobjModelProposed, CompressionModel)
        End If
        Dim objEquipment As BaseEquipment = objModel.Room.Equipments.Find(objModel.ParseCompressorName(CentralizedAftercoolerName))
        If objEquipment IsNot Nothing Then
            If TypeOf objEquipment Is CentralizedAftercooler Then objCentralizedAftercooler = CType(objEquipment, CentralizedAftercooler)
        End If
        If objCentralizedAftercooler Is Nothing Then
            Return 0
        Else
            Select Case objCentralizedAftercooler.CoolingType
                Case enumCoolingType.Air
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Water)
                Case enumCoolingType.Water
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Air)
            End Select
            Dim strTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE, LanguageSelection.Default)
            ' The message places the centralized aftercooler's name between two resource strings,
            ' so both fragments must read correctly around an inserted name.
            Dim strMessage As String = ResourcesUtil.GetString(STR_DIALBOX_THE_CENTRALIZED_AFTERCOOLER_COOLING_TYPE_IN, LanguageSelection.Default) & objCentralizedAftercooler.Name & ResourcesUtil.GetString(STR_DIALBOX_MUST_BE_SAME_FOR_THIS_COOLING_SYSTEM, LanguageSelection.Default)
            Dim lstChoices As New List(Of String)
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_CENTRALIZED_AFTERCOOLER_COOLING_TYPE_AND_UNLINKED_THIS_COOLING_SYSTEM_OF, LanguageSelection.Default) & objCentralizedAftercooler.Name & "'")
            ' Unlike the compressor variants, this choice text names only the new type, followed
            ' by a closing quote, without a compressor name.
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_CENTRALIZED_AFTERCOOLER_AS, LanguageSelection.Default) & strNewCoolingType & "'")
            Dim dlgDecision As New DescisionDialogBox(strTitle, strMessage, lstChoices)
            Select Case dlgDecision.GetSelectedIndex()
                Case 0
                    Return 0
                Case 1
                    ' Same parse-back of the display string as in the compressor functions, stored
                    ' on the centralized aftercooler.
                    objCentralizedAftercooler.CoolingType = Parser.ParseCompressorCooling(strNewCoolingType)
                    Return 1
            End Select
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Identical lookup, flip and return values to the previous function. Only the wording differs:
    ''' it frames the conflict from the aftercooler's side and names the centralized aftercooler in
    ''' the second choice.
    ''' </summary>
    Public Function ShowCentralizedAftercoolerCoolingTypeForAftercooler(ByVal CentralizedAftercoolerName As String, ByVal isProposedCase As Boolean) As Integer
        Dim objModel As CompressionModel
        Dim objCentralizedAftercooler As CentralizedAftercooler = Nothing
        Dim strNewCoolingType As String = ""
        If Not isProposedCase Then
            objModel = CType(mobjModelBase, CompressionModel)
        Else
            objModel = CType(mobjModelProposed, CompressionModel)
        End If
        Dim objEquipment As BaseEquipment = objModel.Room.Equipments.Find(objModel.ParseCompressorName(CentralizedAftercoolerName))
        If objEquipment IsNot Nothing Then
            If TypeOf objEquipment Is CentralizedAftercooler Then objCentralizedAftercooler = CType(objEquipment, CentralizedAftercooler)
        End If
        If objCentralizedAftercooler Is Nothing Then
            Return 0
        Else
            Select Case objCentralizedAftercooler.CoolingType
                Case enumCoolingType.Air
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Water)
                Case enumCoolingType.Water
                    strNewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Air)
            End Select
            Dim strTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE, LanguageSelection.Default)
            Dim strMessage As String = ResourcesUtil.GetString(STR_DIALBOX_THE_COOLING_TYPE_FOR_CENTRALIZED_AFTERCOOLER, LanguageSelection.Default) & objCentralizedAftercooler.Name & ResourcesUtil.GetString(STR_DIALBOX_MUST_BE_SAME_FOR_THIS_AFTERCOOLER, LanguageSelection.Default)
            Dim lstChoices As New List(Of String)
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_COOLING_TYPE_AND_UNLINKED_THIS_AFTERCOOLER_OF, LanguageSelection.Default) & objCentralizedAftercooler.Name & "'")
            ' The offered type is the opposite of the centralized aftercooler's current type,
            ' followed by that unit's name.
            lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_AFTERCOOLER_AS, LanguageSelection.Default) & strNewCoolingType & ResourcesUtil.GetString(STR_DIALBOXCHOICE_IN_CENTRALIZED_AFTERCOOLER, LanguageSelection.Default) & objCentralizedAftercooler.Name & "'")
            Dim dlgDecision As New DescisionDialogBox(strTitle, strMessage, lstChoices)
            Select Case dlgDecision.GetSelectedIndex()
                Case 0
                    Return 0
                Case 1
                    objCentralizedAftercooler.CoolingType = Parser.ParseCompressorCooling(strNewCoolingType)
                    Return 1
            End Select
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Handles a combo box whose text holds a newly picked cooling type for one compressor stage
    ''' while the stage still has its old type. Choice 0 reverts the combo to the stage's current
    ''' type. Choice 1 keeps the combo value and replaces the stage's CoolingSystemName with
    ''' resource string 903, which the choice text describes as unlinking. The stage's CoolingType
    ''' is not written here in either case.
    ''' </summary>
    Public Sub ShowIntercoolerCoolingTypeForCompressor(ByRef Compressor As Compressor, ByVal StageIndex As Integer, ByRef Cbo As ComboBox)
        If Compressor Is Nothing Then Return
        If Cbo Is Nothing Then Return
        ' Guards the CompressorStage(StageIndex) lookups below. An absent key, or a Nothing
        ' compressor or combo, returns silently with no dialog.
        If Not Compressor.CompressorStage.ContainsKey(StageIndex) Then Return
        Dim strTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE, LanguageSelection.Default)
        ' The message embeds the compressor name, the stage number and the linked intercooler name
        ' from the stage's CoolingSystemName.
        Dim strMessage As String = ResourcesUtil.GetString(STR_DIALBOX_THE_COOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.Default) & Compressor.Name & ResourcesUtil.GetString(STR_DIALBOX_AT_STAGE, LanguageSelection.Default) & StageIndex.ToString() & ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_THIS_STAGE_ALREADY_LINKED_WITH_INTERCOOLER, LanguageSelection.Default) & Compressor.CompressorStage(StageIndex).CoolingSystemName & ResourcesUtil.GetString(STR_DIALBOX_AND_THIS_INTERCOOLER_USE_ANOTHER_COOLING_TYPE, LanguageSelection.Default)
        Dim lstChoices As New List(Of String)
        lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_COOLING_TYPE_FOR_STAGE, LanguageSelection.Default) & StageIndex.ToString())
        ' Cbo.Text supplies the pending cooling type shown in the second choice, so the combo must
        ' already hold the user's new selection when this is called.
        lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_AS, LanguageSelection.Default) & Cbo.Text & ResourcesUtil.GetString(STR_DIALBOXCHOICE_FOR_STAGE, LanguageSelection.Default) & StageIndex.ToString() & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINK_THIS_STAGE_OF_INTERCOOLER, LanguageSelection.Default) & Compressor.CompressorStage(StageIndex).CoolingSystemName & "'")
        Dim dlgDecision As New DescisionDialogBox(strTitle, strMessage, lstChoices)
        Select Case dlgDecision.GetSelectedIndex()
            Case 0
                ' Puts the combo back to the display string of the stage's unchanged cooling type,
                ' undoing the user's pick in the UI only.
                Cbo.SelectedItem = Parser.CompressorCoolingToString(Compressor.CompressorStage(StageIndex).CoolingType)
            Case 1
                ' Any other dialog index changes neither the combo nor the stage.
                Compressor.CompressorStage(StageIndex).CoolingSystemName = ResourcesUtil.GetString(903, LanguageSelection.Default)
        End Select
    End Sub

    ''' <summary>
    ''' Asks about a stage that is linked to a cooling system using a different type, and changes
    ''' nothing itself. It returns 1 when the user picks the second, change-and-unlink choice, and 0
    ''' otherwise, so the caller must apply the change.
    ''' </summary>
    Public Function ShowCoolingTypeWarningBoxForCoolingSystem(ByVal Stage As CompressorStage, ByVal StageIndex As Integer) As Integer
        Dim strTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE, LanguageSelection.Default)
        Dim strMessage As String
        Dim lstChoices As New List(Of String)
        Dim dlgDecision As DescisionDialogBox
        ' StageIndex selects the wording: -2 gives oil-cooler texts, -1 aftercooler texts, and any
        ' other value, such as 3, falls to Case Else with intercooler texts. Every branch assigns
        ' strMessage and adds exactly two choices.
        Select Case StageIndex
            Case -2
                strMessage = ResourcesUtil.GetString(STR_DIALBOX_THE_OIL_COOLER_COOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.Default) & Stage.CompressorName() & ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_THIS_STAGE_ALREADY_LINKED_WITH_COOLING_SYSTEM_THAT_USED_DIFFERENT_COOLING_TYPE, LanguageSelection.Default)
                lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLER_COOLING_TYPE, LanguageSelection.Default))
                ' The offered type is the stage's current CoolingType, and the cooling system
                ' named is Stage.CoolingSystemName.
                lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_OIL_COOLER_AS, LanguageSelection.Default) & Parser.CompressorCoolingToString(Stage.CoolingType) & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THIS_STAGE_OF_COOLING_SYSTEM, LanguageSelection.Default) & Stage.CoolingSystemName & "'")
            Case -1
                strMessage = ResourcesUtil.GetString(STR_DIALBOX_THE_AFTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.Default) & Stage.CompressorName() & ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_THIS_STAGE_ALREADY_LINKED_WITH_COOLING_SYSTEM_THAT_USED_DIFFERENT_COOLING_TYPE, LanguageSelection.Default)
                lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_AFTERCOOLER_COOLING_TYPE, LanguageSelection.Default))
                lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_AFTERCOOLER_AS, LanguageSelection.Default) & Parser.CompressorCoolingToString(Stage.CoolingType) & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THIS_STAGE_OF_COOLING_SYSTEM, LanguageSelection.Default) & Stage.CoolingSystemName & "'")
            Case Else
                strMessage = ResourcesUtil.GetString(STR_DIALBOX_THE_INTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.Default) & Stage.CompressorName() & ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_THIS_STAGE_ALREADY_LINKED_WITH_COOLING_SYSTEM_THAT_USED_DIFFERENT_COOLING_TYPE, LanguageSelection.Default)
                lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_INTERCOOLER_COOLING_TYPE, LanguageSelection.Default))
                lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_INTERCOOLER_COOLING_TYPE_AS, LanguageSelection.Default) & Parser.CompressorCoolingToString(Stage.CoolingType) & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THIS_STAGE_OF_COOLING_SYSTEM, LanguageSelection.Default) & Stage.CoolingSystemName & "'")
        End Select
        dlgDecision = New DescisionDialogBox(strTitle, strMessage, lstChoices)
        ' Returns the index directly for 0 and 1; any other result falls through to 0.
        Select Case dlgDecision.GetSelectedIndex()
            Case 0
                Return 0
            Case 1
                Return 1
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' Variant of the previous function for an aftercooler stage linked to the centralized
    ''' aftercooler whose name is passed in. It only asks, returning 1 for the change-and-unlink
    ''' choice and 0 otherwise, and modifies neither the stage nor the centralized aftercooler.
    ''' </summary>
    Public Function ShowCoolingTypeWarningBoxForCentralizedAftercooler(ByVal Stage As CompressorStage, ByVal CentralizedAftercoolerName As String) As Integer
        Dim strTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE, LanguageSelection.Default)
        ' The name is closed with a quote and full stop here, whereas the choice text below closes
        ' it with a quote only.
        Dim strMessage As String = ResourcesUtil.GetString(STR_DIALBOX_THE_AFTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR, LanguageSelection.Default) & Stage.CompressorName() & ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_AFTERCOOLER_ALREADY_LINKED_WITH_CENTRALIZED_AFTERCOOLER, LanguageSelection.Default) & CentralizedAftercoolerName & "'."
        Dim lstChoices As New List(Of String)
        lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_AFTERCOOLER_COOLING_TYPE, LanguageSelection.Default))
        lstChoices.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_AFTERCOOLER_AS, LanguageSelection.Default) & Parser.CompressorCoolingToString(Stage.CoolingType) & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THIS_STAGE_OF_CENTRALIZED_AFTERCOOLER, LanguageSelection.Default) & CentralizedAftercoolerName & "'")
        Dim dlgDecision As New DescisionDialogBox(strTitle, strMessage, lstChoices)
        ' Same mapping as the cooling-system warning: 1 for the second choice, 0 for the first or
        ' any other index.
        Select Case dlgDecision.GetSelectedIndex()
            Case 0
                Return 0
            Case 1
                Return 1
        End Select
        Return 0
    End Function

#End Region 'Cooling Type Dialog Boxes

#Region "Interface Implementation"

#Region "ICompressionResultsBuilderToControllerTunnel"


#End Region 'ICompressionResultsBuilderToControllerTunnel

#End Region 'Interface Implementation
End Class
End Namespace
