' Keeps a project's general information (names, location, sector, main activity, water cost and
' unit, heating-value units) and presents it through toolbars, a toolbox, a tree, a copy box,
' result nodes and a PDF report for the main controller. Fuel selection, fuel costs and the
' electricity CO2 ratio are not held in fields here but read from and written to Fuels, so several
' properties, the constructors and Clone change state outside the object. FuelList is a flat list
' of every built-in and custom fuel made by SetFuelList; when the main controller raises
' Deserialized, OnMainControllerDeserialized hands that list back to Fuels. The toolbox, tree and
' copy box are built on demand and cached, and Dispose detaches handlers before it drops the
' references those handlers need.
#Region "Imports"

Imports System.Xml.Serialization
Imports GalviNor.Combustion
Imports GalviNor.Combustion.Fuel
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Util.Form
Imports GalviNor.Util.UtilModule
Imports MigraDocCore.DocumentObjectModel

#End Region

Namespace GeneralInfo
    <Serializable()>
    Public Class GeneralInformations
        Inherits AUIController
        Implements ICloneable

#Region "SRingMessages"
        'GlobalMessageType
        Private Const STR_PLANT_INFORMATION As Integer = 556

        ''' <summary>
        ''' Each STR_ constant is a text ID passed to GetString, so toolbar captions, toolbox
        ''' labels, result-node topics and report headings come out in the current language;
        ''' changing a number changes which stored text appears.
        ''' </summary>
        Private Const STR_PROJECT_NAME As Integer = 1401
        Private Const STR_PREPARED_FOR As Integer = 1402
        Private Const STR_PREPARED_BY As Integer = 1404
        Private Const STR_LOCATION As Integer = 1405

        Private Const STR_NO_FUEL_COST_ASSOCIATED_WITH_FUEL_TYPE As Integer = 6000
        Private Const STR_YOUR_NAME_TXT As Integer = 6001
        Private Const STR_CLIENT_NAME_TXT As Integer = 6002
        Private Const STR_YOUR_LOCATION_TXT As Integer = 6003
        Private Const STR_YOUR_SECTOR_TXT As Integer = 6004

        Private Const STR_COST As Integer = 6301

        Private Const STR_LBL_HIGHER_HEATING_VALUE As Integer = 6309
        Private Const STR_LBL_LOWER_HEATING_VALUE As Integer = 6310
        Private Const STR_ENERGY_SOURCES As Integer = 6405
        Private Const STR_ENERGY_COST As Integer = 6406

        Private Const STR_PROJECT_INFORMATION As Integer = 6400
        Private Const STR_INDUSTRIAL_SECTOR As Integer = 6402
        Private Const STR_MAIN_ACTIVITY As Integer = 6403
        ''' <summary>
        ''' STR_ENERGY_DATA uses the same ID as STR_ENERGY_SOURCES, 6405, so both fetch the same
        ''' text; the toolbox keys and ToolBoxItem_Click depend on STR_ENERGY_DATA, so they must
        ''' stay in step.
        ''' </summary>
        Private Const STR_ENERGY_DATA As Integer = 6405
        Private Const STR_UNITS_SETTING As Integer = 6419


#End Region


#Region "Class Variables"
        ''' <summary>
        ''' Number of kilowatt-hours in one gigajoule (1e9 J divided by 3.6e6 J per kWh), so a price
        ''' in $/kWh multiplied by it gives $/GJ; for example 0.10 $/kWh becomes about 27.78 $/GJ.
        ''' </summary>
        Public Const KILOWATT_HOUR_TO_GIGAJOULE As Decimal = 277.777778D
        Private Const DEFAULT_ELECTRICITY_EMISSION_RATIO As Decimal = 0.002D
        ''' <summary>
        ''' Water starts at a cost of 1 per litre; the cost only has meaning together with
        ''' menumWaterUnit, which CalculateWaterCostPerCubicMeter reads to convert it.
        ''' </summary>
        Private mdecWaterCost As Decimal = 1
        Private menumWaterUnit As enumWaterUnit = enumWaterUnit.Litre
        Private mobjHHVUnit As LatentHeat.Unit = LatentHeat.Unit.KiloJouleKilo
        Private mobjLHVUnit As LatentHeat.Unit = LatentHeat.Unit.KiloJouleKilo

        ''' <summary>
        ''' The project text fields start as empty strings rather than Nothing; GetHashCode calls
        ''' GetHashCode on each one, which needs an instance.
        ''' </summary>
        Private mstrProjectName As String = ""
        Private mstrPreparedBy As String = ""
        Private mstrPreparedFor As String = ""
        Private mstrScenarioName As String = ""
        Private mstrLocation As String = ""
        Private mstrIndustrialSector As String = ""
        Private mstrMainActivity As String = ""

        ''' <summary>
        ''' Replaced by Fuels.Custom in the main constructor; GenerateFuelList, GetHashCode and
        ''' BuildEnergySourceReport iterate this field, while GenerateResultNodes reads Fuels.Custom
        ''' directly.
        ''' </summary>
        Private marrCustomFuels As IEnumerable(Of AFuel) = New List(Of AFuel)

        ''' <summary>
        ''' Set by Dispose(True) so that any later call to Dispose does nothing.
        ''' </summary>
        Private Disposed As Boolean = False
        ''' <summary>
        ''' Panel cached by CreateControllerCopyBox; stays Nothing until first built and is cleared
        ''' again by Dispose or by a Reinitialize request.
        ''' </summary>
        Private mobjControllerCopyBox As Control

#End Region


#Region "Class Properties"
        Public Property WaterCost As Decimal
            Get
                Return mdecWaterCost
            End Get
            Set(value As Decimal)
                mdecWaterCost = value
            End Set
        End Property

        Public Property WaterUnit As enumWaterUnit
            Get
                Return menumWaterUnit
            End Get
            Set(value As enumWaterUnit)
                menumWaterUnit = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps both heating-value units out of XML, so an instance read back by
        ''' XmlSerializer keeps the KiloJouleKilo defaults; the copy constructor and Equals still
        ''' carry and compare them.
        ''' </summary>
        <XmlIgnore>
        Public Property HHVUnit As LatentHeat.Unit

            Get
                Return mobjHHVUnit
            End Get
            Set(value As LatentHeat.Unit)
                mobjHHVUnit = value
            End Set
        End Property


        <XmlIgnore>
        Public Property LHVUnit As LatentHeat.Unit
            Get
                Return mobjLHVUnit
            End Get
            Set(value As LatentHeat.Unit)
                mobjLHVUnit = value
            End Set
        End Property

        ''' <summary>
        ''' CO2 needed to produce a kW
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property ElectricityCO2EmissionRatio As Co2Ratio
            Get
                ' The ratio lives on Fuels.Electricity, not in this instance; reads hand back the
                ' result of Clone, and only the setter replaces the stored ratio.
                Return Fuels.Electricity.CO2.Clone
            End Get
            Set(value As Co2Ratio)
                Fuels.Electricity.CO2 = value
            End Set
        End Property

        Public Property PreparedBy As String
            Get
                Return mstrPreparedBy
            End Get
            Set(value As String)
                mstrPreparedBy = value
            End Set
        End Property

        Public Property PreparedFor As String
            Get
                Return mstrPreparedFor
            End Get
            Set(value As String)
                mstrPreparedFor = value
            End Set
        End Property

        Public Property ScenarioName As String
            Get
                Return mstrScenarioName
            End Get
            Set(value As String)
                mstrScenarioName = value
            End Set
        End Property

        Public Property Location As String
            Get
                Return mstrLocation
            End Get
            Set(value As String)
                ' Whatever IsNullOrEmptyString accepts is stored as an empty string, so this
                ' setter never leaves mstrLocation as Nothing.
                If IsNullOrEmptyString(value) Then
                    value = ""
                End If

                mstrLocation = value
            End Set
        End Property

        Public Property IndustrialSector As String
            Get
                Return mstrIndustrialSector
            End Get
            Set(value As String)
                mstrIndustrialSector = value
            End Set
        End Property

        Public Property MainActivity As String
            Get
                Return mstrMainActivity
            End Get
            Set(value As String)
                mstrMainActivity = value
            End Set
        End Property

        Public Property ProjectName As String
            Get
                Return mstrProjectName
            End Get
            Set(value As String)
                mstrProjectName = value
            End Set
        End Property

        ''' <summary>
        ''' Flat list of fuels filled by SetFuelList and carried through serialization;
        ''' DeserializeFuelList gives it back to Fuels, and Equals and ContainFuel read it.
        ''' </summary>
        Public Property FuelList As List(Of AFuel)

        ''' <summary>
        ''' Each *Selected property reads and writes the Selected flag of the matching Fuels entry,
        ''' so setting one changes what GenerateFuelList, InitializeFuelListCombo,
        ''' GenerateResultNodes and the report show.
        ''' </summary>
        Public Property NaturalGasSelected As Boolean
            Get
                Return Fuels.NaturalGas.Selected
            End Get
            Set(value As Boolean)
                Fuels.NaturalGas.Selected = value
            End Set
        End Property
        Public Property Oil2Selected As Boolean
            Get
                Return Fuels.Oil2.Selected
            End Get
            Set(value As Boolean)
                Fuels.Oil2.Selected = value
            End Set
        End Property
        Public Property Oil2LowSelected As Boolean
            Get
                Return Fuels.Oil2LowSulphur.Selected
            End Get
            Set(value As Boolean)
                Fuels.Oil2LowSulphur.Selected = value
            End Set
        End Property
        Public Property Oil6Selected As Boolean
            Get
                Return Fuels.Oil6.Selected
            End Get
            Set(value As Boolean)
                Fuels.Oil6.Selected = value
            End Set
        End Property
        Public Property Oil6LowSelected As Boolean
            Get
                Return Fuels.Oil6LowSulphur.Selected
            End Get
            Set(value As Boolean)
                Fuels.Oil6LowSulphur.Selected = value
            End Set
        End Property
#End Region


#Region "Constructors"
        ''' <summary>
        ''' Builds with no main controller, so the toolbox and tree use the BlackAndBlue theme, the
        ''' Show* and copy handlers return early, CreateControllerCopyBox returns Nothing, and
        ''' natural gas is marked selected.
        ''' </summary>
        Public Sub New()
            Me.New(Nothing, True)
        End Sub

        Public Sub New(MainController As BaseMainController, Optional InitializeNaturalGas As Boolean = True)
            MyBase.New(MainController)
            FuelList = New List(Of AFuel)
            ' Takes the custom fuel collection that Fuels.Custom returns at this moment.
            marrCustomFuels = Fuels.Custom

            ' With InitializeNaturalGas False, natural gas keeps whatever Selected flag Fuels
            ' already holds.
            If InitializeNaturalGas = True Then
                Fuels.NaturalGas.Selected = True
            End If
            ' Electricity is marked selected on every construction, Clone included, so it appears
            ' in each selected-only GenerateFuelList result built right after.
            Fuels.Electricity.Selected = True

        End Sub


        ''' <summary>
        ''' Copies using the source's own main controller.
        ''' </summary>
        Private Sub New(Copie As GeneralInformations)
            Me.New(Copie, Copie._MainController)
        End Sub

        ''' <summary>
        ''' Chains to the main constructor with InitializeNaturalGas False, so that the natural gas
        ''' choice comes only from the source's FuelList below and is not forced on first.
        ''' </summary>
        Public Sub New(Copie As GeneralInformations, MainController As BaseMainController)
            Me.New(MainController, False)
            ' Subscribes to the main controller's Deserialized event so this copy gives its
            ' FuelList back to Fuels when the controller signals deserialization.
            AddControllerEventHandlers()

            If Copie IsNot Nothing Then
                mdecWaterCost = Copie.WaterCost
                menumWaterUnit = Copie.WaterUnit
                mstrProjectName = Copie.ProjectName
                mstrPreparedBy = Copie.PreparedBy
                mstrPreparedFor = Copie.PreparedFor
                mstrLocation = Copie.Location
                mstrIndustrialSector = Copie.IndustrialSector
                mstrMainActivity = Copie.MainActivity
                marrExpandedTreeNodes = Copie.ExpandedTreeNodes
                mobjHHVUnit = Copie.HHVUnit
                mobjLHVUnit = Copie.LHVUnit
                ' The List is assigned by reference, so the copy and the source share one
                ' FuelList; SetFuelList on either one rebuilds it for both.
                FuelList = Copie.FuelList
                ' Only the natural gas Selected flag is restored from the source, stopping at the
                ' first entry whose name matches; other fuels keep what Fuels holds, and with no
                ' match nothing changes.
                For Each objCopiedFuel As GalviNor.Combustion.Fuel.IFuel In Copie.FuelList
                    If objCopiedFuel.Name.Equals(Fuels.NaturalGas.Name) Then
                        Fuels.NaturalGas.Selected = objCopiedFuel.Selected
                        Exit For
                    End If
                Next

            End If
        End Sub

        Public Sub AddControllerEventHandlers()
            ' Runs RemoveEventHandlers first, then attaches OnMainControllerDeserialized only when
            ' a main controller is present.
            RemoveEventHandlers()
            If _MainController IsNot Nothing Then
                AddHandler _MainController.Deserialized, AddressOf OnMainControllerDeserialized
            End If
        End Sub

        ''' <summary>
        ''' Detaches the four tree handlers attached in InitializeControllerTree and the
        ''' Deserialized handler; while no tree exists nothing is detached. Dispose and
        ''' AddControllerEventHandlers call it.
        ''' </summary>
        Protected Overrides Sub RemoveEventHandlers()
            If mobjControllerTree IsNot Nothing Then
                RemoveHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
                RemoveHandler mobjControllerTree.AfterExpand, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
                RemoveHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
                RemoveHandler mobjControllerTree.AfterCollapse, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
                RemoveHandler _MainController.Deserialized, AddressOf OnMainControllerDeserialized
            End If
        End Sub

#End Region


#Region "Class Methods"

        ''' <summary>
        ''' Cost of water per cubic meter.
        ''' </summary>
        ''' <remarks></remarks>
        Public Function CalculateWaterCostPerCubicMeter() As Decimal
            ' Converts the stored cost from the stored unit into a price per cubic metre through
            ' the private overload.
            Return CalculateWaterCostPerCubicMeter(WaterUnit, WaterCost)
        End Function

        ''' <summary>
        '''  Cost of water per cubic meter.
        ''' </summary>
        ''' <remarks>$/m3</remarks>
        Private Function CalculateWaterCostPerCubicMeter(WaterUnit As enumWaterUnit,
                                                        WaterCost As Decimal) As Decimal
            ' Starts at zero, so a unit outside the three handled cases falls to the empty Case
            ' Else and the method returns 0.
            Dim decWaterCost As Decimal

            Select Case WaterUnit
                Case enumWaterUnit.CubicMeter
                    decWaterCost = WaterCost
                Case enumWaterUnit.Litre
                    ' Cost per litre times litres per cubic metre; a cost of 0.002 per litre
                    ' becomes 0.002 × LITRE_PER_CUBIC_METER.
                    decWaterCost = WaterCost * LITRE_PER_CUBIC_METER
                Case enumWaterUnit.UsGallon
                    ' The per-gallon cost is divided by USGALON_PER_LITRE first and then scaled by
                    ' LITRE_PER_CUBIC_METER as in the litre case.
                    decWaterCost = (WaterCost / USGALON_PER_LITRE) * LITRE_PER_CUBIC_METER
                Case Else

            End Select
            Return decWaterCost
        End Function


        ''' <summary>
        ''' Rebuilds FuelList from GenerateFuelList(False), so it holds every built-in fuel plus
        ''' each custom fuel, selected or not, in that dictionary's order.
        ''' </summary>
        Public Sub SetFuelList()
            Me.FuelList.Clear()
            ' The typed For Each converts each IFuel value to AFuel, which raises
            ' InvalidCastException for a value of another type.
            For Each objFuel As Combustion.Fuel.AFuel In Me.GenerateFuelList(False).Values
                ' Contains uses AFuel's equality, so a fuel equal to one already listed is skipped
                ' even when it arrived under another name.
                If Not Me.FuelList.Contains(objFuel) Then
                    Me.FuelList.Add(objFuel)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Deserialize the FuelList and set to Fuels Enum
        ''' </summary>
        ''' <remarks>in earlier version of software, this approach was used to store fuel which is not elegant</remarks>
        Private Sub DeserializeFuelList()
            ' Nothing means no list was read, so Fuels is left as it is.
            If Me.FuelList Is Nothing Then
                Exit Sub
            End If
            ' SetFuelList always adds the six built-in fuels (electricity, natural gas and the
            ' four oils), and a same-named custom fuel only replaces an entry, so a list with
            ' fewer than six entries was not built that way and is ignored.
            If Me.FuelList.Count >= 6 Then
                Fuels.DeserializeFuelList(Me.FuelList)
            End If

        End Sub
        ''' <summary>
        ''' Keys are fuel names, and each built-in is added in a fixed order before the custom
        ''' fuels. With OnlySelectedFuel True only selected fuels are kept; with False every fuel is
        ''' returned.
        ''' </summary>
        Public Function GenerateFuelList(Optional OnlySelectedFuel As Boolean = True) As Dictionary(Of String, IFuel)
            Dim Uniques As New Dictionary(Of String, IFuel)
            ' And binds tighter than OrElse, so this reads (Selected And OnlySelectedFuel) OrElse
            ' Not OnlySelectedFuel; for example, with only electricity and natural gas selected,
            ' the selected-only call returns those two plus any selected custom fuels.
            If Fuels.Electricity.Selected And OnlySelectedFuel OrElse Not OnlySelectedFuel Then
                Uniques.Add(Fuels.Electricity.Name, Fuels.Electricity)
            End If
            If Fuels.NaturalGas.Selected And OnlySelectedFuel OrElse Not OnlySelectedFuel Then
                Uniques.Add(Fuels.NaturalGas.Name, Fuels.NaturalGas)
            End If
            If Fuels.Oil2.Selected And OnlySelectedFuel OrElse Not OnlySelectedFuel Then
                Uniques.Add(Fuels.Oil2.Name, Fuels.Oil2)
            End If
            If Fuels.Oil2LowSulphur.Selected And OnlySelectedFuel OrElse Not OnlySelectedFuel Then
                Uniques.Add(Fuels.Oil2LowSulphur.Name, Fuels.Oil2LowSulphur)
            End If
            If Fuels.Oil6.Selected And OnlySelectedFuel OrElse Not OnlySelectedFuel Then
                Uniques.Add(Fuels.Oil6.Name, Fuels.Oil6)
            End If
            If Fuels.Oil6LowSulphur.Selected And OnlySelectedFuel OrElse Not OnlySelectedFuel Then
                Uniques.Add(Fuels.Oil6LowSulphur.Name, Fuels.Oil6LowSulphur)
            End If
            ' A custom fuel's value is looked up again through Fuels.SearchCustomFuel by name, and
            ' a name already used as a key has its entry replaced instead of raising a
            ' duplicate-key error.
            For Each objFuel As GalviNor.Combustion.Fuel.IFuel In marrCustomFuels
                If objFuel.Selected And OnlySelectedFuel OrElse Not OnlySelectedFuel Then
                    If Uniques.ContainsKey(objFuel.Name) Then
                        Uniques(objFuel.Name) = Fuels.SearchCustomFuel(objFuel.Name)
                    Else
                        Uniques.Add(objFuel.Name, Fuels.SearchCustomFuel(objFuel.Name))
                    End If

                End If
            Next

            Return Uniques
        End Function
        ''' <summary>
        ''' A Nothing combo is ignored; otherwise the list is refilled from
        ''' Fuels.GenerateFuelNameList and a selected fuel is preselected.
        ''' </summary>
        Public Sub InitializeFuelListCombo(Combo As ComboBox)

            If Combo Is Nothing Then
                Exit Sub
            End If

            Combo.Items.Clear()

            Dim strFuelList As List(Of String) = Fuels.GenerateFuelNameList
            For Each strFuelName As String In strFuelList
                Combo.Items.Add(strFuelName)
            Next

            ' The first selected fuel wins in the order natural gas, Oil2, Oil6, Oil2 low sulphur,
            ' Oil6 low sulphur; electricity and custom fuels are never preselected, and with none
            ' of these selected SelectedItem is not set.
            If Fuels.NaturalGas.Selected = True Then
                Combo.SelectedItem = Fuels.NaturalGas.Name
            ElseIf Fuels.Oil2.Selected = True Then
                Combo.SelectedItem = Fuels.Oil2.Name
            ElseIf Fuels.Oil6.Selected = True Then
                Combo.SelectedItem = Fuels.Oil6.Name
            ElseIf Fuels.Oil2LowSulphur.Selected = True Then
                Combo.SelectedItem = Fuels.Oil2LowSulphur.Name
            ElseIf Fuels.Oil6LowSulphur.Selected = True Then
                Combo.SelectedItem = Fuels.Oil6LowSulphur.Name
            Else

            End If

        End Sub
        ''' <summary>
        ''' Combines the custom fuels, the five non-electric built-in fuel costs, the water cost and
        ''' unit and the seven text fields; every fuel cost is read from Fuels at call time, so
        ''' changing a cost there changes the hash.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim intHashCode As Integer = 0
            For Each objFuel As IFuel In marrCustomFuels
                ' XOR does not depend on order, so custom fuels in any order give the same hash,
                ' and two fuels with the same hash cancel each other to zero.
                intHashCode = intHashCode Xor objFuel.GetHashCode()
            Next
            intHashCode = intHashCode Xor Fuels.NaturalGas.Cost.GetHashCode
            intHashCode = intHashCode Xor Fuels.Oil2.Cost.GetHashCode
            intHashCode = intHashCode Xor Fuels.Oil2LowSulphur.Cost.GetHashCode
            intHashCode = intHashCode Xor Fuels.Oil6.Cost.GetHashCode
            intHashCode = intHashCode Xor Fuels.Oil6LowSulphur.Cost.GetHashCode
            intHashCode = intHashCode Xor mdecWaterCost.GetHashCode
            intHashCode = intHashCode Xor menumWaterUnit.GetHashCode
            intHashCode = intHashCode Xor mstrIndustrialSector.GetHashCode
            intHashCode = intHashCode Xor mstrLocation.GetHashCode
            intHashCode = intHashCode Xor mstrMainActivity.GetHashCode
            intHashCode = intHashCode Xor mstrPreparedBy.GetHashCode
            intHashCode = intHashCode Xor mstrPreparedFor.GetHashCode
            intHashCode = intHashCode Xor mstrProjectName.GetHashCode
            intHashCode = intHashCode Xor mstrScenarioName.GetHashCode
            Return intHashCode
        End Function
#End Region


#Region "ToolBar Methods"

#Region "Ribbon Button"

        ''' <summary>
        ''' Tooltip text is localized while Tag stays a fixed string, so code matching on Tag is not
        ''' affected by the language.
        ''' </summary>
        Public Function GenerateModuleMenuButtonItem() As TD.SandBar.ButtonItem

            Dim NewMenuButton As New TD.SandBar.ButtonItem
            NewMenuButton.ToolTipText = GetString(STR_PLANT_INFORMATION)
            NewMenuButton.Tag = "Plant Information"
            NewMenuButton.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(BaseEquipmentType.PLANTINFORMATION, enumImageSize._32x32pixel)

            Return NewMenuButton
        End Function

#End Region

        ''' <summary>
        ''' Fills CurrentToolBar when one is given, otherwise a new ToolBar; Items.Clear removes
        ''' earlier buttons first, so calling it again on the same toolbar yields exactly two
        ''' buttons.
        ''' </summary>
        Public Function GenerateModuleToolBar(DisplayName As Boolean,
                              DisplaySeparator As Boolean,
                              Optional ByRef CurrentToolBar As TD.SandBar.ToolBar = Nothing) As TD.SandBar.ToolBar

            Dim currentModuleToolBar As TD.SandBar.ToolBar
            If CurrentToolBar IsNot Nothing Then
                currentModuleToolBar = CurrentToolBar
            Else

                currentModuleToolBar = New BaseFramework.CustomControl.Divelements.SandBar.ToolBar
            End If


            currentModuleToolBar.Items.Clear()
            currentModuleToolBar.Text = GetString(STR_PLANT_INFORMATION)
            currentModuleToolBar.Tag = GetString(STR_PLANT_INFORMATION)


            'ProjectInformation button
            Dim ProjectInformationButton As New TD.SandBar.ButtonItem
            currentModuleToolBar.Items.Add(ProjectInformationButton)
            ' With DisplayName False the buttons show only their image, with the caption kept as
            ' the tooltip.
            If DisplayName Then
                ProjectInformationButton.Text = GetString(STR_PROJECT_INFORMATION)
            End If
            ProjectInformationButton.ToolTipText = GetString(STR_PROJECT_INFORMATION)
            ProjectInformationButton.Tag = "ProjectInformation"
            ProjectInformationButton.Image = BaseFramework.BaseMainController.EquipmentTypetoImage(BaseEquipmentType.PLANTINFORMATION, enumImageSize._16x16pixel)
            ' DisplaySeparator sets BeginGroup on both buttons, so each starts its own group.
            ProjectInformationButton.BeginGroup = DisplaySeparator
            AddHandler ProjectInformationButton.Activate, AddressOf ShowProjectInformation

            'Energy Data
            Dim EnergyDataButton As New TD.SandBar.ButtonItem
            currentModuleToolBar.Items.Add(EnergyDataButton)
            If DisplayName Then
                EnergyDataButton.Text = GetString(STR_ENERGY_DATA)
            End If
            EnergyDataButton.ToolTipText = GetString(STR_ENERGY_DATA)
            EnergyDataButton.Tag = "EnergyData"
            EnergyDataButton.Image = My.Resources.ImagesEquipment.Fuel_32x32px
            EnergyDataButton.BeginGroup = DisplaySeparator
            AddHandler EnergyDataButton.Activate, AddressOf ShowEnergyData

            Return currentModuleToolBar
        End Function

        ''' <summary>
        ''' Each Show handler returns quietly without a main controller; index 0 here and index 1 in
        ''' ShowEnergyData choose what ShowGeneralInformations shows.
        ''' </summary>
        Private Sub ShowProjectInformation()
            If _MainController Is Nothing Then
                Exit Sub
            End If
            _MainController.ShowGeneralInformations(0)

        End Sub
        Private Sub ShowEnergyData()
            If _MainController Is Nothing Then
                Exit Sub
            End If
            _MainController.ShowGeneralInformations(1)
        End Sub

        ''' <summary>
        ''' Run by the first copy-box button; without a main controller it does nothing.
        ''' </summary>
        Private Sub CopyProjectBaseToProposed()
            If _MainController Is Nothing Then : Exit Sub : End If

            _MainController.CopyProjectBaseToProposed()
        End Sub

        ''' <summary>
        ''' Run by the second copy-box button; without a main controller it does nothing.
        ''' </summary>
        Private Sub CopyProjectProposedToBase()
            If _MainController Is Nothing Then : Exit Sub : End If

            _MainController.CopyProjectProposedToBase()
        End Sub


        ''' <summary>
        ''' Returns two top-level nodes: project information with six text children, then energy
        ''' data with one child for electricity, each selected built-in fuel and each selected
        ''' custom fuel.
        ''' </summary>
        Public Function GenerateResultNodes() As List(Of AbstractLineNode)
            Dim objResultsNodes As New List(Of AbstractLineNode)
            Dim ProjectInformationNode As New StringLineNode
            ProjectInformationNode.Topic = GetString(STR_PROJECT_INFORMATION)

            'Project Name
            Dim ProjectNameNode As New StringLineNode
            ProjectNameNode.Topic = GetString(STR_PROJECT_NAME)
            ProjectNameNode.Base = mstrProjectName
            ProjectInformationNode.Nodes.Add(ProjectNameNode)

            'Prepared By
            ProjectNameNode = New StringLineNode
            ProjectNameNode.Topic = GetString(STR_PREPARED_BY)
            ProjectNameNode.Base = mstrPreparedBy
            ProjectInformationNode.Nodes.Add(ProjectNameNode)

            'Prepared For
            ProjectNameNode = New StringLineNode
            ProjectNameNode.Topic = GetString(STR_PREPARED_FOR)
            ProjectNameNode.Base = mstrPreparedFor
            ProjectInformationNode.Nodes.Add(ProjectNameNode)

            'Plant Location
            ProjectNameNode = New StringLineNode
            ProjectNameNode.Topic = GetString(STR_LOCATION)
            ProjectNameNode.Base = mstrLocation
            ProjectInformationNode.Nodes.Add(ProjectNameNode)

            'Industrial Sector
            ProjectNameNode = New StringLineNode
            ProjectNameNode.Topic = GetString(STR_INDUSTRIAL_SECTOR)
            ProjectNameNode.Base = mstrIndustrialSector
            ProjectInformationNode.Nodes.Add(ProjectNameNode)

            'Main Activity
            ProjectNameNode = New StringLineNode
            ProjectNameNode.Topic = GetString(STR_MAIN_ACTIVITY)
            ProjectNameNode.Base = mstrMainActivity
            ProjectInformationNode.Nodes.Add(ProjectNameNode)

            'Energy Data
            objResultsNodes.Add(ProjectInformationNode)
            ' The energy node reuses the Unit, Base, Proposed and Difference columns as headings
            ' for cost, HHV, LHV and cost per gigajoule, and each fuel child fills the same four
            ' slots.
            ProjectInformationNode = New StringLineNode
            ProjectInformationNode.Topic = GetString(STR_ENERGY_DATA)
            ProjectInformationNode.Unit = GetString(STR_COST)
            ProjectInformationNode.Base = GetString(STR_LBL_HIGHER_HEATING_VALUE)
            ProjectInformationNode.Proposed = GetString(STR_LBL_LOWER_HEATING_VALUE)
            ProjectInformationNode.Difference = GetString(STR_ENERGY_COST)


            '--------------Electricity---------------------
            Dim ObjSolidFuel As IFuel = Nothing
            Dim costUnit As EnergyCost.EnergyUnit = Nothing

            ' Electricity is always listed whether selected or not; its Unit slot holds the $/GJ
            ' unit name instead of a cost, and Base and Proposed stay empty.
            ProjectNameNode = New StringLineNode
            ProjectNameNode.Topic = Fuels.Electricity.Name
            ProjectNameNode.Unit = EnergyCost.EnergyUnit.DollarPerGigaJoule.Denotation
            ProjectNameNode.Difference = FormatNumber(Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
            ProjectInformationNode.Nodes.Add(ProjectNameNode)

            '---------------NG-------------------
            If Fuels.NaturalGas.Selected = True Then
                ProjectNameNode = New StringLineNode
                ' Heating values and the $/GJ cost come from a GasFuel built from
                ' Fuels.NaturalGas, not from the Fuels entry itself.
                ObjSolidFuel = New GasFuel(Fuels.NaturalGas, Fuels.NaturalGas.Name)
                costUnit = EnergyCost.SymbolToUnit(Fuels.NaturalGas.Cost.CurrentUnitSymbol)
                If costUnit Is Nothing Then costUnit = EnergyCost.EnergyUnit.DollarPerCubicMetre

                ProjectNameNode.Topic = Fuels.NaturalGas.Name
                ' The Unit slot holds the cost in the fuel's current unit with two decimals;
                ' natural gas heating values use 0 decimals, while the oils below use 2.
                ProjectNameNode.Unit = FormatNumber(Fuels.NaturalGas.Cost.Value, 2)
                ProjectNameNode.Base = FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0)
                ProjectNameNode.Proposed = FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0)
                ProjectNameNode.Difference = FormatNumber(ObjSolidFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                ProjectInformationNode.Nodes.Add(ProjectNameNode)
            End If

            '---------------Oil 2-------------------
            If Fuels.Oil2.Selected = True Then
                ProjectNameNode = New StringLineNode
                ObjSolidFuel = New SolidFuel(Fuels.Oil2)
                costUnit = EnergyCost.SymbolToUnit(Fuels.Oil2.Cost.CurrentUnitSymbol)
                If costUnit Is Nothing Then costUnit = EnergyCost.EnergyUnit.DollarPerLitre

                ProjectNameNode.Topic = Fuels.Oil2.Name
                ProjectNameNode.Unit = FormatNumber(Fuels.Oil2.Cost.Value, 2)
                ProjectNameNode.Base = FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Proposed = FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Difference = FormatNumber(ObjSolidFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                ProjectInformationNode.Nodes.Add(ProjectNameNode)
            End If

            '---------------Oil 2 Low sulphur-------------------
            If Fuels.Oil2LowSulphur.Selected = True Then
                ProjectNameNode = New StringLineNode
                ObjSolidFuel = New SolidFuel(Fuels.Oil2LowSulphur)
                costUnit = EnergyCost.SymbolToUnit(Fuels.Oil2LowSulphur.Cost.CurrentUnitSymbol)
                If costUnit Is Nothing Then costUnit = EnergyCost.EnergyUnit.DollarPerLitre

                ProjectNameNode.Topic = Fuels.Oil2LowSulphur.Name
                ProjectNameNode.Unit = FormatNumber(Fuels.Oil2LowSulphur.Cost.Value, 2)
                ProjectNameNode.Base = FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Proposed = FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Difference = FormatNumber(ObjSolidFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                ProjectInformationNode.Nodes.Add(ProjectNameNode)
            End If


            '---------------Oil 6-------------------
            If Fuels.Oil6.Selected = True Then
                ProjectNameNode = New StringLineNode
                ObjSolidFuel = New SolidFuel(Fuels.Oil6)
                costUnit = EnergyCost.SymbolToUnit(Fuels.Oil6.Cost.CurrentUnitSymbol)
                If costUnit Is Nothing Then costUnit = EnergyCost.EnergyUnit.DollarPerLitre

                ProjectNameNode.Topic = Fuels.Oil6.Name
                ProjectNameNode.Unit = FormatNumber(Fuels.Oil6.Cost.Value, 2)
                ProjectNameNode.Base = FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Proposed = FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Difference = FormatNumber(ObjSolidFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                ProjectInformationNode.Nodes.Add(ProjectNameNode)
            End If


            '---------------Oil 6 Low sulphur-------------------
            If Fuels.Oil6LowSulphur.Selected = True Then
                ProjectNameNode = New StringLineNode
                ObjSolidFuel = New SolidFuel(Fuels.Oil6LowSulphur)
                costUnit = EnergyCost.SymbolToUnit(Fuels.Oil6LowSulphur.Cost.CurrentUnitSymbol)
                If costUnit Is Nothing Then costUnit = EnergyCost.EnergyUnit.DollarPerLitre

                ProjectNameNode.Topic = Fuels.Oil6LowSulphur.Name
                ProjectNameNode.Unit = FormatNumber(Fuels.Oil6LowSulphur.Cost.Value, 2)
                ProjectNameNode.Base = FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Proposed = FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 2)
                ProjectNameNode.Difference = FormatNumber(ObjSolidFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                ProjectInformationNode.Nodes.Add(ProjectNameNode)
            End If

            '------########----------Others Custom-------$------		#################
            Dim LHVFuelField As New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
            ' Custom fuels come from Fuels.Custom here, while the PDF report reads
            ' marrCustomFuels; only selected ones get a row.
            For Each objFuel As IFuel In Fuels.Custom
                If objFuel.Selected Then
                    LHVFuelField = objFuel.LHV.Clone
                    ProjectNameNode = New StringLineNode
                    ProjectNameNode.Topic = objFuel.Name
                    costUnit = EnergyCost.SymbolToUnit(objFuel.Cost.CurrentUnitSymbol)
                    ' A unit symbol that SymbolToUnit cannot map falls back to dollars per kilo
                    ' for the displayed cost.
                    If costUnit Is Nothing Then costUnit = EnergyCost.EnergyUnit.DollarPerKilo
                    ' FormatNumber without a digit count uses the system's regional default number
                    ' of decimals, unlike the fixed counts in the other slots.
                    ProjectNameNode.Unit = FormatNumber(objFuel.Cost.Value(costUnit))
                    ProjectNameNode.Base = FormatNumber(objFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0)
                    ProjectNameNode.Proposed = FormatNumber(objFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0)
                    ProjectNameNode.Difference = FormatNumber(objFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2)
                    ProjectInformationNode.Nodes.Add(ProjectNameNode)
                End If
            Next

            objResultsNodes.Add(ProjectInformationNode)
            Return objResultsNodes
        End Function

        ''' <summary>
        ''' Nothing gives False, another GeneralInformations goes to the typed overload, and any
        ''' other object falls to the base comparison.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is GeneralInformations Then
                Return Me.Equals(DirectCast(obj, GeneralInformations))
            End If
            Return MyBase.Equals(obj)
        End Function

        ''' <summary>
        ''' Equality covers the water cost and unit, the project text fields, the HHV and LHV units
        ''' and FuelList membership. The fuel costs are the shared Fuels' own.
        ''' </summary>
        Public Overloads Function Equals(other As GeneralInformations) As Boolean
            If other Is Nothing Then Return False
            If Not mdecWaterCost.Equals(other.mdecWaterCost) Then Return False
            If Not mobjHHVUnit.Equals((other.mobjHHVUnit)) Then Return False
            If Not mobjLHVUnit.Equals((other.mobjLHVUnit)) Then Return False
            If Not menumWaterUnit.Equals(other.menumWaterUnit) Then Return False
            ' The shared String.Equals compares ordinally and treats two Nothing values as equal,
            ' but Nothing and an empty string as different.
            If Not String.Equals(mstrProjectName, other.mstrProjectName) OrElse Not String.Equals(mstrPreparedBy, other.mstrPreparedBy) OrElse
               Not String.Equals(mstrPreparedFor, other.mstrPreparedFor) OrElse Not String.Equals(mstrScenarioName, other.mstrScenarioName) OrElse
               Not String.Equals(mstrLocation, other.mstrLocation) OrElse Not String.Equals(mstrIndustrialSector, other.mstrIndustrialSector) OrElse
               Not String.Equals(mstrMainActivity, other.mstrMainActivity) Then Return False


            ' The lists must have the same count and each entry here must be found in the other by
            ' Contains; the order of entries does not matter.
            If FuelList Is Nothing Then
                If other.FuelList IsNot Nothing Then Return False
            Else
                If Not FuelList.Count.Equals((other.FuelList.Count)) Then Return False
                For Each objFuel As AFuel In FuelList
                    If Not other.FuelList.Contains(objFuel) Then Return False
                Next
            End If

            Return True
        End Function

        ''' <summary>
        ''' Returns False for a missing or empty list, otherwise True at the first fuel whose name
        ''' matches exactly, letter case included.
        ''' </summary>
        Public Function ContainFuel(name As String) As Boolean
            If FuelList Is Nothing Then
                Return False
            End If
            If FuelList.Count <= 0 Then
                Return False
            End If
            For Each objFuel As IFuel In FuelList
                If objFuel.Name.Equals(name) Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Goes through the copy constructor, so the clone shares this FuelList and also marks
        ''' electricity selected and sets natural gas's flag in Fuels.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return New GeneralInformations(Me, _MainController)
        End Function
#End Region

#Region "Report Methods"

        ''' <summary>
        ''' Builds the general project information
        ''' </summary>
        Public Overrides Function BuildReport(ByRef Document As Document) As Document
            ' Everything is appended to Document.LastSection, so the caller must have added a
            ' section; the page break puts this report on a new page.
            Document.LastSection.AddPageBreak()

            ' Each builder returns the same Document it was given, and the reassignment keeps the
            ' ByRef argument pointing at it.
            Document = BuildPlantInformationsReport(Document)
            ReportUtil.AddLinesBreak(Document, 2)

            Document = BuildEnergySourceReport(Document)

            Return Document
        End Function

        ''' <summary>
        ''' Adds a heading in the Equipment style and a borderless two-column label and value table
        ''' of the six project fields.
        ''' </summary>
        Private Function BuildPlantInformationsReport(ByRef Document As Document) As Document

            Dim Paragraph As Paragraph = Document.LastSection.AddParagraph(GetString(STR_PLANT_INFORMATION), "Equipment")
            ReportUtil.AddLinesBreak(Document, 2)

            Dim table As New Tables.Table()

            Dim Colonne As Tables.Column
            Dim Row As Tables.Row
            Dim objCell As Tables.Cell
            Dim ColorWhite As MigraDocCore.DocumentObjectModel.Color = MigraDocCore.DocumentObjectModel.Colors.White
            Dim ColorLigthGray As MigraDocCore.DocumentObjectModel.Color = MigraDocCore.DocumentObjectModel.Colors.LightGray

            table.Borders.Width = 0

            ' Column widths are 4 cm and 12 cm, 16 cm in all, matching the 4 + 4 × 3 cm of the
            ' energy table.
            Colonne = table.AddColumn(Unit.FromCentimeter(4))
            Colonne.Format.Alignment = ParagraphAlignment.Left

            Colonne = table.AddColumn(Unit.FromCentimeter(12))
            Colonne.Format.Alignment = ParagraphAlignment.Left

            'Project
            Row = table.AddRow()
            Row.VerticalAlignment = Tables.VerticalAlignment.Center
            Row.Height = Unit.FromCentimeter(0.6)
            ' Rows alternate white and light gray, starting with white for the project name.
            Row.Shading.Color = ColorWhite
            objCell = Row.Cells(0)
            objCell.AddParagraph(GetString(STR_PROJECT_NAME) + ":")
            objCell = Row.Cells(1)
            objCell.AddParagraph(mstrProjectName)

            'Prepared by
            Row = table.AddRow()
            Row.VerticalAlignment = Tables.VerticalAlignment.Center
            Row.Height = Unit.FromCentimeter(0.6)
            Row.Shading.Color = ColorLigthGray
            objCell = Row.Cells(0)
            objCell.AddParagraph(GetString(STR_PREPARED_BY) + ":")
            objCell = Row.Cells(1)
            objCell.AddParagraph(mstrPreparedBy)

            'Prepared for
            Row = table.AddRow()
            Row.VerticalAlignment = Tables.VerticalAlignment.Center
            Row.Height = Unit.FromCentimeter(0.6)
            Row.Shading.Color = ColorWhite
            objCell = Row.Cells(0)
            objCell.AddParagraph(GetString(STR_PREPARED_FOR) + ":")
            objCell = Row.Cells(1)
            objCell.AddParagraph(mstrPreparedFor)

            'Location
            Row = table.AddRow()
            Row.VerticalAlignment = Tables.VerticalAlignment.Center
            Row.Height = Unit.FromCentimeter(0.6)
            Row.Shading.Color = ColorLigthGray
            objCell = Row.Cells(0)
            objCell.AddParagraph(GetString(STR_LOCATION) + ":")
            objCell = Row.Cells(1)
            objCell.AddParagraph(mstrLocation)

            'Industry Sector
            Row = table.AddRow()
            Row.VerticalAlignment = Tables.VerticalAlignment.Center
            Row.Height = Unit.FromCentimeter(0.6)
            Row.Shading.Color = ColorWhite
            objCell = Row.Cells(0)
            objCell.AddParagraph(GetString(STR_INDUSTRIAL_SECTOR) + ":")
            objCell = Row.Cells(1)
            objCell.AddParagraph(mstrIndustrialSector)

            'Main activity
            Row = table.AddRow()
            Row.VerticalAlignment = Tables.VerticalAlignment.Center
            Row.Height = Unit.FromCentimeter(0.6)
            Row.Shading.Color = ColorLigthGray
            objCell = Row.Cells(0)
            objCell.AddParagraph(GetString(STR_MAIN_ACTIVITY) + ":")
            objCell = Row.Cells(1)
            objCell.AddParagraph(mstrMainActivity)

            ' The table reaches the document only here, after all rows are filled.
            Document.LastSection.Add(table)

            Return Document
        End Function

        ''' <summary>
        ''' Builds a five-column table: name, cost in the fuel's own unit, HHV and LHV in kJ/kg, and
        ''' cost in $/GJ, with one row for electricity and one for each selected fuel.
        ''' </summary>
        Private Function BuildEnergySourceReport(ByRef Document As Document) As Document

            Dim Paragraph As Paragraph = Document.LastSection.AddParagraph(GetString(STR_ENERGY_DATA), "Equipment")
            ReportUtil.AddLinesBreak(Document, 2)

            Dim table As New Tables.Table()

            Dim Colonne As Tables.Column
            Dim Row As Tables.Row
            Dim objCell As Tables.Cell
            Dim ColorWhite As MigraDocCore.DocumentObjectModel.Color = MigraDocCore.DocumentObjectModel.Colors.White
            Dim ColorLigthGray As MigraDocCore.DocumentObjectModel.Color = MigraDocCore.DocumentObjectModel.Colors.LightGray

            ' A 0.75 border width draws the grid that the plant table leaves out with 0.
            table.Borders.Width = 0.75

            Colonne = table.AddColumn(Unit.FromCentimeter(4))
            Colonne.Format.Alignment = ParagraphAlignment.Left

            Colonne = table.AddColumn(Unit.FromCentimeter(3))
            Colonne.Format.Alignment = ParagraphAlignment.Center

            Colonne = table.AddColumn(Unit.FromCentimeter(3))
            Colonne.Format.Alignment = ParagraphAlignment.Center

            Colonne = table.AddColumn(Unit.FromCentimeter(3))
            Colonne.Format.Alignment = ParagraphAlignment.Center

            Colonne = table.AddColumn(Unit.FromCentimeter(3))
            Colonne.Format.Alignment = ParagraphAlignment.Center


            'First line
            Row = table.AddRow()
            Row.VerticalAlignment = Tables.VerticalAlignment.Center
            Row.Height = Unit.FromCentimeter(0.6)
            ' Only the header row gets a fixed height, centred alignment and the shared header
            ' colour; data rows keep the table defaults.
            Row.Shading.Color = ReportUtil.TABLE_HEADER_BACK_COLOR
            objCell = Row.Cells(0)
            objCell.AddParagraph(GetString(STR_ENERGY_DATA))
            objCell = Row.Cells(1)
            objCell.AddParagraph(GetString(STR_COST))
            objCell = Row.Cells(2)
            Paragraph = objCell.AddParagraph(GetString(STR_LBL_HIGHER_HEATING_VALUE))
            Paragraph.AddLineBreak()
            Paragraph.AddText("kJ/kg")
            objCell = Row.Cells(3)
            Paragraph = objCell.AddParagraph(GetString(STR_LBL_LOWER_HEATING_VALUE))
            Paragraph.AddLineBreak()
            Paragraph.AddText("kJ/kg")
            objCell = Row.Cells(4)
            Paragraph = objCell.AddParagraph(GetString(STR_ENERGY_COST))
            Paragraph.AddLineBreak()
            Paragraph.AddText("$/GJ")

            'Electricity
            Row = table.AddRow()
            Row.Cells(0).AddParagraph(Fuels.Electricity.Name)
            ' Electricity shows its cost in $/kWh with three decimals, and its heating-value cells
            ' are left empty.
            Row.Cells(1).AddParagraph(FormatNumber(Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerKiloWattHour), 3).ToString + " $/kWh")
            Row.Cells(2).AddParagraph("")
            Row.Cells(3).AddParagraph("")
            Row.Cells(4).AddParagraph(FormatNumber(Fuels.Electricity.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2).ToString)


            'Initialisation
            Dim ObjSolidFuel As SolidFuel
            Dim ObjGazFuel As GasFuel

            'NG
            If Fuels.NaturalGas.Selected = True Then
                ' Heating values are read from a GasFuel built from Fuels.NaturalGas, while the
                ' $/GJ cell reads the Fuels entry's own cost.
                ObjGazFuel = New GasFuel(Fuels.NaturalGas, Fuels.NaturalGas.Name)

                Row = table.AddRow()
                Row.Cells(0).AddParagraph(Fuels.NaturalGas.Name)
                Row.Cells(1).AddParagraph(FormatNumber(Fuels.NaturalGas.Cost.Value, 2).ToString + " " + Fuels.NaturalGas.Cost.CurrentUnitSymbol)
                ' Heating values are rounded to whole kJ/kg for every fuel in this table.
                Row.Cells(2).AddParagraph(FormatNumber(ObjGazFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(3).AddParagraph(FormatNumber(ObjGazFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(4).AddParagraph(FormatNumber(Fuels.NaturalGas.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2).ToString)
            End If

            'Oil2
            If Fuels.Oil2.Selected = True Then
                ObjSolidFuel = New SolidFuel(Fuels.Oil2)

                Row = table.AddRow()
                Row.Cells(0).AddParagraph(Fuels.Oil2.Name)
                Row.Cells(1).AddParagraph(FormatNumber(Fuels.Oil2.Cost.Value, 2).ToString + " " + Fuels.Oil2.Cost.CurrentUnitSymbol)
                Row.Cells(2).AddParagraph(FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(3).AddParagraph(FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(4).AddParagraph(FormatNumber(Fuels.Oil2.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2).ToString)
            End If

            'Oil2 Low
            If Fuels.Oil2LowSulphur.Selected = True Then
                ObjSolidFuel = New SolidFuel(Fuels.Oil2LowSulphur)

                Row = table.AddRow()
                Row.Cells(0).AddParagraph(Fuels.Oil2LowSulphur.Name)
                Row.Cells(1).AddParagraph(FormatNumber(Fuels.Oil2LowSulphur.Cost.Value, 2).ToString + " " + Fuels.Oil2LowSulphur.Cost.CurrentUnitSymbol)
                Row.Cells(2).AddParagraph(FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(3).AddParagraph(FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(4).AddParagraph(FormatNumber(Fuels.Oil2LowSulphur.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2).ToString)
            End If

            'Oil6
            If Fuels.Oil6.Selected = True Then
                ObjSolidFuel = New SolidFuel(Fuels.Oil6)

                Row = table.AddRow()
                Row.Cells(0).AddParagraph(Fuels.Oil6.Name)
                Row.Cells(1).AddParagraph(FormatNumber(Fuels.Oil6.Cost.Value, 2).ToString + " " + Fuels.Oil6.Cost.CurrentUnitSymbol)
                Row.Cells(2).AddParagraph(FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(3).AddParagraph(FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(4).AddParagraph(FormatNumber(Fuels.Oil6.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2).ToString)
            End If

            'Oil6 Low
            If Fuels.Oil6LowSulphur.Selected = True Then
                ObjSolidFuel = New SolidFuel(Fuels.Oil6LowSulphur)

                Row = table.AddRow()
                Row.Cells(0).AddParagraph(Fuels.Oil6LowSulphur.Name)
                Row.Cells(1).AddParagraph(FormatNumber(Fuels.Oil6LowSulphur.Cost.Value, 2).ToString + " " + Fuels.Oil6LowSulphur.Cost.CurrentUnitSymbol)
                Row.Cells(2).AddParagraph(FormatNumber(ObjSolidFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(3).AddParagraph(FormatNumber(ObjSolidFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                Row.Cells(4).AddParagraph(FormatNumber(Fuels.Oil6LowSulphur.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2).ToString)
            End If

            '------########----------Others Custom-------$------		#################
            Dim LHVFields As New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)

            ' Custom rows come from marrCustomFuels, and only selected ones are listed.
            For Each objFuel As IFuel In marrCustomFuels
                If objFuel.Selected Then
                    LHVFields = objFuel.LHV.Clone

                    Row = table.AddRow()
                    Row.Cells(0).AddParagraph(objFuel.Name)
                    Row.Cells(1).AddParagraph(FormatNumber(objFuel.Cost.Value, 2).ToString + " " + objFuel.Cost.CurrentUnitSymbol)
                    Row.Cells(2).AddParagraph(FormatNumber(objFuel.HHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                    Row.Cells(3).AddParagraph(FormatNumber(objFuel.LHV.Value(LatentHeat.Unit.KiloJouleKilo), 0).ToString)
                    Row.Cells(4).AddParagraph(FormatNumber(objFuel.Cost.Value(EnergyCost.EnergyUnit.DollarPerGigaJoule), 2).ToString)
                End If
            Next

            Document.LastSection.Add(table)

            Return Document
        End Function
#End Region

#Region "Controller functions"


        ''' <summary>
        ''' Raised by the main controller's Deserialized event, attached in
        ''' AddControllerEventHandlers.
        ''' </summary>
        Private Sub OnMainControllerDeserialized(sender As Object, e As EventArgs)
            DeserializeFuelList()
        End Sub
#End Region

#Region "Controller ToolBox Functions"
        ''' <summary>
        ''' Returns the cached toolbox unless Reinitialize is True, in which case the old one is
        ''' detached and disposed and a new one is built with three items.
        ''' </summary>
        Public Overrides Function CreateControllerToolBox(Optional Reinitialize As Boolean = False) As ucToolBox

            If Reinitialize Then
                If mobjControllerToolBox IsNot Nothing Then
                    RemoveHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click
                    mobjControllerToolBox.Dispose()
                End If
                mobjControllerToolBox = Nothing
            End If

            ' A toolbox that already exists is returned as it is; RefreshControllerToolBox does
            ' nothing while one exists.
            If mobjControllerToolBox IsNot Nothing Then
                RefreshControllerToolBox()
                Return mobjControllerToolBox
            End If

            Dim objTheme As ColorThemeType
            ' Without a main controller the toolbox falls back to the BlackAndBlue theme.
            If _MainController Is Nothing Then
                objTheme = ColorThemeType.BlackAndBlue
            Else
                objTheme = _MainController.ColorTheme
            End If

            mobjControllerToolBox = New ucToolBox(objTheme)

            ' Any image dictionary can be assigned at any time
            Dim dicSampleImages As New Generic.Dictionary(Of String, ucToolBox.ToolBoxItem)

            ' The dictionary keys are localized labels that ToolBoxItem_Click matches again by
            ' text, so a label changed here must also change there; two labels with the same text
            ' would make Add throw.
            dicSampleImages.Add(GetString(1400), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.PLANTINFORMATION, enumImageSize._32x32pixel), True))
            dicSampleImages.Add(GetString(STR_ENERGY_DATA), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.ENERGY_DATA, enumImageSize._32x32pixel), True))
            dicSampleImages.Add(GetString(30002), New ucToolBox.ToolBoxItem(BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._32x32pixel), True))

            mobjControllerToolBox.Items = dicSampleImages
            ' The handler is attached once per new toolbox and removed before a rebuild, so clicks
            ' are not handled twice.
            AddHandler mobjControllerToolBox.ItemClick, AddressOf ToolBoxItem_Click

            Return mobjControllerToolBox
        End Function

        ''' <summary>
        ''' Builds the toolbox only when none exists; an existing one is left unchanged.
        ''' </summary>
        Public Overrides Sub RefreshControllerToolBox()
            If mobjControllerToolBox Is Nothing Then
                CreateControllerToolBox()
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Matches the clicked name against the same localized labels used as toolbox keys,
        ''' ignoring letter case through ToLower; names that match no case are ignored.
        ''' </summary>
        Public Overrides Sub ToolBoxItem_Click(ItemName As String)

            Select Case ItemName.ToLower
                Case GetString(1400).ToLower
                    ShowProjectInformation()
                Case GetString(STR_ENERGY_DATA).ToLower
                    ShowEnergyData()
                Case GetString(30002).ToLower
                    ShowProjectReport(Nothing, EventArgs.Empty)

            End Select
        End Sub

        ''' <summary>
        ''' The sender and arguments are unused; the signature matches an event handler so it can
        ''' also serve as one.
        ''' </summary>
        Private Sub ShowProjectReport(sender As Object, e As EventArgs)

            If _MainController Is Nothing Then : Exit Sub : End If
            _MainController.ShowPdfReport(enumReportType.ProjectReport)
        End Sub

#End Region

#Region "Dispose Pattern Implementation"
        ''' <summary>
        ''' Runs only once and only for disposing True; with False nothing is released and Disposed
        ''' stays False.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If Not Disposed Then
                If disposing Then
                    ' Handlers are removed before the tree and main controller references are
                    ' cleared, because RemoveEventHandlers needs both.
                    RemoveEventHandlers()

                    If mobjControllerTree IsNot Nothing AndAlso Not mobjControllerTree.IsDisposed Then

                        mobjControllerTree.Dispose()
                    End If
                    mobjControllerTree = Nothing
                    mobjControllerToolBox = Nothing
                    mobjControllerCopyBox = Nothing

                    If _MainController IsNot Nothing Then
                        _MainController = Nothing
                    End If
                    ' Disposed is set before MyBase.Dispose() so that any call back into this
                    ' override returns at once.
                    Disposed = True

                    ' Call base class implementation.
                    MyBase.Dispose()
                End If
            End If
        End Sub
#End Region

#Region "Controller Tree Functions"

        Public Overrides Function InitializeControllerTree() As Control
            ' The old tree's handlers are detached before it is disposed, so a rebuilt tree does
            ' not leave them attached to a disposed control.
            If mobjControllerTree IsNot Nothing Then
                RemoveHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
                RemoveHandler mobjControllerTree.AfterExpand, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
                RemoveHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
                RemoveHandler mobjControllerTree.AfterCollapse, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
                mobjControllerTree.Dispose()
            End If
            Dim objTheme As ColorThemeType


            If _MainController Is Nothing Then
                objTheme = ColorThemeType.BlackAndBlue
            Else
                objTheme = _MainController.ColorTheme
            End If


            mobjControllerTree = New TreeView
            mobjControllerTree.BorderStyle = System.Windows.Forms.BorderStyle.None
            mobjControllerTree.ForeColor = GalviNor.Util.Form.ColorTheme.TreeView_ForeColor(objTheme)
            AddHandler mobjControllerTree.DoubleClick, AddressOf ShowControllerTreeItem
            AddHandler mobjControllerTree.AfterExpand, AddressOf TreeViewHelper.UpdateExpandedNodesIcon
            AddHandler mobjControllerTree.AfterExpand, AddressOf RefreshExpandedTreeNodesList
            AddHandler mobjControllerTree.AfterCollapse, AddressOf TreeViewHelper.UpdateExpandedNodesIcon

            Dim currentImageList As ImageList = mobjControllerTree.ImageList
            ' A freshly created TreeView has no ImageList, so a new one is made and filled with
            ' 16×16, 32-bit images.
            If currentImageList Is Nothing Then
                currentImageList = New ImageList()
            End If
            currentImageList.Images.Clear()
            currentImageList.ImageSize = New Size(16, 16)
            currentImageList.ColorDepth = ColorDepth.Depth32Bit
            ' Images are added under keys from EquipmentTypetoImageKey, so tree nodes refer to
            ' them by key rather than by index.
            currentImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FOLDER_CLOSED, enumImageSize._16x16pixel))
            currentImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.FOLDER_OPEN, enumImageSize._16x16pixel))
            currentImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.STREAM, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.STREAM, enumImageSize._16x16pixel))
            currentImageList.Images.Add(BaseMainController.EquipmentTypetoImageKey(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel), BaseMainController.EquipmentTypetoImage(BaseEquipmentType.RESULTS_SUMMARY, enumImageSize._16x16pixel))

            'Boiler Room images
            Dim iml As ImageList.ImageCollection = BoilerRoomController.ControllerTreeImageList.Images
            ' Images from the boiler room, refrigeration, compression and thermal equipment
            ' controllers' shared lists are copied in under their own keys, so nodes from those
            ' modules can show their icons in this tree.
            For Each strKey As String In iml.Keys
                currentImageList.Images.Add(strKey, iml(strKey))
            Next
            'Refrigeration Images
            iml = RefrigerationController.ControllerTreeImageList.Images
            For Each strKey As String In iml.Keys
                currentImageList.Images.Add(strKey, iml(strKey))
            Next
            'Compressor Images
            iml = CompressionController.ControllerTreeImageList.Images
            For Each strKey As String In iml.Keys
                currentImageList.Images.Add(strKey, iml(strKey))
            Next
            'ThermalEquipment Images
            iml = ThermalEquipmentController.ControllerTreeImageList.Images
            For Each strKey As String In iml.Keys
                currentImageList.Images.Add(strKey, iml(strKey))
            Next

            mobjControllerTree.ImageList = currentImageList

            Return mobjControllerTree
        End Function

        ''' <summary>
        ''' Builds the tree first when needed, replaces all nodes, then expands those in
        ''' marrExpandedTreeNodes; expanding has to come after adding, since the nodes must exist.
        ''' </summary>
        Public Sub UpdateControllerTree(Nodes As List(Of TreeNode))
            If mobjControllerTree Is Nothing Then
                InitializeControllerTree()
            End If

            mobjControllerTree.Nodes.Clear()

            TreeViewHelper.AddRangeTo(mobjControllerTree, Nodes)

            TreeViewHelper.ExpandNodes(mobjControllerTree, marrExpandedTreeNodes)
        End Sub

        ''' <summary>
        ''' Double-click handler: returns unless there is a main controller, the sender is a
        ''' TreeView and its selected node has a Tag; then forwards the node's text and Tag text
        ''' without opening beside.
        ''' </summary>
        Public Overloads Sub ShowControllerTreeItem(sender As Object, e As EventArgs)
            If _MainController Is Nothing Then
                Exit Sub
            End If
            If Not TypeOf (sender) Is TreeView Then
                Exit Sub
            End If

            Dim objTreeView As TreeView = CType(sender, TreeView)

            If objTreeView.SelectedNode Is Nothing Then
                Exit Sub
            End If
            If objTreeView.SelectedNode.Tag Is Nothing Then
                Exit Sub
            End If

            _MainController.RaiseNodeMouseClick(objTreeView.SelectedNode.Text, objTreeView.SelectedNode.Tag.ToString, False)

        End Sub

        ''' <summary>
        ''' ItemType is ignored; the fixed "equipmentNode" type is always forwarded to the main
        ''' controller.
        ''' </summary>
        Public Overrides Sub ShowControllerTreeItem(ItemName As String, ItemType As String, OpenBeside As Boolean)
            If _MainController Is Nothing Then
                Exit Sub
            End If

            _MainController.RaiseNodeMouseClick(ItemName, "equipmentNode", OpenBeside)

        End Sub

#End Region


#Region "CopyBox"
        ''' <summary>
        ''' Returns Nothing without a main controller, since the buttons need its colour theme and
        ''' copy commands; otherwise returns the cached panel or builds it.
        ''' </summary>
        Public Function CreateControllerCopyBox(Optional Reinitialize As Boolean = False) As Control

            If _MainController Is Nothing Then
                Return Nothing

            End If

            ' Reinitialize only drops the cached reference; the old panel is not disposed here.
            If Reinitialize Then mobjControllerCopyBox = Nothing

            If mobjControllerCopyBox IsNot Nothing Then Return mobjControllerCopyBox
            mobjControllerCopyBox = New FlowLayoutPanel
            mobjControllerCopyBox.BackColor = System.Drawing.Color.Transparent
            DirectCast(mobjControllerCopyBox, FlowLayoutPanel).FlowDirection = FlowDirection.TopDown


            ' The first button copies base to proposed and the second proposed to base, each
            ' through the handler that returns when the main controller is gone.
            Dim ribMenuButton As RibbonStyle.RibbonMenuButton = ButtonBuilder.CreateRibbonButton("", GetString(30009), _MainController.ColorTheme)
            AddHandler ribMenuButton.Click, AddressOf CopyProjectBaseToProposed
            mobjControllerCopyBox.Controls.Add(ribMenuButton)

            ribMenuButton = ButtonBuilder.CreateRibbonButton("", GetString(30010), _MainController.ColorTheme)
            AddHandler ribMenuButton.Click, AddressOf CopyProjectProposedToBase
            mobjControllerCopyBox.Controls.Add(ribMenuButton)
            Return mobjControllerCopyBox

        End Function
#End Region
    End Class

End Namespace
