' Manages the thermal equipment part of a project through two models, a base and a proposed
' ThermalEquipmentModel, and writes their inputs and results into a MigraDoc report. A report
' request names one piece of equipment. The controller looks that name up in the base model first
' and then in the proposed model, and passes it to a generator chosen by equipment type. The
' furnace generator writes side-by-side base and proposed tables, and leaves a column blank where
' a model lacks the furnace. The furnace balance classes keep shared caches, which are reset when
' a controller is built and again on disposal. The heat recovery tunnel is looked up through the
' main controller each time it is read.
#Region "Imports"

Imports System.Xml.Serialization
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.DocumentObjectModel.Tables
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Interfaces

Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Model
Imports GalviNor.Integration.Framework.ThermalEquipment.ThermalEquipment_Room
Imports GalviNor.Integration.Framework.ThermalEquipment.Economizer
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Units.AMeasure
Imports GalviNor.Units.UnitTemperature.Temperature

#End Region

Namespace ThermalEquipment
    <Serializable()> _
    <CLSCompliant(False)> _
    Partial Public Class ThermalEquipmentController
        Inherits AComplexUtilityController
        Implements IHRToFurnaceTunnel

        Private marrForms As New Hashtable

        ''' <summary>
        ''' XmlIgnore keeps this runtime flag out of the serialized controller, so a loaded project
        ''' always starts with it False.
        ''' </summary>
        <XmlIgnore()> _
        Public Property IsClosing() As Boolean
            Get
                Return mboolIsClosing
            End Get
            Set(ByVal value As Boolean)
                mboolIsClosing = value
            End Set
        End Property
        Private mboolIsClosing As Boolean = False

        Private mboolContainsAtLeastOneThermalEquipment As Boolean = False

        ''' <summary>
        ''' Guards Dispose so its cleanup runs at most once, however many times Dispose is called.
        ''' </summary>
        Private Disposed As Boolean = False

#Region "Constants"

        ''' <summary>
        ''' The Integer constants are resource identifiers of the kind passed to
        ''' ResourcesUtil.GetString below. The two String constants are used as literal text
        ''' instead.
        ''' </summary>
        Private Const STR_INVALID_NAME_OR_ALREADY_USED As Integer = 1048
        Private Const STR_INPUT_BOX_ENTER_NEW_NAME_EQUIPMENT As Integer = 1070
        Private Const STR_INPUT_BOX_RENAME_TITLE As Integer = 1071
        Private Const STR_RENAME_FAILED_TITLE As Integer = 1072
        Private Const STR_NEW_OVEN_DOTS As Integer = 11000
        Private Const STR_NEW_DRYER_DOTS As Integer = 11001
        Private Const STR_NEW_ECONOMIZER_DOTS As Integer = 11002
        Private Const STR_FURNACES As Integer = 11003
        Private Const STR_FURNACEECONOMIZER As Integer = 1078
        Private Const STR_RESULT_SUMMARY As Integer = 11004
        Private Const STR_THERMALEQUIPMENT As Integer = 11005
        Private Const STR_ECONOMIZER As Integer = 1092
        Private Const STR_THERMAL_EQUIPMENT_RESULTS As Integer = 11006
        Private Const STR_PRODUCTION_RESULTS As Integer = 11007
        Private Const STR_ENERGY_CONSUMPTION_RESULTS As Integer = 10016
        Private Const STR_ENERGY_CONSUMPTION_PER_SOURCE_RESULTS As Integer = 11008
        Private Const STR_OTHER_FUELS As Integer = 10020
        Private Const STR_ENERGY_USAGE_EFFICIENCY As Integer = 11009
        Private Const STR_SPECIFIC_ENERGY_CONSUMPTION As String = "Specific energy consumption"
        Private Const STR_WALLS_LOSSES As Integer = 10014
        Private Const STR_OPENING_LOSSES As Integer = 10015
        Private Const STR_TOTAL_ENERGY_AVAILABLE As Integer = 11013
        Private Const STR_ENERGY_AVAILABLE_IN_FLUEGASES As Integer = 10026
        Private Const STR_ENERGY_AVAILABLE_IN_PRODUCT As Integer = 10031
        Private Const STR_ENERGY_AVAILABLE_IN_BY_PRODUCT As Integer = 11014
        Private Const STR_ENERGY_AVAIALBLE_IN_COOLING_CIRCUIT As Integer = 11015
        Private Const STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER As Integer = 1057
        Private Const STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER_TITLE As Integer = 1058
        Private Const STR_DIAL_BOX_INVALID_NAME_RETRY As Integer = 1051
        Private Const STR_DIAL_BOX_INVALID_NAME_TITLE As Integer = 1052
        Private Const THERMALEQUIPMENT_CAPTION As Integer = 11016
        Private Const STR_CONDENSING_ECONOMIZER As Integer = 1078
        Private Const STR_DIRECTOVEN_KNOWN_FUEL As Integer = 11017
        Private Const STR_DIRECTOVEN_UNKNOWN_FUEL As Integer = 11018
        Private Const STR_DIRECTDRYER As Integer = 11019
        Private Const STR_INDIRECTDRYER As Integer = 11020
        Private Const STR_INDIRECTOVEN As Integer = 11021
        Private Const STR_PLEASE_ENTER_ANOTHER_NAME As Integer = 1036
        Private Const STR_NEW_NAME_INVALID As Integer = 1048
        Private Const STR_STREAM_LOAD As Integer = 10202
        Private Const STR_STREAM_OTHER_AIR As Integer = 10203
        Private Const STR_STREAM_COMBUSTION_AIR As Integer = 10204
        Private Const STR_RESULT_SUMMARY_NODE_PREFIX As String = "ResultsSummary_ThermalEquipment"
        Private Const STR_NEW_THERMALEQUIPMENT_TITLE As Integer = 11026
        Private Const STR_NEW_THERMALEQUIPMENT_LABEL As Integer = 11027
        Private Const STR_THERMAL_EQUIPMENT_RESULT_TITLE As Integer = 11028

