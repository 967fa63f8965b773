' Shows conflict dialogs while a compressor, centralized aftercooler or intercooler is being
' edited, when a chosen compressor type or cooling type clashes with an existing link to a cooling
' system or centralized aftercooler. Each method picks the base or proposed CompressionModel from
' the controller's shared mobjModelBase and mobjModelProposed fields, builds a localized title,
' message and choice list from ResourcesUtil strings, and opens a DescisionDialogBox. The selected
' index then either restores a cooling type, also pushing it back into the caller's ComboBox, or
' breaks the link by writing resource string 903 into the linked name. The two functions return
' the selected index as 0 or 1 so the caller can act on it, while the Sub methods change the
' passed objects in place.
Imports System.Windows.Forms
Imports GalviNor.Util
Imports GalviNor.Combustion
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.LanguageResources

Namespace Compression

Partial Public Class CompressionController
    Inherits AComplexUtilityController
    Implements ICompressionResultsBuilderToControllerTunnel


#Region "Showing Forms And Other Warning Message"


    ''' <summary>
    ''' Asks whether to keep the compressor's current type when its oil cooler stage is linked to a
    ''' cooling system. Returns 1 only when the second choice is picked, and 0 for the first choice,
    ''' a Nothing compressor, a missing oil cooler stage, a link that does not resolve to a
    ''' CoolingSystem, or any other dialog result. The method changes nothing itself, so on 1 the
    ''' caller must apply the type and drop the link.
    ''' </summary>
    Public Function ShowCompressorTypeWarningBoxForCompressor(ByVal Compressor As Compressor, _
                                                              ByVal IsProposed As Boolean) As Integer

        If Compressor Is Nothing Then Return 0

        Dim CMod As CompressionModel
        Dim CoolSys As CoolingSystem = Nothing

        ' The flag decides which of the two shared models supplies the equipment list, so base and
        ' proposed cases never look up each other's equipment.
        If IsProposed = False Then
            CMod = DirectCast(mobjModelBase, CompressionModel)
        Else
            CMod = DirectCast(mobjModelProposed, CompressionModel)
        End If

        ' Without an oil cooler stage there is no link to conflict with, so no dialog is shown.
        If Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) = False Then Return 0

        ' Resolves the oil cooler's linked name against the model's equipment; a name that matches
        ' other equipment, or nothing, ends the check with 0 below.
        Dim Equ As BaseEquipment = CMod.Equipments.Find(Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName)

        If TypeOf Equ Is CoolingSystem Then
            CoolSys = DirectCast(Equ, CoolingSystem)
        Else
            Return 0
        End If

        Dim Title As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_TYPE_COMPRESSOR_CONFLICT_TITLE)
        Dim Mess As String = ResourcesUtil.GetString(STR_DIALBOX_COMPRESSOR_TYPE_FOR) & Compressor.Name & _
        ResourcesUtil.GetString(STR_DIALBOXCHOICE_IS) & Parser.CompressorTypeToString(Compressor.Type_Compressor) & _
        ResourcesUtil.GetString(STR_DIALBOXCHOICE_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF_ON_THE_OIL)
        Dim c As New List(Of String)
        c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_COMPRESSOR_TYPE))
        ' The second choice names the cooling system so the user sees which link will be dropped.
        c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COMPRESSOR_TYPE_AS) & Parser.CompressorTypeToString(Compressor.Type_Compressor) & _
            ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED) & CoolSys.Name & _
            ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR))

        Dim DescisionBox As New BaseFramework.CustomControl.DescisionDialogBox(Title, Mess, c)

        ' The dialog index maps straight to the return value; any other index falls through to the
        ' final Return 0.
        Select Case DescisionBox.GetSelectedIndex
            Case 0
                Return 0
            Case 1
                Return 1
        End Select

        Return 0


    End Function


    ''' <summary>
    ''' Resolves a clash between the aftercooler cooling type chosen in Cbo and the compressor's
    ''' existing links, checked in order: first a centralized aftercooler link, then a cooling
    ''' system linked on the aftercooler stage. Works on the passed compressor and combo box in
    ''' place, and does nothing if either is Nothing or the compressor has no aftercooler stage.
    ''' </summary>
    Public Sub ShowAftercoolerCoolingTypeForCompressor(ByRef Compressor As Compressor, _
                                                        ByRef Cbo As ComboBox, _
                                                        ByVal IsProposed As Boolean)
        If Compressor Is Nothing Then Return
        If Cbo Is Nothing Then Return

        If Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) = False Then Return

        Dim CMod As CompressionModel

        If IsProposed = False Then
            CMod = DirectCast(mobjModelBase, CompressionModel)
        Else
            CMod = DirectCast(mobjModelProposed, CompressionModel)
        End If

        Dim Title As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE)
        ' A centralized aftercooler link is checked before the stage's own cooling system link,
        ' and the ElseIf means at most one dialog is shown per call.
        If IsNullOrEmptyString(Compressor.CentralizedAftercoolerName) = False Then
            Dim Mess As String = ResourcesUtil.GetString(STR_DIALBOX_THE_AFTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR) & Compressor.Name & _
                ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_CENTRALIZED_AFTERCOOLER)
            Dim c As New List(Of String)
            c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_AFTERCOOLER_COOLING_TYPE))
            c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_AS) & Cbo.Text & _
                ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THE_CENTRALIZED_AFTERCOOLER) & Compressor.CentralizedAftercoolerName & _
                ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR))

            Dim DescisionBox As New BaseFramework.CustomControl.DescisionDialogBox(Title, Mess, c)

            ' Choice 0 keeps the centralized link, so the stage type is forced back to Centralized
            ' and Cbo is resynced to its text; choice 1 keeps the user's pick and unlinks by
            ' writing resource string 903 into the centralized aftercooler name.
            Select Case DescisionBox.GetSelectedIndex
                Case 0
                    Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Centralized
                    Cbo.SelectedItem = Parser.CompressorCoolingToString(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType)
                Case 1
                    Compressor.CentralizedAftercoolerName = ResourcesUtil.GetString(903)
            End Select

        ElseIf IsNullOrEmptyString(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName) = False Then
            Dim PrevCompressorAftCoolType As String = ""
            ' The compressor stored in the room under the same name supplies the aftercooler type
            ' to restore on the keep choice; if it is missing or not a Compressor, the string
            ' keeps its initial value.
            Dim Equ As BaseEquipment = CMod.Room.Equipments.Find(Compressor.Name)
            If Equ Is Nothing = False Then
                If TypeOf Equ Is Compressor = True Then
                    PrevCompressorAftCoolType = Parser.CompressorCoolingToString( _
                                DirectCast(Equ, Compressor).CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType)
                End If
            End If

            ' Centralized was picked while a stage cooling system is linked, so the user must
            ' choose Air, Water, or Centralized with the cooling system dropped.
            If Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Centralized Then
                Dim Mess As String = ResourcesUtil.GetString(STR_DIALBOX_THE_AFTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR) & Compressor.Name & _
                            ResourcesUtil.GetString(STR_DIALBOXCHOICE_IS) & Parser.CompressorCoolingToString(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType) & _
                            ResourcesUtil.GetString(STR_DIALBOX_THIS_COOLING_TYPE_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_AFTERCOOLER) & _
                            Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName & "'."
                Dim c As New List(Of String)
                c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_AS) & Parser.CompressorCoolingToString(enumCoolingType.Air) & "'")
                c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_AS) & Parser.CompressorCoolingToString(enumCoolingType.Water) & "'")
                c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_AS) & Parser.CompressorCoolingToString(enumCoolingType.Centralized) & _
                    ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED) & Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName & _
                    ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR))

                Dim DescisionBox As New BaseFramework.CustomControl.DescisionDialogBox(Title, Mess, c)

                ' Indexes 0, 1 and 2 map to Air, Water, and Centralized plus unlink; any other
                ' result leaves the type as it was, and Cbo is resynced from the stage in every
                ' case.
                Select Case DescisionBox.GetSelectedIndex
                    Case 0
                        Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Air
                    Case 1
                        Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Water
                    Case 2
                        Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.enumCoolingType.Centralized
                        Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = ResourcesUtil.GetString(903)
                End Select
                Cbo.SelectedItem = Parser.CompressorCoolingToString(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType)

            Else
                ' Any non-centralized pick that still conflicts with the linked cooling system:
                ' the keep choice restores the stored compressor's type, the other keeps Cbo's
                ' text and unlinks.
                Dim Mess As String = ResourcesUtil.GetString(STR_DIALBOX_THE_AFTERCOOLER_COOLING_TYPE_FOR_COMPRESSOR) & Compressor.Name & _
                            ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_AFTERCOOLER_WHO_USED_DIFFERENT_COOLING_TYPE)
                Dim c As New List(Of String)
                c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_AFTERCOOLER_COOLING_TYPE))
                c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_AFTERCOOLER_COOLING_TYPE_AS) & Cbo.Text & _
                    ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THE_AFTERCOOLER) & Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName & _
                    ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR))

                Dim DescisionBox As New BaseFramework.CustomControl.DescisionDialogBox(Title, Mess, c)

                Select Case DescisionBox.GetSelectedIndex
                    Case 0
                        ' The stored type's text is parsed back to the enum and Cbo is set from
                        ' it, e.g. a stored Water gives Water in both the stage and the combo.
                        Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = Parser.ParseCompressorCooling(PrevCompressorAftCoolType)
                        Cbo.SelectedItem = Parser.CompressorCoolingToString(Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType)
                    Case 1
                        Compressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = ResourcesUtil.GetString(903)
                End Select

            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles a cooling type change on a centralized aftercooler that is linked to a cooling
    ''' system, editing the aftercooler and Cbo in place; nothing happens when any argument is
    ''' Nothing or no cooling system name is set.
    ''' </summary>
    Public Sub ShowCentralizedAftercoolerCoolingType(ByRef CentralizedAftercooler As CentralizedAftercooler, _
                                                       ByRef Cbo As ComboBox, _
                                                       ByVal Model As CompressionModel)
        If CentralizedAftercooler Is Nothing Then Return
        If Cbo Is Nothing Then Return
        If Model Is Nothing Then Return

        Dim Title As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE)
        If IsNullOrEmptyString(CentralizedAftercooler.CoolingSystemName) = False Then

            Dim Mess As String = ResourcesUtil.GetString(STR_DIALBOX_THE_COOLING_TYPE_FOR_CENTRALIZED_AFTERCOOLER) & CentralizedAftercooler.Name & _
                ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID)
            Dim c As New List(Of String)
            c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_CENTRALIZED_AFTERCOOLER_COOLING_TYPE))
            c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_CENTRALIZED_AFTERCOOLER_COOLING_TYPE_AS) & Cbo.Text & _
                ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THE_COOLING_SYSTEM) & CentralizedAftercooler.CoolingSystemName & _
                ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_CENTRALIZED_AFTERCOOLER))

            Dim DescisionBox As New BaseFramework.CustomControl.DescisionDialogBox(Title, Mess, c)

            ' The keep choice flips Cbo to the opposite of what it now shows instead of reading a
            ' stored value: if Cbo shows Air, both the aftercooler and Cbo become Water; for any
            ' other text they become Air.
            Select Case DescisionBox.GetSelectedIndex
                Case 0
                    If Parser.ParseCompressorCooling(Cbo.Text) = enumCoolingType.Air Then
                        Cbo.Text = Parser.CompressorCoolingToString(enumCoolingType.Water)
                        CentralizedAftercooler.CoolingType = enumCoolingType.Water
                    Else
                        Cbo.Text = Parser.CompressorCoolingToString(enumCoolingType.Air)
                        CentralizedAftercooler.CoolingType = enumCoolingType.Air
                    End If
                Case 1
                    ' Keeps Cbo's value and unlinks by writing resource string 903 into the
                    ' cooling system name.
                    CentralizedAftercooler.CoolingSystemName = ResourcesUtil.GetString(903)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Oil cooler counterpart of the aftercooler check: when the oil cooler stage is linked to a
    ''' cooling system, asks whether to restore the stored type or keep Cbo's pick and unlink. The
    ''' stage is read by OILCOOLER_INDEX with no ContainsKey check, so callers must pass a
    ''' compressor that has that stage.
    ''' </summary>
    Public Sub ShowOilcoolerCoolingTypeForCompressor(ByRef Compressor As Compressor, _
                                                     ByRef Cbo As ComboBox, _
                                                     ByVal IsProposed As Boolean)
        If Compressor Is Nothing Then Return
        If Cbo Is Nothing Then Return

        Dim CMod As CompressionModel

        If IsProposed = False Then
            CMod = DirectCast(mobjModelBase, CompressionModel)
        Else
            CMod = DirectCast(mobjModelProposed, CompressionModel)
        End If

        Dim Title As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE)
        If IsNullOrEmptyString(Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName) = False Then
            Dim PrevCompressorOilCoolType As String = ""
            ' The same-named compressor in the room supplies the oil cooler type to restore.
            Dim Equ As BaseEquipment = CMod.Room.Equipments.Find(Compressor.Name)
            If Equ Is Nothing = False Then
                If TypeOf Equ Is Compressor = True Then
                    PrevCompressorOilCoolType = Parser.CompressorCoolingToString( _
                                DirectCast(Equ, Compressor).CompressorStage.Item(OILCOOLER_INDEX).CoolingType)
                End If
            End If

            Dim Mess As String = ResourcesUtil.GetString(STR_DIALBOX_THE_OIL_COOLER_COOLING_TYPE_FOR_COMPRESSOR) & Compressor.Name & _
                        ResourcesUtil.GetString(STR_DIALBOX_IS_INVALID_BECAUSE_COMPRESSOR_ALREADY_LINKED_WITH_OIL_COOLER_WHO_USED_DIFFERENT_COOLING_TYPE)
            Dim c As New List(Of String)
            c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_OIL_COOLER_COOLING_TYPE))
            c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_OIL_COOLER_COOLING_TYPE_AS) & Cbo.Text & _
                ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THE_OIL_COOLER) & Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName & _
                ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR))

            Dim DescisionBox As New BaseFramework.CustomControl.DescisionDialogBox(Title, Mess, c)

            ' Choice 0 restores that type into the stage and Cbo; choice 1 writes resource string
            ' 903 into the stage's cooling system name; other results change nothing.
            Select Case DescisionBox.GetSelectedIndex
                Case 0
                    Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingType = Parser.ParseCompressorCooling(PrevCompressorOilCoolType)
                    Cbo.SelectedItem = Parser.CompressorCoolingToString(Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingType)
                Case 1
                    Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = ResourcesUtil.GetString(903)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Takes a combined intercooler name and splits it, through the model's ParseCompressorName and
    ''' ParseCompressorStageIndex, into a compressor name and a stage number. It then offers to
    ''' switch that stage's cooling type to the opposite of Air or Water. Returns 1 after applying
    ''' the switch, otherwise 0, leaving any unlink to the caller.
    ''' </summary>
    Public Function ShowIntercoolerCoolingTypeForIntercooler(ByVal CompressorName As String,
                                                             ByVal isProposedCase As Boolean) As Integer

        Dim CMod As CompressionModel
        Dim Comp As Compressor = Nothing
        Dim Stage As Integer
        Dim NewCoolingType As String = ""


        If isProposedCase = False Then
            CMod = DirectCast(mobjModelBase, CompressionModel)
        Else
            CMod = DirectCast(mobjModelProposed, CompressionModel)
        End If

        ' Stage is the key into CompressorStage and is also shown in the second choice text, e.g.
        ' stage 2 appears as 2.
        Stage = CMod.ParseCompressorStageIndex(CompressorName)

        Dim Equ As BaseEquipment = CMod.Room.Equipments.Find(CMod.ParseCompressorName(CompressorName))
        If Equ Is Nothing = False Then
            If TypeOf Equ Is Compressor = True Then
                Comp = DirectCast(Equ, Compressor)
            End If
        End If

        ' An unknown name or non-compressor equipment ends with 0 and no dialog.
        If Comp Is Nothing Then Return 0

        'Forces the other water or air cooled intercoolers to have the opposite cooling type.
        Select Case Comp.CompressorStage.Item(Stage).CoolingType
            ' Air becomes Water and Water becomes Air; other cooling types leave NewCoolingType at
            ' its initial value.
            Case enumCoolingType.Air
                NewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Water)
            Case enumCoolingType.Water
                NewCoolingType = Parser.CompressorCoolingToString(enumCoolingType.Air)
        End Select

        Dim Title As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_COOLING_TYPE_CONFLICT_TITLE)
        Dim Mess As String = ResourcesUtil.GetString(STR_DIALBOX_THE_COOLING_TYPE_FOR_THIS_INTERCOOLER_MUST_BE_SAME_AS_OTHER_EQUIPMENT_ALREADY_SELECTED)
        Dim c As New List(Of String)
        ' Choice 0 keeps this intercooler's type; its text tells the user it will be unlinked from
        ' the named compressor.
        c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_INTERCOOLER_COOLING_TYPE_AND_UNLINKED_THIS_INTERCOOLER_OF) & _
                                      Comp.Name & "'")
        c.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COOLING_TYPE_OF_INTERCOOLER_STAGE) & Stage.ToString & _
              ResourcesUtil.GetString(STR_DIALBOXCHOICE_AS) & NewCoolingType & _
              ResourcesUtil.GetString(STR_DIALBOXCHOICE_IN_COMPRESSOR) & Comp.Name & "'")

        Dim DescisionBox As New BaseFramework.CustomControl.DescisionDialogBox(Title, Mess, c)

        Select Case DescisionBox.GetSelectedIndex
            Case 0
                Return 0
            Case 1
                ' The string is parsed back to the enum before it is stored, e.g. a stage on Air
                ' gets Water.
                Comp.CompressorStage.Item(Stage).CoolingType = Parser.ParseCompressorCooling(NewCoolingType)
                Return 1
        End Select

        Return 0

    End Function


#End Region


End Class
End Namespace
