' Holds one boiler room's equipment: boilers, blowdowns, deaerators, economizers, flash condensers
' and water heaters, plus its allowed fuel names and fuel cost array. Each typed collection setter
' calls UpdateCollectionNames, so arrNames follows the collections. IsValidName, RemoveName and
' Rename read arrNames to keep equipment names unique. The deaerator methods call
' DeaeratorTotalSteamUsed and DeaeratorRecoveredSteam for each deaerator and combine the results
' into one SteamProduction with a mass-weighted enthalpy. They return Decimal.MaxValue as the
' invalid marker on empty, invalid or failing input. DeaeratorRecoveredEnergy keeps its sum in
' marrDecimalCache, keyed by the room's GetHashCode(False).
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Economizer_System
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.Boiler_Room.WaterHeater_System
Imports GalviNor.Integration.Framework.HeatRecoveryTunnel_System

Imports GalviNor.Util
Imports GalviNor.Util.IntegrationConstants.PlantApproachConstants
Imports GalviNor.Combustion


Imports AirSteam
Imports GalviNor.Units

Namespace Boiler_Room.Boilerroom_System

    <Serializable()> Partial Public Class Boilerroom : Inherits BaseEquipmentRoom : Implements IEquatable(Of Boilerroom)

        'table of properties
        Shared SteamProp As New SteamProperties
        ''' <summary>
        ''' Shared, so one SteamProperties and one AirProperties table serve every Boilerroom
        ''' instance.
        ''' </summary>
        Shared AirProp As New AirProperties
        ''' <summary>
        ''' Temperature in degrees C, per the unit note; public and shared, so it is one value for
        ''' all rooms.
        ''' </summary>
        Public Shared ReadOnly ACIDDEWPOINT As Decimal = 140 'C
        ''' <summary>
        ''' Upper limit for boiler feedwater temperature in degrees C, per the unit note.
        ''' </summary>
        Private Shared ReadOnly CONST_MAXBFWTEMPERATURE As Decimal = 130 '(C)

#Region "Variable defintiion "

        ''' <summary>
        ''' Controller of the room, set by the controller that owns it; not saved with the room.
        ''' </summary>
        <NonSerialized()> Friend mobjController As BoilerRoomController

        ''' <summary>
        ''' The six collection fields are set to empty lists by the main constructor and copied by
        ''' the copy constructor, so they are Nothing only if a setter assigns Nothing.
        ''' </summary>
        Private marrBlowdowns As Blowdowns
        Private marrBoilers As Boilers
        Private marrWaterHeaters As WaterHeaters
        Private marrFlashCondensers As FlashCondensers
        Private marrDeaerators As Deaerators
        Private marrEconomizers As Economizers

        Private mdblEnergyExchangedInStdEcono As HeatLoad

        'this used to call calculation just once
        Private mboolCalcul As Boolean 'initally false;

        ''' <summary>
        ''' One name list per equipment collection. It stays Nothing until built: IsValidName builds
        ''' it on first use, and RemoveName does nothing while it is Nothing.
        ''' </summary>
        Private arrNames As List(Of IList(Of String))

        ''' <summary>
        ''' The copy constructor gives the copy this same List object, so a change to one room's
        ''' allowed fuels shows in the other.
        ''' </summary>
        Private menumAllowedFuelTypes As New List(Of String)
        ''' <summary>
        ''' New Decimal(7) allocates eight entries, indices 0 to 7; the copy constructor shares this
        ''' array by reference.
        ''' </summary>
        Private mdblFuelCost As Decimal() = New Decimal(7) {}
        Private Const MAX_FUEL_TYPES As Integer = 9

        Private Const WATER_HEATER_INDEX As Integer = 6

        ''' <summary>
        ''' Created again by every constructor, so a copied room starts with an empty cache;
        ''' DeaeratorRecoveredEnergy reads and writes it.
        ''' </summary>
        Public marrDecimalCache As CachedValue(Of Decimal) = Nothing
        Private marrFuelEfficiencyresults As CachedValue(Of FuelEfficiencyResults) = Nothing
        Protected intFuelPropertiesCalculationCount As Integer = 0

        Private Const STR_HOT_UTILITY As Integer = 1101
        Private Const STR_BOILERROOM As Integer = 1425
        Private Const STR_BOILERROOM_NO_BOILER_RECEIVING_HEATLOAD As Integer = 1426

        Private Const STR_DEAERATOR_TEMP_TOO_LOW As Integer = 1523

