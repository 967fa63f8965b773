' Copies the base boiler room into a new proposed room and rebinds each open equipment form to it,
' then answers heat-recovery questions about either room. These questions cover maximum stream
' temperatures, feedwater, makeup, condensate and combustion-air flows, and which heat-recovery
' stream an equipment item feeds. IsProposed selects the room through mobjBoilerRoomProject.Room
' in every query. Most calculations report a missing, invalid or failing case as -1 (or a -1
' temperature or flow), log the exception with Util.UtilModule.ExceptionAppend, and do not rethrow
' it. Linking equipment to feedwater edits a clone, writes it back with UpdateEquipment, then
' refreshes the stream and any open form for that equipment.
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room
    <Serializable()>
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements IHRToBoilerTunnel, IDeaeratorFormController, IEconomizerFormController _
            , IBoilerFormController, IWaterheaterFormController, IFlashCondenserFormController

#Region "Productions"
#Region "IUtilityController implementation for heat recovery tunnel"
        ''' <summary>
        ''' Rebuilds the proposed room from the base room and points each form's Proposed object at
        ''' the matching item by name. Forms whose Base is Nothing get their tab closed.
        ''' CopyHeatRecovery also copies the base room's heat-recovery streams across.
        ''' </summary>
        Public Overrides Sub CopyBaseToProposed(ByVal CopyHeatRecovery As Boolean)
            ' With no base room nothing changes, so any existing proposed room and form state stay
            ' as they were.
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then Exit Sub
            mobjBoilerRoomProject.ProposedBoilerroom = New Boilerroom_System.Boilerroom(mobjBoilerRoomProject.BaseBoilerroom, True) 'New Proposed boiler room by copying base.
            ' Called right after the new proposed room replaces the old one, before any form reads
            ' from it.
            mobjBoilerRoomProject.ResetPrimaryBoilerName(Me)
            'Copy forms in proposed for the treeview display.
            Dim aliProposedForms As New List(Of Equipmentform)
            ' Holds the base room's heat-recovery stream names, and is filled only when
            ' CopyHeatRecovery is True.
            Dim arrHeatRecoveryStreams As New List(Of String)
            ' Forms stay in loading mode while their Proposed objects and the copied streams are
            ' being set. The flag is cleared only after both steps, just before the forms are
            ' refreshed.
            SetAllFormsIsLoading(True)
            ' The tabs of equipment the base room lacks close inside the loop, which takes their forms
            ' out of marrForms: the loop runs over a copy of its values.
            For Each frmEquipmentform As Equipmentform In New ArrayList(marrForms.Values)
                ' IndexOf gives -1 when the proposed room has no item of this type with the form's
                ' name. The index is stored on the form, and every branch below assigns Proposed
                ' only when it is above -1.
                frmEquipmentform.BoilerForm.ProposedRoomIndex = mobjBoilerRoomProject.ProposedBoilerroom(frmEquipmentform.EquipmentType).IndexOf(frmEquipmentform.Form.Name)
                Select Case frmEquipmentform.EquipmentType
                    Case BaseFramework.BaseEquipmentType.BOILER
                        Dim frmBoilerForm As Boiler_System.frmBoiler = frmEquipmentform.BoilerForm
                        If (frmEquipmentform.BoilerForm.ProposedRoomIndex > -1) Then
                            ' The form gets its own Boiler built from the proposed room's entry,
                            ' so edits in the form do not write straight into the room's list
                            ' object.
                            frmBoilerForm.Proposed = New Boiler_System.Boiler(CType(mobjBoilerRoomProject.ProposedBoilerroom.Boilers(frmBoilerForm.ProposedRoomIndex), Boiler_System.IBoiler), True)
                        End If

                        ' A boiler that exists only in the proposed side has no base counterpart,
                        ' so its tab is closed.
                        If (CType(frmEquipmentform.BoilerForm, Boiler_System.frmBoiler).Base Is Nothing) Then
                            _MainController.CloseTabbedDocument(frmEquipmentform.Form.Name)
                        End If
                    Case BaseFramework.BaseEquipmentType.BLOWDOWN
                        If (frmEquipmentform.BoilerForm.ProposedRoomIndex > -1) Then
                            CType(frmEquipmentform.BoilerForm, Blowdown_System.frmBlowdown).Proposed = New Blowdown_System.Blowdown(CType(mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns(frmEquipmentform.BoilerForm.ProposedRoomIndex), Blowdown_System.IBlowdown), True)
                        End If
                        ' Blowdown forms refresh both their boiler and deaerator lists, because a
                        ' blowdown can refer to either kind of equipment.
                        UpdateBoilerList(CType(frmEquipmentform.BoilerForm, Blowdown_System.frmBlowdown), True)
                        UpdateDeaeratorList(CType(frmEquipmentform.BoilerForm, Blowdown_System.frmBlowdown), True)
                        If (CType(frmEquipmentform.BoilerForm, Blowdown_System.frmBlowdown).Base Is Nothing) Then
                            _MainController.CloseTabbedDocument(frmEquipmentform.Form.Name)
                        End If
                    Case BaseFramework.BaseEquipmentType.DEAERATOR
                        If (frmEquipmentform.BoilerForm.ProposedRoomIndex > -1) Then
                            Dim frmDeaeratorForm As Deaerator_System.frmDeaerator = frmEquipmentform.BoilerForm
                            frmDeaeratorForm.Proposed = New Deaerator_System.Deaerator(CType(mobjBoilerRoomProject.ProposedBoilerroom.Deaerators(frmEquipmentform.BoilerForm.ProposedRoomIndex), Deaerator_System.IDeaerator), True)
                        End If
                        UpdateBoilerList(CType(frmEquipmentform.BoilerForm, Deaerator_System.frmDeaerator), True)
                        If (CType(frmEquipmentform.BoilerForm, Deaerator_System.frmDeaerator).Base Is Nothing) Then
                            _MainController.CloseTabbedDocument(frmEquipmentform.Form.Name)
                        End If
                    Case BaseFramework.BaseEquipmentType.ECONOMIZER
                        If (frmEquipmentform.BoilerForm.ProposedRoomIndex > -1) Then
                            ' Economizers are copied with Clone and a cast, whereas the other
                            ' types use a copy constructor.
                            CType(frmEquipmentform.BoilerForm, Economizer_System.frmEconomizer).Proposed = CType(mobjBoilerRoomProject.ProposedBoilerroom.Economizers(frmEquipmentform.BoilerForm.ProposedRoomIndex).Clone(), Economizer_System.Economizer)
                        End If
                        ' Economizer forms refresh the boiler list and also the economizer list,
                        ' since economizers can chain to other economizers.
                        UpdateBoilerList(CType(frmEquipmentform.BoilerForm, Economizer_System.frmEconomizer), True)
                        UpdateEconomizerList(CType(frmEquipmentform.BoilerForm, Economizer_System.frmEconomizer), True)
                        If (CType(frmEquipmentform.BoilerForm, Economizer_System.frmEconomizer).Base Is Nothing) Then
                            _MainController.CloseTabbedDocument(frmEquipmentform.Form.Name)
                        End If
                    Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                        If (frmEquipmentform.BoilerForm.ProposedRoomIndex > -1) Then
                            Dim frmFlashCondenser As FlashCondenser_System.frmFlashCondenser = frmEquipmentform.BoilerForm
                            frmFlashCondenser.Proposed = New FlashCondenser_System.FlashCondenser(CType(mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers(frmEquipmentform.BoilerForm.ProposedRoomIndex), FlashCondenser_System.IFlashCondenser), True)
                        End If
                        If (CType(frmEquipmentform.BoilerForm, FlashCondenser_System.frmFlashCondenser).Base Is Nothing) Then
                            _MainController.CloseTabbedDocument(frmEquipmentform.Form.Name)
                        End If
                    Case BaseFramework.BaseEquipmentType.WATERHEATER
                        If (frmEquipmentform.BoilerForm.ProposedRoomIndex > -1) Then
                            Dim frmWaterHeater As WaterHeater_System.frmWaterHeater = frmEquipmentform.BoilerForm
                            ' The water heater copy constructor takes only the source object,
                            ' without the extra True flag the other types pass.
                            frmWaterHeater.Proposed = New WaterHeater_System.WaterHeater(CType(mobjBoilerRoomProject.ProposedBoilerroom.WaterHeaters(frmEquipmentform.BoilerForm.ProposedRoomIndex), WaterHeater_System.IWaterHeater))
                        End If
                        If (CType(frmEquipmentform.BoilerForm, WaterHeater_System.frmWaterHeater).Base Is Nothing) Then
                            _MainController.CloseTabbedDocument(frmEquipmentform.Form.Name)
                        End If
                End Select
                ' Every visited form is kept for the refresh below, including forms whose tab was
                ' closed in this pass.
                aliProposedForms.Add(frmEquipmentform)
            Next
            If CopyHeatRecovery Then
                ' The names come from the base room, and each stream is then copied into the
                ' proposed side by the main controller.
                arrHeatRecoveryStreams = mobjBoilerRoomProject.BaseBoilerroom.GetHeatRecoveryStreamNames()
                For Each strName As String In arrHeatRecoveryStreams
                    _MainController.CopyStreamBaseToProposed(strName)
                Next
            End If
            SetAllFormsIsLoading(False)
            ' Forms are refreshed only after loading mode ends, so each one redraws from its final
            ' Proposed object.
            For Each frm As Equipmentform In aliProposedForms
                frm.BoilerForm.RefreshForm()
            Next

            ' The results summary and the tree are updated last, once all forms show the new
            ' proposed room.
            RefreshResultsSummary()
            RaiseControllerTreeChanged()
        End Sub
        ''' <summary>
        ''' Walks the live marrForms collection, so only forms still registered at the time of the
        ''' call are switched.
        ''' </summary>
        Private Sub SetAllFormsIsLoading(ByVal isLoading As Boolean)
            For Each aForm As Equipmentform In marrForms.Values
                aForm.BoilerForm.IsLoading = isLoading
            Next
        End Sub
        ''' <summary>
        ''' Gets the maximum possible temperature for a stream in a given equipment.
        ''' </summary>
        Public Function GetMaxTemperature(ByVal StreamName As String, ByVal EquipmentName As String, ByVal IsProposed As Boolean) As Decimal
            ' Returns a Celsius value, or -1 when the name is empty, the room is missing, an
            ' earlier exchanger on the stream is invalid, the equipment is not found, or anything
            ' throws.
            Try
                If GalviNor.Util.UtilModule.IsNullOrEmptyString(EquipmentName) Then Return -1

                ' The sanitized name is used for the blowdown and flash condenser lookups. The
                ' economizer lookup and the feedwater comparison use EquipmentName unchanged.
                Dim EquipName As String = Boilerroom_System.BoilerRoomStringFunctions.SanitizeBlowdownName(EquipmentName)
                Dim NewBoilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)
                If (NewBoilerRoom Is Nothing) Then Return -1
                Dim HRBaseStream As HeatExchange.Stream.HeatRecoveryStream
                HRBaseStream = _MainController.GetHeatRecoveryStream(StreamName, IsProposed)
                If Not HRBaseStream Is Nothing Then
                    ' This check runs only when the stream exists. If any exchanger ahead of this
                    ' equipment on the stream is invalid, no maximum is reported.
                    If HRBaseStream.AllPreviousExchangersValid(EquipmentName) = False Then Return -1
                End If

                ' The branch order matters: blowdowns are tried first, then flash condensers, then
                ' economizers, and finally the feedwater step name.
                If NewBoilerRoom.Blowdowns.Contains(EquipName) Then
                    Return CalculateBlowdownMaxTemperature(EquipmentName, IsProposed)
                ElseIf NewBoilerRoom.FlashCondensers.Contains(EquipName) Then
                    Return CalculateFlashCondenserMaxTemperature(EquipmentName, IsProposed)
                ElseIf NewBoilerRoom.Economizers.Contains(EquipmentName) Then
                    Return CalculateEconomizerMaxTemperature(EquipmentName, IsProposed).Value(Units.Temperature.Unit.Celsius)
                ElseIf (EquipmentName.Equals(BaseFramework.Parser.HeatRecoveryStepToString(BaseFramework.Parser.enumHeatRecoveryStep.FeedWater))) Then
                    Return CalculateFeedwaterMaxTemperature(HRBaseStream).Value(Units.Temperature.Unit.Celsius) 'return max temperature for PWHR stream source
                Else
                    Return -1
                End If
            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Finds the blowdown by its sanitized division name and returns -1 when it is missing or
        ''' invalid. Flash-utilisation names take the calculated cold-stream target of the flash
        ''' exchange; all other names take the cold-stream outlet temperature.
        ''' </summary>
        Public Function CalculateBlowdownMaxTemperature(ByVal DivisionName As String, ByVal IsProposed As Boolean) As Decimal
            Try
                Dim objBlowdown As Blowdown_System.Blowdown = mobjBoilerRoomProject.Room(IsProposed).Blowdowns.Find(Boilerroom_System.BoilerRoomStringFunctions.SanitizeBlowdownName(DivisionName))
                If objBlowdown Is Nothing Then Return -1
                If Not objBlowdown.IsValid Then Return -1
                ' The unsanitized DivisionName is checked here, because the flash marker is part
                ' of the name and would not survive sanitizing.
                If (Boilerroom_System.BoilerRoomStringFunctions.IsEquipmentUtilisationFlash(DivisionName)) Then
                    Return BlowdownFlashHeatExchange(objBlowdown, IsProposed, True).CalculatedTargetTemperatureColdStream
                Else
                    Return BlowdownColdStreamTemperatureOut(objBlowdown, IsProposed, True)
                End If
            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
                Return -1
            End Try

        End Function
        ''' <summary>
        ''' Same pattern as the blowdown case: sanitized lookup, -1 when missing or invalid,
        ''' otherwise the flash condenser exchange's target temperature.
        ''' </summary>
        Private Function CalculateFlashCondenserMaxTemperature(ByVal DivisionName As String, ByVal IsProposed As Boolean) As Decimal
            Try
                Dim objFlashCondenser As FlashCondenser_System.IFlashCondenser = mobjBoilerRoomProject.Room(IsProposed).FlashCondensers.Find(Boilerroom_System.BoilerRoomStringFunctions.SanitizeFlashCondenserName(DivisionName))
                If objFlashCondenser Is Nothing Then Return -1
                If Not objFlashCondenser.IsValid Then Return -1
                Return FlashCondenserHeatExchangeTargetTemperature(objFlashCondenser, IsProposed, True)
            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Returns a Units.Temperature rather than a Decimal, so each failure is wrapped as a -1
        ''' temperature. GetMaxTemperature converts the result to Celsius.
        ''' </summary>
        Private Function CalculateEconomizerMaxTemperature(ByVal DivisionName As String, ByVal IsProposed As Boolean) As Units.Temperature
            Try
                'The economizer can be connected in 5 different way( deaerator,boiler,inlet air,process, or previous economizer).
                Dim objEconomizer As Economizer_System.IEconomizer = Nothing

                objEconomizer = mobjBoilerRoomProject.Room(IsProposed).Economizers.Find(DivisionName)

                If objEconomizer Is Nothing Then Return New Units.Temperature(-1)
                ' An economizer not linked to any boiler or water heater, directly or through a
                ' chain of economizers, has no maximum. This check runs before the validity check.
                If Not IsEconomizerLinkedToConnector(objEconomizer, IsProposed) Then Return New Units.Temperature(-1)
                If Not objEconomizer.IsValid Then Return New Units.Temperature(-1)

                Return CalculateEconomizerHeatExchange(objEconomizer, IsProposed, True)

            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
                Return New Units.Temperature(-1)
            End Try
        End Function
        ''' <summary>
        ''' Reports True when a boiler or water heater names this economizer. Otherwise it recurses
        ''' through the first economizer that names it. For example, if economizer B names A, and a
        ''' boiler names B, then A is linked.
        ''' </summary>
        Private Function IsEconomizerLinkedToConnector(ByVal Economizer As Economizer_System.IEconomizer, ByVal IsProposed As Boolean) As Boolean Implements IEconomizerFormController.IsEconomizerLinkedToConnector
            ' A missing economizer or one with an empty name is treated as not linked, which also
            ' ends the recursion.
            If (Economizer Is Nothing) OrElse (GalviNor.Util.UtilModule.IsNullOrEmptyString(Economizer.Name)) Then Return False
            Dim BoilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)

            'Check if Boiler is linked
            For Each objBoiler As Boiler_System.IBoiler In BoilerRoom.Boilers
                If (objBoiler.EconomizerName.Equals(Economizer.Name)) Then Return True
            Next
            'Check if WaterHeater is linked
            For Each objWaterHeater As WaterHeater_System.IWaterHeater In BoilerRoom.WaterHeaters
                If (objWaterHeater.EconomizerName.Equals(Economizer.Name)) Then Return True
            Next
            'Look at other Economizers of current Economizer
            For Each objEco As Economizer_System.IEconomizer In BoilerRoom.Economizers
                ' Only the first economizer naming this one is followed, because its result is
                ' returned whether it is True or False.
                If (objEco.EconomizerName.Equals(Economizer.Name)) Then Return IsEconomizerLinkedToConnector(objEco, IsProposed)
            Next

            Return False
        End Function
        ''' <summary>
        ''' Returns a clone of the initial temperature so callers cannot change the stream's own
        ''' value. A missing stream or temperature gives Units.Temperature.Null.
        ''' </summary>
        Public Shared Function CalculateFeedwaterMaxTemperature(ByVal Feedwater As HeatExchange.Stream.BoilerStreams.FeedwaterStream) As Units.Temperature
            If (Feedwater Is Nothing) OrElse (Feedwater.InitialTemperature Is Nothing) Then Return Units.Temperature.Null
            Return CType(Feedwater.InitialTemperature.Clone(), Units.Temperature)
        End Function

        ''' <summary>
        ''' Returns Units.MassFlow.Null for a missing or invalid feedwater stream, but a -1 flow
        ''' when an exception is caught. Callers can tell these two cases apart.
        ''' </summary>
        Public Function CalculateFeedwaterFlow(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Units.MassFlow
            Try
                Dim objFeedwaterStream As HeatExchange.Stream.BoilerStreams.FeedwaterStream = HeatRecoveryTunnel.GetFeedwaterStream(FeedwaterName, IsProposed)
                If objFeedwaterStream Is Nothing OrElse _
                    Not objFeedwaterStream.IsValid Then Return Units.MassFlow.Null
                Return mobjBoilerRoomProject.Room(IsProposed).CalculateFeedwaterFlow(objFeedwaterStream, IsProposed)
            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
                Return New Units.MassFlow(-1)
            End Try
        End Function

        ''' <summary>
        ''' Same guards and failure values as CalculateFeedwaterFlow, but it asks the room for the
        ''' makeup part of the feedwater flow.
        ''' </summary>
        Public Function CalculateFeedwaterMakeupFlow(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Units.MassFlow
            Try
                Dim objFeedwaterStream As HeatExchange.Stream.BoilerStreams.FeedwaterStream = HeatRecoveryTunnel.GetFeedwaterStream(FeedwaterName, IsProposed)
                If objFeedwaterStream Is Nothing OrElse _
                    Not objFeedwaterStream.IsValid Then Return Units.MassFlow.Null
                Return mobjBoilerRoomProject.Room(IsProposed).FeedWaterMakeupFlow(objFeedwaterStream, IsProposed)
            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
                Return New Units.MassFlow(-1)
            End Try
        End Function

        Public Function CalculateCombustionAirFlow(ByVal StreamName As String, ByVal IsProposed As Boolean) As Units.MassFlow
            Try
                Dim objBoiler As Boiler_System.IBoiler = Nothing
                Dim NewBoilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)
                ' The boiler name is derived by removing the text of resource string 906 from the
                ' stream name. A stream name without that text is looked up as it is.
                objBoiler = NewBoilerRoom.Boilers.Find(StreamName.Replace(LanguageResources.ResourcesUtil.GetString(906), ""))
                If objBoiler Is Nothing Then Return New Units.MassFlow(-1)
                Return NewBoilerRoom.CombustionAirHumidFlow(objBoiler, IsProposed)

            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
            End Try
            ' Reached only after an exception, because both normal paths return inside the Try.
            Return New Units.MassFlow(-1)

        End Function
        ''' <summary>
        ''' Returns Units.MassFlow.Null when the project or room is missing. The feedwater stream is
        ''' handed on as found, without the Nothing and IsValid checks the Calculate methods make.
        ''' </summary>
        Public Function GetCondensateReturnFlowrate(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Units.MassFlow Implements Boiler_Room.IHRToBoilerTunnel.GetCondensateReturnFlowrate
            If mobjBoilerRoomProject Is Nothing Then Return Units.MassFlow.Null
            Dim objBoilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)
            If objBoilerRoom Is Nothing Then Return Units.MassFlow.Null
            Return objBoilerRoom.FeedWaterCondensateFlow(Me.HeatRecoveryTunnel.GetFeedwaterStream(FeedwaterName, IsProposed), IsProposed)
        End Function
        ''' <summary>
        ''' Same as GetCondensateReturnFlowrate, but it asks the room for the makeup flow of the
        ''' feedwater stream.
        ''' </summary>
        Public Function GetMakeUpFlowrate(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Units.MassFlow Implements Boiler_Room.IHRToBoilerTunnel.GetMakeUpFlowrate
            If mobjBoilerRoomProject Is Nothing Then Return Units.MassFlow.Null
            Dim objBoilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)
            If objBoilerRoom Is Nothing Then Return Units.MassFlow.Null
            Return objBoilerRoom.FeedWaterMakeupFlow(Me.HeatRecoveryTunnel.GetFeedwaterStream(FeedwaterName, IsProposed), IsProposed)
        End Function
#End Region
#Region "HeatRecovery Delegation"
        ''' <summary>
        ''' Finds the feedwater stream feeding a boiler and tells the heat-recovery tunnel to update
        ''' it.
        ''' </summary>
        Public Sub UpdateBoilerFlowLoop(ByVal Boiler As Boiler_System.IBoiler, ByVal IsProposed As Boolean)
            Dim FeedwaterStream As HeatExchange.Stream.BoilerStreams.FeedwaterStream = Nothing
            ' The cache is reset before the Nothing check, so it is cleared even when no boiler is
            ' given.
            ResetCache(IsProposed)
            If (Boiler Is Nothing) Then Exit Sub
            Try
                Dim objBoilerroom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject.Room(IsProposed)
                ' A boiler with a deaerator takes its feedwater through that deaerator's
                ' FeedWaterName; otherwise it uses its own FeedWaterName.
                If (Boiler.HasDeaeratorInPlace) Then
                    ' If the named deaerator is not in the room, FeedwaterStream stays Nothing and
                    ' is still passed on to the tunnel below.
                    If Not objBoilerroom.Deaerators.Find(Boiler.DeaeratorName) Is Nothing Then
                        FeedwaterStream = HeatRecoveryTunnel.GetFeedwaterStream(objBoilerroom.Deaerators.Find(Boiler.DeaeratorName).FeedWaterName, IsProposed)
                    End If
                Else
                    FeedwaterStream = HeatRecoveryTunnel.GetFeedwaterStream(Boiler.FeedWaterName, IsProposed)
                End If

                ' Turns out we need to fill in from both ends:
                CType(HeatRecoveryTunnel, HeatExchange.HeatRecovery.Tunnel.IUtilityControllerToHRTunnel).UpdateHeatRecoveryStream(FeedwaterStream, IsProposed, True)

            Catch ex As Exception
                Call Util.UtilModule.ExceptionAppend(ex)
            End Try
        End Sub

#Region "HeatRecoveryTunnel Interface"

        ''' <summary>
        ''' The stream that the EquipmentName is connected to. Example, flash streamname for blowdown. Deaerator streamname for deaerator
        ''' </summary>
        Private Function StreamInRelationWith(ByVal EquipmentName As String, ByVal Type As BaseFramework.BaseEquipmentType, ByVal IsProposed As Boolean) As HeatExchange.Stream.HeatRecoveryStream
            ' Reads the room through the project's default indexer, not through Room(IsProposed).
            Dim BoilerRoom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposed)

            ' Resolves each equipment type to the stream it belongs to. Boilers with a deaerator
            ' defer to the deaerator branch, and economizers without a stream name follow their
            ' EconomizerName chain.
            Select Case Type
                Case BaseFramework.BaseEquipmentType.BOILER
                    Dim TheBoiler As Boiler_System.IBoiler = BoilerRoom.Boilers.Find(EquipmentName)
                    If TheBoiler Is Nothing Then Return Nothing
                    If TheBoiler.HasDeaeratorInPlace And Not GalviNor.Util.UtilModule.IsNullOrEmptyString(TheBoiler.DeaeratorName) Then
                        ' The recursion ends after one step, since the deaerator branch looks the
                        ' stream up directly.
                        Return StreamInRelationWith(TheBoiler.DeaeratorName, BaseFramework.BaseEquipmentType.DEAERATOR, IsProposed)
                    Else
                        Return _MainController.GetHeatRecoveryStream(TheBoiler.FeedWaterName, IsProposed)
                    End If
                Case BaseFramework.BaseEquipmentType.DEAERATOR
                    Dim TheDeaerator As Deaerator_System.Deaerator = BoilerRoom.Deaerators.Find(EquipmentName)
                    If TheDeaerator Is Nothing Then Return Nothing
                    If GalviNor.Util.UtilModule.IsNullOrEmptyString(TheDeaerator.FeedWaterName) Then Return Nothing
                    Return _MainController.GetHeatRecoveryStream(TheDeaerator.FeedWaterName, IsProposed)
                ' Blowdowns fall through to the final Return Nothing.
                Case BaseFramework.BaseEquipmentType.BLOWDOWN
                    'Blowdown flash is not handled as an equipment here.
                Case BaseFramework.BaseEquipmentType.ECONOMIZER
                    Dim theEconomizer As Economizer_System.IEconomizer = BoilerRoom.Economizers.Find(EquipmentName)
                    If theEconomizer Is Nothing Then Return Nothing
                    If Not GalviNor.Util.UtilModule.IsNullOrEmptyString(theEconomizer.StreamName) Then
                        Return _MainController.GetHeatRecoveryStream(theEconomizer.StreamName, IsProposed)
                    ElseIf Not GalviNor.Util.UtilModule.IsNullOrEmptyString(theEconomizer.EconomizerName) Then
                        ' Follows the economizer named here until one with a StreamName is
                        ' reached, or one with neither name set, which returns Nothing.
                        Return StreamInRelationWith(theEconomizer.EconomizerName, BaseFramework.BaseEquipmentType.ECONOMIZER, IsProposed)
                    End If
                    Return Nothing
                Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                    Dim FlashCondenser As FlashCondenser_System.FlashCondenser
                    FlashCondenser = BoilerRoom.FlashCondensers.Find(EquipmentName)
                    If FlashCondenser Is Nothing Then Return Nothing
                    If GalviNor.Util.UtilModule.IsNullOrEmptyString(FlashCondenser.FlashStreamName) Then Return Nothing
                    Return _MainController.GetHeatRecoveryStream(FlashCondenser.FlashStreamName, IsProposed)
            End Select
            Return Nothing

        End Function
        ''' <summary>
        ''' Returns Nothing when no main controller is set; otherwise it passes the request straight
        ''' to the main controller.
        ''' </summary>
        Public Function GetHeatRecoveryStream(ByVal Name As String, ByVal IsProposed As Boolean) As HeatExchange.Stream.HeatRecoveryStream Implements IStreamViewer.GetHeatRecoveryStream
            If (_MainController Is Nothing) Then Return Nothing

            Return _MainController.GetHeatRecoveryStream(Name, IsProposed)
        End Function
        ''' <summary>
        ''' Returns Nothing when no project is loaded, so callers must handle a missing dictionary.
        ''' </summary>
        Private Function GetBoilersLinkedToFeedwaterInfo(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Dictionary(Of String, BaseFramework.LinkedEquipmentInfo) Implements IHRToBoilerTunnel.GetBoilersLinkedToFeedwaterInfo
            If (mobjBoilerRoomProject Is Nothing) Then Return Nothing
            Return mobjBoilerRoomProject.Room(IsProposed).GetBoilersLinkedToFeedwaterInfo(FeedwaterName)
        End Function
        ''' <summary>
        ''' Same guard as the boiler version, but it asks the room for deaerators linked to the
        ''' feedwater.
        ''' </summary>
        Private Function GetDeaeratorsLinkedToFeedwaterInfo(ByVal FeedwaterName As String, ByVal IsProposed As Boolean) As Dictionary(Of String, BaseFramework.LinkedEquipmentInfo) Implements IHRToBoilerTunnel.GetDeaeratorsLinkedToFeedwaterInfo
            If (mobjBoilerRoomProject Is Nothing) Then Return Nothing
            Return mobjBoilerRoomProject.Room(IsProposed).GetDeaeratorsLinkedToFeedwaterInfo(FeedwaterName)
        End Function

        ''' <summary>
        ''' Sets or clears the feedwater name on a boiler or deaerator. It works on a clone and
        ''' stores it back through UpdateEquipment. Other equipment types are stored back unchanged
        ''' but still trigger the stream and form refresh.
        ''' </summary>
        Private Sub LinkEquipmentToFeedwater(ByVal EquipmentName As String, ByVal FeedwaterName As String, ByVal IsLinked As Boolean, ByVal IsProposed As Boolean) Implements IHRToBoilerTunnel.LinkEquipmentToFeedwater
            Dim ObjEquipment As BaseFramework.BaseEquipment = GetEquipment(EquipmentName, IsProposed)
            If (ObjEquipment Is Nothing) Then Exit Sub
            ' Changes are made on a clone so the room's item is replaced only by the
            ' UpdateEquipment call below.
            ObjEquipment = CType(ObjEquipment.Clone(), BaseFramework.BaseEquipment)

            If (TypeOf (ObjEquipment) Is Boiler_System.Boiler) Then
                If (IsLinked) Then
                    CType(ObjEquipment, Boiler_System.Boiler).FeedWaterName = FeedwaterName
                    ' Linking a boiler also recomputes HasDeaeratorInPlace: True only when the
                    ' boiler already names a deaerator.
                    If (Util.UtilModule.IsNullOrEmptyString(CType(ObjEquipment, Boiler_System.Boiler).DeaeratorName)) Then
                        CType(ObjEquipment, Boiler_System.Boiler).HasDeaeratorInPlace = False
                    Else
                        CType(ObjEquipment, Boiler_System.Boiler).HasDeaeratorInPlace = True
                    End If
                Else

                    ' Unlinking a boiler clears only its feedwater name; HasDeaeratorInPlace is
                    ' left as it was.
                    CType(ObjEquipment, Boiler_System.Boiler).FeedWaterName = ""
                End If

            ElseIf (TypeOf (ObjEquipment) Is Deaerator_System.Deaerator) Then
                If (IsLinked) Then
                    CType(ObjEquipment, Deaerator_System.Deaerator).FeedWaterName = FeedwaterName
                Else
                    CType(ObjEquipment, Deaerator_System.Deaerator).FeedWaterName = ""
                    ' Only unlinking a deaerator resets the cache here.
                    ResetCache(IsProposed)
                End If
            End If

            UpdateEquipment(ObjEquipment, IsProposed, True)

            ' The stream named by FeedwaterName is refreshed on both link and unlink, so the
            ' stream just left also recalculates.
            UpdateHeatRecoveryStream(FeedwaterName, IsProposed)
            ' An open form for this equipment reloads the object for the chosen side so it shows
            ' the new link.
            If (marrForms.Contains(ObjEquipment.Name)) Then
                CType(marrForms(ObjEquipment.Name), Equipmentform).BoilerForm.ReloadObject(IsProposed)
            End If

        End Sub

        ''' <summary>
        ''' Returns an empty list rather than Nothing when no tunnel is present.
        ''' </summary>
        Public Function GenerateFeedwaterStreamNames(ByVal IsProposed As Boolean) As List(Of String) Implements IBoilerFormController.GenerateFeedwaterStreamNames, Boiler_Room.IStreamViewer.GenerateFeedwaterStreamNames
            If (HeatRecoveryTunnel Is Nothing) Then Return New List(Of String)
            Return HeatRecoveryTunnel.GenerateFeedwaterStreamNames(IsProposed)
        End Function
        Public Sub ShowHeatRecoveryStream(ByVal Name As String) Implements IStreamViewer.ShowHeatRecoveryStream, IBoilerFormController.ShowHeatRecoveryStream
            ' Does nothing when no heat-recovery tunnel is present.
            If (HeatRecoveryTunnel Is Nothing) Then Exit Sub
            HeatRecoveryTunnel.ShowHeatRecoveryStream(Name)
        End Sub
#End Region

#End Region
#End Region

    End Class

End Namespace
