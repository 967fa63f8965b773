' Computes boiler-room-wide steam figures for either the proposed or the base case: a
' fuel-to-process-steam efficiency, the net steam flow sent to process with its mean enthalpy, and
' a primary boiler steam cost. It also keeps the equipment name lists up to date. The three
' calculations follow one pattern: build a cache key, return a non-zero cached value if there is
' one, otherwise loop over the boilers and deaerators, locate the primary boiler, then compute and
' store the result. Decimal.MaxValue is the failure sentinel, returned for empty or invalid
' equipment and after exceptions, which are recorded through ExceptionAppend. UpdateNames resets
' the slot list before filling each equipment type's slot.
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util

Namespace Boiler_Room.Boilerroom_System
 Partial Public Class Boilerroom
  Inherits BaseFramework.BaseEquipmentRoom
  Implements IEquatable(Of Boilerroom)

  ''' <summary>
  ''' Boilerroom fuel to process steam efficiency
  ''' </summary>
  ''' <param name="IsProposed">is proposed case</param>
  ''' <returns>efficiency</returns>
  ''' <remarks></remarks>
  Public Function RoomFuelToProcessSteamEfficiency(ByVal IsProposed As Boolean) As Decimal
   Try
    ' get base value
    Dim dblBoilerRoomEfficiency As Decimal = Decimal.MaxValue
    ' The cache key XORs this room's hash, the general information hash and, on the next step, the
    ' heat recovery model hash for the chosen case, so a change in any of them yields a different
    ' key. The IsProposed string keeps base and proposed entries apart.
    Dim arrIDNumber As Integer = GetHashCode(False) Xor mobjController.GeneralInformations.GetHashCode

    arrIDNumber = arrIDNumber Xor mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)


    dblBoilerRoomEfficiency = Me.marrDecimalCache.GetValue(NameOf(RoomFuelToProcessSteamEfficiency), IsProposed.ToString, arrIDNumber)

    ' A cached zero counts as a miss, so a result of exactly zero is recomputed on every call.
    If dblBoilerRoomEfficiency <> Decimal.Zero Then

     Return dblBoilerRoomEfficiency
    End If

    Dim dblBlowdownEnergyLost As Decimal         'the energy lost related to all blowdowns
    Dim dblFuelEnergy As Decimal 'fuel used on the room
    Dim dblProcessEnergy As Decimal
    Dim dblTotalSteamToProcess As Decimal
    Dim objBoiler As IBoiler = New Boiler
    Dim objDeaerator As IDeaerator = New Deaerator
    Dim dblDeaeratorMainSteamConsumption As Decimal
    Dim flueGasInletMassFlow As Decimal

    Dim currentFuel As FuelProperties

    Dim dblFuelToSteamEfficiency As Decimal
    Dim objBoilerEnergy As GalviNor.Combustion.FuelEfficiencyResults

    Dim dblBoilerFuelFlowRate As Decimal

    If marrBoilers.Count <= 0 Then
     Return Decimal.MaxValue
    End If


    ' get all loss in the boiler room the flue gas and the blowdowns
    For Each objBoiler In marrBoilers

     ' A single invalid boiler aborts the whole room figure rather than being skipped.
     If objBoiler.IsValid = False Then
      Return Decimal.MaxValue
     End If

     objBoilerEnergy = objBoiler.Combustion.Efficiency
     ' dblProcessEnergy holds the boiler's higher heating value per kilogram of fuel, despite its
     ' name.
     dblProcessEnergy = objBoilerEnergy.HHV.Value(Units.LatentHeat.Unit.KiloJouleKilo)
     dblFuelToSteamEfficiency = objBoiler.Combustion.Efficiency.FuelToSteamEfficiency
     dblBoilerFuelFlowRate = BoilerFuelFlow(objBoiler, IsProposed).Value(Units.MassFlow.Unit.KiloPerSecond)

     ' A MaxValue fuel flow is treated as zero, so that boiler adds nothing to the steam term
     ' below. Its fuel energy, blowdown loss and steam-user load are still summed.
     If dblBoilerFuelFlowRate = Decimal.MaxValue Then
      dblBoilerFuelFlowRate = Decimal.Zero
     End If

     dblFuelEnergy += BoilerFuelEnergy(objBoiler, IsProposed, Nothing).Value(Units.HeatLoad.Unit.KiloWatt)
     ' Fuel flow in kg/s times heating value in kJ/kg gives kW of fuel heat, and the percentage
     ' efficiency scales it to heat carried into steam. Example: 0.1 × 50,000 × 85 / 100 = 4,250
     ' kW.
     flueGasInletMassFlow += dblBoilerFuelFlowRate * dblProcessEnergy * dblFuelToSteamEfficiency / 100

     dblBlowdownEnergyLost += BoilerBlowdownEnergyLost(objBoiler, IsProposed, Nothing).Value(Units.HeatLoad.Unit.KiloWatt)
     dblTotalSteamToProcess += BoilerSteamtoSteamUsers(objBoiler, IsProposed).Value(Units.SteamProduction.Unit.KiloWatt)
    Next

    Dim dblProcessSteamEnergy As Decimal
    Dim dblPreheatedWater As Decimal
    If IsProposed Then
     ' The primary boiler is looked up by the project's primary boiler name in the project's room
     ' for this case. If that fails, the first boiler of that room is used. This lookup reads the
     ' project's rooms, not this instance's marrBoilers.
     objBoiler = mobjController.Project.ProposedBoilerroom.Boilers.Find(mobjController.Project.PrimaryBoilerName)

     If objBoiler Is Nothing Then
      For Each Boiler As IBoiler In mobjController.Project.ProposedBoilerroom.Boilers
       objBoiler = Boiler
       Exit For
      Next
     End If
    Else
     objBoiler = mobjController.Project.BaseBoilerroom.Boilers.Find(mobjController.Project.PrimaryBoilerName)

     If objBoiler Is Nothing Then
      For Each Boiler As IBoiler In mobjController.Project.BaseBoilerroom.Boilers
       objBoiler = Boiler
       Exit For
      Next
     End If
    End If

    If objBoiler Is Nothing Then
     Return Decimal.MaxValue
    End If


    ' The 1000/3600 factor turns a t/h flow into kg/s, so that multiplying by this enthalpy
    ' difference gives a power. The difference runs from saturated liquid at 110 °C to saturated
    ' vapour at the primary boiler's operating pressure in bar.
    dblProcessSteamEnergy = (1000D / 3600D) * (SteamProp.EnthalpyGasSaturated(SteamProp.SaturationTemperature(objBoiler.OperatingPressure.Value(Units.Pressure.Unit.bar))) - SteamProp.EnthalpyLiquidSaturated(110))

    For Each objDeaerator In Deaerators
     If objDeaerator.IsValid = False Then
      Return Decimal.MaxValue
     End If

     ' A MaxValue consumption becomes zero, and Math.Max below also clamps negative values to
     ' zero.
     dblDeaeratorMainSteamConsumption = DeaeratorTotalSteamUsed(objDeaerator, IsProposed).Value(Units.SteamProduction.Unit.MetricTonPerHour)
     If dblDeaeratorMainSteamConsumption = Decimal.MaxValue Then
      dblDeaeratorMainSteamConsumption = 0
     End If

     dblPreheatedWater += Math.Max(Decimal.Zero, dblDeaeratorMainSteamConsumption) * dblProcessSteamEnergy
    Next

    ' Steam heat from the boilers minus the heat carried by deaerator steam.
    Dim saturatedSteamToProcess As Decimal = flueGasInletMassFlow - dblPreheatedWater

    ' With zero total fuel energy no percentage can be formed. In that case a kW difference is
    ' returned instead, based on the feedwater final temperature, and it is not cached.
    If dblFuelEnergy.Equals(Decimal.Zero) Then
     Dim outlets As Decimal = BoilerFeedWaterFinalTemp(objBoiler, IsProposed, Decimal.MinusOne).Value(Units.Temperature.Unit.Celsius)
     ' If the outlet temperature, operating pressure or blowdown loss fails the check, the
     ' sentinel is returned.
     If Not AreValidNumbers(outlets, objBoiler.OperatingPressure.Value, dblBlowdownEnergyLost) Then
      Return Decimal.MaxValue
     End If

     Return saturatedSteamToProcess * 1000 / 3600 * (SteamProp.EnthalpyGasSaturated(SteamProp.SaturationTemperature(objBoiler.OperatingPressure.Value(Units.Pressure.Unit.bar))) - SteamProp.EnthalpyLiquidSaturated(outlets)) - dblBlowdownEnergyLost - dblTotalSteamToProcess
    Else
     ' Net useful heat as a percentage of fuel heat. Example: (4,000 − 100 − 900) / 5,000 × 100 =
     ' 60.
     dblBoilerRoomEfficiency = (saturatedSteamToProcess - dblBlowdownEnergyLost - dblTotalSteamToProcess) / dblFuelEnergy * 100

     ' save value for future call
     marrDecimalCache.SetValue(NameOf(RoomFuelToProcessSteamEfficiency), IsProposed.ToString, arrIDNumber, dblBoilerRoomEfficiency)
     Return dblBoilerRoomEfficiency
    End If
   Catch ex As Exception
    Call ExceptionAppend(ex)
    Return Decimal.MaxValue
   End Try
  End Function


  ''' <summary>
  ''' Returns the net steam to process in t/h together with a flow-weighted mean enthalpy. The two
  ''' values are cached under separate names with the same key, and both must be non-zero for the
  ''' cache to be used.
  ''' </summary>
  Public Function TotalSteamToProcess(ByVal IsProposed As Boolean) As Units.SteamProduction
   Try
    Dim cnst_Primary_Process_Steam_Consumption As Decimal
    Dim arrIDNumber As Integer = GetHashCode(False) Xor mobjController.GeneralInformations.GetHashCode
    Dim datas As Decimal = Decimal.MaxValue
    Dim Enthalpie As Decimal = Decimal.MaxValue
    Dim usage As Decimal
    Dim currentFuel As FuelProperties

    arrIDNumber = arrIDNumber Xor mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)
    datas = Me.marrDecimalCache.GetValue(NameOf(TotalSteamToProcess), IsProposed.ToString, arrIDNumber)
    Enthalpie = Me.marrDecimalCache.GetValue("TotalSteamToProcessEnthalpie", IsProposed.ToString, arrIDNumber)

    ' If either cached value is zero, both values are recomputed.
    If Not datas = Decimal.Zero And Not Enthalpie = Decimal.Zero Then
     Return New Units.SteamProduction(datas, Enthalpie, Units.SteamProduction.Unit.MetricTonPerHour)
    End If

    If marrBoilers.Count <= 0 Then
     Return New Units.SteamProduction(Decimal.MaxValue)
    End If

    Dim objBoiler As Boiler
    Dim totalsteam As Decimal
    Dim totalEnthalpie As Decimal
    Dim SteamProduced As Decimal
    Dim totalDeaeratorMainSteamConsumption As Decimal
    For Each objBoiler In marrBoilers
     If objBoiler.IsValid() = False Then
      Return New Units.SteamProduction(Decimal.MaxValue)
     End If

     ' Each boiler's production enthalpy is evaluated at its own feedwater final temperature, so
     ' every boiler's weight in the mean reflects its own feedwater.
     Dim boilerFeed As Units.Temperature = mobjController.CalculateBoilerFeedwaterFinalTemperature(objBoiler, IsProposed)

     ' The proposed case uses the SteamProduced property. The base case uses the mdblSteamProduced
     ' field and rescales the steam-user flow by field/property. Example: users 10 t/h, property
     ' 20, field 16 gives 10 / 20 × 16 = 8 t/h.
     If IsProposed Then
      SteamProduced = objBoiler.SteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour)

      totalsteam += SteamProduced
      totalEnthalpie += objBoiler.SteamProductionEnthalpy(boilerFeed) * SteamProduced


      cnst_Primary_Process_Steam_Consumption += BoilerSteamtoSteamUsers(objBoiler, IsProposed).Value(Units.SteamProduction.Unit.MetricTonPerHour)
     Else
      totalsteam += objBoiler.mdblSteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour)
      totalEnthalpie += objBoiler.SteamProductionEnthalpy(boilerFeed) * objBoiler.mdblSteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour)
      ' The product guards the division by the property. When either the property or the field is
      ' zero, that boiler contributes no steam-user consumption.
      If IsValidDenominator(objBoiler.SteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour) * objBoiler.mdblSteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour)) Then
       cnst_Primary_Process_Steam_Consumption += BoilerSteamtoSteamUsers(objBoiler, IsProposed).Value(Units.SteamProduction.Unit.MetricTonPerHour) / objBoiler.SteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour) * objBoiler.mdblSteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour)
      End If
     End If
    Next


    If IsProposed Then
     objBoiler = mobjController.Project.ProposedBoilerroom.Boilers.Find(mobjController.Project.PrimaryBoilerName)

     If objBoiler Is Nothing Then
      For Each boiler As IBoiler In mobjController.Project.ProposedBoilerroom.Boilers
       objBoiler = boiler
       Exit For
      Next
     End If
    Else
     objBoiler = mobjController.Project.BaseBoilerroom.Boilers.Find(mobjController.Project.PrimaryBoilerName)


     If objBoiler Is Nothing Then
      For Each boiler As IBoiler In mobjController.Project.BaseBoilerroom.Boilers
       objBoiler = boiler
       Exit For
      Next
     End If
    End If

    ' If the project's room for this case has no boilers at all, the sentinel is returned.
    If objBoiler Is Nothing Then
     Return New Units.SteamProduction(Decimal.MaxValue)
    End If


    For Each Deaerator As IDeaerator In marrDeaerators
     If Deaerator.IsValid() = False Then
      Return New Units.SteamProduction(Decimal.MaxValue)
     End If

     ' Deaerator utility steam is added to the flow and to the enthalpy weighting. A MaxValue
     ' becomes zero and negative values count as zero.
     Dim tmp As Decimal = DeaeratorUtilitySteamUsed(Deaerator, IsProposed).Value(Units.SteamProduction.Unit.MetricTonPerHour)

     If tmp = Decimal.MaxValue Then
      tmp = Decimal.Zero
     End If
     totalDeaeratorMainSteamConsumption += Math.Max(Decimal.Zero, tmp)
     totalEnthalpie += Deaerator.SteamEnthalpie * Math.Max(Decimal.Zero, tmp)
    Next


    ' Net steam to process in t/h: boiler production minus deaerator utility steam minus
    ' steam-user consumption.
    usage = totalsteam - totalDeaeratorMainSteamConsumption - cnst_Primary_Process_Steam_Consumption

    ' The enthalpy sum is divided by boiler plus deaerator flow to give the mean. When that total
    ' is not positive, a fixed fallback value is used instead.
    If totalsteam + totalDeaeratorMainSteamConsumption > Decimal.Zero Then
     totalEnthalpie = totalEnthalpie / (totalsteam + totalDeaeratorMainSteamConsumption)
    Else
     totalEnthalpie = 2257
    End If

    datas = usage
    marrDecimalCache.SetValue(NameOf(TotalSteamToProcess), IsProposed.ToString, arrIDNumber, datas)
    marrDecimalCache.SetValue("TotalSteamToProcessEnthalpie", IsProposed.ToString, arrIDNumber, totalEnthalpie)
    Return New Units.SteamProduction(datas, totalEnthalpie, Units.SteamProduction.Unit.MetricTonPerHour)
   Catch ex As Exception
    Call ExceptionAppend(ex)
    Return New Units.SteamProduction(Decimal.MaxValue)
   End Try
  End Function

  ''' <summary>
  ''' Computes the primary boiler's steam cost per metric ton multiplied by its operating hours. It
  ''' is cached with the same key scheme and the same zero-means-miss rule as the other
  ''' calculations.
  ''' </summary>
  Private Function PrimaryBoilerSteamToProcessCost(ByVal IsProposed As Boolean) As Decimal
   Try
    Dim arrIDNumber As Integer = GetHashCode(False) Xor mobjController.GeneralInformations.GetHashCode
    Dim datas As Decimal = Decimal.MaxValue


    arrIDNumber = arrIDNumber Xor mobjController.HeatRecoveryTunnel.GetHeatRecoveryModelHashCode(IsProposed)
    datas = Me.marrDecimalCache.GetValue(NameOf(PrimaryBoilerSteamToProcessCost), IsProposed.ToString, arrIDNumber)
    If datas <> Decimal.Zero Then
     Return datas
    End If

    Dim mainBoiler As IBoiler = New Boiler()

    Dim cnst_BoilerSteamProduction As Decimal = 0
    Dim cnst_Primary_Process_Steam_Consumption As Decimal = 0
    Dim cnst_Total_Steam_Consumption As Decimal = 0
    Dim cnst_Deaerator_Steam_Consumption As Decimal = 0
    Dim cnst_Primary_Deaerator_Steam_Consumption As Decimal = 0

    If marrBoilers.Count <= 0 Then
     Return Decimal.MaxValue
    End If

    For Each objBoiler As Boiler In marrBoilers
     If objBoiler.IsValid() = False Then
      Return Decimal.MaxValue
     End If

     ' This sum is the total steam produced by all boilers and serves as the denominator for the
     ' primary boiler's share.
     cnst_Total_Steam_Consumption += objBoiler.SteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour)
     cnst_Primary_Process_Steam_Consumption += BoilerSteamtoSteamUsers(objBoiler, IsProposed).Value(Units.SteamProduction.Unit.MetricTonPerHour)
    Next

    If IsProposed Then
     mainBoiler = mobjController.Project.ProposedBoilerroom.Boilers.Find(mobjController.Project.PrimaryBoilerName)
     If mainBoiler Is Nothing Then
      For Each boiler As IBoiler In mobjController.Project.ProposedBoilerroom.Boilers
       mainBoiler = boiler
       Exit For
      Next
     End If
    Else
     mainBoiler = mobjController.Project.BaseBoilerroom.Boilers.Find(mobjController.Project.PrimaryBoilerName)
     If mainBoiler Is Nothing Then
      For Each boiler As IBoiler In mobjController.Project.BaseBoilerroom.Boilers
       mainBoiler = boiler
       Exit For
      Next
     End If
    End If

    If mainBoiler Is Nothing Then
     Return Decimal.MaxValue
    End If

    cnst_BoilerSteamProduction = mainBoiler.SteamProduced.Value(Units.SteamProduction.Unit.MetricTonPerHour)

    cnst_Deaerator_Steam_Consumption = DeaeratorUtilitySteamUsed(IsProposed).Value(Units.SteamProduction.Unit.MetricTonPerHour)
    If IsValidDenominator(cnst_Total_Steam_Consumption) Then
     ' Deaerator utility steam is split in proportion to the primary boiler's share of production.
     ' Example: 5 t/h × (20 / 50) = 2 t/h.
     cnst_Primary_Deaerator_Steam_Consumption = cnst_Deaerator_Steam_Consumption * (cnst_BoilerSteamProduction / cnst_Total_Steam_Consumption)
    Else
     ' Zero total production returns the sentinel instead of dividing by zero.
     Return Decimal.MaxValue
    End If


    datas = PrimaryBoilerSteamCost(IsProposed).Value(Units.MassCost.Unit.DollarPerMetricTon)
    ' Converts the cost per ton into a figure scaled by the primary boiler's operating hours; this
    ' product is what gets cached.
    datas = datas * mainBoiler.OperatingHours

    marrDecimalCache.SetValue(NameOf(PrimaryBoilerSteamToProcessCost), IsProposed.ToString, arrIDNumber, datas)
    Return datas

   Catch ex As Exception
    Call ExceptionAppend(ex)
    Return Decimal.MaxValue
   End Try
  End Function


  ''' <summary>
  ''' Get all the names of the heat recovery stream in this room
  ''' </summary>
  ''' <returns> a List(Of String)</returns>
  ''' <remarks> does not return the actual equipment object, we need to call the heat recovery tunnel function</remarks>
  Public Function GetHeatRecoveryStreamNames() As List(Of String)
   ' The list starts with the heat recovery tunnel's feedwater stream names for this room's case.
   ' Blowdown, economizer and flash condenser stream names are then appended, and each Contains
   ' check keeps names unique.
   GetHeatRecoveryStreamNames = New List(Of String)

   GetHeatRecoveryStreamNames.AddRange(mobjController.HeatRecoveryTunnel.GenerateFeedwaterStreamNames(mobjController.IsModelProposed(Me)))


   For Each objBlowdown As Blowdown_System.IBlowdown In marrBlowdowns
    ' A blowdown's flash stream is listed only when it goes to other heat recovery or to the
    ' deaerator. Its liquid stream is always listed.
    If objBlowdown.FlashUtilisation = enumFlashUtilisation.OtherHeatRecovery Or objBlowdown.FlashUtilisation = enumFlashUtilisation.SentToDeaerator Then
     If Not GetHeatRecoveryStreamNames.Contains(objBlowdown.BlowdownFlash.StreamName) Then
      GetHeatRecoveryStreamNames.Add(objBlowdown.BlowdownFlash.StreamName)
     End If
    End If

    If Not GetHeatRecoveryStreamNames.Contains(objBlowdown.BlowdownLiquid.StreamName) Then
     GetHeatRecoveryStreamNames.Add(objBlowdown.BlowdownLiquid.StreamName)
    End If
   Next

   For Each objEconomizer As Economizer_System.IEconomizer In marrEconomizers
    If Not GetHeatRecoveryStreamNames.Contains(objEconomizer.StreamName) Then
     GetHeatRecoveryStreamNames.Add(objEconomizer.StreamName)
    End If
   Next


   For Each objFlashCondenser As FlashCondenser_System.IFlashCondenser In marrFlashCondensers
    If Not GetHeatRecoveryStreamNames.Contains(objFlashCondenser.StreamName) Then
     GetHeatRecoveryStreamNames.Add(objFlashCondenser.StreamName)
    End If
   Next
  End Function


  Public Overrides Function Clone() As Object
   ' Delegates to the copying constructor of Boilerroom with True as the second argument.
   Return New Boilerroom(Me, True)
  End Function


#Region "names"

  Private Sub InitializeFuelCost()
   ' ReDim with upper bound 8 gives nine elements, indices 0 to 8, each set to 1.
   ReDim mdblFuelCost(8)
   For i As Integer = 0 To 8
    mdblFuelCost(i) = 1
   Next
  End Sub

  Private Sub InitializeNamelist()
   ' Creates one empty list for every slot from 0 up to the FLASHCONDENSER value, so that any
   ' equipment type can index its slot directly.
   arrNames = New List(Of IList(Of String))()

   ' The flash condensers' slot is the highest, 18.
   For intSlot As Integer = 0 To BaseFramework.BaseEquipmentType.FLASHCONDENSER
    arrNames.Add(New List(Of String))
   Next


  End Sub

  ''' <summary>
  ''' update all the names of the collections
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub UpdateNames()
   ' Resetting first discards all old lists. Each call below then replaces one slot with that
   ' collection's NameList. FEEDWATER has no case in UpdateCollectionNames, so its slot stays as
   ' the empty list created by the reset.
   InitializeNamelist()
   UpdateCollectionNames(BaseFramework.BaseEquipmentType.BOILER)
   UpdateCollectionNames(BaseFramework.BaseEquipmentType.BLOWDOWN)
   UpdateCollectionNames(BaseFramework.BaseEquipmentType.FLASHCONDENSER)
   UpdateCollectionNames(BaseFramework.BaseEquipmentType.DEAERATOR)
   UpdateCollectionNames(BaseFramework.BaseEquipmentType.ECONOMIZER)
   UpdateCollectionNames(BaseFramework.BaseEquipmentType.FEEDWATER)
   UpdateCollectionNames(BaseFramework.BaseEquipmentType.WATERHEATER)
  End Sub

  ''' <summary>
  ''' update all linked reference to equipment in this room when a name (ref) changes
  ''' Method should be automatically called in CollectionNamesChanged situation
  ''' </summary>
  ''' <param name="OldName"></param>
  ''' <param name="NewName"></param>
  ''' <remarks>WIP: needs to be complete (see CollectionNamesChanged event for links to components of other rooms)</remarks>
  Public Sub ReferenceRenamed(ByVal OldName As String, ByVal NewName As String)
   marrBoilers.ReferenceRenamed(OldName, NewName)
   marrBlowdowns.ReferenceRenamed(OldName, NewName)
   Call marrDeaerators.ReferenceRenamed(OldName, NewName)
   marrEconomizers.ReferenceRenamed(OldName, NewName)
   marrFlashCondensers.ReferenceRenamed(OldName, NewName)
  End Sub

  ''' <summary>
  ''' Update the collection names with updated data
  ''' </summary>
  ''' <param name="index">type of collection</param>
  ''' <remarks></remarks>
  Private Sub UpdateCollectionNames(ByVal index As BaseFramework.BaseEquipmentType)
   ' Builds the slot list on demand when this method runs before UpdateNames has ever been called.
   If arrNames Is Nothing Then InitializeNamelist()

   Select Case index
    Case BaseFramework.BaseEquipmentType.BOILER
     arrNames(index) = marrBoilers.NameList
    Case BaseFramework.BaseEquipmentType.BLOWDOWN
     arrNames(index) = marrBlowdowns.NameList
    Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
     arrNames(index) = marrFlashCondensers.NameList
    Case BaseFramework.BaseEquipmentType.DEAERATOR
     arrNames(index) = marrDeaerators.NameList
    Case BaseFramework.BaseEquipmentType.ECONOMIZER
     arrNames(index) = marrEconomizers.NameList
    Case BaseFramework.BaseEquipmentType.WATERHEATER
     ' Water heaters are stored at WATER_HEATER_INDEX rather than at the slot given by their enum
     ' value.
     arrNames(WATER_HEATER_INDEX) = marrWaterHeaters.NameList
    Case BaseFramework.BaseEquipmentType.NONE
     ' NONE triggers a full rebuild. UpdateNames calls back here only with specific types and
     ' never with NONE, so the recursion stops after one level.
     UpdateNames()
   End Select
  End Sub

#End Region


 End Class
End Namespace