#End Region

#Region "Properties"

        ''' <summary>
        ''' As with the other typed collection setters, assigning here refreshes that type's names
        ''' through UpdateCollectionNames, so IsValidName sees the new collection.
        ''' </summary>
        <Xml.Serialization.XmlElement("Blowdowns")> _
        Public Property Blowdowns() _
        As Blowdowns
            Get
                Return marrBlowdowns
            End Get
            Set(ByVal Value As Blowdowns)
                marrBlowdowns = Value
                UpdateCollectionNames(BaseEquipmentType.BLOWDOWN)
            End Set
        End Property

        <System.Xml.Serialization.XmlElement("Boilers")> _
         Public Property Boilers() _
         As Boilers
            Get
                Return marrBoilers
            End Get
            Set(ByVal Value As Boilers)
                marrBoilers = Value
                UpdateCollectionNames(BaseEquipmentType.BOILER)
            End Set
        End Property

        <Xml.Serialization.XmlElement("FlashCondensers")> _
        Public Property FlashCondensers() As FlashCondensers
            Get
                Return marrFlashCondensers
            End Get
            Set(ByVal Value As FlashCondensers)
                marrFlashCondensers = Value
                UpdateCollectionNames(BaseEquipmentType.FLASHCONDENSER)
            End Set
        End Property


        ''' <summary>
        ''' Serialized with XmlArrayItem, so each entry is written as a Deaerator item; Blowdowns,
        ''' Boilers, FlashCondensers and WaterHeaters use XmlElement instead.
        ''' </summary>
        <Xml.Serialization.XmlArrayItem(Type:=GetType(Deaerator))> _
        Public Property Deaerators() _
        As Deaerators
            Get
                Return marrDeaerators
            End Get
            Set(ByVal Value As Deaerators)
                marrDeaerators = Value
                UpdateCollectionNames(BaseEquipmentType.DEAERATOR)
            End Set
        End Property

        <Xml.Serialization.XmlArrayItem(Type:=GetType(Economizer))> _
        Public Property Economizers() _
       As Economizers
            Get
                Return marrEconomizers
            End Get
            Set(ByVal Value As Economizers)
                marrEconomizers = Value
                UpdateCollectionNames(BaseEquipmentType.ECONOMIZER)
            End Set
        End Property


        <Xml.Serialization.XmlElement("WaterHeaters")> _
         Public Property WaterHeaters() _
         As WaterHeaters
            Get
                Return marrWaterHeaters
            End Get
            Set(ByVal Value As WaterHeaters)
                marrWaterHeaters = Value
                UpdateCollectionNames(BaseEquipmentType.WATERHEATER)
            End Set
        End Property


        Public Property AllowedFuelTypes() As List(Of String)
            Get
                Return menumAllowedFuelTypes
            End Get
            Set(ByVal Value As List(Of String))
                menumAllowedFuelTypes = Value
            End Set
        End Property

        Public Property FuelCost() As Decimal()
            Get
                Return mdblFuelCost
            End Get
            Set(ByVal Value As Decimal())
                mdblFuelCost = Value
            End Set
        End Property

        ''' <summary>
        ''' Gives generic access to a collection by equipment type. Any type not listed gets a new
        ''' empty BaseEquipmentList that is not stored in the room. The setter ignores unlisted
        ''' types and, unlike the typed setters, does not refresh the name lists.
        ''' </summary>
        Public Property Lists(ByVal EquipmentType As BaseEquipmentType) As BaseEquipmentList
            Get
                Select Case EquipmentType
                    Case BaseEquipmentType.BOILER
                        Return marrBoilers
                    Case BaseEquipmentType.BLOWDOWN
                        Return marrBlowdowns
                    Case BaseEquipmentType.DEAERATOR
                        Return marrDeaerators
                    Case BaseEquipmentType.ECONOMIZER
                        Return marrEconomizers
                    Case BaseEquipmentType.FLASHCONDENSER
                        Return marrFlashCondensers
                    Case BaseEquipmentType.WATERHEATER
                        Return marrWaterHeaters
                End Select
                ' Reached for BOILERROOM, NONE or any other type that has no collection here.
                Return New BaseEquipmentList
            End Get

            Set(ByVal Value As BaseEquipmentList)

                Select Case EquipmentType
                    Case BaseEquipmentType.BOILER
                        marrBoilers = Value
                    Case BaseEquipmentType.BLOWDOWN
                        marrBlowdowns = Value
                    Case BaseEquipmentType.DEAERATOR
                        marrDeaerators = Value
                    Case BaseEquipmentType.ECONOMIZER
                        marrEconomizers = Value
                    Case BaseEquipmentType.FLASHCONDENSER
                        marrFlashCondensers = Value
                    Case BaseEquipmentType.WATERHEATER
                        marrWaterHeaters = Value
                End Select

            End Set
        End Property

        ''' <summary>
        ''' Counts equipment as the sum of the non-null collections plus the feedwater stream names
        ''' of the controller's heat recovery tunnel. It needs mobjController set, since that
        ''' reference is not checked for Nothing.
        ''' </summary>
        ReadOnly Property EquipmentTotalCount() As Integer
            Get
                Dim total As Integer = 0
                If marrBlowdowns IsNot Nothing Then total += marrBlowdowns.Count

                If marrBoilers IsNot Nothing Then total += marrBoilers.Count

                If marrDeaerators IsNot Nothing Then total += marrDeaerators.Count

                If marrEconomizers IsNot Nothing Then total += marrEconomizers.Count

                ' The tunnel's names depend on whether the controller treats this room as the
                ' proposed model, so the count can differ between the existing and proposed rooms.
                total += mobjController.HeatRecoveryTunnel.GenerateFeedwaterStreamNames(mobjController.IsModelProposed(Me)).Count

                If marrFlashCondensers IsNot Nothing Then total += marrFlashCondensers.Count

                If marrWaterHeaters IsNot Nothing Then total += marrWaterHeaters.Count

                Return total

            End Get
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' The parameterless constructor leaves the controller Nothing; it must be set before
        ''' EquipmentTotalCount is read.
        ''' </summary>
        Public Sub New()
            Me.New("", Nothing)
        End Sub

        Public Sub New(ByVal Controller As BoilerRoomController)
            Me.New("", Controller)
        End Sub

        Public Sub New(ByVal Name As String, ByVal Controller As BoilerRoomController)
            ' Without an explicit list, every name from Fuel.Fuels.GenerateFuelNameList becomes an
            ' allowed fuel.
            Me.New(Name, CType(Fuel.Fuels.GenerateFuelNameList(), List(Of String)), Controller)
        End Sub

        ''' <summary>
        ''' Main constructor: creates both caches and six empty collections, stores the fuel list
        ''' and controller, then calls InitializeFuelCost and UpdateNames, once all six lists exist.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal AllowedFuels As List(Of String), ByVal Controller As BoilerRoomController)
            MyBase.New(Name)
            EquipmentType = BaseEquipmentType.BOILERROOM
            marrDecimalCache = New CachedValue(Of Decimal)()
            marrFuelEfficiencyresults = New CachedValue(Of FuelEfficiencyResults)()

            marrBlowdowns = New Blowdowns
            marrBoilers = New Boilers
            marrFlashCondensers = New FlashCondensers
            marrDeaerators = New Deaerators
            marrEconomizers = New Economizers
            marrWaterHeaters = New WaterHeaters

            menumAllowedFuelTypes = AllowedFuels
            mobjController = Controller
            InitializeFuelCost()
            UpdateNames()
        End Sub

        ''' <summary>
        ''' Copy constructor. The collections are rebuilt through their own copy constructors,
        ''' passing CopyReferences on. The controller, allowed fuel list and fuel cost array are
        ''' shared with the source. UpdateNames is not called, so arrNames stays Nothing until
        ''' IsValidName builds it.
        ''' </summary>
        Public Sub New(ByVal BoilerRoom As Boilerroom, Optional ByVal CopyReferences As Boolean = True)
            MyBase.new(BoilerRoom.Name)
            EquipmentType = BaseEquipmentType.BOILERROOM

            marrDecimalCache = New CachedValue(Of Decimal)()
            marrFuelEfficiencyresults = New CachedValue(Of FuelEfficiencyResults)()

            mobjController = BoilerRoom.mobjController

            marrBlowdowns = New Blowdowns(BoilerRoom.Blowdowns, CopyReferences)
            marrBoilers = New Boilers(BoilerRoom.Boilers, CopyReferences)
            marrFlashCondensers = New FlashCondensers(BoilerRoom.FlashCondensers, CopyReferences)
            marrDeaerators = New Deaerators(BoilerRoom.Deaerators, CopyReferences)
            marrEconomizers = New Economizers(BoilerRoom.Economizers, CopyReferences)
            marrWaterHeaters = New WaterHeaters(BoilerRoom.WaterHeaters, CopyReferences)
            menumAllowedFuelTypes = BoilerRoom.AllowedFuelTypes
            mdblFuelCost = BoilerRoom.FuelCost
        End Sub

#End Region

        ''' <summary>
        ''' Removes Name from every name list that holds it. List.Remove drops only the first match
        ''' in each list, so a name listed twice in one list leaves one copy behind.
        ''' </summary>
        Public Sub RemoveName(ByVal Name As String)
            If arrNames IsNot Nothing Then

                For Each list As List(Of String) In arrNames
                    If list.Contains(Name) Then
                        list.Remove(Name)
                    End If
                Next

            End If
        End Sub

        ''' <summary>
        ''' A name is valid only if no non-null name list contains it. The match is case-sensitive:
        ''' with "B1" in use, "B1" returns False and "b1" returns True.
        ''' </summary>
        Public Function IsValidName(ByVal Name As String) As Boolean
            If arrNames Is Nothing Then
                ' Builds the name lists on first use, passing NONE rather than a specific
                ' equipment type.
                UpdateCollectionNames(BaseEquipmentType.NONE)
            End If

            For Each list As List(Of String) In arrNames
                If list IsNot Nothing Then
                    If list.Contains(Name) Then Return False
                End If
            Next

            Return True
        End Function

        ''' <summary>
        ''' Only the collection for the given equipment type is renamed; for any other type nothing
        ''' is renamed, but the names are still refreshed twice.
        ''' </summary>
        Public Sub Rename(ByVal Name As String, ByVal NewName As String, ByVal EquipmentType As BaseEquipmentType)
            ' All name lists are refreshed first so they match the current equipment, and again
            ' after the rename so they hold NewName instead of Name. NewName is not checked here;
            ' callers check it with IsValidName.
            UpdateNames()
            Dim BaseType As BaseEquipmentType = BaseEquipmentType.NONE

            Select Case EquipmentType

                Case EquipmentType.BOILER
                    marrBoilers.Rename(Name, NewName)
                Case EquipmentType.BLOWDOWN
                    marrBlowdowns.Rename(Name, NewName)
                Case EquipmentType.FLASHCONDENSER
                    marrFlashCondensers.Rename(Name, NewName)
                Case EquipmentType.DEAERATOR
                    marrDeaerators.Rename(Name, NewName)
                Case EquipmentType.ECONOMIZER
                    marrEconomizers.Rename(Name, NewName)
                Case EquipmentType.WATERHEATER
                    marrWaterHeaters.Rename(Name, NewName)
            End Select
            UpdateNames()

        End Sub

        ''' <summary>
        ''' Builds a multi-line dump: the room name, then a header for each collection followed by
        ''' each item's ToString on its own line. Every collection must be non-null, or For Each
        ''' throws.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim tempStr As String
            tempStr = "[BoilerRoom]{Name=" & MyBase.Name & ","


            'Boilers
            tempStr = tempStr & vbNewLine & "Boilers:"
            For Each boiler As IBoiler In marrBoilers
                tempStr = tempStr & vbNewLine & boiler.ToString()
            Next

            tempStr = tempStr & vbNewLine & "Deaerators:"
            For Each item As IDeaerator In marrDeaerators
                tempStr = tempStr & vbNewLine & item.ToString()
            Next

            'Blowdowns
            tempStr = tempStr & vbNewLine & "Blowdowns:"
            For Each blowdown As IBlowdown In marrBlowdowns
                tempStr = tempStr & vbNewLine & blowdown.ToString()
            Next

            tempStr = tempStr & vbNewLine & "Economizers:"
            For Each item As IEconomizer In marrEconomizers
                tempStr = tempStr & vbNewLine & item.ToString()
            Next

            tempStr = tempStr & vbNewLine & "Flash Condensers:"
            For Each item As IFlashCondenser In marrFlashCondensers
                tempStr = tempStr & vbNewLine & item.ToString()
            Next

            tempStr = tempStr & vbNewLine & "WaterHeaters:"
            For Each waterheater As IWaterHeater In marrWaterHeaters
                tempStr = tempStr & vbNewLine & waterheater.ToString()
            Next

            Return tempStr
        End Function


#Region "Deaerator"
        ''' <summary>
        ''' Total steam used by all deaerators, in t/h, with their enthalpies averaged by mass. For
        ''' example, 2 t/h at 2700 and 3 t/h at 2750 give 5 t/h and (5400 + 8250) / 5 = 2730. No
        ''' deaerators, an invalid deaerator, an invalid number or an exception all return
        ''' Decimal.MaxValue.
        ''' </summary>
        Public Function TotalSteamUsedInDeaerators(ByVal IsProposed As Boolean) As SteamProduction

            Try

                Dim MassFlow As Decimal
                MassFlow = 0
                Dim TotalEnthalpie As Decimal
                TotalEnthalpie = 0

                ' An empty room gives the invalid marker rather than zero, so callers cannot take
                ' it for a real zero flow.
                If marrDeaerators.Count <= 0 Then Return New SteamProduction(Decimal.MaxValue)

                For Each theDeaerator As IDeaerator In marrDeaerators
                    If theDeaerator.IsValid = False Then Return New SteamProduction(Decimal.MaxValue)
                    Dim TotDeaeratorSteamUsed As Decimal = DeaeratorTotalSteamUsed(theDeaerator, IsProposed).Value(SteamProduction.Unit.MetricTonPerHour)
                    ' The check runs before the addition, so a MaxValue from
                    ' DeaeratorTotalSteamUsed aborts the total instead of overflowing MassFlow.
                    If UtilModule.AreValidNumbers(MassFlow, TotDeaeratorSteamUsed) = False Then Return New SteamProduction(Decimal.MaxValue)
                    MassFlow += TotDeaeratorSteamUsed
                    ' Enthalpy is summed as enthalpy times mass, so dividing by the total mass
                    ' below gives the mass-weighted average.
                    TotalEnthalpie += theDeaerator.SteamEnthalpie * TotDeaeratorSteamUsed
                Next

                If MassFlow > 0 Then
                    TotalEnthalpie /= MassFlow
                Else
                    ' With zero total mass there is nothing to weight by, so the enthalpy falls
                    ' back to 2257.
                    TotalEnthalpie = 2257
                End If

                Return New SteamProduction(MassFlow, TotalEnthalpie, SteamProduction.Unit.MetricTonPerHour)
            Catch exp As Exception
                ExceptionAppend(exp)
                Return New SteamProduction(Decimal.MaxValue)
            End Try

        End Function

        ''' <summary>
        ''' Utility steam for one deaerator equals total steam used minus steam it recovers, both
        ''' computed with ModifiedProduction and clamped at zero. For example, 4 t/h used and 1.5
        ''' t/h recovered give 2.5 t/h; 5 t/h recovered gives 0. The result carries the deaerator's
        ''' own SteamEnthalpie.
        ''' </summary>
        Public Function DeaeratorUtilitySteamUsed(ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean, ByVal ModifiedProduction As SteamProduction) As SteamProduction
            If Deaerator Is Nothing Then Return New SteamProduction(Decimal.MaxValue)
            If Deaerator.IsValid = False Then Return New SteamProduction(Decimal.MaxValue)

            Try

                Dim TotDeaeratorSteamUsed As SteamProduction = DeaeratorTotalSteamUsed(Deaerator, IsProposed, ModifiedProduction)
                Dim RecoveredSteam As Decimal = DeaeratorRecoveredSteam(Deaerator, ModifiedProduction).Value(SteamProduction.Unit.MetricTonPerHour)

                If UnitUtil.IsValidNumber(TotDeaeratorSteamUsed) And UtilModule.IsValidNumber(RecoveredSteam) Then
                    Dim ExportedMass As Decimal = TotDeaeratorSteamUsed.Value(SteamProduction.Unit.MetricTonPerHour) - RecoveredSteam
                    If UtilModule.IsValidNumber(ExportedMass) Then
                        ' More recovered steam than used would give a negative import, so the
                        ' result floors at zero.
                        If ExportedMass < 0 Then ExportedMass = 0
                        Return New SteamProduction(ExportedMass, Deaerator.SteamEnthalpie, SteamProduction.Unit.MetricTonPerHour)
                    Else
                        Return New SteamProduction(Decimal.MaxValue)
                    End If
                End If
                Return New SteamProduction(Decimal.MaxValue)
            Catch exp As Exception
                ExceptionAppend(exp)
                Return New SteamProduction(Decimal.MaxValue)
            End Try

        End Function
        ''' <summary>
        ''' Same calculation as the overload above, but the total is computed without a modified
        ''' production and recovery is computed with Nothing.
        ''' </summary>
        Public Function DeaeratorUtilitySteamUsed(ByVal Deaerator As IDeaerator, ByVal IsProposed As Boolean) As SteamProduction
            If Deaerator Is Nothing Then Return New SteamProduction(Decimal.MaxValue)
            If Deaerator.IsValid = False Then Return New SteamProduction(Decimal.MaxValue)

            Try

                Dim TotDeaeratorSteamUsed As SteamProduction = DeaeratorTotalSteamUsed(Deaerator, IsProposed)
                Dim RecoveredSteam As Decimal = DeaeratorRecoveredSteam(Deaerator, Nothing).Value(SteamProduction.Unit.MetricTonPerHour)

                If UnitUtil.IsValidNumber(TotDeaeratorSteamUsed) And UtilModule.IsValidNumber(RecoveredSteam) Then
                    Dim ExportedMass As Decimal = TotDeaeratorSteamUsed.Value(SteamProduction.Unit.MetricTonPerHour) - RecoveredSteam

                    If UtilModule.IsValidNumber(ExportedMass) Then
                        If ExportedMass < 0 Then ExportedMass = 0
                        Return New SteamProduction(ExportedMass, Deaerator.SteamEnthalpie, SteamProduction.Unit.MetricTonPerHour)
                    Else
                        Return New SteamProduction(Decimal.MaxValue)
                    End If
                End If
                Return New SteamProduction(Decimal.MaxValue)

            Catch exp As Exception
                ExceptionAppend(exp)
                Return New SteamProduction(Decimal.MaxValue)
            End Try

        End Function

        ''' <summary>
        ''' Sums each deaerator's utility steam in t/h and weights their enthalpies by mass, as in
        ''' TotalSteamUsedInDeaerators. An empty room, an invalid deaerator or an invalid
        ''' per-deaerator result returns Decimal.MaxValue.
        ''' </summary>
        Public Function DeaeratorUtilitySteamUsed(ByVal IsProposed As Boolean) As SteamProduction
            Try


                Dim MassFlow As Decimal
                MassFlow = 0
                Dim TotalEnthalpie As Decimal
                TotalEnthalpie = 0

                If marrDeaerators.Count <= 0 Then Return New SteamProduction(Decimal.MaxValue)

                For Each theDeaerator As IDeaerator In marrDeaerators
                    If theDeaerator.IsValid = False Then Return New SteamProduction(Decimal.MaxValue)
                    ' If the running sum is no longer a valid number, it restarts at zero before
                    ' this deaerator is added.
                    If UtilModule.IsValidNumber(MassFlow) = False Then MassFlow = 0

                    Dim TotDeaeratorSteamUsed As SteamProduction = DeaeratorUtilitySteamUsed(theDeaerator, IsProposed)
                    If UnitUtil.IsValidNumber(TotDeaeratorSteamUsed) Then

                        ' A negative per-deaerator value is counted as zero t/h.
                        If TotDeaeratorSteamUsed.Value(SteamProduction.Unit.MetricTonPerHour) < 0 Then TotDeaeratorSteamUsed = New SteamProduction(Decimal.Zero, 2257, SteamProduction.Unit.MetricTonPerHour)
                        MassFlow += TotDeaeratorSteamUsed.Value(SteamProduction.Unit.MetricTonPerHour)
                        TotalEnthalpie += theDeaerator.SteamEnthalpie * TotDeaeratorSteamUsed.Value(SteamProduction.Unit.MetricTonPerHour)

                    Else
                        Return New SteamProduction(Decimal.MaxValue)
                    End If
                Next

                If MassFlow > 0 Then
                    TotalEnthalpie /= MassFlow
                Else
                    ' With zero total utility steam, the enthalpy falls back to 2257, as in the
                    ' total-steam method.
                    TotalEnthalpie = 2257
                End If

                Return New SteamProduction(MassFlow, TotalEnthalpie, SteamProduction.Unit.MetricTonPerHour)

            Catch exp As Exception
                ExceptionAppend(exp)
                Return New SteamProduction(Decimal.MaxValue)
            End Try
        End Function
