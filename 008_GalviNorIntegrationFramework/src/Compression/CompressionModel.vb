' Keeps the equipment of a compressed-air room consistent when that equipment is added, replaced,
' renamed, deleted or linked, and keeps it tied to heat-recovery streams. Equipment refers to
' other equipment only by name: compressor stages and centralized aftercoolers name a cooling
' system, and compressors name a centralized aftercooler. Every mutating method therefore patches
' those name references, raises an equipment-changed event, and then asks for a stream refresh.
' The stream name is resolved through FindStreamNameUsingEquipment before the change, while the
' old names still resolve. Stream notifications coming back from the main controller reload the
' room's stream list and relink equipment, unless a rename is in progress.
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Namespace Compression
    ''' <summary>
    ''' Utility model for the compression room: owns a CompressionRoom in the inherited mobjRoom and
    ''' holds the CompressionController that says whether this model is the base or the proposed
    ''' case.
    ''' </summary>
    <Serializable()> _
    Public Class CompressionModel
        Inherits AUtilityModel

#Region " Constants "

        ''' <summary>
        ''' Resource id for one 8-character bracket tag that ParseCompressorName strips from a
        ''' compressor display name.
        ''' </summary>
        Private Const STR_COOLINGSYSTEM_COMPRESSOR_STAGE As Integer = 3000
        ''' <summary>
        ''' Resource id for the 13-character suffix that ParseCompressorName strips when a name
        ''' refers to all stages.
        ''' </summary>
        Private Const STR_ALL_STAGES_IN_BRACKETS As Integer = 3094
        ''' <summary>
        ''' Resource id for the 8-character intercooler bracket tag; ParseCompressorStageIndex only
        ''' reads a stage digit when this tag is present.
        ''' </summary>
        Private Const STR_BRACKET_INTER As Integer = 3117

#End Region

#Region " Members "

        ''' <summary>
        ''' Controller shared with the room; used for base/proposed detection and to reach the main
        ''' controller's stream list.
        ''' </summary>
        Private mobjController As CompressionController = Nothing
        ''' <summary>
        ''' Set once Dispose has run so the cleanup body runs at most once.
        ''' </summary>
        Protected mboolDisposed As Boolean = False

#End Region

#Region " Constructors "

        Public Sub New()
            MyBase.New()
            mboolDisposed = False
        End Sub

        ''' <summary>
        ''' Builds a fresh room bound to the controller; the room receives the controller at
        ''' construction so it can use it from the start.
        ''' </summary>
        Public Sub New(ByRef CompressedAirController As CompressionController)
            MyClass.New()
            mobjController = CompressedAirController
            mobjRoom = New CompressionRoom(mobjController)
        End Sub

        ''' <summary>
        ''' Copy constructor: the chained call first creates an empty room, which is replaced by a
        ''' copy of the source model's room when a source is given.
        ''' </summary>
        Public Sub New(ByVal Model As CompressionModel, ByRef CompressedAirController As CompressionController)
            MyClass.New(CompressedAirController)
            If Not Model Is Nothing Then
                mobjRoom = New CompressionRoom(Model.Room)
                mobjController = CompressedAirController
                ' The copied room is explicitly rebound to the new controller so it does not keep
                ' working against the source model's controller.
                DirectCast(mobjRoom, CompressionRoom).CompressedAirController = CompressedAirController
            End If
        End Sub

#End Region

#Region " IComdevModel Functions "

        ''' <summary>
        ''' Disposes the specified disposing.
        ''' </summary>
        ''' <param name="Disposing">if set to <c>true</c> [disposing].</param>
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            ' Base cleanup runs on every call; the local cleanup below is guarded by
            ' mboolDisposed.
            MyBase.Dispose(Disposing)
            If Not mboolDisposed Then
                If Disposing Then
                    If Not mobjRoom Is Nothing Then
                        ' Clears the room's back-reference to the controller before dropping the
                        ' room, so the room no longer holds the controller.
                        DirectCast(mobjRoom, CompressionRoom).CompressedAirController = Nothing
                        mobjRoom = Nothing
                    End If
                    mobjController = Nothing
                End If
            End If
            mboolDisposed = True
        End Sub

#End Region

