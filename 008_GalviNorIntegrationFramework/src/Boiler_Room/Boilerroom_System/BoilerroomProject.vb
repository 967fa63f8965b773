' Holds a base and a proposed boiler room as one scenario, together with the name of the primary
' boiler, and balances that boiler's steam production between the two rooms.
' CalculateMainBoilerModifiedProduction sums the steam each other boiler and deaerator uses in
' each room. It then removes the base primary boiler's own loads from its production to get a
' fixed flow, and searches between that flow and the boiler's capacity for a production that
' covers the fixed flow plus the proposed loads that production causes. The proposed sums rely on
' the IsSpecialCase flag that ResetPrimaryBoilerName sets on the chosen proposed boiler. Rename
' keeps equipment names, references and the primary name in step across both rooms, and Dispose
' releases both rooms.
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace Boiler_Room.Boilerroom_System
    ''' <summary>
    ''' This class is used to hold to scenario of the boilerrooms
    ''' </summary>
    Public Class BoilerroomProject : Inherits BaseProject

        ''' <summary>
        ''' Starts as an empty string rather than Nothing, which GetHashCode depends on because it
        ''' calls GetHashCode on this field directly.
        ''' </summary>
        Private mstrPrimaryBoilerName As String = ""
        ''' <summary>
        ''' Cache of decimal results; in the code here it is only created, and ResetCache replaces
        ''' it.
        ''' </summary>
        Private mobjCachedValues As New BaseFramework.CachedValue(Of Decimal)
        ''' <summary>
        ''' Guards Dispose so the rooms are released at most once.
        ''' </summary>
        Private mboolDisposed As Boolean
#Region "Properties"

        ''' <summary>
        ''' Default property, so indexing the project selects a room: project(True) gives the
        ''' proposed room and project(False) the base room.
        ''' </summary>
        Default Public ReadOnly Property Room(ByVal IsProposed As Boolean) As Boilerroom
            Get
                If IsProposed Then
                    Return Me.ProposedRoom
                Else
                    Return Me.BaseRoom
                End If
            End Get
        End Property
        ''' <summary>
        ''' Casts the base-class room to Boilerroom; Nothing passes through, but a room of another
        ''' type makes CType throw InvalidCastException.
        ''' </summary>
        Public Property BaseBoilerroom() As Boilerroom
            Get
                Return CType(MyBase.BaseRoom, Boilerroom)
            End Get
            Set(value As Boilerroom)
                MyBase.BaseRoom = value
            End Set
        End Property
        ''' <summary>
        ''' Same cast for the proposed room, so both rooms must be Boilerroom instances for the
        ''' calculation and rename code to work.
        ''' </summary>
        Public Property ProposedBoilerroom() As Boilerroom
            Get
                Return CType(MyBase.ProposedRoom, Boilerroom)
            End Get
            Set(value As Boilerroom)
                MyBase.ProposedRoom = value
            End Set
        End Property

        ''' <summary>
        ''' The primary boiler is defined as the largest boiler. The size 
        ''' of the boiler is defined by the maximum Q25 the boiler can handle
        ''' </summary>
        <XmlElement("PrimaryBoiler")>
        Public Property PrimaryBoilerName() As String
            Get
                ' Read both through this property and directly through the field by the
                ' calculation, so the two always agree.
                Return mstrPrimaryBoilerName
            End Get
            Set(value As String)
                mstrPrimaryBoilerName = value
            End Set
        End Property
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Two Nothing arguments resolve to the two-room overload, giving a project with no rooms,
        ''' as needed for XML deserialization.
        ''' </summary>
        Public Sub New()

            ' A constructor call must be the first statement, so the flag is set afterwards.
            Me.New(Nothing, Nothing)
            mboolDisposed = False
        End Sub
        ''' <summary>
        ''' Controller must not be Nothing, because its Project is read before the base constructor
        ''' runs.
        ''' </summary>
        Public Sub New(ByVal Controller As BoilerRoomController)
            MyBase.New(Controller.Project)
            mobjCachedValues = New CachedValue(Of Decimal)
            mboolDisposed = False
        End Sub
        Public Sub New(ByVal Project As BoilerroomProject)
            ' Builds new Boilerroom objects from the other project's two rooms, so this project
            ' does not hold the same room instances as the source.
            Me.New(New Boilerroom(Project.BaseBoilerroom, True), New Boilerroom(Project.ProposedBoilerroom, True))

        End Sub
        Public Sub New(ByVal BaseBoilerRoom As Boilerroom, _
                       ByVal ProposedBoilerRoom As Boilerroom)
            MyBase.New(BaseBoilerRoom, ProposedBoilerRoom)
            mobjCachedValues = New CachedValue(Of Decimal)
            mboolDisposed = False
        End Sub
