Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model

Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl

Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

#Region " Tunnel Methods "

#Region " Methods "

        ''' <summary>
        ''' This function shows a popup box to inform the user that the type of the compressor have to be change
        ''' </summary>
        Public Function ShowCompressorTypeWarningBoxForOilcooler(ByVal CompressorName As String, ByVal IsProposedCase As Boolean) As Integer
            ' An empty CompressorName skips everything and returns the Integer default 0, the same
            ' as "don't modify".
            If Not IsNullOrEmptyString(CompressorName) Then
                ' The factory object is used only when the name does not resolve to a Compressor
                ' in the chosen model. In that case the dialog shows its name, and a choice
                ' updates this object.
                Dim CompToChange As Compressor = mobjEquipmentFactory.CreateEquipment(BaseEquipmentType.COMPRESSORREFRIGERATION)
                Dim CurrentModel As RefrigerationModel

                ' IsProposedCase selects the proposed model, otherwise the base model. The same
                ' choice is made in every method below.
                If Not IsProposedCase Then
                    CurrentModel = mobjModelBase
                Else
                    CurrentModel = mobjModelProposed
                End If

                If CurrentModel IsNot Nothing Then
                    If CurrentModel.Contains(CompressorName) Then
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(CompressorName)
                        If TypeOf eq Is Compressor Then CompToChange = eq
                    End If
                End If

                Dim mStrTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_TYPE_COMPRESSOR_CONFLICT_TITLE)
                Dim mStrText As String = ResourcesUtil.GetString(STR_DIALBOX_COMPRESSOR_TYPE_FOR) & CompToChange.Name & ResourcesUtil.GetString(STR_DIALBOX_RECIPROCATING_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF_ON_THE_OIL)
                Dim mlstButtons As New Generic.List(Of String)
                mlstButtons.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_COMPRESSOR_TYPE))
                ' The button order fixes the returned index: thermosiphon is 1 and external cooler
                ' is 2.
                mlstButtons.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COMPRESSOR_TYPE_AS) & Parser.CompressorTypeToString(Parser.CompressorType.TwinScrew).ToLower & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_OIL_COOLING_TYPE_AS) & Parser.OilcoolingTypeToString(Parser.OilcoolingType.Thermosiphon).ToLower)
                mlstButtons.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COMPRESSOR_TYPE_AS) & Parser.CompressorTypeToString(Parser.CompressorType.TwinScrew).ToLower & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_OIL_COOLING_TYPE_AS) & Parser.OilcoolingTypeToString(Parser.OilcoolingType.ExternalCooler).ToLower)

                Dim boxumsg As New DescisionDialogBox(mStrTitle, mStrText, mlstButtons)
                Dim mintChoice As Integer = boxumsg.GetSelectedIndex

                If CompToChange IsNot Nothing Then
                    ' The return value equals the button index. 0 keeps the compressor, 1 sets
                    ' thermosiphon oil cooling and 2 an external cooler, and any other index is
                    ' treated as 0.
                    Select Case mintChoice
                        Case 0
                            Return 0 ' Do not change the type of the compressor
                        Case 1
                            ' The type and oil cooling are both set before UpdateEquipment, so the
                            ' model receives them together.
                            CompToChange.CompressorType = Parser.CompressorType.TwinScrew
                            CompToChange.Oil_Cooling = Parser.OilcoolingType.Thermosiphon

                            UpdateEquipment(CompToChange, CurrentModel, True)
                            Return 1
                        Case 2
                            CompToChange.CompressorType = Parser.CompressorType.TwinScrew
                            CompToChange.Oil_Cooling = Parser.OilcoolingType.ExternalCooler

                            UpdateEquipment(CompToChange, CurrentModel, True)
                            Return 2
                        Case Else
                            Return 0 ' Do not change the type of the compressor
                    End Select
                End If
            End If
        End Function

        ''' <summary>
        ''' This function shows a popup box to inform the user that the type of the compressor have to be change
        ''' </summary>
        Public Function ShowCompressorTypeWarningBoxForCompressor(ByVal Compressor As Compressor, ByVal IsProposed As Boolean) As Integer
            If Compressor IsNot Nothing Then
                Dim Oilc As Oilcooler = Nothing

                Dim CurrentModel As RefrigerationModel

                If Not IsProposed Then
                    CurrentModel = mobjModelBase
                Else
                    CurrentModel = mobjModelProposed
                End If

                If CurrentModel IsNot Nothing Then
                    ' The second button names the linked oil cooler, so this expects OilCoolerName
                    ' to resolve to an Oilcooler in the selected model.
                    If CurrentModel.Contains(Compressor.OilCoolerName) Then
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(Compressor.OilCoolerName)
                        If TypeOf eq Is Oilcooler Then Oilc = eq
                    End If
                End If

                Dim mStrTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_TYPE_COMPRESSOR_CONFLICT_TITLE)
                Dim mStrText As String = ResourcesUtil.GetString(STR_DIALBOX_COMPRESSOR_TYPE_FOR) & Compressor.Name & ResourcesUtil.GetString(STR_DIALBOXCHOICE_IS) & Parser.CompressorTypeToString(Compressor.CompressorType) & ResourcesUtil.GetString(STR_DIALBOXCHOICE_FOR_THIS_COMPRESSOR_NO_HEAT_RECOVERY_CAN_BE_PERF_ON_THE_OIL)
                Dim mlstButtons As New Generic.List(Of String)
                mlstButtons.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_COMPRESSOR_TYPE))
                ' This is button 1, so choosing it returns 1.
                mlstButtons.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_COMPRESSOR_TYPE_AS) & Parser.CompressorTypeToString(Parser.CompressorType.Reciprocating).ToLower & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_2) & Oilc.Name & ResourcesUtil.GetString(STR_DIALBOXCHOICE_OF_THIS_COMPRESSOR))
                Dim boxumsg As New DescisionDialogBox(mStrTitle, mStrText, mlstButtons)
                Dim mintChoice As Integer = boxumsg.GetSelectedIndex

                ' Nothing is changed here. Return 1 only reports that the user picked
                ' reciprocating and unlinking the oil cooler, and a Nothing compressor returns 0.
                Select Case mintChoice
                    Case 0
                        Return 0 ' Do not change the type of the compressor
                    Case 1
                        Return 1 ' change the compressor type by reciprocating compressor
                    Case Else
                        Return 0 ' Do not change the type of the compressor
                End Select

            End If

        End Function

        ''' <summary>
        ''' This function dosen't change the refrigerant of the compressor
        ''' </summary>
        Public Function ShowRefrigerantWarningBoxForCompressor(ByVal Compressor As Compressor, ByVal IsProposed As Boolean) As Integer
            If Compressor IsNot Nothing Then
                Dim Oilc As Oilcooler = Nothing

                Dim CurrentModel As RefrigerationModel

                If Not IsProposed Then
                    CurrentModel = mobjModelBase
                Else
                    CurrentModel = mobjModelProposed
                End If

                Dim mStrTitle As String = ResourcesUtil.GetString(STR_DIALBOX_WARN_TYPE_REFRIGERANT_CONFLICT_TITLE)
                Dim mStrText As String = ResourcesUtil.GetString(STR_DIALBOX_THERE_HEAT_RECOVERY_EQUIPMENT_THAT_USES_COMPRESSOR) & Compressor.Name & ResourcesUtil.GetString(STR_DIALBOX_WITH_ANOTHER_REFRIGERANT_TYPE_IF_YOU_CHANGE_REGRGERANT_TYPE_THERE_WILL_BE_CONFLICTS_FOR_THIS_EQUIPMENT)
                Dim mlstButtons As New Generic.List(Of String)
                mlstButtons.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_DONT_MODIFY_REFRIGERANT_TYPE))
                ' The refrigerant offered is the compressor's current Refrigerant, read when the
                ' box is built.
                mlstButtons.Add(ResourcesUtil.GetString(STR_DIALBOXCHOICE_SET_REFRIGERANT_TYPE_AS) & Parser.RefrigerantToString(Compressor.Refrigerant) & ResourcesUtil.GetString(STR_DIALBOXCHOICE_AND_UNLINKED_THIS_COMPRESSOR_OF_ALL_EQUIPMENTS))

                Dim boxumsg As New DescisionDialogBox(mStrTitle, mStrText, mlstButtons)
                Dim mintChoice As Integer = boxumsg.GetSelectedIndex

                ' Only the button index is returned, and the refrigerant and links are left
                ' untouched here. A Nothing compressor returns 0.
                Select Case mintChoice
                    Case 0
                        Return 0 ' Do not change the refrigerant type
                    Case 1
                        Return 1 ' Change the refrigerant type
                    Case Else
                        Return 0 ' Do not change the refrigerant type
                End Select

            End If

        End Function

        ''' <summary>
        ''' Return all the compressors that are linked to a desuperheater
        ''' </summary>
        Public Function GetCompressorsLinkToDesuperheater(ByVal DesuperheaterName As String, ByVal IsProposed As Boolean) As Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel
            Dim mobjCompressor As Compressor = Nothing
            Dim mobjCompressorLstStr As New Generic.List(Of String)

            If Not IsProposed Then
                CurrentModel = mobjModelBase
            Else
                CurrentModel = mobjModelProposed
            End If

            ' The match uses String.Equals, so names must agree exactly, case included. The scan
            ' goes over CurrentModel.Room.Equipments, and the result is empty when no compressor
            ' matches.
            For Each baseEquipment As BaseEquipment In CurrentModel.Room.Equipments
                Select Case True
                    Case TypeOf baseEquipment Is Compressor
                        mobjCompressor = baseEquipment
                        If mobjCompressor.DesuperheaterName.Equals(DesuperheaterName) Then
                            mobjCompressorLstStr.Add(mobjCompressor.Name)
                        End If
                    Case Else
                End Select
            Next

            Return mobjCompressorLstStr
        End Function

        ''' <summary>
        ''' A desuperheater counts as linked when its CondenserName equals the given name. The list
        ''' is empty when none does.
        ''' </summary>
        Public Function GetDesuperheatersLinkToDesuperheater(ByVal DesuperheaterName As String, ByVal IsProposed As Boolean) As Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel
            Dim mobjDesuperheater As Desuperheater = Nothing
            Dim mobjDesuperheaterLstStr As New Generic.List(Of String)

            If Not IsProposed Then
                CurrentModel = mobjModelBase
            Else
                CurrentModel = mobjModelProposed
            End If

            For Each baseEquipment As BaseEquipment In CurrentModel.Room.Equipments
                Select Case True
                    Case TypeOf baseEquipment Is Desuperheater
                        mobjDesuperheater = baseEquipment
                        ' String.Equals is exact and case-sensitive, unlike the = comparisons in
                        ' the Generate methods.
                        If mobjDesuperheater.CondenserName.Equals(DesuperheaterName) Then
                            mobjDesuperheaterLstStr.Add(mobjDesuperheater.Name)
                        End If
                    Case Else
                End Select
            Next

            Return mobjDesuperheaterLstStr
        End Function


        ''' <summary>
        ''' A compressor is listed when its OilCoolerName exactly equals the given name.
        ''' </summary>
        Public Function GetCompressorsLinkToOilcooler(ByVal OilcoolerName As String, ByVal IsProposed As Boolean) As Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel
            Dim mobjCompressor As Compressor = Nothing
            Dim mobjCompressorLstStr As New Generic.List(Of String)

            If Not IsProposed Then
                CurrentModel = mobjModelBase
            Else
                CurrentModel = mobjModelProposed
            End If

            For Each baseEquipment As BaseEquipment In CurrentModel.Room.Equipments
                Select Case True
                    Case TypeOf baseEquipment Is Compressor
                        mobjCompressor = baseEquipment
                        If mobjCompressor.OilCoolerName.Equals(OilcoolerName) Then
                            mobjCompressorLstStr.Add(mobjCompressor.Name)
                        End If
                    Case Else
                End Select
            Next

            Return mobjCompressorLstStr
        End Function


        ''' <summary>
        ''' A compressor is listed when its SubcoolerName exactly equals the given name.
        ''' </summary>
        Public Function GetCompressorsLinkToSubcooler(ByVal SubcoolerName As String, ByVal IsProposed As Boolean) As Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel
            Dim mobjCompressor As Compressor = Nothing
            Dim mobjCompressorLstStr As New Generic.List(Of String)

            If Not IsProposed Then
                CurrentModel = mobjModelBase
            Else
                CurrentModel = mobjModelProposed
            End If

            For Each baseEquipment As BaseEquipment In CurrentModel.Room.Equipments
                Select Case True
                    Case TypeOf baseEquipment Is Compressor
                        mobjCompressor = baseEquipment
                        If mobjCompressor.SubcoolerName.Equals(SubcoolerName) Then
                            mobjCompressorLstStr.Add(mobjCompressor.Name)
                        End If
                    Case Else
                End Select
            Next

            Return mobjCompressorLstStr
        End Function

        ''' <summary>
        ''' A compressor is listed when its SuperchargerName exactly equals the given name.
        ''' </summary>
        Public Function GetCompressorsLinkToSupercharger(ByVal SuperchargerName As String, ByVal IsProposed As Boolean) As Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel
            Dim mobjCompressor As Compressor = Nothing
            Dim mobjCompressorLstStr As New Generic.List(Of String)

            If Not IsProposed Then
                CurrentModel = mobjModelBase
            Else
                CurrentModel = mobjModelProposed
            End If

            For Each baseEquipment As BaseEquipment In CurrentModel.Room.Equipments
                Select Case True
                    Case TypeOf baseEquipment Is Compressor
                        mobjCompressor = baseEquipment
                        If mobjCompressor.SuperchargerName.Equals(SuperchargerName) Then
                            mobjCompressorLstStr.Add(mobjCompressor.Name)
                        End If
                    Case Else
                End Select
            Next

            Return mobjCompressorLstStr

        End Function
#End Region

        ''' <summary>
        ''' A desuperheater is listed when its SuperchargerName exactly equals the given name,
        ''' whatever its CondenserName holds.
        ''' </summary>
        Public Function GetDesuperheatersLinkToSupercharger(ByVal SuperchargerName As String, ByVal IsProposed As Boolean) As System.Collections.Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel
            Dim mobjDesuperheater As Desuperheater = Nothing
            Dim mobjDesuperheaterLstStr As New Generic.List(Of String)

            If Not IsProposed Then
                CurrentModel = mobjModelBase
            Else
                CurrentModel = mobjModelProposed
            End If

            For Each baseEquipment As BaseEquipment In CurrentModel.Room.Equipments
                Select Case True
                    Case TypeOf baseEquipment Is Desuperheater
                        mobjDesuperheater = baseEquipment
                        If mobjDesuperheater.SuperchargerName.Equals(SuperchargerName) Then
                            mobjDesuperheaterLstStr.Add(mobjDesuperheater.Name)
                        End If
                    Case Else
                End Select
            Next

            Return mobjDesuperheaterLstStr

        End Function


        ''' <summary>
        ''' Generate all the available desuperheaters
        ''' </summary>
        Public Function GenerateAvailableDesuperheatersFor(ByVal EquipmentName As String, ByVal Type As BaseEquipmentType, ByVal IsProposedCase As Boolean) As System.Collections.Generic.List(Of String)
            ' This lists the desuperheaters that may be linked to the named desuperheater or
            ' supercharger. These are the ones already linked to it plus free ones that pass the
            ' refrigerant rule, in the order of CurrentModel.Equipments.
            Dim mlstRet As New Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel

            If IsProposedCase Then
                CurrentModel = mobjModelProposed
            Else
                CurrentModel = mobjModelBase
            End If

            Dim mobjRoom As RefrigerationRoom = Nothing
            If CurrentModel IsNot Nothing Then mobjRoom = CurrentModel.Room

            ' A Type other than DESUPERHEATER or SUPERCHARGER, or a name that does not resolve to
            ' equipment of that class, returns an empty list.
            If CurrentModel IsNot Nothing Then
                Select Case Type
                    Case BaseEquipmentType.DESUPERHEATER
                        Dim DesuperheaterToCheck As Desuperheater = Nothing
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(EquipmentName)   ' Search the equipment by the name given as entry of the function
                        If eq IsNot Nothing Then
                            If TypeOf eq Is Desuperheater Then DesuperheaterToCheck = eq ' When the equipment is found, check the nature of the object of the equipment and push this object in the variable only if it is a desuperheater
                        End If

                        If DesuperheaterToCheck IsNot Nothing Then ' Check that the selected equipment is not nothing
                            For Each eqkey As BaseEquipment In CurrentModel.Equipments
                                ' Check all the equipments and if it's a desuperheater instant it to make a link with the shortName of the desuperheater
                                If TypeOf eqkey Is Desuperheater Then
                                    Dim DesuperheaterExtracte As Desuperheater = eqkey
                                    ' This skips the desuperheater being edited, so it is never
                                    ' offered a link to itself.
                                    If DesuperheaterExtracte.Name <> EquipmentName Then ' Check if the equipment is not the current selected equipment
                                        ' A candidate is dropped only when RefrigerantUsed gives a
                                        ' value other than -1 for both desuperheaters and the two
                                        ' values differ. With 3 and 5 it is dropped, while 3 and
                                        ' 3, or 3 and -1, keep it. VB's And does not
                                        ' short-circuit, so all four RefrigerantUsed calls run for
                                        ' every candidate.
                                        If Not ((Not mobjRoom.RefrigerantUsed(DesuperheaterToCheck.Name) = -1) And (Not mobjRoom.RefrigerantUsed(DesuperheaterExtracte.Name) = -1) And (Not mobjRoom.RefrigerantUsed(DesuperheaterToCheck.Name) = mobjRoom.RefrigerantUsed(DesuperheaterExtracte.Name))) Then
                                            ' This is tested before the free case, so a
                                            ' desuperheater already linked to this one stays in
                                            ' the list and IsBranchMemberOf is not applied to it.
                                            ' Desuperheaters linked to any other name are left
                                            ' out.
                                            If DesuperheaterExtracte.CondenserName = EquipmentName Then  'check if the desuperheater is already link with the equipment
                                                mlstRet.Add(DesuperheaterExtracte.Name)
                                            ElseIf DesuperheaterExtracte.CondenserName = ResourcesUtil.GetString(903) Or String.IsNullOrEmpty(DesuperheaterExtracte.CondenserName) Then
                                                If IsBranchMemberOf(DesuperheaterToCheck, DesuperheaterExtracte, IsProposedCase) = False Then
                                                    'Check if the equipement or one of its upstream compressors is already coupled with a desuperheater
                                                    mlstRet.Add(DesuperheaterExtracte.Name)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Case BaseEquipmentType.SUPERCHARGER
                        Dim mobjSupercharger As Supercharger = Nothing
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(EquipmentName)   ' Search the equipment by the name given as entry of the function
                        If eq IsNot Nothing Then
                            If TypeOf eq Is Supercharger Then mobjSupercharger = eq
                        End If

                        If mobjSupercharger IsNot Nothing Then ' Check that the selected equipment is not nothing
                            For Each baseEquipment As BaseEquipment In CurrentModel.Equipments
                                ' Search all the equipments and if the object of the equipment is a desuperheater keep the link of the equipment with the shortName of the desuperheater
                                If TypeOf baseEquipment Is Desuperheater Then
                                    Dim DesuperheaterKey As Desuperheater = baseEquipment
                                    ' This is the same refrigerant rule as for desuperheater
                                    ' pairs. The desuperheater is dropped only when both sides
                                    ' give a value other than -1 and the two values differ.
                                    If Not ((Not mobjRoom.RefrigerantUsed(mobjSupercharger.Name) = -1) And (Not mobjRoom.RefrigerantUsed(DesuperheaterKey.Name) = -1) And (Not mobjRoom.RefrigerantUsed(mobjSupercharger.Name) = mobjRoom.RefrigerantUsed(DesuperheaterKey.Name))) Then
                                        ' This is tested before the free case, so a desuperheater
                                        ' already tied to this supercharger stays listed even if
                                        ' it also has a CondenserName.
                                        If DesuperheaterKey.SuperchargerName = EquipmentName Then ' Check if the equipment is already linked with the desuperheater
                                            mlstRet.Add(DesuperheaterKey.Name)
                                        ElseIf DesuperheaterKey.SuperchargerName = ResourcesUtil.GetString(903) Or String.IsNullOrEmpty(DesuperheaterKey.SuperchargerName) Then
                                            ' A free desuperheater is offered to a supercharger
                                            ' only when it has no condenser link either, so a
                                            ' newly offered one is never tied to both.
                                            If DesuperheaterKey.CondenserName = ResourcesUtil.GetString(903) Or String.IsNullOrEmpty(DesuperheaterKey.CondenserName) Then
                                                mlstRet.Add(DesuperheaterKey.Name)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If

                End Select
            End If
            Return mlstRet
        End Function

        ''' <summary>
        ''' This lists the compressors that may be linked to the named desuperheater, oil cooler,
        ''' subcooler or supercharger. Each case applies its own refrigerant and cross-link rules,
        ''' and names come in the order of CurrentModel.Equipments.
        ''' </summary>
        Public Function GenerateAvailableCompressorsFor(ByVal EquipmentName As String, ByVal Type As BaseEquipmentType, ByVal IsProposedCase As Boolean) As System.Collections.Generic.List(Of String)
            Dim mlstRet As New Generic.List(Of String)
            Dim CurrentModel As RefrigerationModel

            If IsProposedCase Then
                CurrentModel = mobjModelProposed
            Else
                CurrentModel = mobjModelBase
            End If

            Dim mobjRoom As RefrigerationRoom = Nothing
            If CurrentModel IsNot Nothing Then mobjRoom = CurrentModel.Room

            ' Types other than the four handled, or a name that does not resolve to the matching
            ' class, give an empty list.
            If CurrentModel IsNot Nothing Then
                Select Case Type
                    Case BaseEquipmentType.DESUPERHEATER
                        Dim DesuperheaterToCheck As Desuperheater = Nothing
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(EquipmentName)   ' Search the equipment by the name given as entry of the function
                        If eq IsNot Nothing Then
                            If TypeOf eq Is Desuperheater Then DesuperheaterToCheck = eq ' When the equipment is found, check the nature of the object of the equipment and push this object in the variable only if it is a desuperheater
                        End If

                        If DesuperheaterToCheck IsNot Nothing Then ' Check that the selected equipment is not nothing
                            For Each eqkey As BaseEquipment In CurrentModel.Equipments
                                ' Check all the equipments and if it's a compressor instant it to make a link with the shortName of the compressor
                                If TypeOf eqkey Is Compressor Then
                                    Dim CompressorExtracted As Compressor = eqkey
                                    ' This and the desuperheater test in the supercharger case
                                    ' keep the two links exclusive. A compressor that already has
                                    ' a supercharger is never offered to a desuperheater, and one
                                    ' that has a desuperheater is never offered to a supercharger.
                                    If IsNullOrEmptyString(CompressorExtracted.SuperchargerName) Then  ' if not still coupled with a supercharger
                                        ' Only the desuperheater side can be -1 here, and the
                                        ' compressor's Refrigerant is compared as it is. If
                                        ' RefrigerantUsed returns 4, only compressors with
                                        ' Refrigerant 4 pass. If it returns -1, every compressor
                                        ' passes this test.
                                        If Not ((Not mobjRoom.RefrigerantUsed(DesuperheaterToCheck.Name) = -1) And (Not mobjRoom.RefrigerantUsed(DesuperheaterToCheck.Name) = CompressorExtracted.Refrigerant)) Then   'Check if the refrigerant for the desuperheater is equal to those of the compressor
                                            If IsNullOrEmptyString(CompressorExtracted.DesuperheaterName) Then
                                                mlstRet.Add(CompressorExtracted.Name)
                                            ElseIf CompressorExtracted.DesuperheaterName = DesuperheaterToCheck.Name Then
                                                mlstRet.Add(CompressorExtracted.Name)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Case BaseEquipmentType.OILCOOLERREFRIGERATION
                        Dim mobjOilCooler As Oilcooler = Nothing
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(EquipmentName)   ' Search the equipment by the name given as entry of the function
                        If eq IsNot Nothing Then
                            If TypeOf eq Is Oilcooler Then mobjOilCooler = eq
                        End If

                        If mobjOilCooler IsNot Nothing Then ' Check that the selected equipment is not nothing
                            For Each baseEquipment As BaseEquipment In CurrentModel.Equipments
                                ' Search all the equipments and if the object of the equipment is a compressor keep the link of the equipment with the shortName of the compressor
                                If TypeOf baseEquipment Is Compressor Then
                                    Dim mobjCompressor As Compressor = baseEquipment
                                    ' Oil coolers have no refrigerant test. A compressor is
                                    ' offered when it is already on this oil cooler or has none,
                                    ' and compressors on a different oil cooler are left out.
                                    If mobjCompressor.OilCoolerName = EquipmentName Then ' Check if the equipment is already linked with the oil cooler
                                        mlstRet.Add(mobjCompressor.Name)
                                    ElseIf IsNullOrEmptyString(mobjCompressor.OilCoolerName) Then
                                        mlstRet.Add(mobjCompressor.Name)
                                    End If
                                End If
                            Next
                        End If
                    Case BaseEquipmentType.SUBCOOLER
                        Dim subc As Subcooler = Nothing
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(EquipmentName)   ' Search the equipment by the name given as entry of the function
                        If eq IsNot Nothing Then
                            If TypeOf eq Is Subcooler Then subc = eq
                        End If

                        If subc IsNot Nothing Then ' Check that the selected equipment is not nothing
                            For Each baseEquipment As BaseEquipment In CurrentModel.Equipments
                                ' Search all the equipments and if the object of the equipment is a compressor keep the link of the equipment with the shortName of the subcooler
                                If TypeOf baseEquipment Is Compressor Then
                                    Dim mobjCompressor As Compressor = baseEquipment
                                    ' Only the subcooler side can be -1. A compressor is dropped
                                    ' when the subcooler gives a value other than -1 that differs
                                    ' from the compressor's Refrigerant.
                                    If Not ((Not mobjRoom.RefrigerantUsed(subc.Name) = -1) And (Not mobjRoom.RefrigerantUsed(subc.Name) = mobjCompressor.Refrigerant)) Then
                                        ' Unlike the desuperheater and supercharger cases, this
                                        ' does not look at the compressor's other links.
                                        If IsNullOrEmptyString(mobjCompressor.SubcoolerName) Then
                                            mlstRet.Add(mobjCompressor.Name)
                                        ElseIf mobjCompressor.SubcoolerName = subc.Name Then
                                            mlstRet.Add(mobjCompressor.Name)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Case BaseEquipmentType.SUPERCHARGER
                        Dim mobjSupercharger As Supercharger = Nothing
                        Dim eq As BaseEquipment = CurrentModel.Equipments.Find(EquipmentName)   ' Search the equipment by the name given as entry of the function
                        If eq IsNot Nothing Then
                            If TypeOf eq Is Supercharger Then mobjSupercharger = eq
                        End If

                        If mobjSupercharger IsNot Nothing Then ' Check that the selected equipment is not nothing
                            For Each baseEquipment As BaseEquipment In CurrentModel.Equipments
                                ' Search all the equipments and if the object of the equipment is a compressor keep the link of the equipment with the shortName of the supercharger
                                If TypeOf baseEquipment Is Compressor Then
                                    Dim mobjCompressor As Compressor = baseEquipment
                                    ' This is the other half of that rule: a compressor with a
                                    ' desuperheater is left out even if it is already linked to
                                    ' this supercharger.
                                    If IsNullOrEmptyString(mobjCompressor.DesuperheaterName) Then ' check if the compressor is not already coupled with a desuperheater
                                        ' Only the supercharger side can be -1, so a value of -1
                                        ' accepts any compressor refrigerant.
                                        If Not ((Not mobjRoom.RefrigerantUsed(mobjSupercharger.Name) = -1) And (Not mobjRoom.RefrigerantUsed(mobjSupercharger.Name) = mobjCompressor.Refrigerant)) Then
                                            If IsNullOrEmptyString(mobjCompressor.SuperchargerName) Then
                                                mlstRet.Add(mobjCompressor.Name)
                                            ElseIf mobjCompressor.SuperchargerName = mobjSupercharger.Name Then
                                                mlstRet.Add(mobjCompressor.Name)
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                End Select
            End If
            Return mlstRet
        End Function

#End Region

    End Class
End Namespace