#Region " Public Functions "

        ''' <summary>
        ''' Resolves the heat-recovery stream for an equipment name, returning an empty string for
        ''' an empty name, an unknown name, or any type other than compressor or cooling system. A
        ''' cooling system returns its own StreamName. A compressor recurses on the cooling-system
        ''' names of its stages, trying the aftercooler stage first, then the oil cooler stage, then
        ''' every stage key in order, and returns the first non-empty result.
        ''' </summary>
        Public Overrides Function FindStreamNameUsingEquipment(ByVal EquipmentName As String) As String
            If UtilModule.IsNullOrEmptyString(EquipmentName) Then Return ""
            Dim objEquipment As BaseEquipment
            objEquipment = MyClass.mobjRoom.Equipments.Find(EquipmentName)
            If objEquipment Is Nothing Then Return ""
            Select Case objEquipment.EquipmentType
                Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    Dim objCompressor As Compressor = DirectCast(objEquipment, Compressor)
                    Dim strStreamName As String = ""


                    ' The aftercooler and oil cooler stages are checked before the general loop,
                    ' so their streams win when stages point at different cooling systems.
                    If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                        If Not UtilModule.IsNullOrEmptyString(objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName) Then
                            strStreamName = FindStreamNameUsingEquipment(objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName)
                            If Not UtilModule.IsNullOrEmptyString(strStreamName) Then Return strStreamName
                        End If
                    End If
                    If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                        If Not UtilModule.IsNullOrEmptyString(objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName) Then
                            strStreamName = FindStreamNameUsingEquipment(objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName)
                            If Not UtilModule.IsNullOrEmptyString(strStreamName) Then Return strStreamName
                        End If
                    End If
                    ' Fallback over all stages; the aftercooler and oil cooler keys are visited
                    ' again here, which only repeats a lookup that already returned empty.
                    For Each intStageIndex In objCompressor.CompressorStage.Keys
                        strStreamName = FindStreamNameUsingEquipment(objCompressor.CompressorStage(intStageIndex).CoolingSystemName)
                        If Not UtilModule.IsNullOrEmptyString(strStreamName) Then Return strStreamName
                    Next
                Case BaseEquipmentType.COOLINGSYSTEM
                    Return DirectCast(objEquipment, CoolingSystem).StreamName
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Sends information when informations have been modified.
        ''' </summary>
        Public Overrides Sub GeneralInformationsUpdated()
            ' Raises a change with no specific equipment so listeners refresh the model-level
            ' information.
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(EquipmentChanged.None))
        End Sub

        ''' <summary>
        ''' Updates the equipment.
        ''' </summary>
        ''' <param name="Equipment">The compressed air equipment.</param>
        Public Overrides Sub UpdateEquipment(ByVal Equipment As BaseEquipment)
            ' Replaces or adds one piece of equipment, then refreshes every stream it touches. For
            ' a compressor, the distinct stream names of all its stages' cooling systems are
            ' collected. Other equipment resolves one stream through its own name. Stream names
            ' are resolved before the stored equipment is swapped, so they reflect the links in
            ' the collection at call time.
            If Equipment Is Nothing Then Exit Sub
            Dim strStreamName As String = ""
            Dim lstStreamsName As New List(Of String)
            If Equipment.EquipmentType = BaseEquipmentType.COMPRESSORCOMPRESSEDAIR Then
                For Each objStage As CompressorStage In DirectCast(Equipment, Compressor).CompressorStage
                    strStreamName = FindStreamNameUsingEquipment(objStage.CoolingSystemName)
                    ' Duplicates are skipped, so two stages sharing a cooling system trigger one
                    ' stream refresh; an empty name is kept once too.
                    If Not lstStreamsName.Contains(strStreamName) Then lstStreamsName.Add(strStreamName)
                Next
            Else
                strStreamName = FindStreamNameUsingEquipment(Equipment.Name)
            End If
            ' Replacement is a remove then Add, so an updated item moves to the end of Equipments
            ' rather than keeping its position.
            If mobjRoom.Equipments.Contains(Equipment.Name) Then
                mobjRoom.Equipments.RemoveAt(mobjRoom.Equipments.IndexOf(Equipment.Name))
            End If
            mobjRoom.Equipments.Add(Equipment)
            If TypeOf Equipment Is Compressor Then

            End If
            ' Listeners get the equipment-updated event before the stream refreshes below are
            ' raised.
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(Equipment, EquipmentChanged.Updated))
            If lstStreamsName.Count > 0 Then
                For Each strStream In lstStreamsName
                    ' Each collected stream is refreshed under the base or proposed flag that the
                    ' controller reports for this model.
                    RaiseUpdateStream(strStream, mobjController.IsModelBaseOrProposed(Me))
                Next
            Else
                RaiseUpdateStream(strStreamName, mobjController.IsModelBaseOrProposed(Me))
            End If
        End Sub

        ''' <summary>
        ''' Raise the link update if an equipments is liked to a New Stream or a modified stream.
        ''' </summary>
        ''' <param name="Name">The Name.</param>
        ''' <param name="Stream">The stream.</param>
        ''' <param name="IsProposed">if set to <c>true</c> [is proposed].</param>
        Public Overrides Sub StreamUpdated(ByVal Name As String, ByVal Stream As GalviNor.Integration.Framework.HeatExchange.Stream.ProcessStream, ByVal IsProposed As Boolean)
            'Update the streams
            If IsProposed = False Then
                ' The room's stream list is reloaded from the main controller for the matching
                ' case, so lookups below see the current base or proposed streams.
                DirectCast(mobjRoom, CompressionRoom).Streams = mobjController.MainController.GetAllHeatRecoveryStreams(False)
            Else
                DirectCast(mobjRoom, CompressionRoom).Streams = mobjController.MainController.GetAllHeatRecoveryStreams(True)
            End If

            'Verify if the stream exists
            If Stream Is Nothing Then
                'If the stream Name doesn't exist
                'Set the stream Name to unknown for all equipment
                For Each objEquipment As BaseEquipment In mobjRoom.Equipments
                    ' Stream removed: every heat-recovery equipment that pointed at Name is
                    ' repointed to resource string 903.
                    If TypeOf objEquipment Is IHeatRecoveryEquipment AndAlso DirectCast(objEquipment, IHeatRecoveryEquipment).StreamName = Name Then
                        DirectCast(objEquipment, IHeatRecoveryEquipment).StreamName = ResourcesUtil.GetString(903)
                    End If
                Next
            ElseIf (Name = Stream.Name) Then
                'If the stream Name hasn't changed
                'We only update the link for the streamNAME
                For Each objEquipment As BaseEquipment In mobjRoom.Equipments
                    ' First detach everything linked to this stream, then relink only the
                    ' equipment whose names match a division of the stream, so equipment no longer
                    ' in the stream ends up detached.
                    If TypeOf objEquipment Is IHeatRecoveryEquipment AndAlso DirectCast(objEquipment, IHeatRecoveryEquipment).StreamName = Stream.Name Then
                        DirectCast(objEquipment, IHeatRecoveryEquipment).StreamName = ResourcesUtil.GetString(903)
                    End If
                Next
                ' Divisions are walked with indices 1 through Count; each division name is
                ' compared against equipment names, so linking depends on equipment and division
                ' names matching exactly.
                For iDivisionIndex = 1 To Stream.Divisions.Count
                    Dim strDivisionName As String = Stream.Divisions(iDivisionIndex).Name
                    For Each objEquipment As BaseEquipment In mobjRoom.Equipments
                        If TypeOf objEquipment Is IHeatRecoveryEquipment AndAlso objEquipment.Name = strDivisionName Then
                            DirectCast(objEquipment, IHeatRecoveryEquipment).StreamName = Stream.Name
                        End If
                    Next
                Next
            Else
                'If the stream Name has changed
                'We update the link for the EQUIPMENTS and DIVISIONS
                For Each objEquipment As BaseEquipment In mobjRoom.Equipments
                    ' Renamed stream: equipment is matched on the old Name and given the new
                    ' Stream.Name, with divisions left as they are.
                    If TypeOf objEquipment Is IHeatRecoveryEquipment AndAlso DirectCast(objEquipment, IHeatRecoveryEquipment).StreamName = Name Then
                        DirectCast(objEquipment, IHeatRecoveryEquipment).StreamName = Stream.Name
                    End If
                Next
            End If
            ' A single updated event without a specific equipment lets listeners refresh all links
            ' at once.
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(EquipmentChanged.Updated))
        End Sub

        Public Overrides Sub StreamUpdatedNEW(ByVal Name As String, ByVal Stream As HeatRecoveryStream, ByVal IsProposed As Boolean)
            ' Skipped while RenameEquipment runs, because that method raises its own stream
            ' refresh afterwards.
            If mboolIsRenamingEquipment Then Exit Sub
            'Update the streams
            If IsProposed = False Then
                DirectCast(mobjRoom, CompressionRoom).Streams = mobjController.MainController.GetAllHeatRecoveryStreams(False)
            Else
                DirectCast(mobjRoom, CompressionRoom).Streams = mobjController.MainController.GetAllHeatRecoveryStreams(True)
            End If
            ' After the room's stream list is reloaded, the base class does the relinking.
            MyBase.StreamUpdatedNEW(Name, Stream, IsProposed)
        End Sub

        ''' <summary>
        ''' Renames the equipment.
        ''' </summary>
        ''' <param name="oldName">The old Name.</param>
        ''' <param name="newName">The new Name.</param>
        Public Overrides Sub RenameEquipment(ByVal oldName As String, ByVal newName As String)
            ' Unknown names are ignored with no event.
            Dim objEquipment As BaseEquipment = mobjRoom.Equipments.Find(oldName)
            If objEquipment Is Nothing Then Exit Sub
            ' The stream is resolved under the old name, before the rename, because lookups are by
            ' name.
            Dim strOldStreamName As String = FindStreamNameUsingEquipment(objEquipment.Name)
            'mbolIsRenamingEquipment used to avoid the link update
            'when renaming an equipment. When renaming an equipment
            'the link update is happening anyway.
            mboolIsRenamingEquipment = True
            objEquipment.Name = newName
            Select Case objEquipment.EquipmentType
                ' A renamed centralized aftercooler is a name reference held by compressors, so
                ' each compressor holding the old name gets the new one.
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    For Each objAuxEquipment As BaseEquipment In mobjRoom.Equipments
                        If TypeOf objAuxEquipment Is Compressor Then
                            Dim objCompressor = DirectCast(objAuxEquipment, Compressor)
                            If objCompressor.CentralizedAftercoolerName = oldName Then
                                objCompressor.CentralizedAftercoolerName = newName
                            End If
                        End If
                    Next
                ' A renamed cooling system can be referenced by any compressor stage and by
                ' centralized aftercoolers, so every one of those references is rewritten.
                ' Example: renaming "CS1" to "CS2" rewrites each stage and each aftercooler whose
                ' CoolingSystemName is "CS1".
                Case BaseEquipmentType.COOLINGSYSTEM
                    For Each objAuxEquipment As BaseEquipment In mobjRoom.Equipments
                        If TypeOf objAuxEquipment Is Compressor Then
                            Dim objCompressor = DirectCast(objAuxEquipment, Compressor)
                            For Each intKey In objCompressor.CompressorStage.Keys
                                If objCompressor.CompressorStage(intKey).CoolingSystemName = oldName Then
                                    objCompressor.CompressorStage(intKey).CoolingSystemName = newName
                                End If
                            Next
                        ElseIf TypeOf objAuxEquipment Is CentralizedAftercooler Then
                            Dim objCentralizedAftercooler As CentralizedAftercooler = DirectCast(objAuxEquipment, CentralizedAftercooler)
                            If objCentralizedAftercooler.CoolingSystemName = oldName Then
                                objCentralizedAftercooler.CoolingSystemName = newName
                            End If
                        End If
                    Next
            End Select
            ' Only the stream found before the rename is refreshed.
            RaiseUpdateStream(strOldStreamName, mobjController.IsModelBaseOrProposed(Me))
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(objEquipment, EquipmentChanged.Renamed))
            mboolIsRenamingEquipment = False
        End Sub

        ''' <summary>
        ''' Deletes the equipment.
        ''' </summary>
        ''' <param name="EquipmentName">Name of the equipment.</param>
        Public Overrides Sub DeleteEquipment(ByVal EquipmentName As String)
            ' Stays NONE when no equipment has the name, so the reference cleanup below is skipped
            ' and only the events fire.
            Dim objType As BaseEquipmentType = BaseEquipmentType.NONE
            ' The stream is resolved while the equipment still exists, since it cannot be found by
            ' name after removal.
            Dim strOldStreamName As String = FindStreamNameUsingEquipment(EquipmentName)
            If UtilModule.IsNullOrEmptyString(EquipmentName) Then Exit Sub
            For Each objEquipment As BaseEquipment In mobjRoom.Equipments
                If objEquipment.Name = EquipmentName Then
                    objType = objEquipment.EquipmentType
                    mobjRoom.Equipments.Remove(mobjRoom.Equipments.Find(EquipmentName))
                    ' Leaves the loop right after removal so enumeration does not continue over
                    ' the changed collection; only the first match is removed.
                    Exit For
                End If
            Next
            Select Case objType
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    For Each objAuxEquipment As BaseEquipment In mobjRoom.Equipments
                        If TypeOf objAuxEquipment Is Compressor Then
                            Dim objCompressor = DirectCast(objAuxEquipment, Compressor)
                            If objCompressor.CentralizedAftercoolerName = EquipmentName Then
                                ' References to the deleted centralized aftercooler are repointed
                                ' to resource string 903 rather than left dangling.
                                objCompressor.CentralizedAftercoolerName = ResourcesUtil.GetString(903)
                            End If
                        End If
                    Next
                Case BaseEquipmentType.COOLINGSYSTEM
                    For Each objAuxEquipment As BaseEquipment In mobjRoom.Equipments
                        If TypeOf objAuxEquipment Is Compressor Then
                            Dim objCompressor = DirectCast(objAuxEquipment, Compressor)
                            For Each intKey In objCompressor.CompressorStage.Keys
                                If objCompressor.CompressorStage(intKey).CoolingSystemName = EquipmentName Then
                                    ' References to the deleted cooling system are repointed to
                                    ' resource string 903, on compressor stages and on centralized
                                    ' aftercoolers alike.
                                    objCompressor.CompressorStage(intKey).CoolingSystemName = ResourcesUtil.GetString(903)
                                End If
                            Next
                        ElseIf TypeOf objAuxEquipment Is CentralizedAftercooler Then
                            Dim objCentralizedAftercooler = DirectCast(objAuxEquipment, CentralizedAftercooler)
                            If objCentralizedAftercooler.CoolingSystemName = EquipmentName Then
                                objCentralizedAftercooler.CoolingSystemName = ResourcesUtil.GetString(903)
                            End If
                        End If
                    Next
            End Select
            ' The removal event carries only the name, because the object is already out of the
            ' room.
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(EquipmentName, EquipmentChanged.Removed))
            RaiseUpdateStream(strOldStreamName, mobjController.IsModelBaseOrProposed(Me))
        End Sub

        ''' <summary>
        ''' Strips a decorated suffix from a compressor display name to get the stored compressor
        ''' name. When the last character is ")" and the 8 characters starting 10 from the end match
        ''' resource 3117 or 3000, the last 10 characters are removed. Example: in a 25-character
        ''' name, characters 15 to 22 are the tag, 23 is the stage digit and 24 is ")", and
        ''' characters 0 to 14 are returned. Otherwise a 13-character ending equal to resource 3094
        ''' is removed. A name shorter than 10 characters, or with no match, is returned unchanged.
        ''' </summary>
        Public Function ParseCompressorName(ByVal CompressorName As String) As String
            If CompressorName.Length < 10 Then Return CompressorName
            Dim strBracket As String = CompressorName.Substring(CompressorName.Length - 10, 8)
            If (Not CompressorName.Length < 10 AndAlso CompressorName(CompressorName.Length - 1) = ")" And (CompressorName.Substring(CompressorName.Length - 10, 8) = ResourcesUtil.GetString(STR_BRACKET_INTER) Or CompressorName.Substring(CompressorName.Length - 10, 8) = ResourcesUtil.GetString(STR_COOLINGSYSTEM_COMPRESSOR_STAGE))) Then
                Return CompressorName.Remove(CompressorName.Length - 10, 10)
            ElseIf (Not CompressorName.Length < 13 AndAlso CompressorName.Substring(CompressorName.Length - 13, 13) = ResourcesUtil.GetString(STR_ALL_STAGES_IN_BRACKETS)) Then
                Return CompressorName.Remove(CompressorName.Length - 13, 13)
            End If
            Return CompressorName
        End Function

        ''' <summary>
        ''' Reads the stage number only from a name ending in the intercooler tag (resource 3117),
        ''' one character and ")". Only the single character just before ")" is parsed, so stage
        ''' numbers are 0 to 9; Integer.TryParse leaves 0 when that character is not a digit.
        ''' Example: a name ending with the tag, then "3)" gives 3. Any other name, or one shorter
        ''' than 10 characters, gives -1.
        ''' </summary>
        Public Function ParseCompressorStageIndex(ByVal CompressorName As String) As Integer
            If CompressorName.Length < 10 Then Return -1
            Dim strBracket As String = CompressorName.Substring(CompressorName.Length - 10, 8)
            If CompressorName(CompressorName.Length - 1) = ")" And CompressorName.Substring(CompressorName.Length - 10, 8) = ResourcesUtil.GetString(STR_BRACKET_INTER) Then
                Dim intIndex As Integer
                Integer.TryParse(CStr(CompressorName(CompressorName.Length - 2)), intIndex)
                Return intIndex
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' Links or unlinks a piece of equipment to a compressor identified by its display name,
        ''' which may carry a stage suffix. When linking, the stage or compressor stores
        ''' EquipmentName; when unlinking, it stores resource string 903. The type of the linked
        ''' equipment picks what changes. For a cooling system, the optional EquipmentType picks the
        ''' stage instead. Nothing happens if either name is unknown.
        ''' </summary>
        Public Sub CompressorLinkUpdate(ByVal CompressorName As String, ByVal EquipmentName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean, Optional ByVal EquipmentType As BaseEquipmentType = BaseEquipmentType.NONE)
            Dim objCompressorStage As BaseEquipment = mobjRoom.Equipments.Find(ParseCompressorName(CompressorName))
            Dim objLinkEquipment As BaseEquipment = mobjRoom.Equipments.Find(EquipmentName)
            If objCompressorStage Is Nothing Or objLinkEquipment Is Nothing Then Exit Sub
            ' The stream is captured before the link changes, so the refresh targets the stream
            ' the equipment belonged to.
            Dim strOldStreamName As String = FindStreamNameUsingEquipment(EquipmentName)
            If TypeOf objCompressorStage Is Compressor Then
                Dim objCompressor As Compressor = DirectCast(objCompressorStage, Compressor)
                Dim strName As String = ""
                If IsLinked Then
                    strName = EquipmentName
                Else
                    strName = ResourcesUtil.GetString(903)
                End If
                Select Case objLinkEquipment.EquipmentType
                    Case BaseEquipmentType.INTERCOOLER
                        ' The stage comes from the display name's digit; -1 or an absent key
                        ' leaves the compressor untouched.
                        Dim intStageIndex As Integer = ParseCompressorStageIndex(CompressorName)
                        If objCompressor.CompressorStage.ContainsKey(intStageIndex) Then
                            ' The stage is replaced with a copy carrying the new cooling-system
                            ' name, removed and re-added under the same key, rather than edited in
                            ' place.
                            Dim objCompressorStageCopy As New CompressorStage(objCompressor.CompressorStage(intStageIndex), True)
                            objCompressorStageCopy.CoolingSystemName = strName
                            objCompressor.CompressorStage.Remove(intStageIndex)
                            objCompressor.CompressorStage.Add(intStageIndex, objCompressorStageCopy)
                        End If
                    Case BaseEquipmentType.AFTERCOOLER
                        If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strName
                    Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                        If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strName
                    Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                        ' A centralized aftercooler link is held on the compressor itself, not on
                        ' a stage.
                        objCompressor.CentralizedAftercoolerName = strName
                    Case BaseEquipmentType.COOLINGSYSTEM
                        Select Case EquipmentType
                            Case BaseEquipmentType.INTERCOOLER
                                Dim intStageIndex As Integer = ParseCompressorStageIndex(CompressorName)
                                If objCompressor.CompressorStage.ContainsKey(intStageIndex) Then
                                    Dim objCompressorStageCopy As New CompressorStage(objCompressor.CompressorStage(intStageIndex), True)
                                    objCompressorStageCopy.CoolingSystemName = strName
                                    objCompressor.CompressorStage.Remove(intStageIndex)
                                    objCompressor.CompressorStage.Add(intStageIndex, objCompressorStageCopy)
                                    ' Linking a cooling system to an intercooler stage also resets
                                    ' that stage's outlet temperature to the default for the
                                    ' cooling system's heat-recovery mode, the compressor type and
                                    ' the stage's cooling type.
                                    objCompressor.CompressorStage(intStageIndex).ToutCoolingStage = New Temperature(GetDefaultStageTout(DirectCast(objLinkEquipment, CoolingSystem).IsDirectHeatRecovery, objCompressor.Type_Compressor, objCompressor.CompressorStage(intStageIndex).CoolingType), Temperature.Unit.Celsius)
                                End If
                            Case BaseEquipmentType.AFTERCOOLER
                                If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                    objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = strName
                                    ' Same default outlet temperature reset for the aftercooler
                                    ' stage; for example, an air-cooled stage gets 45 °C whatever
                                    ' the cooling system is.
                                    objCompressor.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage = New Temperature(GetDefaultStageTout(DirectCast(objLinkEquipment, CoolingSystem).IsDirectHeatRecovery, objCompressor.Type_Compressor, objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingType), Temperature.Unit.Celsius)
                                End If
                            Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                                If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                    objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strName
                                    objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = strName
                                End If
                        End Select
                End Select
            End If
            ' The updated event names the compressor, and the stream refresh uses the IsProposed
            ' passed in rather than asking the controller.
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(objCompressorStage, EquipmentChanged.Updated))
            RaiseUpdateStream(strOldStreamName, IsProposed)
        End Sub

        ''' <summary>
        ''' Links or unlinks a cooling system on a centralized aftercooler, storing the cooling
        ''' system's name or resource string 903. Any other type of linked equipment changes nothing
        ''' but still raises the events. Unknown names exit early.
        ''' </summary>
        Public Sub CentralizedAftercoolerLinkUpdate(ByVal centralizedAftercoolerName As String, ByVal equipmentName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean)
            Dim objCentralizedAftercooler As BaseEquipment = mobjRoom.Equipments.Find(centralizedAftercoolerName)
            Dim objLinkEquipment As BaseEquipment = mobjRoom.Equipments.Find(equipmentName)
            If objCentralizedAftercooler Is Nothing Or objLinkEquipment Is Nothing Then Exit Sub
            ' The stream is resolved before the link changes so the old stream is the one
            ' refreshed.
            Dim strOldStreamName As String = FindStreamNameUsingEquipment(equipmentName)
            If TypeOf objCentralizedAftercooler Is CentralizedAftercooler Then
                Dim objCentralizedAftercoolerData As CentralizedAftercooler = DirectCast(objCentralizedAftercooler, CentralizedAftercooler)
                Dim strName As String = ""
                If IsLinked Then
                    strName = equipmentName
                Else
                    strName = ResourcesUtil.GetString(903)
                End If
                Select Case objLinkEquipment.EquipmentType
                    Case BaseEquipmentType.COOLINGSYSTEM
                        objCentralizedAftercoolerData.CoolingSystemName = strName
                End Select
            End If
            MyBase.OnEquipmentChanged(New EquipmentChangedEventArgs(objCentralizedAftercooler, EquipmentChanged.Updated))
            RaiseUpdateStream(strOldStreamName, IsProposed)
        End Sub

        ''' <summary>
        ''' Reports whether any compressor references Name in the slot that matches Type, returning
        ''' on the first hit. INTERCOOLER and COOLINGSYSTEM both scan every stage key, including the
        ''' aftercooler and oil cooler stages. Types not listed always give False.
        ''' </summary>
        Public Function IsLinkedWithCompressor(ByVal Name As String, ByVal Type As BaseEquipmentType) As Boolean
            For Each objEquipment As BaseEquipment In mobjRoom.Equipments
                If TypeOf objEquipment Is Compressor Then
                    Dim objCompressor As Compressor = DirectCast(objEquipment, Compressor)
                    Select Case Type
                        Case BaseEquipmentType.INTERCOOLER
                            For Each intStageIndex In objCompressor.CompressorStage.Keys
                                If objCompressor.CompressorStage(intStageIndex).CoolingSystemName = Name Then
                                    Return True
                                End If
                            Next
                        Case BaseEquipmentType.AFTERCOOLER
                            If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) AndAlso objCompressor.CompressorStage(AFTERCOOLER_INDEX).CoolingSystemName = Name Then
                                Return True
                            End If
                        Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                            If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) AndAlso objCompressor.CompressorStage(OILCOOLER_INDEX).CoolingSystemName = Name Then
                                Return True
                            End If
                        Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                            If objCompressor.CentralizedAftercoolerName = Name Then
                                Return True
                            End If
                        Case BaseEquipmentType.COOLINGSYSTEM
                            For Each intStageIndex In objCompressor.CompressorStage.Keys
                                If objCompressor.CompressorStage(intStageIndex).CoolingSystemName = Name Then
                                    Return True
                                End If
                            Next
                    End Select
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Only COOLINGSYSTEM is checked: True when some centralized aftercooler names this cooling
        ''' system, otherwise False.
        ''' </summary>
        Public Function IsLinkedWithCentralizedAftercooler(ByVal Name As String, ByVal Type As BaseEquipmentType) As Boolean
            For Each objEquipment As BaseEquipment In mobjRoom.Equipments
                If TypeOf objEquipment Is CentralizedAftercooler Then
                    Dim objCentralizedAftercooler As CentralizedAftercooler = DirectCast(objEquipment, CentralizedAftercooler)
                    Select Case Type
                        Case BaseEquipmentType.COOLINGSYSTEM
                            If objCentralizedAftercooler.CoolingSystemName = Name Then
                                Return True
                            End If
                    End Select
                End If
            Next
            Return False
        End Function

#End Region

#Region " Public Overrides Functions "

        ''' <summary>
        ''' Returns a fresh maximum temperature for a cooling system. It validates the equipment,
        ''' recalculates its results through the room, stores them on the equipment, and then reads
        ''' TemperatureMax in Celsius. An empty name gives Temperature(0); an unknown name or any
        ''' other equipment type gives Temperature(-1).
        ''' </summary>
        Public Overrides Function GetMaxTemperature(Name As String) As Temperature
            'Verify if the equipment exists
            If String.IsNullOrEmpty(Name) Then
                Return New Temperature(0)
            End If
            Dim objEquipment As BaseEquipment = GetEquipment(Name)
            'Verify if the equipment is found in the datacontext
            If objEquipment Is Nothing Then
                Return New Temperature(-1)
            End If
            'Verify if the equipment is a cooling system
            If TypeOf objEquipment Is CoolingSystem Then
                If TypeOf objEquipment Is IValidateEquipment Then
                    Dim objParent = TryCast(objEquipment, IValidateEquipment)
                    ' Validation runs before the calculation so the room calculates from validated
                    ' inputs.
                    objParent.ValidateEquipment("")
                End If
                ' Results are stored on the equipment before TemperatureMax is read, because the
                ' maximum is read back through the equipment's results interface.
                DirectCast(objEquipment, CoolingSystem).CoolingSystemResults = CType(mobjRoom.CalculateEquipment(objEquipment.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
                Return New Temperature(CType(objEquipment, IHeatRecoveryEquipmentResults).TemperatureMax, Temperature.Unit.Celsius)
            Else
                Return New Temperature(-1)
            End If
        End Function

#End Region

#Region " Privates functions "

        ''' <summary>
        ''' Picks the default stage outlet temperature in °C. Air cooling gives 45 whatever the
        ''' rest. Otherwise, with direct heat recovery, screw, reciprocating and centrifugal
        ''' compressors give 95 and other types give 70. Without direct heat recovery the result is
        ''' 45. The flag arrives as a string and is turned into a Boolean with CBool, so it must
        ''' hold text CBool accepts, such as "True" or "False".
        ''' </summary>
        Private Function GetDefaultStageTout(ByVal IsDirectHeatRecovery As String, ByVal CompressorType As GalviNor.Integration.Framework.BaseFramework.Parser.CompressorType, ByVal CoolingType As Parser.enumCoolingType) As Decimal
            Dim dblTout As Decimal
            If CoolingType = GalviNor.Integration.Framework.BaseFramework.Parser.enumCoolingType.Air Then
                dblTout = 45
            Else
                If CBool(IsDirectHeatRecovery) Then
                    Select Case CompressorType
                        Case BaseFramework.Parser.CompressorType.Screw, BaseFramework.Parser.CompressorType.Reciprocating, BaseFramework.Parser.CompressorType.Centrifugal
                            dblTout = 95
                        Case Else
                            dblTout = 70
                    End Select
                Else
                    dblTout = 45
                End If
            End If
            Return dblTout
        End Function