#End Region

        ''' <summary>
        ''' Resolves the heat recovery controller each time through the main controller's indexer,
        ''' keyed by this controller's type and HeatRecoveryController. When no main controller is
        ''' attached it returns Nothing, as after the parameterless constructor or after Dispose. A
        ''' result that does not implement IFurnaceToHRTunnel makes CType throw.
        ''' </summary>
        Public ReadOnly Property HeatRecoveryTunnel() As IFurnaceToHRTunnel
            Get
                If _MainController Is Nothing Then
                    Return Nothing
                Else
                    Return CType(_MainController(Me.GetType(), GetType(HeatRecoveryController)), IFurnaceToHRTunnel)
                End If
            End Get
        End Property

#Region "Constructors"

        ''' <summary>
        ''' Default constructor for the ThermalEquipment controller.
        ''' </summary>
        ''' <remarks></remarks>
        ''' <summary>
        ''' For the XML serializer, which reads the controller of a project file into a bare one;
        ''' New(ThermalEquipmentData, MainController) then builds the working controller from it.
        ''' </summary>
        Public Sub New()
            ' Unlike the other constructors, this one sets up no docking manager, unit manager,
            ' cache reset or event handlers, and it leaves _MainController as Nothing.
            MyBase.New(Nothing)
            marrForms = New Hashtable
            mobjModelBase = New ThermalEquipment_Model.ThermalEquipmentModel(False)
            mobjModelProposed = New ThermalEquipment_Model.ThermalEquipmentModel(True)
        End Sub

        ''' <summary>
        ''' EventHandlers lets the copying constructor hold off wiring handlers until it has
        ''' replaced the models and unit manager.
        ''' </summary>
        Public Sub New(ByVal MainController As BaseMainController, Optional ByVal EventHandlers As Boolean = True)
            MyBase.New(MainController)

            marrForms = New Hashtable
            mobjModelBase = New ThermalEquipment_Model.ThermalEquipmentModel(False)
            mobjModelProposed = New ThermalEquipment_Model.ThermalEquipmentModel(True)
            ' MainController must not be Nothing here. Unlike the parameterless path, this
            ' constructor dereferences it straight away.
            mobjDockingManager = MainController.DockingManager
            mobjUnitManager = New ThermalEquipmentUnitManager(MainController)
            ' The mass-balance cache is shared by the class rather than owned by this instance.
            ' Resetting it means a new controller does not start from cached results of an earlier
            ' one.
            ResetCacheBalanceCalculations()

            If EventHandlers Then
                AddEventHandlers()
            End If
        End Sub

        ''' <summary>
        ''' Creates a new ThermalEquipment instance identical to the one passed in parameters but with no
        ''' Windows forms.
        ''' </summary>
        ''' <param name="ThermalEquipmentData">The ThermalEquipment controller to be copied to create a new one.</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal ThermalEquipmentData As ThermalEquipmentController, ByVal MainController As BaseMainController)
            ' Delegates with EventHandlers set to False, so the handlers are attached exactly
            ' once. That happens below, after the models and unit manager from the source
            ' controller have replaced the empty ones the delegated constructor built.
            Me.New(MainController, False)
            ModelBase = New ThermalEquipment_Model.ThermalEquipmentModel(DirectCast(ThermalEquipmentData.ModelBase, ThermalEquipment_Model.ThermalEquipmentModel))
            ModelProposed = New ThermalEquipment_Model.ThermalEquipmentModel(DirectCast(ThermalEquipmentData.ModelProposed, ThermalEquipment_Model.ThermalEquipmentModel))
            mobjUnitManager = New ThermalEquipmentUnitManager(CType(ThermalEquipmentData.UnitManager, ThermalEquipmentUnitManager), MainController)
            ' Runs last, so handlers are attached to the copied models and not to the discarded
            ' empty ones.
            AddEventHandlers()
        End Sub

        ''' <summary>
        '''     Resets the cache balance calculations.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ResetCacheBalanceCalculations()

            Direct_Furnace.FurnaceMassBalance.ResetCache()
        End Sub

        ''' <summary>
        ''' Releases the resources used by the ThermalEquipmentController.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Standard dispose pattern. When called with disposing False, only the flag is set,
            ' and handlers, the main controller link and the caches are left alone.
            If Not Me.Disposed Then
                If disposing Then
                    RemoveEventHandlers()
                    ' Dropping the main controller link makes HeatRecoveryTunnel return Nothing
                    ' from this point on.
                    If Not _MainController Is Nothing Then
                        _MainController = Nothing
                    End If

                    ' All four furnace calculation caches are shared. Clearing them here stops
                    ' results computed for this controller from being reused by the next one.
                    Direct_Furnace.FurnaceMassBalance.ResetCache()
                    FurnaceEnergyBalance_ChargeMaterialAndAdditionalMaterial.ResetCache()
                    FurnaceEnergyBalance_EnergyAndGasStreamsInputs.ResetCache()
                    FurnaceFluegasFlowrate.ResetCache()
                End If
                Me.Disposed = True
            End If
        End Sub

#End Region

#Region "Reporting"
        ''' <summary>
        ''' Returns the document unchanged when the name is empty, when it is found in neither
        ''' model, or when its type has no case below. The summary is matched against the localized
        ''' summary string, so the same name in another language is treated as an ordinary equipment
        ''' name. Base is searched before proposed only to find the type; each generator looks the
        ''' name up in both models again.
        ''' </summary>
        Public Overrides Function BuildEquipmentReport(ByRef Document As Document, ByVal EquipmentName As String) As Document

            If IsNullOrEmptyString(EquipmentName) Then
                Return Document
            Else
                If EquipmentName.Equals(ResourcesUtil.GetString(STR_RESULT_SUMMARY)) Then
                    ResultsSummaryGenerateReport(Document)
                Else
                    Dim FoundEquip As IEquipment
                    FoundEquip = ModelBase.GetEquipment(EquipmentName)
                    If FoundEquip Is Nothing Then
                        FoundEquip = ModelProposed.GetEquipment(EquipmentName)
                    End If
                    If FoundEquip Is Nothing Then
                        Return Document
                    End If
                    Select Case FoundEquip.EquipmentType
                        Case BaseEquipmentType.DIRECTFURNANCE
                            DirectFurnaceGenerateReport(Document, EquipmentName)
                        Case BaseEquipmentType.FURNACEECONOMIZER
                            FurnaceEconomizerGenerateReport(Document, EquipmentName)
                        Case BaseEquipmentType.RESULTS_SUMMARY
                            ResultsSummaryGenerateReport(Document)
                    End Select
                End If
                Return Document
            End If
        End Function
        ''' <summary>
        ''' Maps an equipment category to the class used to filter names in the models. Any other
        ''' category gives Nothing, which makes BuildEquipmentsReport return the document untouched.
        ''' </summary>
        Private Shared Function BaseEquipmentTypeToObjectType(ByVal Value As BaseEquipmentType) As Type
            Select Case Value
                Case BaseEquipmentType.DIRECTFURNANCE
                    Return GetType(Direct_Furnace.DirectFurnace)
                Case BaseEquipmentType.FURNACEECONOMIZER
                    Return GetType(Economizer.FurnaceEconomizer)
            End Select
            Return Nothing
        End Function
        ''' <summary>
        ''' Reports every base name first, then only the proposed names not already reported.
        ''' Example: base holds A and B, proposed holds B and C, so reports come out in the order A,
        ''' B, C, and B appears once with both of its columns.
        ''' </summary>
        Public Overrides Function BuildEquipmentsReport(ByRef Document As Document, ByVal EquipmentType As BaseEquipmentType) As Document
            Dim FoundType As Type

            FoundType = BaseEquipmentTypeToObjectType(EquipmentType)
            If FoundType Is Nothing Then Return Document
            Dim BaseEquipList As List(Of String)
            BaseEquipList = mobjModelBase.Equipments.NameList(FoundType)
            For Each Name As String In BaseEquipList
                Document = BuildEquipmentReport(Document, Name)
            Next
            For Each Name As String In mobjModelProposed.Equipments.NameList(FoundType)
                If Not BaseEquipList.Contains(Name) Then
                    Document = BuildEquipmentReport(Document, Name)
                End If
            Next

            Return Document
        End Function
        ''' <summary>
        ''' Chooses resource string 982 for True and 983 for False, so the wording follows the
        ''' loaded language resources.
        ''' </summary>
        Private Shared Function FormatBooleanResults(ByVal Value As Boolean) As String
            If Value Then
                Return ResourcesUtil.GetString(982)
            End If
            Return ResourcesUtil.GetString(983)
        End Function
        ''' <summary>
        '''     Display the DirectFurnace' results.
        ''' </summary>
        ''' <param name="Document">The MigraDoc document to which the report is to be added.</param>
        ''' <param name="Name">The equipment name</param>
        ''' <returns>The updated migradoc document containing the specified equipment's inputs and outputs.</returns>
        ''' <remarks></remarks>
        Private Function DirectFurnaceGenerateReport(ByRef Document As Document, ByVal Name As String) As Document
            Dim objParagraph As Paragraph = Nothing
            Dim objFurnaceBase As IDirectFurnace = Nothing
            Dim objFurnaceProposed As IDirectFurnace = Nothing

            ' GetEquipment returns IEquipment, and assigning it to IDirectFurnace depends on
            ' implicit narrowing conversion.
            objFurnaceBase = ModelBase.GetEquipment(Name)
            objFurnaceProposed = ModelProposed.GetEquipment(Name)
            If objFurnaceBase Is Nothing And objFurnaceProposed Is Nothing Then Return Document

            Dim objRoomBase As ThermalEquipmentRoom = ModelBase.Room
            Dim objRoomProposed As ThermalEquipmentRoom = ModelProposed.Room
            'Prepare for losses calculations.
            Dim strCaption As String = String.Format("{0} - {1} {2}", ResourcesUtil.GetString(STR_THERMALEQUIPMENT), _
                                                 ResourcesUtil.GetString(STR_FURNACES), Name)
            objParagraph = Document.LastSection.AddParagraph(strCaption, "Equipments")
            objParagraph.AddLineBreak()
            objParagraph.AddLineBreak()
            ' Losses come from each model's own room, so base and proposed losses use their own
            ' room conditions. They are worked out before the input sections are written because
            ' the three loss sections below need them.
            Dim structDFLossesResultsBase As structDirectFurnaceLossesResults = objRoomBase.DirectFurnaceCalculateLossesResults(objFurnaceBase)
            Dim structDFLossesResultsProposed As structDirectFurnaceLossesResults = objRoomProposed.DirectFurnaceCalculateLossesResults(objFurnaceProposed)

            ' Sections are written in this fixed order because each one appends to the last
            ' section of the document.
            GenerateGeneralInformationReport(Document, objFurnaceBase, objFurnaceProposed, mobjUnitManager)
            GenerateBurnerReport(Document, objFurnaceBase, objFurnaceProposed, mobjUnitManager)
            GenerateOtherEnergySourcesReport(Document, objFurnaceBase, objFurnaceProposed, mobjUnitManager)
            GenerateGasInjectionReport(Document, objFurnaceBase, objFurnaceProposed, mobjUnitManager)
            GenerateMaterialLoadReport(Document, objFurnaceBase, objFurnaceProposed, mobjUnitManager)
            GenerateAdditionalMaterialReport(Document, objFurnaceBase, objFurnaceProposed, mobjUnitManager)
            GenerateByProductsReport(Document, objFurnaceBase, objFurnaceProposed, mobjUnitManager)
            ' The cooling, openings and walls loss tables are added only when
            ' IsRequiringLossesReport says so for this pair of furnaces. The losses computed above
            ' are otherwise unused.
            If IsRequiringLossesReport(objFurnaceBase, objFurnaceProposed) Then
                GenerateCoolingSystemLossesReport(Document, objFurnaceBase, objFurnaceProposed, structDFLossesResultsBase, structDFLossesResultsProposed, mobjUnitManager)
                GenerateOpeningsReport(Document, objFurnaceBase, objFurnaceProposed, structDFLossesResultsBase, structDFLossesResultsProposed, mobjUnitManager)
                GenerateWallsLossesReport(Document, objFurnaceBase, objFurnaceProposed, structDFLossesResultsBase, structDFLossesResultsProposed, mobjUnitManager)
            End If
            ' Unlike the losses, actual results are computed by a Shared method on
            ' ThermalEquipmentRoom and do not depend on either room instance.
            Dim structBaseResultsActual As structDirectFurnaceActualResults = ThermalEquipmentRoom.DirectFurnaceCalculateActualResults(objFurnaceBase)
            Dim structProposedResultsActual As structDirectFurnaceActualResults = ThermalEquipmentRoom.DirectFurnaceCalculateActualResults(objFurnaceProposed)
            GenerateFurnaceActualReport(Document, structBaseResultsActual, structProposedResultsActual, mobjUnitManager)

            Return Document
        End Function
        ''' <summary>
        ''' Writes the description, furnace temperature, operating hours and burner count as rows of
        ''' an input table. InputLine takes the label, unit, base value and proposed value in that
        ''' order, and an empty string stands for a missing side. Example: with no base furnace and
        ''' a proposed furnace with two burners, the burner row becomes the label, "", "" and "2".
        ''' The method returns without writing anything when both furnaces are missing or no unit
        ''' manager is given.
        ''' </summary>
        Private Shared Sub GenerateGeneralInformationReport(ByRef Document As Document, ByVal Base As IDirectFurnace, ByVal Proposed As IDirectFurnace, ByVal UnitManager As AUnitManager)
            If Base Is Nothing And Proposed Is Nothing Then Exit Sub
            If UnitManager Is Nothing Then Exit Sub
            Dim pgaph As Paragraph = Nothing
            Dim Line As InputLine
            Dim U As Units.AMeasure.Unit = Nothing

            Dim AInputLines As New List(Of InputLine)
            ' The heading is written before the three-way branch, so it appears whichever side is
            ' present.
            pgaph = Document.LastSection.AddParagraph(ResourcesUtil.GetString("Description"), "Equipment sub section")
            pgaph.AddLineBreak()

            If Base Is Nothing Then
                Line = New InputLine(ResourcesUtil.GetString("Description"), "", "", Proposed.Description)
                AInputLines.Add(Line)
                ' The temperature unit comes from the unit manager, so the symbol and the
                ' converted values follow the user's chosen unit. The same unit converts both
                ' sides, so the two columns can be compared directly.
                U = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FurnaceTemperature)
                ' Temperature is shown with one decimal. Hours and burner count are shown with
                ' none.
                Line = New InputLine(ResourcesUtil.GetString(10078), U.Symbol, "", UtilModule.FormatNumber(Proposed.FurnaceTemperature.Value(U), 1))
                AInputLines.Add(Line)
                Line = New InputLine(ResourcesUtil.GetString(10079), "h", "", UtilModule.FormatNumber(Proposed.OperatingHours, 0))
                AInputLines.Add(Line)
                Line = New InputLine(ResourcesUtil.GetString(10081), "", "", UtilModule.FormatNumber(Proposed.Burners.Count, 0))
                AInputLines.Add(Line)
            ElseIf Proposed Is Nothing Then
                Line = New InputLine(ResourcesUtil.GetString("Description"), "", Base.Description, "")
                AInputLines.Add(Line)
                U = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FurnaceTemperature)
                Line = New InputLine(ResourcesUtil.GetString(10078), U.Symbol, UtilModule.FormatNumber(Base.FurnaceTemperature.Value(U), 1), "")
                AInputLines.Add(Line)
                Line = New InputLine(ResourcesUtil.GetString(10079), "h", UtilModule.FormatNumber(Base.OperatingHours, 0), "")
                AInputLines.Add(Line)
                Line = New InputLine(ResourcesUtil.GetString(10081), "", UtilModule.FormatNumber(Base.Burners.Count, 0), "")
                AInputLines.Add(Line)
            Else
                Line = New InputLine(ResourcesUtil.GetString("Description"), "", Base.Description, Proposed.Description)
                AInputLines.Add(Line)
                U = UnitManager.GetUnitFor(BaseEquipmentType.DIRECTFURNANCE, Direct_Furnace.enumDirectFurnace.FurnaceTemperature)
                Line = New InputLine(ResourcesUtil.GetString(10078), U.Symbol, UtilModule.FormatNumber(Base.FurnaceTemperature.Value(U), 1), _
                UtilModule.FormatNumber(Proposed.FurnaceTemperature.Value(U), 1))
                AInputLines.Add(Line)
                Line = New InputLine(ResourcesUtil.GetString(10079), "h", UtilModule.FormatNumber(Base.OperatingHours, 0), UtilModule.FormatNumber(Proposed.OperatingHours, 0))
                AInputLines.Add(Line)
                Line = New InputLine(ResourcesUtil.GetString(10081), "", UtilModule.FormatNumber(Base.Burners.Count, 0), UtilModule.FormatNumber(Proposed.Burners.Count, 0))
                AInputLines.Add(Line)
            End If
            ' Document is passed ByRef, so the table returned by ReportUtil.BuildTable_Input
            ' replaces the caller's document as well.
            If AInputLines.Count > 0 Then Document = ReportUtil.BuildTable_Input(Document, AInputLines)
        End Sub
#End Region
    End Class
End Namespace
