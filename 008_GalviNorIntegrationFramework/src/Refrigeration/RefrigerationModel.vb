' Keeps a refrigeration room's equipment list consistent as items are added, renamed, linked,
' deleted or calculated, and as heat-recovery streams change. Compressors and desuperheaters refer
' to other equipment by name, so each change walks the room's equipment list to rewrite or clear
' those name references. It then raises an equipment-changed event and asks for the affected
' heat-recovery stream to be refreshed. FindStreamNameUsingEquipment follows the name links to
' find that stream, and callers run it before they change anything, so the stream tied to the old
' state is the one found. The room held in mobjRoom and the controller are the shared state, and
' results are recalculated on demand before temperatures are read or equipment is validated.
Option Strict On
Imports Constants = GalviNor.Integration.Framework.BaseFramework.Constants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.ElectricUtility
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.Electrical
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Namespace Refrigeration
    ''' <summary>
    ''' Refrigeration model built on AUtilityModel. Every member works on mobjRoom, the room field
    ''' inherited from the base class, and treats it as a RefrigerationRoom.
    ''' </summary>
    <Serializable()>
    Public Class RefrigerationModel
        Inherits AUtilityModel

#Region "Members"
        ''' <summary>
        ''' Gives access to the main controller, and so to the stream lists and the heat-recovery
        ''' models. It also tells this model whether it is the base or the proposed one. The
        ''' constructors set it, and Dispose clears it.
        ''' </summary>
        Private _Controller As RefrigerationController = Nothing
        ''' <summary>
        ''' Makes Dispose do its work only once, and marks the instance as disposed after the first
        ''' call.
        ''' </summary>
        Protected mboolDisposed As Boolean = False
#End Region ' /Members

#Region "Constructors"

        ''' <summary>
        ''' Builds a model with no controller and no room. A room is created only by the overloads
        ''' that take a controller.
        ''' </summary>
        Public Sub New()
            mboolDisposed = False
        End Sub

        ''' <summary>
        ''' Creates a fresh, empty refrigeration room bound to the given controller, so room-level
        ''' calculations can reach the controller.
        ''' </summary>
        Public Sub New(refrigerationController As RefrigerationController)
            Me.New()
            _Controller = refrigerationController
            mobjRoom = New RefrigerationRoom(_Controller)
        End Sub

        ''' <summary>
        ''' Copy constructor. Me.New first builds an empty room, which is then replaced by a room
        ''' built from the source model's room. The new room is rebound to the new controller, so
        ''' the copy does not keep pointing at the source model's controller. If model is Nothing,
        ''' the result is the same as the single-argument constructor.
        ''' </summary>
        Public Sub New(model As RefrigerationModel, refrigerationController As RefrigerationController)
            Me.New(refrigerationController)
            If (Not model Is Nothing) Then
                mobjRoom = New RefrigerationRoom(CType(model.Room, BaseEquipmentRoom))
                _Controller = refrigerationController
                CType(mobjRoom, RefrigerationRoom).RefrigerationController = refrigerationController
            End If
        End Sub

#End Region 'Constructors

#Region "Dispose"

        ''' <summary>
        ''' Runs the base disposal first. The room's link back to the controller is cut only on
        ''' explicit disposal. The room and controller fields are dropped in both cases, and later
        ''' calls do nothing because of mboolDisposed.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            If Not mboolDisposed Then
                MyBase.Dispose(Disposing)
                If (Disposing) Then
                    If (Not mobjRoom Is Nothing) Then
                        CType(mobjRoom, RefrigerationRoom).RefrigerationController = Nothing
                    End If
                End If
                mobjRoom = Nothing
                _Controller = Nothing
            End If
            mboolDisposed = True
        End Sub
#End Region ' /Dispose

#Region "Methods"


        ''' <summary>
        ''' Resolves the heat-recovery stream reached from an equipment by following name links. Oil
        ''' coolers, subcoolers and superchargers return their own StreamName. A desuperheater
        ''' returns its own StreamName if it has one; otherwise it tries its condenser, then its
        ''' supercharger. A compressor tries its desuperheater, oil cooler, subcooler and
        ''' supercharger in that order, and the first non-empty result wins. For example, compressor
        ''' C1 has DesuperheaterName D1, D1 has no stream and CondenserName D2, and D2 has
        ''' StreamName S1; the call for C1 then returns S1. An empty name, an unknown equipment or
        ''' any other type gives "".
        ''' </summary>
        Public Overrides Function FindStreamNameUsingEquipment(EquipmentName As String) As String
            If (UtilModule.IsNullOrEmptyString(EquipmentName)) Then Return ""
            Dim objEquipment = mobjRoom.Equipments.Find(EquipmentName)
            If (objEquipment Is Nothing) Then Return ""
            Dim strStreamName As String = ""
            ' Each branch recurses through the same lookup, so a chain of desuperheaters linked
            ' through CondenserName is searched to its end.
            Select Case objEquipment.EquipmentType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    Dim objCompressor = CType(objEquipment, Compressor)
                    If (Not UtilModule.IsNullOrEmptyString(objCompressor.DesuperheaterName)) Then
                        strStreamName = FindStreamNameUsingEquipment(objCompressor.DesuperheaterName)
                        If (Not UtilModule.IsNullOrEmptyString(strStreamName)) Then Return strStreamName
                    End If
                    If (Not UtilModule.IsNullOrEmptyString(objCompressor.OilCoolerName)) Then
                        strStreamName = FindStreamNameUsingEquipment(objCompressor.OilCoolerName)
                        If (Not UtilModule.IsNullOrEmptyString(strStreamName)) Then Return strStreamName
                    End If
                    If (Not UtilModule.IsNullOrEmptyString(objCompressor.SubcoolerName)) Then
                        strStreamName = FindStreamNameUsingEquipment(objCompressor.SubcoolerName)
                        If (Not UtilModule.IsNullOrEmptyString(strStreamName)) Then Return strStreamName
                    End If
                    If (Not UtilModule.IsNullOrEmptyString(objCompressor.SuperchargerName)) Then
                        strStreamName = FindStreamNameUsingEquipment(objCompressor.SuperchargerName)
                        If (Not UtilModule.IsNullOrEmptyString(strStreamName)) Then Return strStreamName
                    End If
                Case BaseEquipmentType.DESUPERHEATER
                    Dim objDesuperheater = CType(objEquipment, Desuperheater)
                    If (Not UtilModule.IsNullOrEmptyString(objDesuperheater.StreamName)) Then Return objDesuperheater.StreamName
                    If (Not UtilModule.IsNullOrEmptyString(objDesuperheater.CondenserName)) Then
                        strStreamName = FindStreamNameUsingEquipment(objDesuperheater.CondenserName)
                        If (Not UtilModule.IsNullOrEmptyString(strStreamName)) Then Return strStreamName
                    End If
                    If (Not UtilModule.IsNullOrEmptyString(objDesuperheater.SuperchargerName)) Then
                        strStreamName = FindStreamNameUsingEquipment(objDesuperheater.SuperchargerName)
                        If (Not UtilModule.IsNullOrEmptyString(strStreamName)) Then Return strStreamName
                    End If
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    ' These types hold the stream directly. Their StreamName is returned as it is,
                    ' even when empty.
                    Return CType(objEquipment, Oilcooler).StreamName
                Case BaseEquipmentType.SUBCOOLER
                    Return CType(objEquipment, Subcooler).StreamName
                Case BaseEquipmentType.SUPERCHARGER
                    Return CType(objEquipment, Supercharger).StreamName
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Raises an equipment-changed event with no particular equipment, so listeners refresh
        ''' after the general information changes.
        ''' </summary>
        Public Overrides Sub GeneralInformationsUpdated()
            Dim e As EquipmentChangedEventArgs = New EquipmentChangedEventArgs(EquipmentChanged.None)
            OnEquipmentChanged(e)
        End Sub

        ''' <summary>
        ''' Process the adding and updating of equipment
        ''' </summary>
        Public Overrides Sub UpdateEquipment(Equipment As BaseEquipment)
            ' Replaces any stored equipment with the same name, or adds the equipment if it is
            ' new. The stream name is looked up before the replacement, so the stream reached
            ' through the stored version is the one refreshed. Both the base and proposed streams
            ' are refreshed, because the caller does not say which side the equipment belongs to.
            If (Equipment Is Nothing) Then Return
            Dim strStreamName As String = FindStreamNameUsingEquipment(Equipment.Name)
            If mobjRoom.Equipments.Contains(Equipment.Name) Then
                ' we remove the old one first
                mobjRoom.Equipments.RemoveAt(mobjRoom.Equipments.IndexOf(Equipment.Name))
            End If
            ' adding the new one
            mobjRoom.Equipments.Add(Equipment)
            ' The efficiency estimate is taken only after the equipment has been added, because
            ' the room finds it by name.
            If TypeOf Equipment Is Compressor Then
                Dim objCompressor = CType(Equipment, Compressor)
                ' When auto-calculation is on and the compressor is not already calculated from
                ' specific consumption, Eff_Load is overwritten. The new value is the room's
                ' isentropic-efficiency estimate, wrapped as a specific consumption in its base
                ' unit. A compressor that uses the SpecificConsumption method keeps the value the
                ' user entered.
                If objCompressor.AutoCalculateIsentropicEff And Not objCompressor.CalculationMethod = CompressorEfficiencyCalculation.SpecificConsumption Then objCompressor.Eff_Load = New SpecificConsumptionRefrigeration(CType(mobjRoom, RefrigerationRoom).EstimateIsentropicEfficiency(Equipment.Name), SpecificConsumptionRefrigeration.Unit.BaseUnit)
            End If
            Me.OnEquipmentChanged(New EquipmentChangedEventArgs(Equipment, EquipmentChanged.Updated))
            RaiseUpdateStream(strStreamName, False)
            RaiseUpdateStream(strStreamName, True)
        End Sub

        ''' <summary>
        ''' Synchronises equipment stream links after a heat-recovery stream changes. Stream being
        ''' Nothing means the stream named Name is gone. Name equal to Stream.Name means the stream
        ''' itself changed, for example its divisions. Any other Name means the stream was renamed
        ''' from Name to Stream.Name.
        ''' </summary>
        Public Overrides Sub StreamUpdated(Name As String, Stream As ProcessStream, IsProposed As Boolean)
            If Not IsProposed Then
                ' The room's stream list is refreshed from the main controller first, for the side
                ' that changed, so later calculations see the current streams.
                CType(mobjRoom, RefrigerationRoom).Streams = _Controller.MainController.GetAllHeatRecoveryStreams(False)
            Else
                CType(mobjRoom, RefrigerationRoom).Streams = _Controller.MainController.GetAllHeatRecoveryStreams(True)
            End If
            ' Removed stream: every heat-recovery equipment still pointing at it gets resource
            ' string 903 for the current language in place of the stream name.
            If Stream Is Nothing Then
                For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                    If TypeOf EquipIter Is IHeatRecoveryEquipment Then
                        If CType(EquipIter, IHeatRecoveryEquipment).StreamName = Name Then
                            CType(EquipIter, IHeatRecoveryEquipment).StreamName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                        End If
                    End If
                Next
            Else
                ' Same name: every link to this stream is cleared first, then rebuilt from the
                ' stream's divisions. Equipment that is no longer a division therefore loses the
                ' link, and equipment that is a division gains it.
                If Name = Stream.Name Then
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is IHeatRecoveryEquipment Then
                            If CType(EquipIter, IHeatRecoveryEquipment).StreamName = Stream.Name Then
                                CType(EquipIter, IHeatRecoveryEquipment).StreamName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                            End If
                        End If
                    Next
                    If Stream.Divisions.Count > 0 Then
                        Dim intCount = Stream.Divisions.Count
                        ' Divisions are read from index 1 to Count, so the collection is indexed
                        ' from 1. A division is matched to equipment by name. With divisions named
                        ' D1 and OC1, the equipment D1 and OC1 get StreamName set to Stream.Name.
                        For intIter = 1 To intCount
                            Dim strDivisionName = Stream.Divisions(intIter).Name
                            For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                                If TypeOf EquipIter Is IHeatRecoveryEquipment Then
                                    If EquipIter.Name = strDivisionName Then
                                        CType(EquipIter, IHeatRecoveryEquipment).StreamName = Stream.Name
                                    End If
                                End If
                            Next
                        Next
                    End If
                Else

                    ' Rename: links that hold the old stream name are moved to the new name, and
                    ' every other link is left unchanged.
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is IHeatRecoveryEquipment Then
                            If CType(EquipIter, IHeatRecoveryEquipment).StreamName = Name Then
                                CType(EquipIter, IHeatRecoveryEquipment).StreamName = Stream.Name
                            End If
                        End If
                    Next
                End If
            End If
            ' Raised once, after all links are rewritten, whichever case was taken.
            OnEquipmentChanged(New EquipmentChangedEventArgs(EquipmentChanged.Updated))
        End Sub

        ''' <summary>
        ''' Newer stream-update path. It is skipped entirely while RenameEquipment is running,
        ''' because RenameEquipment raises a stream update itself while names are only partly
        ''' rewritten. Otherwise the room's streams are taken from the heat-recovery controller's
        ''' base or proposed model, and then the base class does the link handling.
        ''' </summary>
        Public Overrides Sub StreamUpdatedNEW(Name As String, Stream As HeatRecoveryStream, IsProposed As Boolean)
            If mboolIsRenamingEquipment Then Return
            If (Not IsProposed) Then
                CType(mobjRoom, RefrigerationRoom).Streams = CType(_Controller.MainController.HeatRecoveryController.ModelBase.Equipments, HeatRecoveryStreams)
            Else
                CType(mobjRoom, RefrigerationRoom).Streams = CType(_Controller.MainController.HeatRecoveryController.ModelProposed.Equipments, HeatRecoveryStreams)
            End If
            MyBase.StreamUpdatedNEW(Name, Stream, IsProposed)
        End Sub

        ''' <summary>
        ''' Renames an equipment and every name reference to it. The stream name is resolved before
        ''' the rename, because the lookup goes by name. Unknown names are ignored.
        ''' </summary>
        Public Overrides Sub RenameEquipment(OldName As String, NewName As String)
            Dim objEquipment = mobjRoom.Equipments.Find(OldName)
            If (objEquipment Is Nothing) Then Return
            Dim strStreamName As String = FindStreamNameUsingEquipment(objEquipment.Name)
            ' The flag stays set until the end of the method, so StreamUpdatedNEW ignores
            ' notifications during the rename.
            mboolIsRenamingEquipment = True
            objEquipment.Name = NewName
            Select Case objEquipment.EquipmentType
                ' A desuperheater can be referenced by a compressor and by another desuperheater
                ' in a chain through CondenserName, so both kinds of reference are renamed.
                Case BaseEquipmentType.DESUPERHEATER
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is Compressor Then
                            Dim objCompressor = CType(EquipIter, Compressor)
                            If objCompressor.DesuperheaterName = OldName Then
                                objCompressor.DesuperheaterName = NewName
                            End If
                        End If
                    Next
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is Desuperheater Then
                            Dim objDesuperheater = CType(EquipIter, Desuperheater)
                            If objDesuperheater.CondenserName = OldName Then
                                objDesuperheater.CondenserName = NewName
                            End If
                        End If
                    Next
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is Compressor Then
                            Dim objCompressor = CType(EquipIter, Compressor)
                            If objCompressor.OilCoolerName = OldName Then
                                objCompressor.OilCoolerName = NewName
                            End If
                        End If
                    Next
                Case BaseEquipmentType.SUBCOOLER
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is Compressor Then
                            Dim objCompressor = CType(EquipIter, Compressor)
                            If objCompressor.SubcoolerName = OldName Then
                                objCompressor.SubcoolerName = NewName
                            End If
                        End If
                    Next
                ' A supercharger can be referenced by compressors and by desuperheaters, so both
                ' are updated.
                Case BaseEquipmentType.SUPERCHARGER
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is Compressor Then
                            Dim objCompressor = CType(EquipIter, Compressor)
                            If objCompressor.SuperchargerName = OldName Then
                                objCompressor.SuperchargerName = NewName
                            End If
                        End If
                    Next
                    For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                        If TypeOf EquipIter Is Desuperheater Then
                            Dim objDesuperheater = CType(EquipIter, Desuperheater)
                            If objDesuperheater.SuperchargerName = OldName Then
                                objDesuperheater.SuperchargerName = NewName
                            End If
                        End If
                    Next
                ' Streams are not referenced by name from other refrigeration equipment, so
                ' nothing else is rewritten.
                Case BaseEquipmentType.STREAM
            End Select
            ' Only the side this model belongs to, base or proposed, is refreshed, unlike the add,
            ' delete and link paths.
            RaiseUpdateStream(strStreamName, _Controller.IsModelBaseOrProposed(Me))
            OnEquipmentChanged(New EquipmentChangedEventArgs(objEquipment, EquipmentChanged.Renamed))
            mboolIsRenamingEquipment = False
        End Sub

        ''' <summary>
        ''' Process the deleting of equipment
        ''' </summary>
        Public Overrides Sub DeleteEquipment(EquipmentName As String)
            ' Stays NONE when no equipment has the given name. In that case no reference is
            ' cleared, but the removal event and stream refreshes are still raised.
            Dim enumType As BaseEquipmentType = BaseEquipmentType.NONE
            ' Resolved before the removal, because afterwards the equipment and its links can no
            ' longer be found.
            Dim strStreamName As String = FindStreamNameUsingEquipment(EquipmentName)
            If Not String.IsNullOrEmpty(EquipmentName) Then
                For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                    If EquipIter.Name = EquipmentName Then
                        enumType = EquipIter.EquipmentType
                        ' The loop is left right after the removal, so it does not keep
                        ' enumerating a collection it has just changed.
                        mobjRoom.Equipments.Remove(mobjRoom.Equipments.Find(EquipmentName))
                        Exit For
                    End If
                Next
                ' Each reference to the deleted item is set to resource string 903 for the current
                ' language, which keeps it from pointing at a missing equipment. The same fields
                ' are handled as in RenameEquipment.
                Select Case enumType
                    Case BaseEquipmentType.DESUPERHEATER
                        For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                            If TypeOf EquipIter Is Compressor Then
                                Dim objCompressor = CType(EquipIter, Compressor)
                                If objCompressor.DesuperheaterName = EquipmentName Then
                                    objCompressor.DesuperheaterName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                                End If
                            End If
                        Next
                        For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                            If TypeOf EquipIter Is Desuperheater Then
                                Dim objDesuperheater = CType(EquipIter, Desuperheater)
                                If objDesuperheater.CondenserName = EquipmentName Then
                                    objDesuperheater.CondenserName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                                End If
                            End If
                        Next
                    Case BaseEquipmentType.OILCOOLERREFRIGERATION
                        For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                            If TypeOf EquipIter Is Compressor Then
                                Dim objCompressor = CType(EquipIter, Compressor)
                                If objCompressor.OilCoolerName = EquipmentName Then
                                    objCompressor.OilCoolerName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                                End If
                            End If
                        Next
                    Case BaseEquipmentType.SUBCOOLER
                        For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                            If TypeOf EquipIter Is Compressor Then
                                Dim objCompressor = CType(EquipIter, Compressor)
                                If objCompressor.SubcoolerName = EquipmentName Then
                                    objCompressor.SubcoolerName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                                End If
                            End If
                        Next
                    Case BaseEquipmentType.SUPERCHARGER
                        For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                            If TypeOf EquipIter Is Compressor Then
                                Dim objCompressor = CType(EquipIter, Compressor)
                                If objCompressor.SuperchargerName = EquipmentName Then
                                    objCompressor.SuperchargerName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                                End If
                            End If
                        Next
                        For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                            If TypeOf EquipIter Is Desuperheater Then
                                Dim objDesuperheater = CType(EquipIter, Desuperheater)
                                If objDesuperheater.SuperchargerName = EquipmentName Then
                                    objDesuperheater.SuperchargerName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                                End If
                            End If
                        Next
                End Select
                ' Both the base and proposed streams are refreshed, because the model does not
                ' know which side held the deleted equipment's stream.
                OnEquipmentChanged(New EquipmentChangedEventArgs(EquipmentName, EquipmentChanged.Removed))
                ' update all the streams
                RaiseUpdateStream(strStreamName, False)
                RaiseUpdateStream(strStreamName, True)
            End If
        End Sub

        ''' <summary>
        ''' Links or unlinks a piece of equipment to a compressor. The type of the other equipment
        ''' picks the field to set: desuperheater, oil cooler, subcooler or supercharger. Linking
        ''' stores EquipmentName, and unlinking stores resource string 903. Nothing happens if
        ''' either name is unknown. If the first item is not a Compressor, no field changes, but the
        ''' event and the stream refreshes still fire.
        ''' </summary>
        Public Sub CompressorLinkUpdate(CompressorName As String, EquipmentName As String, IsLinked As Boolean, IsProposed As Boolean)
            Dim objCompressorEquipment = mobjRoom.Equipments.Find(CompressorName)
            Dim objEquipment = mobjRoom.Equipments.Find(EquipmentName)
            If (objCompressorEquipment Is Nothing Or objEquipment Is Nothing) Then Return
            ' The stream is found from the linked equipment, not from the compressor, because the
            ' equipment carries or leads to the stream.
            Dim strStreamName As String = FindStreamNameUsingEquipment(EquipmentName)
            If TypeOf (objCompressorEquipment) Is Compressor Then
                Dim objCompressor = CType(objCompressorEquipment, Compressor)
                Dim strName As String = ""
                ' Other equipment types, such as another compressor, match no case below and leave
                ' the compressor unchanged.
                If (IsLinked) Then strName = EquipmentName Else strName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                Select Case objEquipment.EquipmentType
                    Case BaseEquipmentType.DESUPERHEATER
                        objCompressor.DesuperheaterName = strName
                    Case BaseEquipmentType.OILCOOLERREFRIGERATION
                        objCompressor.OilCoolerName = strName
                    Case BaseEquipmentType.SUBCOOLER
                        objCompressor.SubcoolerName = strName
                    Case BaseEquipmentType.SUPERCHARGER
                        objCompressor.SuperchargerName = strName
                End Select
            End If
            Me.OnEquipmentChanged(New EquipmentChangedEventArgs(objCompressorEquipment, EquipmentChanged.Updated))
            RaiseUpdateStream(strStreamName, False)
            RaiseUpdateStream(strStreamName, True)
        End Sub

        ''' <summary>
        ''' Same pattern as CompressorLinkUpdate, for a desuperheater. Another desuperheater is
        ''' stored as CondenserName, which builds the chain that GetDesuperheaterSeries walks, and a
        ''' supercharger is stored as SuperchargerName. Other types change nothing.
        ''' </summary>
        Public Sub DesuperheaterLinkUpdate(DesuperheaterName As String, EquipmentName As String, IsLinked As Boolean, IsProposed As Boolean)
            Dim objDesuperheaterEquipment = mobjRoom.Equipments.Find(DesuperheaterName)
            Dim objEquipment = mobjRoom.Equipments.Find(EquipmentName)
            If (objDesuperheaterEquipment Is Nothing Or objEquipment Is Nothing) Then Return
            Dim strStreamName As String = FindStreamNameUsingEquipment(EquipmentName)
            If TypeOf (objDesuperheaterEquipment) Is Desuperheater Then
                Dim objDesuperheater = CType(objDesuperheaterEquipment, Desuperheater)
                Dim strName As String = ""
                If (IsLinked) Then strName = EquipmentName Else strName = ResourcesUtil.GetString(903, LanguageSelection.Current)
                Select Case objEquipment.EquipmentType
                    Case BaseEquipmentType.DESUPERHEATER
                        objDesuperheater.CondenserName = strName
                    Case BaseEquipmentType.SUPERCHARGER
                        objDesuperheater.SuperchargerName = strName
                End Select
            End If
            Me.OnEquipmentChanged(New EquipmentChangedEventArgs(objDesuperheaterEquipment, EquipmentChanged.Updated))
            RaiseUpdateStream(strStreamName, False)
            RaiseUpdateStream(strStreamName, True)
        End Sub

        ''' <summary>
        ''' Returns True if any compressor holds Name in the slot that matches Type. For example,
        ''' Type SUBCOOLER with Name "SC1" checks only SubcoolerName. Types with no slot always give
        ''' False.
        ''' </summary>
        Public Function IsLinkedWithCompressor(Name As String, Type As BaseEquipmentType) As Boolean
            For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                If TypeOf EquipIter Is Compressor Then
                    Dim objCompressor = CType(EquipIter, Compressor)
                    Select Case Type
                        Case BaseEquipmentType.DESUPERHEATER
                            If objCompressor.DesuperheaterName = Name Then Return True
                        Case BaseEquipmentType.OILCOOLERREFRIGERATION
                            If objCompressor.OilCoolerName = Name Then Return True
                        Case BaseEquipmentType.SUBCOOLER
                            If objCompressor.SubcoolerName = Name Then Return True
                        Case BaseEquipmentType.SUPERCHARGER
                            If objCompressor.SuperchargerName = Name Then Return True
                    End Select
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Returns True if another desuperheater links to Name as its condenser or supercharger. A
        ''' desuperheater whose own name is Name is skipped, so an equipment is not counted as
        ''' linked to itself.
        ''' </summary>
        Public Function IsLinkedWithDesuperheater(Name As String, Type As BaseEquipmentType) As Boolean
            For Each EquipIter As BaseEquipment In mobjRoom.Equipments
                If TypeOf EquipIter Is Desuperheater Then
                    Dim objDesuperheater = CType(EquipIter, Desuperheater)
                    If Not objDesuperheater.Name = Name Then
                        Select Case Type
                            Case BaseEquipmentType.DESUPERHEATER
                                If objDesuperheater.CondenserName = Name Then Return True
                            Case BaseEquipmentType.SUPERCHARGER
                                If objDesuperheater.SuperchargerName = Name Then Return True
                        End Select
                    End If
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Recalculates the named heat-recovery equipment and returns its maximum temperature in
        ''' Celsius. Unknown equipment, and equipment that does not expose heat-recovery results,
        ''' give the largest representable temperature.
        ''' </summary>
        Public Overrides Function GetMaxTemperature(Name As String) As Temperature
            If String.IsNullOrEmpty(Name) Then Return New Temperature(0D) ' if the name is not specified we return the lowest temperature possible
            Dim objEquipment = mobjRoom.Equipments.Find(Name)
            If (objEquipment Is Nothing) Then Return New Temperature(Decimal.MaxValue)
            If TypeOf objEquipment Is IHeatRecoveryEquipmentResults Then
                ' Validation runs before the calculation, with an empty label and no error stack,
                ' so the results come from validated inputs.
                If TypeOf objEquipment Is IValidateEquipment Then
                    CType(objEquipment, IValidateEquipment).ValidateEquipment("", Nothing)
                End If
                ' Select Case True runs the first branch whose type test passes. The new result is
                ' stored on the equipment, because TemperatureMax is read from those stored
                ' results.
                Select Case True
                    Case TypeOf objEquipment Is Compressor
                        CType(objEquipment, Compressor).CompressorResults = CType(mobjRoom.CalculateEquipment(objEquipment.Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
                    Case TypeOf objEquipment Is Desuperheater
                        CType(objEquipment, Desuperheater).DesuperheaterResults = CType(mobjRoom.CalculateEquipment(objEquipment.Name, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
                    Case TypeOf objEquipment Is Oilcooler
                        CType(objEquipment, Oilcooler).OilcoolerResults = CType(mobjRoom.CalculateEquipment(objEquipment.Name, BaseEquipmentType.OILCOOLERREFRIGERATION), OilcoolerResults)
                    Case TypeOf objEquipment Is Subcooler
                        CType(objEquipment, Subcooler).SubcoolerResults = CType(mobjRoom.CalculateEquipment(objEquipment.Name, BaseEquipmentType.SUBCOOLER), SubcoolerResults)
                    Case TypeOf objEquipment Is Supercharger
                        CType(objEquipment, Supercharger).SuperchargerResults = CType(mobjRoom.CalculateEquipment(objEquipment.Name, BaseEquipmentType.SUPERCHARGER), SuperchargerResults)
                End Select
                Return New Temperature(CType(objEquipment, IHeatRecoveryEquipmentResults).TemperatureMax, Temperature.Unit.Celsius)
            Else
                Return New Temperature(Decimal.MaxValue)
            End If
        End Function

        ''' <summary>
        ''' Returns the names in the desuperheater chain that holds the given one, from the head of
        ''' the chain to its tail. The first loop walks back through GetPreviousDesuperheater to the
        ''' head. The second loop follows CondenserName until it reaches something that is not a
        ''' desuperheater. For example, D1 has condenser D2 and D2 has condenser D3; a call with D2
        ''' steps back to D1, then returns D1, D2, D3. If the head is not a desuperheater, the list
        ''' is empty.
        ''' </summary>
        Public Function GetDesuperheaterSeries(DesuperheaterName As String) As List(Of String)
            Dim strPrevDesuperheater As String = ""
            Dim strDesuperheaterSeries As String = ""
            Dim lstResult As New List(Of String)
            Dim objDesuperheater As Desuperheater = Nothing
            Dim objEquipment As BaseEquipment = Nothing
            strPrevDesuperheater = DesuperheaterName
            'we get the start of the chain
            Do
                ' The last name before the empty result is kept, which makes it the head of the
                ' chain.
                strDesuperheaterSeries = strPrevDesuperheater
                strPrevDesuperheater = GetPreviousDesuperheater(strPrevDesuperheater)
            Loop Until UtilModule.IsNullOrEmptyString(strPrevDesuperheater)
            objEquipment = mobjRoom.Equipments.Find(strDesuperheaterSeries)
            If Not TypeOf objEquipment Is Desuperheater Then Return lstResult
            objDesuperheater = CType(objEquipment, Desuperheater)
            Do
                If Not objDesuperheater Is Nothing Then
                    lstResult.Add(objDesuperheater.Name)
                End If
                ' The walk stops when CondenserName names a non-desuperheater or an unknown
                ' equipment, for example resource string 903 after an unlink.
                objEquipment = mobjRoom.Equipments.Find(objDesuperheater.CondenserName)
                If (TypeOf objEquipment Is Desuperheater) Then
                    objDesuperheater = CType(objEquipment, Desuperheater)
                Else
                    objDesuperheater = Nothing
                End If
            Loop Until objDesuperheater Is Nothing
            Return lstResult
        End Function

        ''' <summary>
        ''' Returns the first desuperheater that uses the given name as its condenser, which makes
        ''' it the one before it in the chain. Returns "" when none does, and that ends the backward
        ''' walk in GetDesuperheaterSeries.
        ''' </summary>
        Public Function GetPreviousDesuperheater(DesuperheaterName As String) As String
            For Each objDesuperheater As Desuperheater In mobjRoom.Equipments.Filter(AddressOf Desuperheater.IsDesuperheater)
                If objDesuperheater.CondenserName = DesuperheaterName Then Return objDesuperheater.Name
            Next
            Return ""
        End Function

        ''' <summary>
        ''' Recalculates and validates every equipment in turn and adds any problems to a single
        ''' stack. A new stack is created when none is passed in. Results are stored on each
        ''' equipment before its validation, so the validation sees current values.
        ''' </summary>
        Public Overrides Function ValidateAll(Optional ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then
                ErrorStack = New Stack(Of ValidationItem)
            End If
            ' Decides which label, base or proposed, goes with each validation entry, through
            ' Constants.BaseProposedToString.
            Dim boolIsProposed As Boolean = _Controller.IsModelBaseOrProposed(Me)
            For Each EquipIter As BaseEquipment In Equipments
                Select Case True
                    Case TypeOf EquipIter Is Compressor
                        CType(EquipIter, Compressor).CompressorResults = CType(mobjRoom.CalculateEquipment(EquipIter.Name, BaseEquipmentType.COMPRESSORREFRIGERATION), CompressorResults)
                    Case TypeOf EquipIter Is Desuperheater
                        CType(EquipIter, Desuperheater).DesuperheaterResults = CType(mobjRoom.CalculateEquipment(EquipIter.Name, BaseEquipmentType.DESUPERHEATER), DesuperheaterResults)
                    Case TypeOf EquipIter Is Oilcooler
                        CType(EquipIter, Oilcooler).OilcoolerResults = CType(mobjRoom.CalculateEquipment(EquipIter.Name, BaseEquipmentType.OILCOOLERREFRIGERATION), OilcoolerResults)
                    Case TypeOf EquipIter Is Subcooler
                        CType(EquipIter, Subcooler).SubcoolerResults = CType(mobjRoom.CalculateEquipment(EquipIter.Name, BaseEquipmentType.SUBCOOLER), SubcoolerResults)
                    Case TypeOf EquipIter Is Supercharger
                        CType(EquipIter, Supercharger).SuperchargerResults = CType(mobjRoom.CalculateEquipment(EquipIter.Name, BaseEquipmentType.SUPERCHARGER), SuperchargerResults)
                End Select
                ' The room may return a new stack instance, so the result is assigned back and
                ' carried into the next item.
                ErrorStack = mobjRoom.ValidateEquipment(EquipIter.Name, Constants.BaseProposedToString(boolIsProposed, False), ErrorStack)
            Next
            Return ErrorStack
        End Function
#End Region

    End Class
End Namespace