#End Region

#Region " Public Shared Functions "

        ''' <summary>
        ''' Safe downcast: returns Nothing when the model is not a compression model instead of
        ''' throwing.
        ''' </summary>
        Public Shared Function Parse(ByRef Model As AUtilityModel) As CompressionModel
            If Not TypeOf Model Is CompressionModel Then Return Nothing
            Return DirectCast(Model, CompressionModel)
        End Function

        ''' <summary>
        ''' Validates the equipment.
        ''' </summary>
        ''' <param name="ErrorStack">The error stack.</param>
        ''' <returns>Updated ErrorStack after the validations.</returns>
        Public Overrides Function ValidateAll(Optional ByVal ErrorStack As Stack(Of Integration.Framework.BaseFramework.ValidationItem) = Nothing) As Stack(Of Integration.Framework.BaseFramework.ValidationItem)
            ' A new stack is created when none is passed, so callers can chain validations across
            ' models or start fresh.
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of Integration.Framework.BaseFramework.ValidationItem)()
            Dim isProposed As Boolean = mobjController.IsModelBaseOrProposed(Me)
            ' Compressors and cooling systems are recalculated first so their validation sees
            ' current results. Every equipment is then validated under the base or proposed label
            ' for this model, and its errors are pushed onto the same stack.
            For Each _equipment As BaseEquipment In MyBase.Equipments
                Select Case True
                    Case TypeOf _equipment Is Compressor
                        DirectCast(_equipment, Compressor).CompressorResults = CType(mobjRoom.CalculateEquipment(_equipment.Name, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR), CompressorResults)
                    Case TypeOf _equipment Is CoolingSystem
                        DirectCast(_equipment, CoolingSystem).CoolingSystemResults = CType(mobjRoom.CalculateEquipment(_equipment.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
                End Select
                ErrorStack = mobjRoom.ValidateEquipment(_equipment.Name, BaseProposedToString(isProposed), ErrorStack)
            Next
            Return ErrorStack
        End Function

#End Region

    End Class

End Namespace