#End Region


#Region "Deaeration"
        ''' <summary>
        ''' Total energy recovered by all deaerators, the sum of DeaeratorRecoveredEnergy(deaerator,
        ''' Nothing) over each one. A stored value is returned first if present; an invalid
        ''' deaerator, an invalid number or an exception returns Decimal.MaxValue, which is never
        ''' cached.
        ''' </summary>
        Public Function DeaeratorRecoveredEnergy() As Decimal
            Dim calculationResult As Decimal

            calculationResult = marrDecimalCache.GetValue("DeaeratorRecoveredEnergy", "BoilerRoom", GetHashCode(False))

            ' A cached zero cannot be told apart from a miss, so a total of zero is recomputed on
            ' every call.
            If calculationResult <> 0 Then
                Return calculationResult
            End If

            Dim recoveryEnergy As Decimal
            recoveryEnergy = 0
            Try

                For Each deaerator As IDeaerator In Deaerators
                    If deaerator.IsValid = False Then
                        Return Decimal.MaxValue
                    End If
                    Dim result As Decimal = DeaeratorRecoveredEnergy(deaerator, Nothing)
                    If UtilModule.AreValidNumbers(recoveryEnergy, result) = False Then
                        Return Decimal.MaxValue
                    End If
                    recoveryEnergy += result
                Next

                ' Stored under the room's current GetHashCode(False), so later calls reuse it for
                ' as long as that hash stays the same.
                marrDecimalCache.SetValue("DeaeratorRecoveredEnergy", "BoilerRoom", GetHashCode(False), recoveryEnergy)
                Return recoveryEnergy
            Catch exp As Exception
                ExceptionAppend(exp)
                Return Decimal.MaxValue
            End Try

        End Function

#End Region

    End Class

End Namespace
