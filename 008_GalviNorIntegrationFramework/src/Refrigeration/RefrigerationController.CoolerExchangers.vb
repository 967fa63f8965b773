' Turns the refrigeration equipment of a model into heat-exchanger records and appends them to a
' list the caller supplies, with one method each for oil coolers, subcoolers and desuperheaters.
' Each method walks the room's equipment names of its kind, resolves each name to an equipment
' object through Model.IndexOf, checks duty and temperatures, and builds structExchanger entries.
' When the equipment's heat-recovery stream, fetched from _MainController for the proposed or
' existing case, already holds an exchanger under the equipment's name, that exchanger's GUID is
' attached to the entry; otherwise the stream name gets the equipment name as a suffix. Heat left
' over after recovery is added as separate unmatched entries tagged with a system selection. The
' methods only append to Exchangers, so their call order changes nothing but the order of the
' entries.
Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule

Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.FileHandler
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController

#Region "Constantes : STR_ID starts at 2065"

#End Region

#Region "Exchangers extraction"

        ''' <summary>
        ''' Adds up to three entries per oil cooler: the recovered duty from Tin to Tout, the energy
        ''' still left in the oil from Tout to Toil_return, and, when the cooler has no stream name,
        ''' the full energy available from the oil from Tin to Toil_return. The three checks are
        ''' independent, so a cooler that fails the recovery check can still produce the leftover
        ''' entries.
        ''' </summary>
        Public Sub GenerateOilCoolerExchangers(ByVal Model As RefrigerationModel, _
                                           ByVal Exchangers As HeatExchanger.ExchangerList, _
                                           ByVal IsProposed As Boolean)
            ' -1 stands for "not found" and is overwritten by Model.IndexOf on every pass of the
            ' loop.
            Dim index As Integer = -1
            Dim Oilcooler As Oilcooler = Nothing
            Dim ex As HeatExchanger.structExchanger
            Dim HeatRecoveryStream As HeatRecoveryStream = Nothing
            Dim Exchanger As AHRExchanger = Nothing


            ' These working values are reused by every block and every pass, but each block
            ' reassigns all three before it builds an entry, so nothing carries over between
            ' blocks.
            Dim lHR As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim LTin As New Temperature(0, Temperature.Unit.Celsius)
            Dim LTout As New Temperature(0, Temperature.Unit.Celsius)

            ' The index returned by Model.IndexOf is used directly on Model.Room.Equipments, so
            ' the model's indexing must match the position of the equipment in the room's list.
            For Each equipmentName As String In Model.Room.GetEquipmentNames(BaseEquipmentType.OILCOOLERREFRIGERATION)
                index = Model.IndexOf(equipmentName)
                If index > -1 Then
                    ' CType raises an InvalidCastException if the slot holds another equipment
                    ' type; the Nothing test below only catches an empty slot.
                    Oilcooler = CType(Model.Room.Equipments(index), Oilcooler)
                    ' Cleared on each pass so a match found for the previous cooler is not reused
                    ' for this one.
                    Exchanger = Nothing
                    If Oilcooler IsNot Nothing Then
                        'VERIFICATION OF temperatures AND DUTY 
                        If CType(Oilcooler.HeatRecovery, HeatLoad) > PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY _
                        AndAlso UnitUtil.IsValidNumber(Oilcooler.HeatRecovery) _
                        And UnitUtil.AreValidNumbers(Oilcooler.Tin, Oilcooler.Tout) Then

                            'stream + exhanger 
                            'pour le mode line-by-line , l'échangeur(utility proposed) avec la stream RE
                            HeatRecoveryStream = _MainController.GetHeatRecoveryStream(Oilcooler.StreamName, IsProposed)
                            ' A missing stream is not an error here; it leaves Exchanger as
                            ' Nothing, and the entry is then built under the suffixed stream name.
                            If HeatRecoveryStream IsNot Nothing Then
                                ' Contains is checked first, so Find(...).Value is read only for a
                                ' key that is present.
                                If HeatRecoveryStream.Exchangers.Contains(Oilcooler.Name) Then
                                    Exchanger = HeatRecoveryStream.Exchangers.Find(Oilcooler.Name).Value
                                End If
                            End If

                            ' The duty is rebuilt in kW from the recovered heat. For example, 12
                            ' kW of recovery gives a 12 kW hot stream that runs from Tin to Tout.
                            lHR = New HeatLoad(Oilcooler.HeatRecovery.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                            LTin = New Temperature(Oilcooler.Tin)
                            LTout = New Temperature(Oilcooler.Tout)

                            ' With a match, the plain stream name is kept and ExchangerId ties the
                            ' entry to the existing exchanger's GUID.
                            If Exchanger IsNot Nothing Then
                                ex = New HeatExchanger.structExchanger( _
                                    GetString(STR_HOT_OIL), _
                                    lHR, LTin, LTout, _
                                    Oilcooler.StreamName, _
                                    enumStreamType.UtilityWasteHeat, _
                                    IsProposed, _
                                    Oilcooler.Name)
                                ex.ExchangerId = Exchanger.GUID
                            Else
                                ' Without a match, the stream name becomes "StreamName -
                                ' equipmentName", for example "Loop A - OC1", so each cooler's
                                ' entry stays distinct.
                                ex = New HeatExchanger.structExchanger( _
                                    GetString(STR_HOT_OIL), _
                                    lHR, LTin, LTout, _
                                    Oilcooler.StreamName & " - " & equipmentName, _
                                    enumStreamType.UtilityWasteHeat, _
                                    IsProposed, _
                                    Oilcooler.Name)
                            End If
                            ex.ExchangerName = equipmentName
                            ex.IsUnmatchedStream = False
                            ' Marked incomplete because no cold-side data is filled in for oil
                            ' coolers.
                            ex.IsInfoComplete = False
                            ex.IsExtractedExchanger = True
                            ex.IsProposed = IsProposed
                            Exchangers.Add(ex)

                        End If

                        'eneegy restante en oil 
                        If Oilcooler.EnergyRemaining >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) _
                        AndAlso AreValidNumbers(Oilcooler.EnergyRemaining, Oilcooler.Toil_return.Value(Temperature.Unit.Celsius)) _
                        And UnitUtil.AreValidNumbers(Oilcooler.Tout) Then

                            ' Leftover oil heat: the hot side starts at Tout, where recovery
                            ' stopped, and cools to the oil return temperature.
                            lHR = New HeatLoad(Oilcooler.EnergyRemaining)
                            LTin = New Temperature(Oilcooler.Tout)
                            LTout = New Temperature(Oilcooler.Toil_return.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)

                            ex = New HeatExchanger.structExchanger( _
                                equipmentName & GetString(STR_REMAINING_ENERGY_IN_OIL_BRACKETS), _
                                lHR, LTin, LTout, _
                                Oilcooler.StreamName, enumStreamType.UtilityWasteHeat, IsProposed, Oilcooler.Name)
                            ' Flagged as unmatched with no system selection, so it stands as free
                            ' heat and is not tied to the cooler's stream.
                            ex.IsUnmatchedStream = True
                            ex.SystemSelection = enumSystemSelection.None
                            ex.IsExtractedExchanger = True
                            ex.IsProposed = IsProposed
                            Exchangers.Add(ex)
                        End If

                        'sans stream RE : -1 
                        If IsNullOrEmptyString(Oilcooler.StreamName) _
                            And Oilcooler.EnergyAvailableFromOil >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) _
                        And AreValidNumbers(Oilcooler.EnergyAvailableFromOil) _
                        And UnitUtil.AreValidNumbers(Oilcooler.Toil_return, Oilcooler.Tout) Then

                            ' With no stream, the whole oil span is offered. It starts at Tin
                            ' rather than Tout because nothing was recovered before it.
                            lHR = New HeatLoad(Oilcooler.EnergyAvailableFromOil)
                            LTin = New Temperature(Oilcooler.Tin)
                            LTout = New Temperature(Oilcooler.Toil_return.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)

                            ' Because no stream exists, Oilcooler.Name is passed where the stream
                            ' name would go.
                            ex = New HeatExchanger.structExchanger( _
                                equipmentName & GetString(STR_REMAINING_ENERGY_IN_OIL_BRACKETS), _
                                lHR, LTin, LTout, _
                                Oilcooler.Name, enumStreamType.UtilityWasteHeat, IsProposed, Oilcooler.Name)
                            ' The hot stream name is set to the same label as the description, so
                            ' the entry can be identified in lists by its equipment.
                            ex.HotStreamName = equipmentName & GetString(STR_REMAINING_ENERGY_IN_OIL_BRACKETS)

                            ex.IsUnmatchedStream = True
                            ' RemainingEnergyOil separates this case from the "remaining energy"
                            ' entry above, which has its selection set to None.
                            ex.SystemSelection = enumSystemSelection.RemainingEnergyOil
                            ex.IsExtractedExchanger = True
                            ex.IsProposed = IsProposed
                            Exchangers.Add(ex)

                        End If
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Adds at most one entry per subcooler, for its recovered duty from Tin to Tout. No
        ''' leftover entries are produced here.
        ''' </summary>
        Public Sub GenerateSubcoolerExchangers(ByVal Model As RefrigerationModel, _
                                               ByVal Exchangers As HeatExchanger.ExchangerList, _
                                               ByVal IsProposed As Boolean)
            ' Holds -1 until Model.IndexOf returns a position for the current equipment name.
            Dim index As Integer = -1
            Dim Subcooler As Subcooler = Nothing
            Dim ex As HeatExchanger.structExchanger = Nothing
            Dim HeatRecoveryStream As HeatRecoveryStream = Nothing
            Dim Exchanger As AHRExchanger = Nothing

            Dim lHR As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim LTin As New Temperature(0, Temperature.Unit.Celsius)
            Dim LTout As New Temperature(0, Temperature.Unit.Celsius)

            For Each equipmentName As String In Model.Room.GetEquipmentNames(BaseEquipmentType.SUBCOOLER)
                index = Model.IndexOf(equipmentName)
                If index > -1 Then
                    ' As with the oil coolers, the position from Model.IndexOf is cast straight to
                    ' Subcooler, so any other type in that slot raises an exception.
                    Subcooler = CType(Model.Room.Equipments(index), Subcooler)
                    ' Reset on each pass so that only a match for this subcooler can be used.
                    Exchanger = Nothing
                    If Subcooler IsNot Nothing Then
                        'VERIFICATION OF temperatures AND DUTY 
                        If Subcooler.HeatRecovery.Value(HeatLoad.Unit.KiloWatt) > 0 _
                            AndAlso AreValidNumbers(Subcooler.HeatRecovery.Value(HeatLoad.Unit.KiloWatt), Subcooler.Tin) _
                            And UnitUtil.IsValidNumber(Subcooler.Tout) Then

                            'stream + exhanger 
                            'pour le mode line-by-line , l'échangeur(utility proposed) avec la stream RE
                            If Not IsNullOrEmptyString(Subcooler.StreamName) Then
                                ' The stream is looked up only when a stream name exists; an empty
                                ' name leaves Exchanger as Nothing, and the entry takes the
                                ' suffixed name.
                                HeatRecoveryStream = _MainController.GetHeatRecoveryStream(Subcooler.StreamName, IsProposed)
                                If HeatRecoveryStream IsNot Nothing Then
                                    ' Contains guards Find so that .Value is read only for an
                                    ' exchanger that exists.
                                    If HeatRecoveryStream.Exchangers.Contains(Subcooler.Name) Then
                                        Exchanger = HeatRecoveryStream.Exchangers.Find(Subcooler.Name).Value
                                    End If
                                End If
                            End If

                            ' The duty check above only requires recovery greater than 0 kW, not
                            ' the minimum-duty threshold used for the other equipment, so small
                            ' duties pass here.
                            lHR = New HeatLoad(Subcooler.HeatRecovery.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                            ' Tin is passed as a plain value tagged as Celsius, while Tout goes
                            ' through the single-argument Temperature constructor.
                            LTin = New Temperature(Subcooler.Tin, Temperature.Unit.Celsius)
                            LTout = New Temperature(Subcooler.Tout)

                            ' A match links the entry by GUID and keeps the plain stream name;
                            ' otherwise the name becomes "StreamName - equipmentName".
                            If Exchanger IsNot Nothing Then
                                ex = New HeatExchanger.structExchanger( _
                                    GetString(STR_LIQUID_REFRIGERANT), _
                                    lHR, LTin, LTout, _
                                    Subcooler.StreamName, enumStreamType.UtilityWasteHeat, _
                                    IsProposed, _
                                    Subcooler.Name)
                                ex.ExchangerId = Exchanger.GUID
                            Else
                                ex = New HeatExchanger.structExchanger( _
                                    GetString(STR_LIQUID_REFRIGERANT), _
                                    lHR, LTin, LTout, _
                                    Subcooler.StreamName & " - " & equipmentName, enumStreamType.UtilityWasteHeat, _
                                    IsProposed, _
                                    Subcooler.Name)
                            End If
                            ' IsUnmatchedStream and IsInfoComplete are left as the structExchanger
                            ' constructor sets them.
                            ex.ExchangerName = equipmentName
                            ex.IsExtractedExchanger = True
                            ex.IsProposed = IsProposed
                            Exchangers.Add(ex)

                        End If
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Adds up to four entries per desuperheater: superheat, condensation (only when recovery
        ''' exceeds the refrigerant's superheat energy), remaining superheat, and remaining
        ''' condensation (the last two only when no condenser is named).
        ''' </summary>
        Public Sub GenerateDesuperheaterExchangers(ByVal Model As RefrigerationModel, _
                                               ByVal Exchangers As HeatExchanger.ExchangerList, _
                                               ByVal IsProposed As Boolean)
            Dim index As Integer = -1
            Dim Desuperheater As Desuperheater = Nothing
            Dim ex As HeatExchanger.structExchanger = Nothing
            Dim HeatRecoveryStream As HeatRecoveryStream = Nothing
            Dim Exchanger As AHRExchanger = Nothing

            Dim lHR As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim LTin As New Temperature(0, Temperature.Unit.Celsius)
            Dim LTout As New Temperature(0, Temperature.Unit.Celsius)

            ' Cold-side temperature at the boundary between superheat and condensation. It is used
            ' as the cold start of the superheat entry and the cold end of the condensation entry.
            Dim TempFinalCondensing As New Temperature(0, Temperature.Unit.Celsius)
            ' True when the recovered duty covers all of the superheat energy, so that the rest of
            ' the recovery counts as condensation.
            Dim HasEnoughRefrigerantHeatToCondense As Boolean = False

            For Each equipmentName As String In Model.Room.GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
                index = Model.IndexOf(equipmentName)
                If index > -1 Then
                    Desuperheater = CType(Model.Room.Equipments(index), Desuperheater)
                    Exchanger = Nothing
                    ' Reset per desuperheater so that a split from the previous unit does not
                    ' apply to this one.
                    HasEnoughRefrigerantHeatToCondense = False
                    If Desuperheater IsNot Nothing Then

                        'RECUP SRAMS  
                        'pour le mode line-by-line , l'échangeur(utility proposed) avec la stream RE 
                        If Not IsNullOrEmptyString(Desuperheater.StreamName) Then
                            ' The stream is fetched before the duty check so that the condensation
                            ' branch can still read its StreamType.
                            HeatRecoveryStream = _MainController.GetHeatRecoveryStream(Desuperheater.StreamName, IsProposed)
                            If HeatRecoveryStream IsNot Nothing Then
                                If HeatRecoveryStream.Exchangers.Contains(Desuperheater.Name) Then
                                    Exchanger = HeatRecoveryStream.Exchangers.Find(Desuperheater.Name).Value
                                End If
                            End If
                        End If

                        'VERIFICATION OF temperatures AND DUTY 
                        If UnitUtil.IsValidNumber(Desuperheater.HeatRecovery) _
                            And Desuperheater.HeatRecovery > PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY _
                            And UnitUtil.AreValidNumbers(Desuperheater.Tin, Desuperheater.Tout) Then

                            'echanger only if Condensing duty is sufficent 
                            If UnitUtil.IsValidNumber(Desuperheater.EnergyAvailableFromRefrigerant) Then
                                ' For example, 30 kW recovered against 10 kW of available
                                ' superheat gives True: a 10 kW superheat entry now and a 20 kW
                                ' condensation entry later.
                                HasEnoughRefrigerantHeatToCondense = Desuperheater.HeatRecovery >= Desuperheater.EnergyAvailableFromRefrigerant
                            Else
                                ' An invalid superheat energy disables the split, so the whole
                                ' recovery is reported as superheat.
                                HasEnoughRefrigerantHeatToCondense = False
                            End If

                            If HasEnoughRefrigerantHeatToCondense Then
                                ' When the split applies, the superheat entry is capped at the
                                ' refrigerant's superheat energy.
                                lHR = New HeatLoad(Desuperheater.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                                If Exchanger IsNot Nothing Then
                                    ' The matched exchanger's cold-side rise is divided in
                                    ' proportion to duty. The superheat share takes the top of the
                                    ' rise, next to the cold final temperature.
                                    Dim curFinalCondensingTemperature As Decimal = Exchanger.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius)
                                    Dim curFinalCondensingDiff As Decimal = Math.Abs(Exchanger.ColdSide.InitialTemperature.Value(Temperature.Unit.Celsius) - curFinalCondensingTemperature)
                                    ' Example: cold side 40 to 60 °C gives a 20 °C difference, and
                                    ' a share of 10/30 gives 60 - 6.67 = 53.33 °C. Condensation
                                    ' then heats the cold side from 40 to 53.33 °C, and superheat
                                    ' from 53.33 to 60 °C.
                                    Dim referenceFinalTemperature As Decimal = curFinalCondensingTemperature - ((Desuperheater.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt) / Desuperheater.HeatRecovery.Value(HeatLoad.Unit.KiloWatt)) * curFinalCondensingDiff)
                                    TempFinalCondensing = New Temperature(referenceFinalTemperature, Temperature.Unit.Celsius)
                                End If
                            Else
                                ' Without the split, the entire recovered duty goes into a single
                                ' superheat entry.
                                lHR = New HeatLoad(Desuperheater.HeatRecovery.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                            End If

                            LTin = New Temperature(Desuperheater.Tin)
                            LTout = New Temperature(Desuperheater.Tout)
                            'objet échangeurs 

                            If Exchanger IsNot Nothing Then

                                ex = New HeatExchanger.structExchanger( _
                                    GetString(STR_REFRIGERANT_SUPERHEAT), _
                                    lHR, LTin, LTout, _
                                    Desuperheater.StreamName, enumStreamType.UtilityWasteHeat, _
                                    IsProposed, Desuperheater.Name)
                                ex.ExchangerId = Exchanger.GUID
                            Else
                                ex = New HeatExchanger.structExchanger( _
                                    GetString(STR_REFRIGERANT_SUPERHEAT), _
                                    lHR, LTin, LTout, _
                                    Desuperheater.StreamName & " - " & equipmentName, enumStreamType.UtilityWasteHeat, _
                                    IsProposed, Desuperheater.Name)
                            End If

                            ' Unlike the other equipment, the name is the unit's Name with a
                            ' superheat suffix, so it stays distinct from the condensation entry
                            ' added next.
                            ex.ExchangerName = Desuperheater.Name & GetString(STR_SUPERHEAT_BRACKETS)
                            ex.IsExtractedExchanger = True
                            ex.IsProposed = IsProposed

                            ' The cold side is filled only when a split was computed against a
                            ' matched exchanger, because TempFinalCondensing is valid only in that
                            ' case.
                            If HasEnoughRefrigerantHeatToCondense AndAlso Exchanger IsNot Nothing Then
                                ex.ColdFluidType = HeatRecoveryStream.StreamType
                                ' The superheat cold side runs from the split temperature up to
                                ' the exchanger's final temperature: 53.33 to 60 °C in the example
                                ' above.
                                ex.ColdInitialTemperature = TempFinalCondensing.Value(Temperature.Unit.Celsius)
                                ex.ColdFinalTemperature = Exchanger.ColdSide.FinalTemperature.Value(Temperature.Unit.Celsius)
                                ex.IsInfoComplete = True
                            End If

                            Exchangers.Add(ex)

                            If HasEnoughRefrigerantHeatToCondense Then
                                'AJOUTER CONDENSATION ----------------------------------------------------------------------------
                                lHR = Desuperheater.HeatRecovery.Substract(Desuperheater.EnergyAvailableFromRefrigerant)
                                ' Condensation is shown as a 1 °C span below the saturation
                                ' temperature T2_SatRC, for example 35 to 34 °C, so that Tin and
                                ' Tout differ.
                                LTin = New Temperature(Desuperheater.T2_SatRC)
                                LTout = New Temperature(Desuperheater.T2_SatRC.Value(Temperature.Unit.Celsius) - 1, Temperature.Unit.Celsius)
                                'calcul d'ecart T pour obtenir exchanger 

                                If UnitUtil.AreValidNumbers(lHR, LTin, LTout) Then
                                    'ajouter condensing heat exchanger
                                    ex = New HeatExchanger.structExchanger( _
                                        GetString(STR_REFRIGERANT_CONDENSATION), _
                                        lHR, LTin, LTout, _
                                        Desuperheater.StreamName, enumStreamType.UtilityWasteHeat, _
                                        IsProposed, Desuperheater.Name)
                                    ex.ExchangerName = Desuperheater.Name & GetString(STR_CONDENSATION_BRACKETS)

                                    ' Or evaluates both operands. The cold side is filled only
                                    ' when both the stream and the exchanger were found.
                                    If (HeatRecoveryStream Is Nothing Or Exchanger Is Nothing) Then
                                        ex.IsInfoComplete = False
                                    Else
                                        ex.ColdFluidType = HeatRecoveryStream.StreamType
                                        ex.ColdStreamName = Desuperheater.StreamName
                                        ' The condensation cold side runs from the exchanger's
                                        ' initial temperature to the split temperature, which is
                                        ' the complement of the superheat entry's cold range.
                                        ex.ColdInitialTemperature = Exchanger.ColdSide.InitialTemperature.Value(Temperature.Unit.Celsius)
                                        ex.ColdFinalTemperature = TempFinalCondensing.Value(Temperature.Unit.Celsius)
                                        ex.IsInfoComplete = True
                                    End If

                                    ex.IsProposed = IsProposed
                                    ex.IsExtractedExchanger = True
                                    Exchangers.Add(ex)
                                End If
                            End If

                        End If

                        'LIBERER LA CHALEUR DE SURCHAUFFE SANS changer d'etat 
                        'DANS LE CAS DE LE MODE DE CONDENSING PAR LE DESUPERHEAT , ON DOIT TERMINER LA SURCHAUFFE
                        If IsNullOrEmptyString(Desuperheater.CondenserName) _
                             And Desuperheater.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt) >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) _
                             AndAlso AreValidNumbers(Desuperheater.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt), Desuperheater.T2_SatRC.Value(Temperature.Unit.Celsius)) _
                             And UnitUtil.IsValidNumber(Desuperheater.Tout) Then

                            ' Leftover superheat with no condenser: the refrigerant cools from
                            ' Tout down to saturation at T2_SatRC without changing phase.
                            lHR = New HeatLoad(Desuperheater.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                            LTin = New Temperature(Desuperheater.Tout)
                            LTout = New Temperature(Desuperheater.T2_SatRC.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)

                            ex = New HeatExchanger.structExchanger( _
                                equipmentName & GetString(STR_REMAINING_SUPERHEAT_BRACKETS), _
                                lHR, LTin, LTout, _
                                Desuperheater.StreamName, enumStreamType.UtilityWasteHeat, IsProposed, Desuperheater.Name)
                            ex.IsUnmatchedStream = True
                            ' Superheated marks this unmatched entry as the superheat remainder,
                            ' kept separate from the condensing remainder below.
                            ex.SystemSelection = enumSystemSelection.Superheated
                            ex.IsExtractedExchanger = True
                            ex.IsProposed = IsProposed

                            Exchangers.Add(ex)
                        End If

                        ' In VB, comparing a string that is Nothing to "" gives True, so this test
                        ' treats a missing condenser name the same way as the IsNullOrEmptyString
                        ' test above.
                        If Desuperheater.CondenserName = "" Then
                            'SANS condenser associé ( ICI ON DOIT DESUPERHEAT / COND)
                            If Desuperheater.EnergyRemainingCondensingDesup.Value(HeatLoad.Unit.KiloWatt) >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) _
                                AndAlso AreValidNumbers(Desuperheater.EnergyRemainingCondensingDesup.Value(HeatLoad.Unit.KiloWatt), Desuperheater.T2_SatRC.Value(Temperature.Unit.Celsius)) Then
                                ' Leftover condensing heat uses the same 1 °C span below T2_SatRC
                                ' as the condensation entry above.
                                lHR = New HeatLoad(Desuperheater.EnergyRemainingCondensingDesup.Value(HeatLoad.Unit.KiloWatt), HeatLoad.Unit.KiloWatt)
                                LTin = New Temperature(Desuperheater.T2_SatRC.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)
                                LTout = New Temperature(Desuperheater.T2_SatRC.Value(Temperature.Unit.Celsius) - 1, Temperature.Unit.Celsius)

                                ex = New HeatExchanger.structExchanger( _
                                    equipmentName & GetString(STR_REMAINING_CONDENSATION_BRACKETS), _
                                    lHR, LTin, LTout, _
                                    Desuperheater.StreamName, enumStreamType.UtilityWasteHeat, IsProposed, Desuperheater.Name)
                                ex.IsUnmatchedStream = True
                                ' Condensing tags this entry as the unrecovered condensation
                                ' remainder for later selection.
                                ex.SystemSelection = enumSystemSelection.Condensing
                                ex.IsExtractedExchanger = True
                                ex.IsProposed = IsProposed
                                Exchangers.Add(ex)
                            End If
                        End If
                    End If
                End If
            Next

        End Sub

#End Region

    End Class

End Namespace
