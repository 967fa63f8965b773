' Holds the base and proposed compressor models and equipment for the compressor form, and fills
' its unit selectors and option lists. Assigning either model property calls AddEventHandlers
' right after the field is stored. The equipment properties wrap values in new Compressor objects
' both when storing and when reading, so the stored fields are never handed out directly.
' InitializeCboUnits fills the unit combo boxes. Init clears and refills the type, strategy and
' method lists for both the base and proposed sides, then builds the rename/delete context menu.
Imports GalviNor.Integration.Framework.frmDiagramViewerComp
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Compression
    Partial Public Class frmCompressor
        Inherits BaseFramework.View.AEquipmentForm
        Implements ICompressionForm


#Region "Fields - Properties"

        'Controller object
        Private mobjCompressionController As CompressionController
        Private dg As CompressionController
        Dim mobjHighlightManager As Util.Form.HighlightManager
        'Model objects
        Dim mobjModelBase, mobjModelProposed As AUtilityModel

        'Current equip
        Private mobjBaseEquip, mobjProposedEquip As Compressor
        Dim mbComparison As Boolean = False
        Dim mbSimulation As Boolean = False

        Private lblComponent As Label
        ''' <summary>
        ''' Shadows hides the base form's ModelBase by name, so code that holds the form as
        ''' AEquipmentForm reaches the base member and does not trigger AddEventHandlers.
        ''' </summary>
        Public Shadows Property ModelBase() As AUtilityModel
            Get
                Return mobjModelBase
            End Get
            Set(ByVal value As AUtilityModel)
                mobjModelBase = value
                ' The field is assigned first so AddEventHandlers sees the new model. Every
                ' assignment calls it again, so setting the property twice makes two calls.
                AddEventHandlers()
            End Set
        End Property

        ''' <summary>
        ''' Behaves like ModelBase but stores the proposed model; it also shadows the base member.
        ''' </summary>
        Public Shadows Property ModelProposed() As AUtilityModel
            Get
                Return mobjModelProposed
            End Get
            Set(ByVal value As AUtilityModel)
                mobjModelProposed = value
                AddEventHandlers()
            End Set
        End Property

        ''' <summary>
        ''' Get returns Nothing when no equipment was stored. Otherwise it builds a new Compressor
        ''' from the stored one with the flag True, so two reads give two distinct objects.
        ''' </summary>
        Public Overrides Property EquipmentBase() As BaseEquipment
            Get
                If mobjBaseEquip Is Nothing Then Return Nothing
                Return New Compressor(mobjBaseEquip, True)
            End Get
            Set(ByVal value As BaseEquipment)
                ' Any BaseEquipment is converted to a Compressor when it is assigned, so the field
                ' always holds the form's own Compressor instance.
                mobjBaseEquip = New Compressor(value)
            End Set
        End Property

        Public Overrides Property EquipmentProposed() As BaseEquipment
            Get
                If mobjProposedEquip Is Nothing Then Return Nothing
                Return New Compressor(mobjProposedEquip, True)
            End Get
            Set(ByVal value As BaseEquipment)
                mobjProposedEquip = New Compressor(value)
            End Set
        End Property
#End Region

#Region "Custom methods"

        ''' <summary>
        ''' Initializes input and output measure boxes
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitializeCboUnits()
            ' All five temperature boxes use the temperature base unit and the same third
            ' argument, 1. Each group below passes its own value for that argument.
            UnitsHelper.FeedUnitsToComboBox(UcCoolAmbientAirTemperature.ComboBox1, CType(Units.Temperature.Unit.BaseUnit, AUnit), 1, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolCompressorDischargeTemperature.ComboBox1, CType(Units.Temperature.Unit.BaseUnit, AUnit), 1, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolOilReturnTemperature.ComboBox1, CType(Units.Temperature.Unit.BaseUnit, AUnit), 1, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureAfterIntercoolers.ComboBox1, CType(Units.Temperature.Unit.BaseUnit, AUnit), 1, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolTemperatureAfterAftercooler.ComboBox1, CType(Units.Temperature.Unit.BaseUnit, AUnit), 1, Nothing)

            ' The motor size box is the only one fed from the electric power units.
            UnitsHelper.FeedUnitsToComboBox(UcCoolMotorSize.ComboBox1, CType(Units.ElectricPower.Unit.BaseUnit, AUnit), 2, Nothing)

            UnitsHelper.FeedUnitsToComboBox(UcCoolInitialPressure.ComboBox1, CType(Units.Pressure.Unit.Baseunit, AUnit), 4, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolDischargePressure.ComboBox1, CType(Units.Pressure.Unit.Baseunit, AUnit), 4, Nothing)
            ' The pressure drop boxes use the PressureDrop unit family, not Pressure, so their
            ' lists can differ from the initial and discharge pressure boxes above.
            UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInIntercooler.ComboBox1, CType(Units.PressureDrop.Unit.Baseunit, AUnit), 0, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolPressureDropInletFilter.ComboBox1, CType(Units.PressureDrop.Unit.Baseunit, AUnit), 0, Nothing)

            UnitsHelper.FeedUnitsToComboBox(UcCoolAverageAirIntake.ComboBox1, CType(Units.VolumeFlowGas.Unit.BaseUnit, AUnit), 1, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolAverageAirGasLeakACFM.ComboBox1, CType(Units.VolumeFlowGas.Unit.BaseUnit, AUnit), 1, Nothing)
            ' Capacity uses the same gas volume flow family as the intake and leak boxes, but
            ' passes 3 where they pass 1.
            UnitsHelper.FeedUnitsToComboBox(UcCoolCompressorCapacity.ComboBox1, CType(Units.VolumeFlowGas.Unit.BaseUnit, AUnit), 3, Nothing)
            UnitsHelper.FeedUnitsToComboBox(UcCoolMolarWeight.ComboBox1, CType(Units.MolecularWeight.Unit.BaseUnit, AUnit), 0, Nothing)
        End Sub

        ''' <summary>
        ''' Each list is cleared before it is filled, so calling Init again does not duplicate
        ''' entries. A SelectedIndex follows the order of insertion: for example, index 2 is
        ''' Reciprocating in both type lists, whatever the enum's numeric value is.
        ''' </summary>
        Private Sub Init()
            cboBaseCompressorType.Items.Clear()
            cboBaseCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.ScrewOilFree))
            cboBaseCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.ScrewOilInjected))
            cboBaseCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.Reciprocating))
            cboBaseCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.Centrifugal))
            ' This runs after all items are added, so it works on the finished list.
            AdjustDropDownWidth(cboBaseCompressorType)

            cboBaseModulationStrategy.Items.Clear()
            cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.LoadUnload))
            cboBaseModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.OnOff))
            AdjustDropDownWidth(cboBaseModulationStrategy)

            cboBaseCalculationMethod.Items.Clear()
            cboBaseCalculationMethod.Items.Add(Parser.CalculationMethodToString(Parser.CalculationMethod.EstimationBasedOnMotorSize))
            cboBaseCalculationMethod.Items.Add(Parser.CalculationMethodToString(Parser.CalculationMethod.BasedOnCompressorCapacity))
            AdjustDropDownWidth(cboBaseCalculationMethod)

            ' The proposed lists repeat the base lists in the same order, so one index means the
            ' same option on both sides.
            cboProposedCompressorType.Items.Clear()
            cboProposedCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.ScrewOilFree))
            cboProposedCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.ScrewOilInjected))
            cboProposedCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.Reciprocating))
            cboProposedCompressorType.Items.Add(Parser.CompressorTypeToString(Parser.CompressorType.Centrifugal))
            AdjustDropDownWidth(cboProposedCompressorType)

            cboProposedModulationStrategy.Items.Clear()
            cboProposedModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.LoadUnload))
            cboProposedModulationStrategy.Items.Add(Parser.ModulationStrategyToString(Parser.ModulationStrategy.OnOff))
            AdjustDropDownWidth(cboProposedModulationStrategy)

            cboProposedCalculationMethod.Items.Clear()
            cboProposedCalculationMethod.Items.Add(Parser.CalculationMethodToString(Parser.CalculationMethod.EstimationBasedOnMotorSize))
            cboProposedCalculationMethod.Items.Add(Parser.CalculationMethodToString(Parser.CalculationMethod.BasedOnCompressorCapacity))
            AdjustDropDownWidth(cboProposedCalculationMethod)

            'Set flow layout panel context Menu
            Dim _cMenu As New ContextMenuStrip

            ' The items are then looked up by position, so index 0 must stay Rename and index 1
            ' must stay Delete. Reordering these Add calls would swap the names and the handlers.
            _cMenu.Items.Add(ResourcesUtil.GetString(STR_RENAME))
            _cMenu.Items.Add(ResourcesUtil.GetString(STR_DELETE))
            _cMenu.Items(0).Name = "cmdRename"
            _cMenu.Items(1).Name = "cmdDelete"
            ' The menu is assigned to the form itself. Each call to Init builds a new menu and
            ' replaces the previous one.
            Me.ContextMenuStrip = _cMenu
            ' Rename and Delete are attached as Click handlers, so they must match the event
            ' handler signature (sender, EventArgs).
            AddHandler _cMenu.Items(0).Click, AddressOf Me.Rename
            AddHandler _cMenu.Items(1).Click, AddressOf Me.Delete
        End Sub


#End Region

    End Class
End Namespace