#End Region

        ''' <summary>
        ''' Returns the modified production value of the main boiler so that the heat load across all of the boiler is balanced
        ''' </summary>
        ''' <param name="Enthalpie"></param>
        Public Function CalculateMainBoilerModifiedProduction(ByVal Enthalpie As Decimal) As Decimal

            ' Sum of utility steam for base deaerators other than the primary boiler's deaerator.
            Dim TotalBaseSteamToDeaerators As Decimal = 0.0
            'base room
            Dim BRB As Boilerroom = Me.BaseBoilerroom
            Dim BRBTotalSoothblowingSteamUsed As Decimal = 0
            Dim BRBTotalProcessSteamToDeaerators As Decimal = 0
            Dim BRBTotalUtilitySteamUsed As Decimal = 0
            Dim dblBaseTotalUtlitySteamUsed As Decimal = 0.0
            Dim BRBDeaeratorUtilitySteam As Decimal = 0
            Dim BRBSpecialCaseBoiler As String = Nothing
            Dim BRBSpecialCaseSteamUsage As Decimal = 0
            'proposed room
            Dim PRB As Boilerroom = Me.ProposedBoilerroom
            Dim PRBTotalSoothblowingSteamUsed As Decimal = 0
            Dim PRBTotalProcessSteamToDeaerators As Decimal = 0
            Dim PRBTotalUtilitySteamUsed As Decimal = 0
            Dim PRBTotalDeaeratorUtilitySteam As Decimal = 0
            Dim PRBProductionCurrentBoiler As Decimal = 0
            Dim dblProposedTotalSoothblowingFromBoilersToDeaerator As Decimal = 0
            Dim dblProposedTotalSteamForDeaerator As Decimal = 0
            Dim dblProposedTotalProcessSteamIncreaed As Decimal = 0

            ' A Decimal sentinel value is reused below for each consumption term, and it is reset
            ' to Decimal.MaxValue after each term is added.
            Dim dblCurrentSteamProductionForPrimaryBoiler As New SteamProduction(0, Enthalpie, SteamProduction.Unit.MetricTonPerHour)

            Dim BRBBoiler As Boiler_System.IBoiler = Nothing
            Dim PRBBoiler As Boiler_System.IBoiler = Nothing

            Dim dblSoothblowingSteamConsumption As Decimal = Decimal.MaxValue
            Dim dblFlashCondsenderSteamConsumption As Decimal = 0
            Dim dblDeaeratorPressurizingSteamConsumption As Decimal = 0
            Dim BaseDeaeratorName As String = Nothing
            Dim BoilerFlowchange As Decimal = 0

            ' The primary boiler is looked up in the proposed room; if the name is not found, the
            ' later dereference throws inside the Try and the result is 0.
            Dim PRBBoilerForDeaerator As Boiler_System.Boiler = PRB.Boilers.Find(Me.PrimaryBoilerName)
            Dim BRBBoilerForDeaerator As Boiler_System.Boiler = Me.BaseBoilerroom.Boilers.Find(Me.mstrPrimaryBoilerName)
            ' When the base room has no boiler of that name, the proposed primary boiler supplies
            ' the base-side terms as well.
            If BRBBoilerForDeaerator Is Nothing Then
                BRBBoilerForDeaerator = PRBBoilerForDeaerator
            End If

            Dim PRBSteamToDeaeratorCaused As New MassFlow(0.0, MassFlow.Unit.MetricTonPerHour)
            Dim BRBSteamToDeaeratorCaused As Decimal = 0
            Dim PRBOtherProcessSteamUsageIncreaseForDeaerator As Decimal = 0
            Try
                ' Base loop: every boiler except the primary adds soothblowing, constant,
                ' relative, water heater and air preheater steam to one base total of other uses.
                For Each BRBBoiler In Me.BaseBoilerroom.Boilers

                    If BRBBoiler.Name <> PRBBoilerForDeaerator.Name Then

                        ' Production in t/h, reused for the relative usage and the fuel-flow
                        ' estimate of this boiler.
                        BoilerFlowchange = BRBBoiler.SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour)

                        dblSoothblowingSteamConsumption = BRBBoiler.SoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour)
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then

                            BRBTotalSoothblowingSteamUsed += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If
                        dblSoothblowingSteamConsumption = BRBBoiler.OtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour)
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                            BRBTotalSoothblowingSteamUsed += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If
                        ' Relative usage is a percentage of production; for example, 2 at 40 t/h
                        ' adds 0.8 t/h.
                        dblSoothblowingSteamConsumption = (BRBBoiler.OtherRelativeSteamUsage * BoilerFlowchange / 100)
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                            BRBTotalSoothblowingSteamUsed += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If


                        ' The fuel flow is computed only when one of the two fuel- or
                        ' production-dependent consumers is present.
                        If BRBBoiler.HasWaterHeater Or BRBBoiler.Combustion.IsUsingSteamAirPreheating = True Then
                            ' Fuel flow is taken for a feed flow of production / (1 - blowdown/100) t/h.
                            ' Example: 50 t/h at 5% blowdown gives about 52.63 t/h.
                            Dim fBaseboilerFuelFlowrate As MassFlow = Me.BaseBoilerroom.BoilerFuelFlow(BRBBoiler, New MassFlow((BoilerFlowchange / (1 - (BRBBoiler.BlowdownRate / 100))), MassFlow.Unit.MetricTonPerHour), False)

                            If BRBBoiler.HasWaterHeater Then
                                ' Water heater steam is taken at the boiler's recorded production.
                                dblSoothblowingSteamConsumption = Me.BaseBoilerroom.WaterHeaterSteamConsumption(BRBBoiler, BRBBoiler.SteamProduced).Value(SteamProduction.Unit.MetricTonPerHour)
                                If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                                    BRBTotalSoothblowingSteamUsed += dblSoothblowingSteamConsumption
                                    dblSoothblowingSteamConsumption = Decimal.MaxValue
                                End If
                            End If

                            If BRBBoiler.Combustion.IsUsingSteamAirPreheating = True Then
                                dblSoothblowingSteamConsumption = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(BRBBoiler.Combustion, fBaseboilerFuelFlowrate).Value(SteamProduction.Unit.MetricTonPerHour)
                                If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                                    BRBTotalSoothblowingSteamUsed += dblSoothblowingSteamConsumption
                                    dblSoothblowingSteamConsumption = Decimal.MaxValue
                                End If
                            End If
                        End If
                    Else
                        ' The base primary boiler adds only its soothblowing and constant usage;
                        ' its production-dependent loads are handled later by the fixed-flow
                        ' terms.
                        BRBTotalSoothblowingSteamUsed += BRBBoiler.SoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour) + BRBBoiler.OtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour)
                        BRBSpecialCaseBoiler = BRBBoiler.Name
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                            BRBTotalSoothblowingSteamUsed += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If
                    End If

                Next

                ' Proposed loop: boilers not flagged IsSpecialCase add the same five kinds of
                ' usage to the proposed total, and their production is summed separately.
                For Each PRBBoiler In Me.ProposedBoilerroom.Boilers
                    If Not PRBBoiler.IsSpecialCase Then
                        BoilerFlowchange = PRBBoiler.SteamProduced.Value(SteamProduction.Unit.MetricTonPerHour)

                        ' Feed water flow is accumulated only for boilers that feed the same
                        ' deaerator as the primary boiler.
                        If PRBBoiler.DeaeratorName = PRBBoilerForDeaerator.DeaeratorName Then
                            PRBSteamToDeaeratorCaused = New MassFlow(PRBSteamToDeaeratorCaused.Value(MassFlow.Unit.MetricTonPerHour) + PRBBoiler.BoilerAdjustedFeedWaterFlow.Value(MassFlow.Unit.MetricTonPerHour), MassFlow.Unit.MetricTonPerHour)
                        End If

                        dblSoothblowingSteamConsumption = PRBBoiler.SoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour)
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                            dblProposedTotalSoothblowingFromBoilersToDeaerator += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If

                        dblSoothblowingSteamConsumption = PRBBoiler.OtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour)
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                            dblProposedTotalSoothblowingFromBoilersToDeaerator += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If
                        dblSoothblowingSteamConsumption = (PRBBoiler.OtherRelativeSteamUsage * BoilerFlowchange) / 100
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                            dblProposedTotalSoothblowingFromBoilersToDeaerator += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If


                        If PRBBoiler.HasWaterHeater Or PRBBoiler.Combustion.IsUsingSteamAirPreheating = True Then
                            ' The final argument is True here and False in the base loop, matching
                            ' the proposed and base rooms in the other calls.
                            Dim fProposedBoilerFuelFlowrate As MassFlow = Me.ProposedBoilerroom.BoilerFuelFlow(PRBBoiler, New MassFlow((BoilerFlowchange / (1 - (PRBBoiler.BlowdownRate / 100))), MassFlow.Unit.MetricTonPerHour), True)

                            If PRBBoiler.HasWaterHeater Then
                                dblSoothblowingSteamConsumption = Me.ProposedBoilerroom.WaterHeaterSteamConsumption(PRBBoiler, PRBBoiler.SteamProduced).Value(SteamProduction.Unit.MetricTonPerHour)
                                If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                                    dblProposedTotalSoothblowingFromBoilersToDeaerator += dblSoothblowingSteamConsumption
                                    dblSoothblowingSteamConsumption = Decimal.MaxValue
                                End If
                            End If

                            If PRBBoiler.Combustion.IsUsingSteamAirPreheating = True Then
                                dblSoothblowingSteamConsumption = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(PRBBoiler.Combustion, fProposedBoilerFuelFlowrate).Value(SteamProduction.Unit.MetricTonPerHour)
                                If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                                    dblProposedTotalSoothblowingFromBoilersToDeaerator += dblSoothblowingSteamConsumption
                                    dblSoothblowingSteamConsumption = Decimal.MaxValue
                                End If
                            End If
                        End If

                        ' Total production of the non-special proposed boilers, which enters the
                        ' validity check below.
                        dblProposedTotalProcessSteamIncreaed += BoilerFlowchange
                    Else
                        ' The special-case boiler adds only its soothblowing and constant usage,
                        ' mirroring the base primary branch.
                        dblProposedTotalSoothblowingFromBoilersToDeaerator += PRBBoiler.SoothBlowing.Value(SteamProduction.Unit.MetricTonPerHour) + PRBBoiler.OtherConstantSteamUsage.Value(SteamProduction.Unit.MetricTonPerHour)

                        BRBSpecialCaseBoiler = PRBBoiler.Name
                        If UtilModule.IsValidNumber(dblSoothblowingSteamConsumption) Then
                            dblProposedTotalSoothblowingFromBoilersToDeaerator += dblSoothblowingSteamConsumption
                            dblSoothblowingSteamConsumption = Decimal.MaxValue
                        End If
                    End If
                Next

                ' Positive when the base room's other boilers use more steam than the proposed
                ' ones do.
                Dim PRBOtherProcessSteamChanged As Decimal = BRBTotalSoothblowingSteamUsed - dblProposedTotalSoothblowingFromBoilersToDeaerator


                ' Feed flow for 1 t/h of steam; for example, at 5% blowdown it is 1/0.95, about
                ' 1.0526 t/h.
                Dim PRBBoilerFuelFlowrateForDeaerator As New MassFlow((1 / (1 - (PRBBoilerForDeaerator.BlowdownRate / 100))), MassFlow.Unit.MetricTonPerHour)
                Dim dblProposedBoilerFuelFlowrateForDeaerator As MassFlow = Me.ProposedBoilerroom.BoilerFuelFlow(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator, True)

                ' Feed flow for the base primary boiler at its recorded production, used for its
                ' base fuel flow and pulverization steam.
                Dim BRBBoilerFuelFlowrateForDeaerator As New MassFlow((BRBBoilerForDeaerator.mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour) / (1 - (BRBBoilerForDeaerator.BlowdownRate / 100))), MassFlow.Unit.MetricTonPerHour)
                Dim dblBaseBoilerFuelFlowrateForDeaerator As MassFlow = Me.BaseBoilerroom.BoilerFuelFlow(BRBBoilerForDeaerator, BRBBoilerFuelFlowrateForDeaerator, False)

                Dim PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator As Decimal = Decimal.MaxValue

                ' Uses the primary boiler's actual base fuel flow.
                Dim BRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator As Decimal = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(BRBBoilerForDeaerator.Combustion, Me.BaseBoilerroom.BoilerFuelFlow(BRBBoilerForDeaerator, False)).Value(SteamProduction.Unit.MetricTonPerHour)

                Dim PRBSteamFlowrateCausedWaterHeaterForDeaerator As Decimal = Decimal.MaxValue
                ' Base water heater steam of the primary boiler, subtracted from the fixed flow
                ' below.
                Dim BRBSteamFlowrateCausedWaterHeaterForDeaerator As Decimal = Me.BaseBoilerroom.WaterHeaterSteamConsumption(BRBBoilerForDeaerator, BRBBoilerForDeaerator.SteamProduced).Value(SteamProduction.Unit.MetricTonPerHour)

                ' Converts a percentage to a fraction; for example, 3 becomes 0.03.
                Dim dblBaseSteamMakeupForBoiler As Decimal = BRBBoilerForDeaerator.OtherRelativeSteamUsage / 100
                ' Base pulverization steam follows from the base fuel flow.
                Dim BRBSteamUsageOfFuelForDeaerator As Decimal = BRBBoilerForDeaerator.CalculatePulverizationUsage(dblBaseBoilerFuelFlowrateForDeaerator).Value(MassFlow.Unit.MetricTonPerHour)


                ' Proposed relative usage as a fraction, multiplied by each candidate production
                ' in the search.
                Dim dblProposedSteamMakeupForDeaeratorBoiler As Decimal = PRBBoilerForDeaerator.OtherRelativeSteamUsage / 100
                Dim dblProposedSteamUsageofFuelForDeaerator As Decimal = PRBBoilerForDeaerator.CalculatePulverizationUsage(dblProposedBoilerFuelFlowrateForDeaerator).Value(MassFlow.Unit.MetricTonPerHour)

                Dim BRBDeaerator As Deaerator_System.IDeaerator
                ' The base primary boiler's own deaerator is stored apart, so it can be removed
                ' from the fixed flow; the rest go to the total.
                For Each BRBDeaerator In Me.BaseBoilerroom.Deaerators
                    If BRBDeaerator.Name <> BRBBoilerForDeaerator.DeaeratorName Then
                        TotalBaseSteamToDeaerators += BaseBoilerroom.DeaeratorUtilitySteamUsed(BRBDeaerator, False).Value(SteamProduction.Unit.MetricTonPerHour)
                    Else
                        dblBaseTotalUtlitySteamUsed = BaseBoilerroom.DeaeratorUtilitySteamUsed(BRBDeaerator, False).Value(SteamProduction.Unit.MetricTonPerHour)
                    End If
                Next

                Dim PRBDeaerator As Deaerator_System.IDeaerator
                ' The proposed primary boiler's deaerator is excluded here, because the search
                ' evaluates it at each candidate production.
                For Each PRBDeaerator In Me.ProposedBoilerroom.Deaerators
                    If PRBDeaerator.Name <> PRBBoilerForDeaerator.DeaeratorName Then
                        PRBTotalDeaeratorUtilitySteam += Me.ProposedBoilerroom.DeaeratorUtilitySteamUsed(PRBDeaerator, True).Value(SteamProduction.Unit.MetricTonPerHour)
                    End If
                Next
                ' A negative total is clamped to zero before it enters the validity check.
                If TotalBaseSteamToDeaerators < 0 Then TotalBaseSteamToDeaerators = 0


                ' Fixed flow is the base primary production minus the proposed process steam
                ' reduction, plus the change in other boilers' usage, minus the base primary's own
                ' loads. Example: 50 − 5 + (3 − 2) − 4 − 0.02×50 − 0.5 − 0.3 − 0.2 = 40 t/h.
                Dim dblFixedSteamFlow As Decimal = 0
                dblFixedSteamFlow = BRBBoilerForDeaerator.mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour)

                dblFixedSteamFlow = dblFixedSteamFlow - PRBBoilerForDeaerator.ProcessSteamReduction.Value(SteamProduction.Unit.MetricTonPerHour)
                dblFixedSteamFlow = dblFixedSteamFlow + (dblProposedTotalSoothblowingFromBoilersToDeaerator - BRBTotalSoothblowingSteamUsed)
                dblFixedSteamFlow = dblFixedSteamFlow - dblBaseTotalUtlitySteamUsed
                dblFixedSteamFlow = dblFixedSteamFlow - (dblBaseSteamMakeupForBoiler * BRBBoilerForDeaerator.mdblSteamProduced.Value(SteamProduction.Unit.MetricTonPerHour))
                dblFixedSteamFlow = dblFixedSteamFlow - BRBSteamUsageOfFuelForDeaerator
                dblFixedSteamFlow = dblFixedSteamFlow - BRBSteamFlowrateCausedWaterHeaterForDeaerator
                dblFixedSteamFlow = dblFixedSteamFlow - BRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator

                ' Starts at the fixed flow and becomes the result only if the search converges;
                ' otherwise the fixed flow is returned.
                Dim dblProductionValueNotBalance As Decimal = 0
                dblProductionValueNotBalance = dblFixedSteamFlow

                ' If any input is not a valid number, the block is skipped and the method returns
                ' 0.
                If UtilModule.AreValidNumbers(BaseBoilerroom.TotalSteamToProcess(False).Value(SteamProduction.Unit.MetricTonPerHour), _
                                   PRBBoilerForDeaerator.ProcessSteamReduction.Value(SteamProduction.Unit.MetricTonPerHour), _
                                   dblProposedTotalProcessSteamIncreaed, TotalBaseSteamToDeaerators, PRBTotalDeaeratorUtilitySteam, _
                                   PRBOtherProcessSteamChanged, _
                                   BRBSteamFlowrateCausedWaterHeaterForDeaerator, BRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator) Then
                    ' Base process steam minus what the proposed room already covers outside the
                    ' primary boiler, plus the other adjustments. It is used only to check that
                    ' the inputs give a valid number.
                    Dim PRBProcessSteamIncreased As Decimal = BaseBoilerroom.TotalSteamToProcess(False).Value(SteamProduction.Unit.MetricTonPerHour) - _
                        PRBBoilerForDeaerator.ProcessSteamReduction.Value(SteamProduction.Unit.MetricTonPerHour) - _
                        dblProposedTotalProcessSteamIncreaed - TotalBaseSteamToDeaerators + PRBTotalDeaeratorUtilitySteam + _
                        PRBOtherProcessSteamChanged - BRBSteamFlowrateCausedWaterHeaterForDeaerator - BRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator

                    If Not UtilModule.IsValidNumber(PRBProcessSteamIncreased) Then
                        Return 0
                    End If

                    ' Without a proposed deaerator for the primary boiler, the deaerator steam
                    ' term S0 is left out of every error evaluation.
                    Dim PRBDeaeratorForBoiler As Deaerator_System.Deaerator = Me.ProposedBoilerroom.Deaerators.Find(PRBBoilerForDeaerator.DeaeratorName)
                    Dim BRBDeaeratorForBoiler As Deaerator_System.Deaerator = Me.BaseBoilerroom.Deaerators.Find(BRBBoilerForDeaerator.DeaeratorName)

                    Dim PRBHasDeaeratorFlag As Boolean = True
                    If PRBDeaeratorForBoiler Is Nothing Then
                        PRBHasDeaeratorFlag = False
                    End If

                    ' Lower starting point of the search: the primary boiler producing exactly the
                    ' fixed flow.
                    Dim TemporaryBoilerProduction As New SteamProduction(dblProductionValueNotBalance, Enthalpie, SteamProduction.Unit.MetricTonPerHour)

                    ' Upper starting point: the primary boiler's capacity, copied so the boiler's
                    ' own Capacity object is not changed.
                    Dim TemporaryBoilerCapacity As SteamProduction = CType(PRBBoilerForDeaerator.Capacity.Clone(), SteamProduction)

                    Dim dblFunc As Decimal = 0.0
                    Dim dblIterationAccuracy As Decimal = 5000.0
                    ' Absolute part of the convergence tolerance E computed in the loop.
                    Dim dblDeltaX As Decimal = 0.00000000001

                    ''Solve for X for the equation Y=F(X)        
                    Dim AccuracyOrdrer As Integer = 100
                    Dim dblFixedStep As Decimal = 0.00000000001
                    Dim dblProductionValueSlope As Decimal = 0
                    Dim A As Decimal = 2, B As Decimal = 0, C As Decimal = 0

                    Dim x0 As Decimal
                    Dim X2 As Decimal
                    Dim x3 As Decimal
                    Dim X4 As Decimal
                    Dim Delta As Decimal

                    Dim H As Decimal
                    Dim SE As Decimal
                    Dim IY As Decimal = 1

                    ' Relative part of E, scaled by the current estimate.
                    Dim dblTolerance As Decimal = 0.00000000001
                    Dim intMaxIteration As Integer = 100

                    Dim dblPreviousProduction As Decimal = 0
                    Dim dblPreviousMassFlowError As Decimal = 0
                    Dim dblCurrentMassFlow As Decimal = 0

                    Dim dblCurrentMassFlowError As Decimal = 0

                    Dim E As Decimal = dblTolerance

                    Dim A1 As Decimal = 0.0

                    Dim C1 As Decimal = 0.0
                    Dim S0 As Decimal = 0.0

                    Dim MFC As Decimal = 0.0

                    Dim M As Integer = 0

                    ' X2 and x3 bracket the root; the search assumes the errors at these two
                    ' points differ in sign.
                    X2 = TemporaryBoilerProduction.Value(SteamProduction.Unit.MetricTonPerHour)
                    x3 = TemporaryBoilerCapacity.Value(SteamProduction.Unit.MetricTonPerHour)
                    '''New steam production value based on the Primary Boiler, 
                    'steam adjustment and boiler maximum
                    TemporaryBoilerProduction = New SteamProduction(X2, Enthalpie, SteamProduction.Unit.MetricTonPerHour)
                    TemporaryBoilerCapacity = New SteamProduction(x3, Enthalpie, SteamProduction.Unit.MetricTonPerHour)

                    ' The error is f(x) = x − (fixed + x × makeup + pulverization + S0 + water
                    ' heater + air preheater), each term taken at x. Example: at 40 t/h with terms
                    ' 0.8 and 3, f = −3.8; at capacity 60 with terms 1.2 and 4, f = 14.8.
                    If PRBHasDeaeratorFlag Then
                        ' The deaerator steam and fuel-dependent terms for the starting errors
                        ' are evaluated at each starting point, X2 and then x3.
                        S0 = Me.ProposedBoilerroom.DeaeratorUtilitySteamUsed(PRBDeaeratorForBoiler, True, TemporaryBoilerProduction).Value(SteamProduction.Unit.MetricTonPerHour)

                        ' Proposed fuel flow is derived from the candidate production through the
                        ' blowdown feed-flow factor, so each term follows the candidate.
                        PRBBoilerFuelFlowrateForDeaerator = New MassFlow(X2 / (1 - (PRBBoilerForDeaerator.BlowdownRate / 100)), MassFlow.Unit.MetricTonPerHour)
                        dblProposedBoilerFuelFlowrateForDeaerator = Me.ProposedBoilerroom.BoilerFuelFlow(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator, True)

                        PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(PRBBoilerForDeaerator.Combustion, dblProposedBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        PRBSteamFlowrateCausedWaterHeaterForDeaerator = Me.ProposedBoilerroom.WaterHeaterSteamConsumption(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        dblProposedSteamUsageofFuelForDeaerator = PRBBoilerForDeaerator.CalculatePulverizationUsage(dblProposedBoilerFuelFlowrateForDeaerator).Value(MassFlow.Unit.MetricTonPerHour)

                        ' Any invalid deaerator, water heater or preheater value ends the
                        ' calculation with 0.
                        If Not UtilModule.AreValidNumbers(S0, PRBSteamFlowrateCausedWaterHeaterForDeaerator, PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator) Then Return 0

                        ' A1 holds f at the lower point X2.
                        A1 = X2 - (dblProductionValueNotBalance + (X2 * dblProposedSteamMakeupForDeaeratorBoiler) + _
                                   dblProposedSteamUsageofFuelForDeaerator + S0 + PRBSteamFlowrateCausedWaterHeaterForDeaerator + _
                                   PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator)

                        PRBBoilerFuelFlowrateForDeaerator = New MassFlow(x3 / (1 - (PRBBoilerForDeaerator.BlowdownRate / 100)), MassFlow.Unit.MetricTonPerHour)
                        dblProposedBoilerFuelFlowrateForDeaerator = Me.ProposedBoilerroom.BoilerFuelFlow(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator, True)
                        PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(PRBBoilerForDeaerator.Combustion, dblProposedBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        PRBSteamFlowrateCausedWaterHeaterForDeaerator = Me.ProposedBoilerroom.WaterHeaterSteamConsumption(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        dblProposedSteamUsageofFuelForDeaerator = PRBBoilerForDeaerator.CalculatePulverizationUsage(dblProposedBoilerFuelFlowrateForDeaerator).Value(MassFlow.Unit.MetricTonPerHour)
                        S0 = Me.ProposedBoilerroom.DeaeratorUtilitySteamUsed(PRBDeaeratorForBoiler, True, TemporaryBoilerCapacity).Value(SteamProduction.Unit.MetricTonPerHour)
                        If Not UtilModule.AreValidNumbers(S0, PRBSteamFlowrateCausedWaterHeaterForDeaerator, PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator) Then Return 0

                        ' dblCurrentMassFlowError holds f at the upper point x3.
                        dblCurrentMassFlowError = x3 - (dblProductionValueNotBalance + (x3 * dblProposedSteamMakeupForDeaeratorBoiler) + _
                                   dblProposedSteamUsageofFuelForDeaerator + S0 + PRBSteamFlowrateCausedWaterHeaterForDeaerator + _
                                   PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator)
                    Else
                        PRBBoilerFuelFlowrateForDeaerator = New MassFlow(X2 / (1 - (PRBBoilerForDeaerator.BlowdownRate / 100)), MassFlow.Unit.MetricTonPerHour)
                        dblProposedBoilerFuelFlowrateForDeaerator = Me.ProposedBoilerroom.BoilerFuelFlow(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator, True)

                        PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(PRBBoilerForDeaerator.Combustion, dblProposedBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        PRBSteamFlowrateCausedWaterHeaterForDeaerator = Me.ProposedBoilerroom.WaterHeaterSteamConsumption(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        dblProposedSteamUsageofFuelForDeaerator = PRBBoilerForDeaerator.CalculatePulverizationUsage(dblProposedBoilerFuelFlowrateForDeaerator).Value(MassFlow.Unit.MetricTonPerHour)

                        A1 = X2 - (dblProductionValueNotBalance + (X2 * dblProposedSteamMakeupForDeaeratorBoiler) + _
                                   dblProposedSteamUsageofFuelForDeaerator + PRBSteamFlowrateCausedWaterHeaterForDeaerator + _
                                   PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator)

                        PRBBoilerFuelFlowrateForDeaerator = New MassFlow(x3 / (1 - (PRBBoilerForDeaerator.BlowdownRate / 100)), MassFlow.Unit.MetricTonPerHour)
                        dblProposedBoilerFuelFlowrateForDeaerator = Me.ProposedBoilerroom.BoilerFuelFlow(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator, True)
                        PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(PRBBoilerForDeaerator.Combustion, dblProposedBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        PRBSteamFlowrateCausedWaterHeaterForDeaerator = Me.ProposedBoilerroom.WaterHeaterSteamConsumption(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        dblProposedSteamUsageofFuelForDeaerator = PRBBoilerForDeaerator.CalculatePulverizationUsage(dblProposedBoilerFuelFlowrateForDeaerator).Value(MassFlow.Unit.MetricTonPerHour)

                        dblCurrentMassFlowError = x3 - (dblProductionValueNotBalance + (x3 * dblProposedSteamMakeupForDeaeratorBoiler) + _
                                   dblProposedSteamUsageofFuelForDeaerator + PRBSteamFlowrateCausedWaterHeaterForDeaerator + _
                                   PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator)

                    End If

                    ' MFC starts equal to f(x3), so their product is positive unless f(x3) is 0,
                    ' and the first pass always sets up the contrapoint.
                    MFC = dblCurrentMassFlowError

                    ' At most 100 iterations; without convergence the result stays at the fixed
                    ' flow.
                    For M = 1 To AccuracyOrdrer
                        ' When the current and contrapoint errors share a sign, the root is no
                        ' longer between them, so the contrapoint moves to the previous estimate
                        ' and both step memories become the whole interval.
                        If dblCurrentMassFlowError * MFC > 0 Then
                            dblPreviousProduction = X2
                            MFC = A1
                            SE = x3 - X2
                            Delta = SE
                        End If
                        ' 2100
                        If Math.Abs(MFC) < Math.Abs(dblCurrentMassFlowError) Then
                            X2 = x3
                            x3 = dblPreviousProduction
                            dblPreviousProduction = X2
                            A1 = dblCurrentMassFlowError
                            dblCurrentMassFlowError = MFC
                            MFC = A1
                        End If
                        ' 2200
                        E = 2.0 * dblTolerance * Math.Abs(x3) + 0.5 * dblDeltaX
                        ' C1 is half the signed distance from the estimate to the contrapoint,
                        ' which is the bisection step.
                        C1 = 0.5 * (dblPreviousProduction - x3)
                        ' Stops when the bracket half-width is within tolerance or the error is
                        ' exactly zero, and keeps x3 as the result.
                        If Math.Abs(C1) <= E Or dblCurrentMassFlowError = 0 Then
                            dblProductionValueNotBalance = x3
                            Exit For
                        End If
                        ' 2300
                        If Math.Abs(Delta) >= E And Math.Abs(A1) > Math.Abs(dblCurrentMassFlowError) Then

                            ' A zero A1 is offset by 0.001 so the ratio can still be formed.
                            If Not A1.Equals(0D) Then
                                H = dblCurrentMassFlowError / A1
                            Else
                                H = dblCurrentMassFlowError / (A1 + 0.001)
                            End If

                            ' With only two distinct points a secant step is used; otherwise three
                            ' points give an inverse quadratic step.
                            If X2 = dblPreviousProduction Then
                                ' 2400
                                A = 2.0 * C1 * H
                                B = 1.0 - H
                            Else
                                B = A1 / MFC
                                C = dblCurrentMassFlowError / MFC
                                A = H * ((2 * C1 * B * (B - C)) - ((x3 - X2) * (C - 1)))
                                B = (B - 1) * (C - 1) * (H - 1)
                            End If
                            ' 2700
                            If A > 0 Then
                                B = -B
                            End If
                            A = Math.Abs(A)
                            ' The interpolated step is kept only if it stays inside three quarters
                            ' of the bracket and is under half the step before last; otherwise the
                            ' code bisects.
                            If 2 * A < (3 * C1 * B - Math.Abs(E * B)) And 2 * A < Math.Abs(Delta * B) Then
                                Delta = SE
                                SE = A / B
                            Else
                                ' 2800
                                SE = C1
                                Delta = SE
                            End If
                        Else
                            SE = C1
                            Delta = SE
                        End If

                        ' The old estimate and its error become the previous point for the next
                        ' interpolation.
                        X2 = x3
                        A1 = dblCurrentMassFlowError

                        ' Steps shorter than E are replaced by E toward the contrapoint; C1 is
                        ' non-zero here because |C1| > E was checked above.
                        If Math.Abs(SE) > E Then
                            x3 = x3 + SE
                        Else
                            x3 = x3 + (Math.Abs(E) * C1) / Math.Abs(C1)
                        End If

                        ' A new capacity object at the candidate is needed because the deaerator
                        ' steam is evaluated from a SteamProduction.
                        TemporaryBoilerCapacity = New SteamProduction(x3, Enthalpie, SteamProduction.Unit.MetricTonPerHour)

                        PRBBoilerFuelFlowrateForDeaerator = New MassFlow(x3 / (1 - (PRBBoilerForDeaerator.BlowdownRate / 100)), MassFlow.Unit.MetricTonPerHour)
                        dblProposedBoilerFuelFlowrateForDeaerator = Me.ProposedBoilerroom.BoilerFuelFlow(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator, True)

                        PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator = BoilerRoomController.CalculateSteamFlowrateForAirPreheater(PRBBoilerForDeaerator.Combustion, dblProposedBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        PRBSteamFlowrateCausedWaterHeaterForDeaerator = Me.ProposedBoilerroom.WaterHeaterSteamConsumption(PRBBoilerForDeaerator, PRBBoilerFuelFlowrateForDeaerator).Value(SteamProduction.Unit.MetricTonPerHour)
                        dblProposedSteamUsageofFuelForDeaerator = PRBBoilerForDeaerator.CalculatePulverizationUsage(dblProposedBoilerFuelFlowrateForDeaerator).Value(MassFlow.Unit.MetricTonPerHour)

                        ' Both branches evaluate the same f as the starting errors, with or
                        ' without S0.
                        If PRBHasDeaeratorFlag Then
                            S0 = ProposedBoilerroom.DeaeratorUtilitySteamUsed(PRBDeaeratorForBoiler, True, TemporaryBoilerCapacity).Value(SteamProduction.Unit.MetricTonPerHour)
                            ' An invalid deaerator value during the search ends the calculation
                            ' with 0.
                            If Not UtilModule.IsValidNumber(S0) Then Return 0

                            ' In both branches the loop measures the error against
                            ' dblFixedSteamFlow, as the starting errors do.
                            dblCurrentMassFlowError = x3 - (dblFixedSteamFlow + (x3 * dblProposedSteamMakeupForDeaeratorBoiler) + _
                                       dblProposedSteamUsageofFuelForDeaerator + S0 + PRBSteamFlowrateCausedWaterHeaterForDeaerator + _
                                       PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator)
                        Else
                            dblCurrentMassFlowError = x3 - (dblFixedSteamFlow + (x3 * dblProposedSteamMakeupForDeaeratorBoiler) + _
                                   dblProposedSteamUsageofFuelForDeaerator + _
                                   PRBSteamFlowrateCausedWaterHeaterForDeaerator + _
                                   PRBSteamFlowrateCausedBoilerAirPreheaterForDeaerator)
                        End If
                    Next

                    Return dblProductionValueNotBalance
                End If
            Catch ex As Exception
                ' The exception is passed to ExceptionAppend and execution falls through to Return
                ' Nothing.
                ExceptionAppend(ex)
            End Try
            ' Nothing converts to 0D for a Decimal, so both failure paths return 0.
            Return Nothing

        End Function


#Region "IDisposable"
        ''' <summary>
        ''' Disposes managed state and then stops the finalizer, since nothing remains for it to do.
        ''' </summary>
        Public Overrides Sub Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Private Overloads Sub Dispose(ByVal Disposing As Boolean)
            ' The flag is set even when Disposing is False, so any later call does nothing.
            If (Not Me.mboolDisposed) Then
                If (Disposing) Then
                    ' free other state (managed objects).
                    If Me.mobjEquipmentRoom IsNot Nothing Then Me.mobjEquipmentRoom.Dispose()
                    If Me.mobjProposedRoom IsNot Nothing Then Me.mobjProposedRoom.Dispose()
                End If
            End If
            Me.mboolDisposed = True
        End Sub

