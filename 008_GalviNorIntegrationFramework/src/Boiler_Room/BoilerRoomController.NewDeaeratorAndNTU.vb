' Adds deaerators, economizers and feedwater streams to the base and/or proposed boiler room after
' a naming dialog, and lists the boiler-room equipment a heat-recovery stream may use. It also
' computes NTU outlet temperatures for proposed-case equipment, adjusting economizer results
' against the stream's inlet temperature. The shared mobjBoilerRoomProject holds both cases, and
' the add methods create both boiler rooms together when one is missing. New equipment is added
' and names refreshed, then feedwater links and list-change notices run, and only then are the
' tree and new-equipment events raised and heat-recovery streams updated.
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Boiler_Room
Partial Public Class BoilerRoomController
    Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AUtilityController

#Region "Implements"
    Implements GalviNor.Integration.Framework.Boiler_Room.IBoilerFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IEconomizerFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IDeaeratorFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IFlashCondenserFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IWaterheaterFormController
    Implements GalviNor.Integration.Framework.Boiler_Room.IHRToBoilerTunnel

#End Region 'Implements

#Region "Fields"

#End Region 'Fields

#Region "Methods"

#Region "Public"
    ''' <summary>
    ''' Shows the naming dialog until a valid name is given or the user gives up, in which case
    ''' Nothing is returned. The dialog's IsBase and IsProposed flags choose which cases get a new
    ''' deaerator, and both may be set. A non-empty FeedwaterName links the new deaerator to that
    ''' stream in each chosen case.
    ''' </summary>
    Public Function AddNewDeaerator(Optional ByVal FeedwaterName As String = "") As CustomControl.StructInput Implements IBoilerFormController.AddNewDeaerator
        Dim Name As String = ""
        Dim Res As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StructInput
        ' Name is set back to "" whenever it is rejected, which keeps the loop going and reopens
        ' the dialog with an empty default.
        While Name = ""
            Res = CustomControl.InputBox.GetInputAndCaseType(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_NEW_DEAERATOR),
                                                              GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_NEW_DEAERATOR_TITLE), Name)
            Name = Res.Name

            ' An empty name from the dialog is taken as a cancel, so nothing is created and no
            ' events are raised.
            If Util.UtilModule.IsNullOrEmptyString(Name) Then
                Return Nothing
            End If
            ' Validity is checked with IsProposed False, which is the base-case test, even when
            ' only the proposed case was chosen.
            If Not _MainController.IsValidName(Name, False) Then
                Name = ""
            End If

            If Name.Equals("") Then
                ' Yes reopens the dialog with a blank name, and No abandons the whole operation
                ' and returns Nothing.
                If System.Windows.Forms.DialogResult.Yes = System.Windows.Forms.MessageBox.Show(
                    GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_INVALID_NAME_RETRY), GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_INVALID_NAME_TITLE), System.Windows.Forms.MessageBoxButtons.YesNo) Then
                    Name = ""
                Else
                    Return Nothing
                End If
            End If
        End While


        If Res.IsBase Then

            ' Both boiler rooms are created together, so the proposed-side code and later lookups
            ' in either case find an object.
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                mobjBoilerRoomProject.BaseBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
                mobjBoilerRoomProject.ProposedBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
            End If
            mobjBoilerRoomProject.BaseBoilerroom.Deaerators.Add(New GalviNor.Integration.Framework.Boiler_Room.Deaerator_System.Deaerator(Name))
            mobjBoilerRoomProject.BaseBoilerroom.UpdateNames() 'Base name also apply to proposed

            If Not Util.UtilModule.IsNullOrEmptyString(FeedwaterName) Then
                ' The third and fourth arguments are True and False here, and True and True in the
                ' proposed branch below; the fourth argument selects the case.
                LinkEquipmentToFeedwater(Name, FeedwaterName, True, False) 'Add to Base stream
            End If
            Me.DeaeratorListChanged(False)
        End If

        If Res.IsProposed Then

            If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                mobjBoilerRoomProject.BaseBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
                mobjBoilerRoomProject.ProposedBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
            End If
            mobjBoilerRoomProject.ProposedBoilerroom.Deaerators.Add(New GalviNor.Integration.Framework.Boiler_Room.Deaerator_System.Deaerator(Name))
            mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()

            If Not Util.UtilModule.IsNullOrEmptyString(FeedwaterName) Then
                LinkEquipmentToFeedwater(Name, FeedwaterName, True, True) 'Add to Proposed stream
            End If
            Me.DeaeratorListChanged(True)
        End If


        ' These events are raised once, after the chosen cases have received the deaerator.
        RaiseControllerTreeChanged()
        RaiseNewEquipmentCreated(Name)

        If Res.IsBase Then
            ' Each chosen case gets its heat-recovery streams refreshed, with an empty stream
            ' name, so they can pick up the new deaerator.
            _MainController.UpdateHeatRecoveryStream("", False)

        End If
        If Res.IsProposed Then
            _MainController.UpdateHeatRecoveryStream("", True)
        End If
        _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)


        Return Res
    End Function

    ''' <summary>
    ''' Has the event-handler signature so it can be wired to a menu or button; sender and e are
    ''' ignored.
    ''' </summary>
    Public Function AddNewEconomizer(ByVal sender As Object, ByVal e As EventArgs) As CustomControl.StructInput
        Return AddNewEconomizer()
    End Function

    ''' <summary>
    ''' Uses the same dialog loop and cancel rules as AddNewDeaerator, but with no feedwater link,
    ''' no list-change notice and no heat-recovery stream update.
    ''' </summary>
    Public Function AddNewEconomizer() As CustomControl.StructInput Implements Boiler_Room.IEconomizerFormController.AddNewEconomizer
        Dim Name As String = ""
        Dim Res As New GalviNor.Integration.Framework.BaseFramework.CustomControl.StructInput

        While Name = ""
            Res = CustomControl.InputBox.GetInputAndCaseType(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER),
                                                              GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER_TITLE), Name)
            Name = Res.Name

            If Util.UtilModule.IsNullOrEmptyString(Name) Then
                Return Nothing
            End If
            If Not _MainController.IsValidName(Name, False) Then
                Name = ""
            End If

            If Name.Equals("") Then
                If System.Windows.Forms.DialogResult.Yes = System.Windows.Forms.MessageBox.Show(
                    GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_INVALID_NAME_RETRY), GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_DIAL_BOX_INVALID_NAME_TITLE), System.Windows.Forms.MessageBoxButtons.YesNo) Then
                    Name = ""
                Else
                    Return Nothing
                End If
            End If
        End While

        'Name is valid, let's create a new one
        If Res.IsBase Then
            Dim obj As Economizer_System.IEconomizer
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                mobjBoilerRoomProject.BaseBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
                mobjBoilerRoomProject.ProposedBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
            End If
            obj = New GalviNor.Integration.Framework.Boiler_Room.Economizer_System.Economizer(Name)
            mobjBoilerRoomProject.BaseBoilerroom.Economizers.Add(obj)
            mobjBoilerRoomProject.BaseBoilerroom.UpdateNames() 'Base name also apply to proposed
        End If
        If Res.IsProposed Then
            Dim obj As Economizer_System.IEconomizer
            If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                mobjBoilerRoomProject.BaseBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
                mobjBoilerRoomProject.ProposedBoilerroom = New GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System.Boilerroom(Me)
            End If
            obj = New GalviNor.Integration.Framework.Boiler_Room.Economizer_System.Economizer(Name)
            mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Add(obj)
            mobjBoilerRoomProject.ProposedBoilerroom.UpdateNames()
        End If

        ' Called once after creation with the same arguments, whichever cases were chosen.
        LoadEconomizer(Name, False, True)

        RaiseControllerTreeChanged()
        RaiseNewEquipmentCreated(Name)
        _MainController.SelectNavigationPaneTab(enumModuleType.Boiler)

        Return Res
    End Function

    Public Sub EventAddNewFeedWater(ByVal sender As Object, ByVal e As EventArgs)
        ' Empty deaerator names mean the new stream is created without linking any deaerator.
        AddNewFeedWater("", "")
    End Sub

    ''' <summary>
    ''' Duplicate the Equipments in the base stream in the proposed stream
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <remarks></remarks>
    Public Sub CopyFeedwaterBaseToProposed(ByVal Name As String) Implements IBoilerFormController.CopyFeedwaterBaseToProposed, IDeaeratorFormController.CopyFeedwaterBaseToProposed
        _MainController.HeatRecoveryController.CopyEquipmentBaseToProposed(Name, False)
    End Sub

    ''' <summary>
    ''' Duplicate the Equipments in the proposed stream in the base stream
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <remarks></remarks>
    Public Sub CopyFeedwaterProposedToBase(ByVal Name As String) Implements IBoilerFormController.CopyFeedwaterProposedToBase, IDeaeratorFormController.CopyFeedwaterProposedToBase
        _MainController.HeatRecoveryController.CopyEquipmentProposedToBase(Name, False)
    End Sub

    ''' <summary>
    ''' The feedwater stream and its base/proposed choice come from
    ''' HeatRecoveryTunnel.CreateNewFeedwaterStream. A deaerator is linked only when its name is
    ''' given and the dialog chose that case. For example, BaseDeaeratorName "D1" with IsBase True
    ''' and IsProposed False links D1 in the base case only.
    ''' </summary>
    Public Function AddNewFeedWater(Optional ByVal BaseDeaeratorName As String = "", Optional ByVal ProposedDeaeratorName As String = "") As CustomControl.StructInput Implements Boiler_Room.ICanAddNewFeedwater.AddNewFeedWater
        Dim Res As GalviNor.Integration.Framework.BaseFramework.CustomControl.StructInput
        Res = HeatRecoveryTunnel.CreateNewFeedwaterStream
        ' An empty stream name means the stream dialog was cancelled, so no links are made, but
        ' Res is still returned.
        If Not Util.UtilModule.IsNullOrEmptyString(Res.Name) Then
            If Not Util.UtilModule.IsNullOrEmptyString(BaseDeaeratorName) And Res.IsBase Then
                LinkEquipmentToFeedwater(BaseDeaeratorName, Res.Name, True, False) 'Add stream to Base deaerator
            End If
            If Not Util.UtilModule.IsNullOrEmptyString(ProposedDeaeratorName) And Res.IsProposed Then
                LinkEquipmentToFeedwater(ProposedDeaeratorName, Res.Name, True, True) 'Add stream to proposed deaerator
            End If
        End If
        Return Res
    End Function

    Private Sub InsertBoilerMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AddNewBoilerOrWaterHeater()
    End Sub

    Private Sub InsertBlowdownMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AddNewBlowdown()
    End Sub

    Private Sub InsertFlashCondenserMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AddNewFlashCondenser()
    End Sub

    Public Sub InsertDeaeratorMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AddNewDeaerator("")
    End Sub

    Private Sub InsertEconomizerMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.AddNewEconomizer()
    End Sub

    ''' <summary>
    ''' When a case has no boiler room yet, no name can clash, so every name is accepted for that
    ''' case.
    ''' </summary>
    Public Overrides Function IsValidName(ByVal Name As String, ByVal IsProposed As Boolean) As Boolean
        If Not IsProposed Then
            If mobjBoilerRoomProject.BaseBoilerroom Is Nothing Then
                Return True
            End If
            Return mobjBoilerRoomProject.BaseBoilerroom.IsValidName(Name)
        Else
            If mobjBoilerRoomProject.ProposedBoilerroom Is Nothing Then
                Return True
            End If
            Return mobjBoilerRoomProject.ProposedBoilerroom.IsValidName(Name)
        End If
    End Function

    ''' <summary>
    ''' Builds the names offered to a heat-recovery stream: equipment with no stream assigned, or
    ''' already assigned to StreamName. A blowdown can appear twice, with the liquid suffix when its
    ''' liquid energy is recovered and with the flash suffix when flash use is OtherHeatRecovery.
    ''' The CalculateNTU methods read these suffixes back. Flash condensers are listed only for
    ''' OtherHeatRecovery and when not tied to a deaerator.
    ''' </summary>
    Public Overrides Function GenerateUtilityEquipmentList(ByVal StreamName As String, ByVal IsProposedCase As Boolean) As System.Collections.Generic.List(Of String)
        Dim Result As New List(Of String)
        ' The project is indexed by the case flag, and a missing boiler room gives an empty list
        ' instead of an error.
        Dim oBoilerroom As Boilerroom_System.Boilerroom = mobjBoilerRoomProject(IsProposedCase)
        If oBoilerroom Is Nothing Then Return Result

        For Each Equipment As Blowdown_System.Blowdown In oBoilerroom.Blowdowns
            Dim oBlowdown As Blowdown_System.IBlowdown = Equipment
            If (GalviNor.Util.UtilModule.IsNullOrEmptyString(oBlowdown.BlowdownLiquid.StreamName) Or oBlowdown.BlowdownLiquid.StreamName.Equals(StreamName)) And oBlowdown.IsLiquidEnergyRecovered Then Result.Add(oBlowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX))
            If oBlowdown.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery And (oBlowdown.BlowdownFlash.StreamName.Equals("") Or oBlowdown.BlowdownFlash.StreamName.Equals(StreamName)) Then
                Result.Add(oBlowdown.Name & LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX))
            End If
        Next
        For Each economizer As Economizer_System.Economizer In oBoilerroom.Economizers
            Dim oEco As Economizer_System.IEconomizer = economizer
            If GalviNor.Util.UtilModule.IsNullOrEmptyString(oEco.StreamName) Or oEco.StreamName.Equals(StreamName) Then
                Result.Add(oEco.Name)
            End If
        Next

        For Each oflashcondenser As FlashCondenser_System.FlashCondenser In oBoilerroom.FlashCondensers
            Dim flc As FlashCondenser_System.IFlashCondenser = oflashcondenser
            If (GalviNor.Util.UtilModule.IsNullOrEmptyString(flc.StreamName) Or flc.StreamName.Equals(StreamName)) And flc.FlashUtilisation = Boilerroom_System.enumFlashUtilisation.OtherHeatRecovery And flc.DeaeratorName.Equals("") Then
                Result.Add(flc.Name)
            End If
        Next

        Return Result
    End Function

    Public Sub NewStream() Implements GalviNor.Integration.Framework.Boiler_Room.IBoilerFormController.NewStream
        _MainController.CreateNewHeatRecoveryStream()
    End Sub

    ''' <summary>
    ''' GetMaxTemperature's number is taken to be in Celsius.
    ''' </summary>
    Public Overrides Function CalculateTMax(StreamName As String, EquipmentName As String, ByVal IsProposedCase As Boolean) As Units.Temperature Implements HeatExchange.HeatRecovery.Tunnel.IHRToUtilityControllerTunnel.CalculateTMax
        Return New Units.Temperature(GetMaxTemperature(StreamName, EquipmentName, IsProposedCase), Units.Temperature.Unit.Celsius)
    End Function

    ''' <summary>
    ''' Always works on the proposed boiler room. The sanitized name is used to find the equipment,
    ''' while the original EquipmentName keeps its suffix to choose the blowdown's flash or liquid
    ''' side. A blowdown name with neither suffix, an unknown type, or any exception ends at the -1
    ''' sentinel; exceptions are logged first.
    ''' </summary>
    Public Overrides Function CalculateNTU_StreamTout(EquipmentName As String) As Units.Temperature
        Dim Name As String = Boilerroom_System.BoilerRoomStringFunctions.SanitizeBlowdownName(EquipmentName)
        Try
            Select Case mobjBoilerRoomProject.ProposedBoilerroom.FindEquipmentType(Name)
                Case BaseEquipmentType.BLOWDOWN
                    Dim blowdown As Blowdown_System.IBlowdown = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Find(Name)
                    If blowdown Is Nothing Then Return New Units.Temperature(-1D)

                    If EquipmentName.EndsWith(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX)) Then
                        Return blowdown.BlowdownFlash.NTUCalculator.CalculateNTU.StreamTout
                    ElseIf EquipmentName.EndsWith(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX)) Then
                        Return blowdown.BlowdownLiquid.NTUCalculator.CalculateNTU.StreamTout
                    End If

                Case BaseEquipmentType.FLASHCONDENSER
                    Dim FC As BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Find(Name)
                    Dim oHE As HeatExchange.HeatExchanger.NTU.INTUEquipment = Nothing
                    If TypeOf FC Is HeatExchange.HeatExchanger.NTU.INTUEquipment Then
                        oHE = FC
                    End If
                    Return oHE.NTUCalculator.CalculateNTU.StreamTout

                Case BaseEquipmentType.ECONOMIZER
                    Dim eco As BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Find(Name)
                    Dim oHE As HeatExchange.HeatExchanger.NTU.INTUEquipment = Nothing
                    If TypeOf eco Is HeatExchange.HeatExchanger.NTU.INTUEquipment Then
                        oHE = eco
                    End If
                    ' The plain NTU result is used unless the heat-recovery stream shows the NTU
                    ' inlet below the exchanger's inlet on that stream. In that case the outlet is
                    ' tin plus minQ divided by cp times flow. For example, tin 60 °C, minQ 50 kW,
                    ' cp 4.18 kJ/kg°C and flow 2 kg/s give 60 + 50/8.36 ≈ 65.98 °C.
                    Dim HRStruct As HeatExchange.HeatExchanger.NTU.StructNTU = oHE.NTUCalculator.CalculateNTU()
                    Dim oHR As Framework.HeatExchange.Stream.HeatRecoveryStream = GetHeatRecoveryStream(oHE.StreamName, True)
                    If Not oHR Is Nothing Then
                        ' The exchanger is looked up by the original, unsanitized EquipmentName,
                        ' the same key used for GetExchangerTin.
                        Dim oExchanger As Framework.HeatExchange.Stream.Exchanger.AHRExchanger = oHR.Exchangers.Find(EquipmentName).Value
                        ' Clones are used for tin, cp and flow, so the unit conversions below work
                        ' on copies from Clone instead of the stream's own objects.
                        Dim tin As Units.Temperature = oHR.GetExchangerTin(EquipmentName).Clone
                        Dim cp As Units.SpecificHeat = oHR.Substance.Cp.Clone
                        Dim flow As Units.MassFlow = oExchanger.ColdSide.FlowRate.Clone
                        Dim FC_FlueGases As SortedList(Of Integer, Combustion.FlueGasProperties)
                        Dim minQ As Decimal = -1
                        ' Only the entry at key 0 of the returned flue-gas list is used. Its
                        ' energy at 10 °C above the exchanger inlet becomes minQ in kW.
                        FC_FlueGases = mobjBoilerRoomProject.ProposedBoilerroom.CondensingEconomizerCalculateFluegasProperties(eco, True, False)
                        minQ = FC_FlueGases(0).CalculateEnergyAt(New Units.Temperature(tin.Value(Units.Temperature.Unit.Celsius) + 10, Units.Temperature.Unit.Celsius)).Value(Units.HeatLoad.Unit.KiloWatt)
                        ' The override needs every value to be a valid number; otherwise the plain
                        ' NTU outlet below is returned.
                        If Units.UnitUtil.AreValidNumbers(tin, HRStruct.StreamTin, cp, flow) Then
                            If HRStruct.StreamTin < tin Then
                                ' A zero or invalid cp times flow product skips the override
                                ' instead of dividing by it.
                                If Util.UtilModule.IsValidDenominator(cp.Value(Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * flow.Value(Units.MassFlow.Unit.KiloPerSecond)) Then
                                    Return New Units.Temperature(tin.Value(Units.Temperature.Unit.Celsius) + (minQ / (cp.Value(Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * flow.Value(Units.MassFlow.Unit.KiloPerSecond))), Units.Temperature.Unit.Celsius)
                                End If
                            End If
                        End If
                    End If
                    ' Reached when there is no heat-recovery stream, when the inputs are invalid,
                    ' or when the NTU inlet is not below the stream's exchanger inlet.
                    Return HRStruct.StreamTout

            End Select
        Catch ex As Exception
            Util.UtilModule.ExceptionAppend(ex)
        End Try
        Return New Units.Temperature(-1D)
    End Function

    ''' <summary>
    ''' Mirrors CalculateNTU_StreamTout for the equipment-side outlet, with the same proposed-case
    ''' lookup, suffix handling and -1 sentinel. For economizers, an NTU inlet below the stream's
    ''' exchanger inlet returns that inlet plus 10. This is the same 10-degree offset used to
    ''' compute minQ in CalculateNTU_StreamTout.
    ''' </summary>
    Public Overrides Function CalculateNTU_EquipmentTout(EquipmentName As String) As Units.Temperature
        Dim Name As String = Boilerroom_System.BoilerRoomStringFunctions.SanitizeBlowdownName(EquipmentName)
        Try
            Select Case mobjBoilerRoomProject.ProposedBoilerroom.FindEquipmentType(Name)
                Case BaseEquipmentType.BLOWDOWN
                    Dim blowdown As GalviNor.Integration.Framework.Boiler_Room.Blowdown_System.Blowdown = mobjBoilerRoomProject.ProposedBoilerroom.Blowdowns.Find(Name)
                    If blowdown Is Nothing Then Return New Units.Temperature(-1D)

                    If EquipmentName.EndsWith(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_FLASH_SUFFIX)) Then
                        Return blowdown.BlowdownFlash.NTUCalculator.CalculateNTU.EquipmentTout
                    ElseIf EquipmentName.EndsWith(GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_BLOWDOWN_LIQUID_SUFFIX)) Then
                        Return blowdown.BlowdownLiquid.NTUCalculator.CalculateNTU.EquipmentTout
                    End If

                Case BaseEquipmentType.FLASHCONDENSER
                    Dim FC As BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.FlashCondensers.Find(Name)
                    Dim oHE As HeatExchange.HeatExchanger.NTU.INTUEquipment = Nothing
                    If TypeOf FC Is HeatExchange.HeatExchanger.NTU.INTUEquipment Then
                        oHE = FC
                    End If
                    Return oHE.NTUCalculator.CalculateNTU.EquipmentTout

                Case BaseEquipmentType.ECONOMIZER
                    Dim eco As BaseEquipment = mobjBoilerRoomProject.ProposedBoilerroom.Economizers.Find(Name)
                    Dim oHE As HeatExchange.HeatExchanger.NTU.INTUEquipment = Nothing
                    If TypeOf eco Is HeatExchange.HeatExchanger.NTU.INTUEquipment Then
                        oHE = eco
                    End If
                    Dim HRStruct As HeatExchange.HeatExchanger.NTU.StructNTU = oHE.NTUCalculator.CalculateNTU()
                    Dim oHR As Framework.HeatExchange.Stream.HeatRecoveryStream = GetHeatRecoveryStream(oHE.StreamName, True)
                    If Not oHR Is Nothing Then

                        ' Unlike CalculateNTU_StreamTout, no clone is taken here, because the
                        ' value is only read.
                        Dim tin As Units.Temperature = oHR.GetExchangerTin(EquipmentName)
                        If Units.UnitUtil.AreValidNumbers(tin, HRStruct.StreamTin) Then
                            If HRStruct.StreamTin < tin Then Return New Units.Temperature(tin.Value(Units.Temperature.Unit.Celsius) + 10)
                        End If
                    End If
                    Return HRStruct.EquipmentTout

            End Select
        Catch ex As Exception
            Util.UtilModule.ExceptionAppend(ex)
        End Try
        Return New Units.Temperature(-1D)
    End Function

    Public Sub ShowGeneralInformation(ByVal TabIndex As Integer) Implements GalviNor.Integration.Framework.Boiler_Room.IWaterheaterFormController.ShowGeneralInformation, IBoilerFormController.ShowGeneralInformation
        _MainController.ShowGeneralInformations(TabIndex)
    End Sub

    ''' <summary>
    ''' Goes through every open form and refreshes the fuel-type list on those showing a boiler.
    ''' Each entry in marrForms is cast to Equipmentform.
    ''' </summary>
    Public Sub UpdateAllowedFuelList()
        For Each obj As Object In marrForms.Values
            Dim oEquipmentForm As Equipmentform = CType(obj, Equipmentform)
            If oEquipmentForm.EquipmentType = BaseFramework.BaseEquipmentType.BOILER Then
                Dim oBoiler As GalviNor.Integration.Framework.Boiler_Room.Boiler_System.frmBoiler = CType(oEquipmentForm.BoilerForm, GalviNor.Integration.Framework.Boiler_Room.Boiler_System.frmBoiler)
                oBoiler.RefreshCboFuelType()
            End If
        Next
    End Sub

    ''' <summary>
    ''' OpenBeside is accepted for the interfaces but is not used; the stream is always shown
    ''' through the main controller.
    ''' </summary>
    Public Sub ShowHeatRecovery(ByVal StreamName As String, Optional ByVal OpenBeside As Boolean = False) Implements Boiler_Room.IEconomizerFormController.ShowHeatRecovery, Boiler_Room.IFlashCondenserFormController.ShowHeatRecovery
        _MainController.ShowHeatRecoveryStream(StreamName)
    End Sub

    ''' <summary>
    ''' Uses the same False and True flags that AddNewEconomizer passes when it loads new equipment.
    ''' </summary>
    Public Overrides Sub ShowEquipment(EquipmentName As String) Implements Boiler_Room.IGenericFormController.ShowEquipment
        Me.LoadEquipment(EquipmentName, False, True)
    End Sub

#End Region 'Public

#End Region 'Methods

End Class
End Namespace 'Boiler_Room