#End Region

        Public Overrides Function GetHashCode() As Integer
            ' Combines the primary name with both rooms by XOR; a room that is Nothing adds
            ' nothing.
            Dim intResult As Integer = mstrPrimaryBoilerName.GetHashCode
            If Not BaseBoilerroom Is Nothing Then
                intResult = intResult Xor BaseBoilerroom.GetHashCode(False)
            End If
            If Not ProposedBoilerroom Is Nothing Then
                intResult = intResult Xor ProposedBoilerroom.GetHashCode(False)
            End If
            Return intResult
        End Function

#Region "Caching for the boilerrom"
        ''' <summary>
        ''' Discards every cached value by replacing the cache instead of clearing it.
        ''' </summary>
        Public Sub ResetCache()
            Me.mobjCachedValues = New BaseFramework.CachedValue(Of Decimal)
        End Sub
#End Region

#Region "Rename"
        ''' <summary>
        ''' Applies the same three steps to each room, and afterwards renames the primary boiler
        ''' reference if it matches.
        ''' </summary>
        Public Sub Rename(ByVal OldName As String, ByVal NewName As String)
            ' rename in base boilerroom
            If Me.BaseBoilerroom IsNot Nothing Then
                ' The equipment type found under OldName selects the collection to rename in; an
                ' unmatched name renames no collection.
                Select Case Me.BaseBoilerroom.FindEquipmentType(OldName)
                    Case BaseFramework.BaseEquipmentType.BOILER
                        Me.BaseBoilerroom.Boilers.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.BLOWDOWN
                        Me.BaseBoilerroom.Blowdowns.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.DEAERATOR
                        Me.BaseBoilerroom.Deaerators.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.ECONOMIZER
                        Me.BaseBoilerroom.Economizers.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                        Me.BaseBoilerroom.FlashCondensers.Rename(OldName, NewName)
                End Select
                ' Runs even when no collection matched, so references to OldName are updated in
                ' every case.
                Me.BaseBoilerroom.ReferenceRenamed(OldName, NewName)
                Me.BaseBoilerroom.UpdateNames()
            End If

            ' rename in proposed boilerroom
            If Me.ProposedBoilerroom IsNot Nothing Then
                Select Case Me.ProposedBoilerroom.FindEquipmentType(OldName)
                    Case BaseFramework.BaseEquipmentType.BOILER
                        Me.ProposedBoilerroom.Boilers.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.BLOWDOWN
                        Me.ProposedBoilerroom.Blowdowns.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.DEAERATOR
                        Me.ProposedBoilerroom.Deaerators.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.ECONOMIZER
                        Me.ProposedBoilerroom.Economizers.Rename(OldName, NewName)
                    Case BaseFramework.BaseEquipmentType.FLASHCONDENSER
                        Me.ProposedBoilerroom.FlashCondensers.Rename(OldName, NewName)
                End Select
                'Proposed boilerroom rename
                Me.ProposedBoilerroom.ReferenceRenamed(OldName, NewName)
                Me.ProposedBoilerroom.UpdateNames()
            End If

            ' rename the PrimaryBoiler property
            If Me.mstrPrimaryBoilerName = OldName Then
                Me.mstrPrimaryBoilerName = NewName

            End If
        End Sub

#End Region

        ''' <summary>
        ''' Function that resets the primary boiler name to the first proposed boiler
        ''' </summary>
        ''' <remarks>Not Unit tested</remarks>
        Public Sub ResetPrimaryBoilerName(ByVal BoilerController As BoilerRoomController)
            ' Empty when the proposed room has no boilers, so the calculation then finds no
            ' primary boiler.
            Me.mstrPrimaryBoilerName = ""
            ' Clears every flag first, so at most one proposed boiler is special afterwards.
            For intIndex As Integer = 0 To ProposedBoilerroom.Boilers.Count - 1
                ProposedBoilerroom.Boilers(intIndex).IsSpecialCase = False
            Next
            If ProposedBoilerroom.Boilers.Count > 0 Then
                ' The primary boiler is picked by position, index 0, without comparing capacities.
                Me.mstrPrimaryBoilerName = ProposedBoilerroom.Boilers(0).Name
                ' The flag makes the calculation treat this boiler as the primary. Flags on other
                ' boilers were cleared above.
                Me.ProposedBoilerroom.Boilers(0).IsSpecialCase = True
                ' The boiler receives a delegate to the controller's calculation and calls it
                ' later to obtain its production.
                Me.ProposedBoilerroom.Boilers(0).SetSpecialCaseBoilerProduction(
                    AddressOf BoilerController.CalculateMainBoilerModifiedProduction)
            End If
        End Sub

    End Class
End Namespace
