' Models a compressor as compression equipment. Its inputs (pressures, motor, efficiencies,
' temperatures, gas properties, usage and leak figures) sit in private fields with defaults, and
' its stage results live in a CompressorResults object that is created on demand. The
' parameterless constructor sets the inputs through InitializeCompressor and registers a
' SingleUnit stage and a FirstStage stage. The copy constructor duplicates every input into new
' measure objects and copies the results through CompressorResults' own constructor. Equals
' compares the inputs and then both stage lists key by key, while AreInputValid, IsFieldVisible
' and GetDecimalPrecision give screens validation, visibility and display precision for each
' field.
#Region "Imports"

Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Units
Imports GalviNor.Util
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework

#End Region ' Imports'

Namespace Compression
    ''' <summary>
    ''' XmlSerializer writes and expects the XmlType name, not the class name, for this type.
    ''' Renaming the class keeps stored documents readable; changing this string would not.
    ''' </summary>
    <Serializable(), XmlType("CompressorCompressedAir")>
    Public Class Compressor
        Inherits CompressionEquipment

#Region " Variables "

        ''' <summary>
        ''' These initializer defaults only survive when the copy constructor receives Nothing and
        ''' returns early. The other constructors overwrite them through InitializeCompressor, so
        ''' when a default changes, both places must be kept in step.
        ''' </summary>
        Private menumCompressorType As CompressorType = CompressorType.Reciprocating

        '8/17/2011 - New Inputs
        '1) Air Pressure Delivered to the compressor
        '2) Maximum Rating of Compressor
        Private mdblDischargePressure As Pressure
        ''' <summary>
        ''' Motor size matters to the user only when CalculationMethod is not
        ''' BasedOnCompressorCapacity, and IsFieldVisible hides it otherwise. AreInputValid still
        ''' checks it, so it must hold a valid number in both modes.
        ''' </summary>
        Private mdblMotorSize As ElectricPower
        ''' <summary>
        ''' Motor efficiency, stop time, average load, polytropic efficiency, mechanical losses and
        ''' blow-off load are plain Decimal numbers such as 94 or 80, not fractions below 1.
        ''' AverageLoad's own comment gives the 0 to 100 range.
        ''' </summary>
        Private mdblMotorEfficiency As Decimal = 94
        Private mdblPercentageTimeStop As Decimal = 20
        Private mdblAverageLoad As Decimal = 80
        Private menumModulationStrategy As ModulationStrategy = ModulationStrategy.OnOff
        Private menumCalculationMethod As CalculationMethod = CalculationMethod.BasedOnCompressorCapacity   'User can choose to calculate using the Compressor Capacity or the Motor Size

        'Compressor Specifications
        Private mdblCompressorCapacity As VolumeFlowGas
        Private mdblPolytropicEfficiency As Decimal = 82
        ''' <summary>
        ''' Ambient temperature also feeds the default gas density in InitializeCompressor, together
        ''' with the inlet pressure after the filter drop and the molar mass.
        ''' </summary>
        Private mdblAmbiantAirTemperature As Temperature
        Private mdbPressureDropInIntercooler As PressureDrop
        Private mdblTemperatureAfterIntercoolers As Temperature
        Private mdblMechanicalLosses As Decimal = 3
        Private mdblCompressorDischargeTemperature As Temperature
        Private mdblOilReturnTemperature As Temperature
        ''' <summary>
        ''' Blow-off load is shown only when the modulation strategy is InletVane_Blowoff and the
        ''' gas is not OtherGas.
        ''' </summary>
        Private mdblBlowoffLoadPercentage As Decimal = 75
        ''' <summary>
        ''' The stage count drives IsFieldVisible: one stage or fewer hides the intercooler pressure
        ''' drop and temperature fields. The default of 2 keeps them visible.
        ''' </summary>
        Private mintNbOfStage As Integer = 2
        ''' <summary>
        ''' InitializeCompressor sets this to 28.84 g/mol and passes it into both default capacity
        ''' flow objects as well as the density calculation.
        ''' </summary>
        Private mdblMolarMass As MolecularWeight
        Private mdblInitialPressure As Pressure

        Private menumGasType As EnumGasType = EnumGasType.Air  'Thermal fluide type
        ''' <summary>
        ''' This flag swaps which fields are entered. While it is False, IsFieldVisible shows the
        ''' leak percentage, calculation method and gas property fields. While it is True, those are
        ''' hidden and the regulated, unregulated and leak reduction fields show instead.
        ''' </summary>
        Private mboolIsCalculBasedOnBaseCase As Boolean = False
        Private mdblAverageAirLeak As Decimal = 25
        ''' <summary>
        ''' The initializer value of 40 differs from the 0 that InitializeCompressor assigns. A
        ''' compressor built by the parameterless constructor therefore starts at 0, while one built
        ''' by the copy constructor from Nothing keeps 40.
        ''' </summary>
        Private mdblUnregulatedAirUsage As Decimal = 40

        Private mdblOperatingHours As Decimal = 4000

        'Compressor results
        Private mdblCompressibilityFactor As Decimal = 1
        ''' <summary>
        ''' Compressibility factor 1 and specific heat ratio 1.4 are plain numbers. IsFieldVisible
        ''' hides both when IsCalculBasedOnBaseCase is True.
        ''' </summary>
        Private mdblSpecificHeatRatio As Decimal = 1.4
        Private mdblTemperatureAfterAftercooler As Temperature
        ''' <summary>
        ''' The three reduction values are copied, compared, hashed and validated like the other
        ''' inputs; nothing in this class computes them.
        ''' </summary>
        Private mdblAirUsageReduction As Decimal            '9/18/2012  - Results
        Private mdblUnregulatedAirGasUsageReduction As Decimal
        Private mdblAirLeakReduction As Decimal            '8/17/2011

        'Refurb Cost
        Private mdblPressureDropInletFilter As PressureDrop

        '2/10/2014 Compressed Air
        Private mstrCentralizedAftercoolerName As String = ""
#End Region ' Variables

#Region " Properties "

        Public Property Type_Compressor() As CompressorType
            Get
                Return Me.menumCompressorType
            End Get
            Set(ByVal Value As CompressorType)
                Me.menumCompressorType = Value
            End Set
        End Property

        Public Property DischargePressure() As Pressure
            Get
                Return mdblDischargePressure
            End Get
            Set(ByVal value As Pressure)
                mdblDischargePressure = value
            End Set
        End Property

        Public Property MotorSize() As ElectricPower
            Get
                Return mdblMotorSize
            End Get
            Set(ByVal value As ElectricPower)
                mdblMotorSize = value
            End Set
        End Property

        Public Property MotorEfficiency() As Decimal
            Get
                Return mdblMotorEfficiency
            End Get
            Set(ByVal value As Decimal)
                mdblMotorEfficiency = value
            End Set
        End Property

        Public Property PercentageTimeStop() As Decimal
            Get
                Return mdblPercentageTimeStop
            End Get
            Set(ByVal value As Decimal)
                mdblPercentageTimeStop = value
            End Set
        End Property

        Public Property AverageLoad() As Decimal
            Get
                'Value between 0 - 100
                Return mdblAverageLoad
            End Get
            Set(ByVal value As Decimal)
                'Value between 0 - 100
                mdblAverageLoad = value
            End Set
        End Property

        Public Property ModulationStrategy() As ModulationStrategy
            Get
                Return menumModulationStrategy
            End Get
            Set(ByVal value As ModulationStrategy)
                menumModulationStrategy = value
            End Set
        End Property

        Public Property CalculationMethod() As CalculationMethod
            Get
                Return Me.menumCalculationMethod
            End Get
            Set(ByVal Value As CalculationMethod)
                Me.menumCalculationMethod = Value
            End Set
        End Property

        Public Property CompressorCapacity() As VolumeFlowGas
            Get
                Return mdblCompressorCapacity
            End Get
            Set(ByVal value As VolumeFlowGas)
                mdblCompressorCapacity = value
            End Set
        End Property

        Public Property PolytropicEfficiency() As Decimal
            Get
                Return mdblPolytropicEfficiency
            End Get
            Set(ByVal value As Decimal)
                mdblPolytropicEfficiency = value
            End Set
        End Property

        Public Property AmbientAirTemperature() As Temperature
            Get
                Return mdblAmbiantAirTemperature
            End Get
            Set(ByVal value As Temperature)
                mdblAmbiantAirTemperature = value
            End Set
        End Property

        Public Property PressureDropInIntercooler() As PressureDrop
            Get
                Return mdbPressureDropInIntercooler
            End Get
            Set(ByVal value As PressureDrop)
                mdbPressureDropInIntercooler = value
            End Set
        End Property

        Public Property TemperatureAfterIntercoolers() As Temperature
            Get
                Return mdblTemperatureAfterIntercoolers
            End Get
            Set(ByVal value As Temperature)
                mdblTemperatureAfterIntercoolers = value
            End Set
        End Property

        Public Property MechanicalLosses() As Decimal
            Get
                'List of Value:
                '  1- Gear Compressor            =  1% to 3%
                '  2- Reciprocating Compressor   = 15% to 20%
                '  3- Packaged Scroll Compressor =  5% to 10%
                Return mdblMechanicalLosses
            End Get
            Set(ByVal value As Decimal)
                mdblMechanicalLosses = value
            End Set
        End Property

        Public Property CompressorDischargeTemperature() As Temperature
            Get
                Return mdblCompressorDischargeTemperature
            End Get
            Set(ByVal value As Temperature)
                mdblCompressorDischargeTemperature = value
            End Set
        End Property

        Public Property OilReturnTemperature() As Temperature
            Get
                Return mdblOilReturnTemperature
            End Get
            Set(ByVal value As Temperature)
                mdblOilReturnTemperature = value
            End Set
        End Property

        Public Property BlowoffLoadPercentage() As Decimal
            Get
                Return mdblBlowoffLoadPercentage
            End Get
            Set(ByVal value As Decimal)
                mdblBlowoffLoadPercentage = value
            End Set
        End Property

        Public Property NbOfStage() As Integer
            Get
                Return mintNbOfStage
            End Get
            Set(ByVal value As Integer)
                mintNbOfStage = value
            End Set
        End Property

        Public Property MolarMass() As MolecularWeight
            Get
                Return mdblMolarMass
            End Get
            Set(ByVal value As MolecularWeight)
                mdblMolarMass = value
            End Set
        End Property

        Public Property InitialPressure() As Pressure
            Get
                Return mdblInitialPressure
            End Get
            Set(ByVal value As Pressure)
                mdblInitialPressure = value
            End Set
        End Property

        Public Property GasType() As EnumGasType
            Get
                Return Me.menumGasType
            End Get
            Set(ByVal value As EnumGasType)
                Me.menumGasType = value
            End Set
        End Property

        Public Property IsCalculBasedOnBaseCase() As Boolean
            Get
                Return mboolIsCalculBasedOnBaseCase
            End Get
            Set(ByVal value As Boolean)
                mboolIsCalculBasedOnBaseCase = value
            End Set
        End Property

        Public Property AverageAirLeak() As Decimal
            Get
                Return mdblAverageAirLeak
            End Get
            Set(ByVal value As Decimal)
                mdblAverageAirLeak = value
            End Set
        End Property

        Public Property UnregulatedAirUsage() As Decimal
            Get
                Return mdblUnregulatedAirUsage
            End Get
            Set(ByVal value As Decimal)
                mdblUnregulatedAirUsage = value
            End Set
        End Property

        Public Property AirUsageReduction() As Decimal
            Get
                Return mdblAirUsageReduction
            End Get
            Set(ByVal Value As Decimal)
                mdblAirUsageReduction = Value
            End Set
        End Property

        Public Property UnregulatedAirGasUsageReduction() As Decimal
            Get
                Return mdblUnregulatedAirGasUsageReduction
            End Get
            Set(ByVal value As Decimal)
                mdblUnregulatedAirGasUsageReduction = value
            End Set
        End Property

        Public Property AirLeakReduction() As Decimal
            Get
                Return mdblAirLeakReduction
            End Get
            Set(ByVal Value As Decimal)
                mdblAirLeakReduction = Value
            End Set
        End Property

        Public Property PressureDropInletFilter() As PressureDrop
            Get
                Return mdblPressureDropInletFilter
            End Get
            Set(ByVal value As PressureDrop)
                mdblPressureDropInletFilter = value
            End Set
        End Property

        Public Property OperatingHours() As Decimal
            Get
                Return mdblOperatingHours
            End Get
            Set(ByVal value As Decimal)
                mdblOperatingHours = value
            End Set
        End Property

        Public Property CompressibilityFactor() As Decimal
            Get
                Return mdblCompressibilityFactor
            End Get
            Set(ByVal value As Decimal)
                mdblCompressibilityFactor = value
            End Set
        End Property

        Public Property SpecificHeatRatio() As Decimal
            Get
                Return mdblSpecificHeatRatio
            End Get
            Set(ByVal value As Decimal)
                mdblSpecificHeatRatio = value
            End Set
        End Property

        Public Property TemperatureAfterAftercooler() As Temperature
            Get
                Return mdblTemperatureAfterAftercooler
            End Get
            Set(ByVal value As Temperature)
                mdblTemperatureAfterAftercooler = value
            End Set
        End Property
#End Region '

#Region "Centralized Aftercooler"
        ''' <summary>
        ''' Any Nothing assigned here, including during XML deserialization through this property,
        ''' is stored as an empty string. GetHashCode calls GetHashCode on the field directly, so
        ''' this rule keeps that call working. The copy constructor copies the name only when
        ''' CopyReferences is True.
        ''' </summary>
        Public Property CentralizedAftercoolerName() As String
            Get
                Return mstrCentralizedAftercoolerName
            End Get
            Set(ByVal value As String)
                If IsNothing(value) Then value = ""
                mstrCentralizedAftercoolerName = value
            End Set
        End Property
#End Region

#Region "Results Property"

        ''' <summary>
        ''' The stages live inside the CompressorResults object rather than in a field of their own,
        ''' so both accessors first create that object when it is missing. The setter never stores
        ''' the caller's list: it builds a new CompressorStageSortedList from it with True as the
        ''' second argument, and it turns Nothing into an empty list, so the results always hold a
        ''' list.
        ''' </summary>
        Public Property CompressorStage() As CompressorStageSortedList
            Get
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults
                Return mobjCompressorResults.CompressorStage
            End Get
            Set(ByVal value As CompressorStageSortedList)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults
                If IsNothing(value) Then value = New CompressorStageSortedList
                mobjCompressorResults.CompressorStage = New CompressorStageSortedList(value, True)
            End Set
        End Property

        ''' <summary>
        ''' The setter accepts Nothing, but the getter creates an empty CompressorResults on the
        ''' next read. Callers of this property therefore never receive Nothing.
        ''' </summary>
        Public Property CompressorResults() As CompressorResults
            Get
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults
                Return mobjCompressorResults
            End Get
            Set(ByVal value As CompressorResults)
                mobjCompressorResults = value
            End Set
        End Property

        ''' <summary>
        ''' InitializeCompressor sets this to a 0 cfm flow built from the default gas state, and the
        ''' copy constructor carries it over as a new VolumeFlowGas.
        ''' </summary>
        Public Property CompressorCapacityFullLoad() As VolumeFlowGas
            Get
                Return mdblCompressorCapacityFullLoad
            End Get
            Set(ByVal value As VolumeFlowGas)
                mdblCompressorCapacityFullLoad = value
            End Set
        End Property

        Private mdblCompressorCapacityFullLoad As VolumeFlowGas
        ''' <summary>
        ''' This is the backing store for both CompressorStage and CompressorResults. It can be
        ''' Nothing after the CompressorResults setter runs, which is why the accessors and Equals
        ''' create it on demand.
        ''' </summary>
        Private mobjCompressorResults As CompressorResults
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Name is set to empty before the stages read it, so both default stages start with an
        ''' empty name. Both start water cooled, and only the SingleUnit stage has its cooling
        ''' system name set explicitly.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeCompressor()
            Me.Name = ""
            Me.EquipmentType = BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
            mintNbOfStage = 2
            ' The SingleUnit entry and the FirstStage entry are separate CompressorStage objects,
            ' so changing one does not affect the other.
            Dim objSingleStage As New CompressorStage
            objSingleStage.CoolingSystemName = ""
            objSingleStage.Name = Name
            objSingleStage.CoolingType = BaseFramework.Parser.enumCoolingType.Water
            mobjCompressorResults = New CompressorResults
            ' Stages are keyed by enumCompressorStageName values, and LastIntercoolerIndex and
            ' Equals iterate these keys as integers.
            mobjCompressorResults.CompressorStage.Add(enumCompressorStageName.SingleUnit, objSingleStage)
            objSingleStage = New CompressorStage
            objSingleStage.CoolingType = BaseFramework.Parser.enumCoolingType.Water
            objSingleStage.Name = Name
            mobjCompressorResults.CompressorStage.Add(enumCompressorStageName.FirstStage, objSingleStage)
        End Sub

        ''' <summary>
        ''' Me.New() already runs InitializeCompressor and adds the two stages. The second call
        ''' resets the inputs to their defaults again but leaves the stages untouched. The stages
        ''' were named while Name was still empty, so they do not pick up the name passed here.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            Me.New()
            InitializeCompressor()
            Me.Name = Name
        End Sub

        ''' <summary>
        ''' Every measure is wrapped in a new instance, so the copy shares no Pressure, Temperature,
        ''' power or flow object with the source. CopyReferences is passed to the results copy and
        ''' also decides whether the centralized aftercooler name is copied; when it is False the
        ''' name stays empty. This constructor does not call InitializeCompressor, so only the field
        ''' initializers are in place before copying.
        ''' </summary>
        Public Sub New(ByVal obj As Compressor, Optional CopyReferences As Boolean = True)
            MyBase.New(obj)
            ' With Nothing, the base copy has already run and the object keeps only its field
            ' initializer values. Measure fields such as DischargePressure and CompressorCapacity
            ' stay Nothing.
            If obj Is Nothing Then Return
            Me.Name = obj.Name
            Me.EquipmentType = obj.EquipmentType
            Me.menumCompressorType = obj.Type_Compressor
            Me.mdblDischargePressure = New Pressure(obj.DischargePressure)
            Me.mdblMotorSize = New ElectricPower(obj.MotorSize)
            Me.mdblMotorEfficiency = obj.MotorEfficiency
            Me.mdblPercentageTimeStop = obj.PercentageTimeStop
            Me.mdblAverageLoad = obj.AverageLoad
            Me.mdblPolytropicEfficiency = obj.PolytropicEfficiency
            Me.mdblAmbiantAirTemperature = New Temperature(obj.AmbientAirTemperature)
            Me.mdbPressureDropInIntercooler = New PressureDrop(obj.PressureDropInIntercooler)
            Me.mdblTemperatureAfterIntercoolers = New Temperature(obj.TemperatureAfterIntercoolers)
            Me.mdblMechanicalLosses = obj.MechanicalLosses
            Me.mdblCompressorDischargeTemperature = New Temperature(obj.CompressorDischargeTemperature)
            Me.mdblOilReturnTemperature = New Temperature(obj.OilReturnTemperature)
            Me.mdblBlowoffLoadPercentage = obj.BlowoffLoadPercentage
            Me.menumModulationStrategy = obj.ModulationStrategy
            Me.menumCalculationMethod = obj.CalculationMethod
            Me.mintNbOfStage = obj.NbOfStage
            Me.mdblMolarMass = New MolecularWeight(obj.MolarMass)
            Me.mdblInitialPressure = New Pressure(obj.InitialPressure)
            Me.menumGasType = obj.GasType
            Me.mboolIsCalculBasedOnBaseCase = obj.IsCalculBasedOnBaseCase
            Me.mdblAverageAirLeak = obj.AverageAirLeak
            Me.mdblUnregulatedAirUsage = obj.UnregulatedAirUsage
            Me.mdblPressureDropInletFilter = New PressureDrop(obj.PressureDropInletFilter)
            Me.mdblOperatingHours = obj.OperatingHours
            Me.mdblCompressibilityFactor = obj.CompressibilityFactor
            Me.mdblSpecificHeatRatio = obj.SpecificHeatRatio
            Me.mdblTemperatureAfterAftercooler = New Temperature(obj.TemperatureAfterAftercooler)

            'Pressure DropInLetFilter
            Dim dblInletPressureAferFilter As Pressure
            dblInletPressureAferFilter = New Pressure(mdblInitialPressure.Value(Pressure.Unit.psi) - Me.mdblPressureDropInletFilter.Value(Pressure.Unit.psi), Pressure.Unit.psi)
            ' The three reduction figures are plain Decimal values and are copied directly rather
            ' than recalculated.
            Me.mdblAirUsageReduction = obj.AirUsageReduction                                'Used to calculate -opex
            Me.mdblUnregulatedAirGasUsageReduction = obj.UnregulatedAirGasUsageReduction    'Used to calculate -opex
            Me.mdblAirLeakReduction = obj.AirLeakReduction  'Cannot be Calculated -> Dependent of the application.

            Me.mdblCompressorCapacity = New VolumeFlowGas(obj.CompressorCapacity)
            Me.mdblCompressorCapacityFullLoad = New VolumeFlowGas(obj.CompressorCapacityFullLoad)
            ' The results, including the stage list, are copied through CompressorResults' own
            ' constructor, which receives the same CopyReferences flag.
            Me.mobjCompressorResults = New CompressorResults(obj.CompressorResults, CopyReferences)
            If CopyReferences Then CentralizedAftercoolerName = obj.CentralizedAftercoolerName
        End Sub

        ''' <summary>
        ''' DirectCast throws InvalidCastException when the equipment is another BaseEquipment type.
        ''' A Nothing argument passes through the cast and reaches the copy constructor's early
        ''' return. Call IsCompressor first when the type is not known.
        ''' </summary>
        Public Sub New(ByVal Equipment As BaseEquipment)
            Me.New(DirectCast(Equipment, Compressor))
        End Sub

#End Region ' Constructors

#Region "Functions"

        'Initialize the Compressor properties
        Private Sub InitializeCompressor()

            'Type Input
            Me.menumCompressorType = CompressorType.Reciprocating

            ' Constructors call this before any naming or stage setup, so it may overwrite every
            ' input freely. These values must match the field initializers for the cases those
            ' defaults still reach.
            Me.mdblDischargePressure = New Pressure(100, Pressure.Unit.psiG)
            Me.mdblMotorSize = New ElectricPower(250, ElectricPower.Unit.HorsePower)
            Me.mdblMotorEfficiency = 94
            Me.mdblPercentageTimeStop = 20 'should be zero, since a proper value is filled in the CompressorMaintenance class, though
            Me.mdblAverageLoad = 80
            Me.menumModulationStrategy = ModulationStrategy.OnOff
            Me.menumCalculationMethod = CalculationMethod.BasedOnCompressorCapacity

            Me.mdblPolytropicEfficiency = 82
            Me.mdblAmbiantAirTemperature = New Temperature(25, Temperature.Unit.Celsius)
            Me.mdbPressureDropInIntercooler = New PressureDrop(0.2, PressureDrop.Unit.psi)
            Me.mdblTemperatureAfterIntercoolers = New Temperature(32, Temperature.Unit.Celsius)
            Me.mdblMechanicalLosses = 3
            Me.mdblCompressorDischargeTemperature = New Temperature(80, Temperature.Unit.Celsius)
            Me.mdblOilReturnTemperature = New Temperature(50, Temperature.Unit.Celsius)
            Me.mdblBlowoffLoadPercentage = 75
            Me.mintNbOfStage = 2
            Me.mdblMolarMass = New MolecularWeight(28.84, MolecularWeight.Unit.GramPerMol)
            ' An initial pressure of 0 psiG combined with the 0.2 psi filter drop set below
            ' produces the inlet pressure used for the density: the initial pressure read in psi
            ' minus 0.2.
            Me.mdblInitialPressure = New Pressure(0, Pressure.Unit.psiG)
            Me.menumGasType = EnumGasType.Air
            Me.mboolIsCalculBasedOnBaseCase = False
            Me.mdblAverageAirLeak = 25
            Me.mdblPressureDropInletFilter = New PressureDrop(0.2, PressureDrop.Unit.psi)
            Me.mdblOperatingHours = 4000
            Me.mdblCompressibilityFactor = 1
            Me.mdblSpecificHeatRatio = 1.4
            Me.mdblTemperatureAfterAftercooler = New Temperature(32, Temperature.Unit.Celsius)
            Me.mstrCentralizedAftercoolerName = ""

            Dim dblDensity As Density
            Dim dblNbMoleActual As Decimal
            ' The inlet pressure after the filter is InitialPressure in psi minus the inlet filter
            ' drop in psi. Both values are assigned above, so this line must stay after them.
            Dim dblInletPressureAferFilter As New Pressure(Me.mdblInitialPressure.Value(Pressure.Unit.psi) - Me.mdblPressureDropInletFilter.Value(Pressure.Unit.psi), Pressure.Unit.psi)
            dblDensity = Density.GenerateGasDensity(dblInletPressureAferFilter, Me.mdblMolarMass.Value(MolecularWeight.Unit.GramPerMol), Me.mdblAmbiantAirTemperature)
            dblNbMoleActual = CompressionRoom.CalculateNumberOfMol(dblDensity.Value(Density.Unit.KiloPerCubicMeter), 0, Me.mdblMolarMass.Value(MolecularWeight.Unit.GramPerMol))

            ' Unregulated usage and the three reductions start at zero for a new compressor,
            ' overriding the field initializer of 40 for unregulated usage.
            Me.mdblUnregulatedAirUsage = 0
            Me.mdblAirUsageReduction = 0
            Me.mdblUnregulatedAirGasUsageReduction = 0
            Me.mdblAirLeakReduction = 0

            ' Density comes from the filtered inlet pressure, the 28.84 g/mol molar mass and the
            ' 25 °C ambient temperature. The mole count is then derived from that density, a flow
            ' of 1000 and the molar mass, and all three go into the 1000 cfm default capacity so
            ' the flow object carries its gas state.
            dblDensity = Density.GenerateGasDensity(dblInletPressureAferFilter, Me.mdblMolarMass.Value(MolecularWeight.Unit.GramPerMol), Me.mdblAmbiantAirTemperature)
            dblNbMoleActual = CompressionRoom.CalculateNumberOfMol(dblDensity.Value(Density.Unit.KiloPerCubicMeter), 1000, Me.mdblMolarMass.Value(MolecularWeight.Unit.GramPerMol))
            mdblCompressorCapacity = New VolumeFlowGas(1000, dblDensity, Me.mdblMolarMass, dblNbMoleActual, AbstractVolumeFlow.Unit.cfm)

            ' The full-load capacity reuses the same density but recomputes the mole count for a
            ' flow of 0, matching its 0 cfm value.
            dblNbMoleActual = CompressionRoom.CalculateNumberOfMol(dblDensity.Value(Density.Unit.KiloPerCubicMeter), 0, Me.mdblMolarMass.Value(MolecularWeight.Unit.GramPerMol))
            mdblCompressorCapacityFullLoad = New VolumeFlowGas(0, dblDensity, Me.mdblMolarMass, dblNbMoleActual, AbstractVolumeFlow.Unit.cfm)

        End Sub

        ''' <summary>
        ''' Checks run in a fixed order: inputs first, then both stage lists, then the base class,
        ''' and the first mismatch returns False. Discharge pressure, motor size, capacity,
        ''' intercooler drop, initial pressure and filter drop use the measure's three-argument
        ''' Equals, with 3 for discharge pressure and capacity and 1 for the others. Ambient,
        ''' intercooler and aftercooler temperatures and molar mass compare their Celsius or g/mol
        ''' values exactly.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' A Nothing argument fails this TypeOf test, so it is rejected here before the
            ' following Nothing check is reached.
            If Not TypeOf (other) Is Compressor Then Return False
            If other Is Nothing Then Return False

            Dim Comp As Compressor = DirectCast(other, Compressor)

            ' Check for type equality
            If Not Object.Equals(Me.menumCompressorType, Comp.Type_Compressor) Then Return False
            If Not Me.mdblDischargePressure.Equals(Comp.DischargePressure, 3, False) Then Return False
            If Not Me.mdblMotorSize.Equals(Comp.MotorSize, 1, False) Then Return False
            If Not Me.mdblMotorEfficiency.Equals(Comp.MotorEfficiency) Then Return False
            If Not Me.mdblPercentageTimeStop.Equals(Comp.PercentageTimeStop) Then Return False
            If Not Me.mdblAverageLoad.Equals(Comp.AverageLoad) Then Return False
            If Not Me.mdblCompressorCapacity.Equals(Comp.CompressorCapacity, 3, False) Then Return False
            If Not Me.mdblPolytropicEfficiency.Equals(Comp.PolytropicEfficiency) Then Return False
            If Not Me.mdblAmbiantAirTemperature.Value(Temperature.Unit.Celsius).Equals(Comp.AmbientAirTemperature.Value(Temperature.Unit.Celsius)) Then Return False
            If Not Me.mdbPressureDropInIntercooler.Equals(Comp.PressureDropInIntercooler, 1, False) Then Return False
            If Not Me.mdblTemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius).Equals(Comp.TemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius)) Then Return False
            If Not Me.mdblMechanicalLosses.Equals(Comp.MechanicalLosses) Then Return False
            ' These two temperatures use Temperature.Equals directly instead of comparing Celsius
            ' values the way the other temperatures do.
            If Not Me.mdblCompressorDischargeTemperature.Equals(Comp.CompressorDischargeTemperature) Then Return False
            If Not Me.mdblOilReturnTemperature.Equals(Comp.OilReturnTemperature) Then Return False
            If Not Me.mdblBlowoffLoadPercentage.Equals(Comp.BlowoffLoadPercentage) Then Return False
            If Not Object.Equals(Me.menumModulationStrategy, Comp.ModulationStrategy) Then Return False
            If Not Object.Equals(Me.menumCalculationMethod, Comp.CalculationMethod) Then Return False
            If Not Me.mintNbOfStage.Equals(Comp.NbOfStage) Then Return False
            If Not Me.mdblMolarMass.Value(MolecularWeight.Unit.GramPerMol).Equals(Comp.MolarMass.Value(MolecularWeight.Unit.GramPerMol)) Then Return False
            If Not Me.mdblInitialPressure.Equals(Comp.InitialPressure, 1, False) Then Return False
            If Not Object.Equals(Me.menumGasType, Comp.GasType) Then Return False
            If Not Me.mboolIsCalculBasedOnBaseCase.Equals(Comp.IsCalculBasedOnBaseCase) Then Return False

            If Not Me.mdblAverageAirLeak.Equals(Comp.AverageAirLeak) Then Return False
            If Not Me.mdblUnregulatedAirUsage.Equals(Comp.UnregulatedAirUsage) Then Return False

            If Not Object.Equals(Me.mdblAirUsageReduction, Comp.AirUsageReduction) Then Return False
            If Not Object.Equals(Me.mdblUnregulatedAirGasUsageReduction, Comp.UnregulatedAirGasUsageReduction) Then Return False
            If Not Object.Equals(Me.mdblAirLeakReduction, Comp.AirLeakReduction) Then Return False

            If Not Me.mdblPressureDropInletFilter.Equals(Comp.PressureDropInletFilter, 1, False) Then Return False
            If Not Me.mdblOperatingHours.Equals(Comp.OperatingHours) Then Return False
            If Not Me.mdblCompressibilityFactor.Equals(Comp.CompressibilityFactor) Then Return False
            If Not Me.mdblSpecificHeatRatio.Equals(Comp.SpecificHeatRatio) Then Return False
            If Not Me.mdblTemperatureAfterAftercooler.Value(Temperature.Unit.Celsius).Equals(Comp.TemperatureAfterAftercooler.Value(Temperature.Unit.Celsius)) Then Return False

            If Not Object.Equals(Me.mstrCentralizedAftercoolerName, Comp.CentralizedAftercoolerName) Then Return False

            'Results
            '1) Sorted List
            If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults
            ' Equals may create an empty results object on this instance, so it can change state.
            ' Keys are checked in both directions: every local stage must exist in the other
            ' compressor and be equal there, and the second loop catches stages that only the
            ' other compressor has. For example, local keys {SingleUnit, FirstStage} against the
            ' other's {SingleUnit} fail in this loop; the reverse fails in the next one.
            For Each stage As Integer In mobjCompressorResults.CompressorStage.Keys
                If Not Comp.CompressorStage.ContainsKey(stage) Then Return False
                If Not Me.mobjCompressorResults.CompressorStage(stage).Equals(Comp.CompressorStage(stage)) Then Return False
            Next
            For Each stage As Integer In Comp.CompressorStage.Keys
                If Not Me.mobjCompressorResults.CompressorStage.ContainsKey(stage) Then Return False
            Next

            '2) Compressor Results Object
            For Each stage As Integer In mobjCompressorResults.CompressorStage.Keys
                ' This pass reaches the stages through the CompressorResults property, which
                ' returns the same stage list that CompressorStage reads, and repeats the two-way
                ' key check.
                If Not Comp.CompressorResults.CompressorStage.ContainsKey(stage) Then Return False
                If Not Me.CompressorResults.CompressorStage(stage).Equals(Comp.CompressorResults.CompressorStage(stage)) Then Return False
            Next
            For Each stage As Integer In Comp.CompressorResults.CompressorStage.Keys
                If Not Me.CompressorResults.CompressorStage.ContainsKey(stage) Then Return False
            Next

            ' Base-class fields are compared only after every compressor-specific check has
            ' passed.
            Return MyBase.Equals(Comp)
        End Function

        ''' <summary>
        ''' Combines the base hash with the hash of every input field and the centralized
        ''' aftercooler name by XOR. The results object is added only when it exists. The measure
        ''' fields are hashed through their own GetHashCode.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            'Will Add every value GetHashCode method
            Dim result = MyBase.GetHashCode() Xor Me.menumCompressorType.GetHashCode() _
                         Xor Me.mdblDischargePressure.GetHashCode() _
                         Xor Me.mdblMotorSize.GetHashCode() _
                         Xor Me.mdblMotorEfficiency.GetHashCode() _
                         Xor Me.mdblPercentageTimeStop.GetHashCode() _
                         Xor Me.mdblAverageLoad.GetHashCode() _
                         Xor Me.menumModulationStrategy.GetHashCode() _
                         Xor Me.menumCalculationMethod.GetHashCode() _
                         Xor Me.mdblCompressorCapacity.GetHashCode() _
                         Xor Me.mdblPolytropicEfficiency.GetHashCode() _
                         Xor Me.mdblAmbiantAirTemperature.GetHashCode() _
                         Xor Me.mdbPressureDropInIntercooler.GetHashCode() _
                         Xor Me.mdblTemperatureAfterIntercoolers.GetHashCode() _
                         Xor Me.mdblMechanicalLosses.GetHashCode() _
                         Xor Me.mdblCompressorDischargeTemperature.GetHashCode() _
                         Xor Me.mdblOilReturnTemperature.GetHashCode() _
                         Xor Me.mdblBlowoffLoadPercentage.GetHashCode() _
                         Xor Me.mintNbOfStage.GetHashCode() _
                         Xor Me.mdblMolarMass.GetHashCode() _
                         Xor Me.mdblInitialPressure.GetHashCode() _
                         Xor Me.menumGasType.GetHashCode() _
                         Xor Me.mboolIsCalculBasedOnBaseCase.GetHashCode() _
                         Xor Me.mdblAverageAirLeak.GetHashCode() _
                         Xor Me.mdblUnregulatedAirUsage.GetHashCode() _
                         Xor Me.mdblAirUsageReduction.GetHashCode() _
                         Xor Me.mdblUnregulatedAirGasUsageReduction.GetHashCode() _
                         Xor Me.mdblAirLeakReduction.GetHashCode() _
                         Xor Me.mdblPressureDropInletFilter.GetHashCode() _
                         Xor Me.mdblOperatingHours.GetHashCode() _
                         Xor Me.mdblCompressibilityFactor.GetHashCode() _
                         Xor Me.mdblSpecificHeatRatio.GetHashCode() _
                         Xor Me.mdblTemperatureAfterAftercooler.GetHashCode() _
                         Xor Me.mstrCentralizedAftercoolerName.GetHashCode()

            If mobjCompressorResults IsNot Nothing Then
                result = result Xor mobjCompressorResults.GetHashCode()
            End If

            Return result
        End Function

        ''' <summary>
        ''' Gathers the plain decimal inputs and the measure inputs into two arrays and hands each
        ''' to its validator. The decimal check runs first, and a failure there returns False
        ''' without checking the measures. The enum settings, the stage list, the aftercooler name
        ''' and CompressorCapacityFullLoad are not part of this check.
        ''' </summary>
        Public Overrides Function AreInputValid() As Boolean

            Dim objDecValues() As Decimal = {Me.mdblMotorEfficiency, _
                                             Me.mdblPercentageTimeStop, _
                                             Me.mdblAverageLoad, _
                                             Me.mdblPolytropicEfficiency, _
                                             Me.mdblMechanicalLosses, _
                                             Me.mdblBlowoffLoadPercentage, _
                                             Me.mdblAverageAirLeak, _
                                             Me.mdblUnregulatedAirUsage, _
                                             Me.mdblOperatingHours, _
                                             Me.mdblCompressibilityFactor, _
                                             Me.mdblSpecificHeatRatio, _
                                             Me.mdblAirUsageReduction, _
                                             Me.mdblUnregulatedAirGasUsageReduction, _
                                             Me.mdblAirLeakReduction}

            ' Ambient temperature is read through its property, which returns the same field as
            ' the others here.
            Dim objMeasureValues() As AMeasure = {Me.mdblDischargePressure, _
                                                  Me.mdblMotorSize, _
                                                  Me.AmbientAirTemperature, _
                                                  Me.mdbPressureDropInIntercooler, _
                                                  Me.mdblTemperatureAfterIntercoolers, _
                                                  Me.mdblCompressorDischargeTemperature, _
                                                  Me.mdblOilReturnTemperature, _
                                                  Me.mdblInitialPressure, _
                                                  Me.mdblPressureDropInletFilter, _
                                                  Me.mdblTemperatureAfterAftercooler, _
                                                  Me.mdblCompressorCapacity, _
                                                  Me.mdblMolarMass}

            If Not UtilModule.AreValidNumbers(objDecValues) Then Return False
            If Not UnitUtil.AreValidNumbers(objMeasureValues) Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Returns the largest stage key, or 0 when the list is Nothing or empty. Because the
        ''' result starts at 0, only positive keys can raise it: keys {1, 3} give 3, while keys that
        ''' are all zero or negative give 0. It reads mobjCompressorResults directly, without the
        ''' on-demand creation the properties perform, so the results object must exist before this
        ''' is called.
        ''' </summary>
        Public Function LastIntercoolerIndex() As Integer
            Dim result As Integer = 0
            If mobjCompressorResults.CompressorStage Is Nothing Then Return result

            For Each index As Integer In mobjCompressorResults.CompressorStage.Keys
                If index > result Then
                    result = index
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' Maps an input field to the number of decimals used to show it. Molecular weight,
        ''' specific heat ratio and compressibility factor get 2, the other listed fields get 1, and
        ''' any field not listed, such as GasType or CalculationMethod, gets 0. Being Shared, it
        ''' does not depend on any compressor's state.
        ''' </summary>
        Public Shared Function GetDecimalPrecision(ByVal InputType As enumCompressor) As Integer
            Select Case InputType
                Case enumCompressor.UnregulatedGasUsageReduction : Return 1
                Case enumCompressor.MolecularWeight : Return 2
                Case enumCompressor.SpecificHeatRatio : Return 2
                Case enumCompressor.CompressibilityFactor : Return 2
                Case enumCompressor.CompressorCapacity : Return 1
                Case enumCompressor.MotorSize : Return 1
                Case enumCompressor.MotorEfficiency : Return 1
                Case enumCompressor.BlowoffLoadPercentage : Return 1
                Case enumCompressor.FullLoadPolytropicEfficiency : Return 1
                Case enumCompressor.AdiabaticEfficiency : Return 1
                Case enumCompressor.OperatingHours : Return 1
                Case enumCompressor.AverageLoad : Return 1
                Case enumCompressor.PercentageTimeStop : Return 1
                Case enumCompressor.InitialPressure : Return 1
                Case enumCompressor.CompressorDischargePressure : Return 1
                Case enumCompressor.AmbiantAirGasTemperature : Return 1
                Case enumCompressor.AverageAirGasLeakPerc : Return 1
                Case enumCompressor.AverageAirGasLeakACFM : Return 1
                Case enumCompressor.AverageAirGasIntake : Return 1
                Case enumCompressor.RegulatedGasUsageReduction : Return 1
                Case enumCompressor.AirGasLeakReduction : Return 1
                Case enumCompressor.PressureDropInIntercooler : Return 1
                Case enumCompressor.PressureDropInletFilter : Return 1
                Case enumCompressor.MechanicalLosses : Return 1
                Case enumCompressor.OilReturnTemperature : Return 1
                Case enumCompressor.TemperatureAfterIntercoolers : Return 1
                Case enumCompressor.TemperatureAfterAftercooler : Return 1
                Case Else : Return 0
            End Select
        End Function

        ''' <summary>
        ''' Each case can only return False under its own condition; otherwise control falls through
        ''' to the final True, so an unlisted field is always visible. For example, with NbOfStage =
        ''' 1 the intercooler pressure drop and temperature are hidden, and with the default 2 they
        ''' show.
        ''' </summary>
        Public Function IsFieldVisible(ByVal Field As enumCompressor) As Boolean
            Select Case Field
                Case enumCompressor.PressureDropInIntercooler : If Me.mintNbOfStage <= 1 Then Return False
                Case enumCompressor.TemperatureAfterIntercoolers : If Me.mintNbOfStage <= 1 Then Return False
                ' The discharge and oil return temperatures appear only for ScrewOilInjected
                ' compressors.
                Case enumCompressor.OilReturnTemperature : If Me.menumCompressorType <> CompressorType.ScrewOilInjected Then Return False
                Case enumCompressor.CompressorDischargeTemperature : If Me.menumCompressorType <> CompressorType.ScrewOilInjected Then Return False
                Case enumCompressor.BlowoffLoadPercentage : If Me.menumGasType = EnumGasType.OtherGas OrElse Me.menumModulationStrategy <> ModulationStrategy.InletVane_Blowoff Then Return False
                Case enumCompressor.MotorSize : If Me.menumCalculationMethod = CalculationMethod.BasedOnCompressorCapacity Then Return False
                ' The base-case flag splits the fields into two groups. Leak percentage,
                ' calculation method and the gas property fields show while it is False. The
                ' regulated, unregulated and leak reductions show while it is True, and the
                ' unregulated ones also require a gas other than OtherGas.
                Case enumCompressor.AverageAirGasLeakPerc : If mboolIsCalculBasedOnBaseCase = True Then Return False
                Case enumCompressor.RegulatedGasUsageReduction : If mboolIsCalculBasedOnBaseCase = False Then Return False
                Case enumCompressor.UnregulatedGasUsageReduction : If Me.mboolIsCalculBasedOnBaseCase = False OrElse Me.menumGasType = EnumGasType.OtherGas Then Return False  'the visibility is pretty much same as shown in RibbonPage_Compressor_Result_LossesFromSystem.vb->UpdateUnregulatedGasLoss()
                Case enumCompressor.AirGasLeakReduction : If mboolIsCalculBasedOnBaseCase = False Then Return False
                Case enumCompressor.CalculationMethod : If mboolIsCalculBasedOnBaseCase = True Then Return False
                Case enumCompressor.MolecularWeight : If mboolIsCalculBasedOnBaseCase = True Then Return False
                Case enumCompressor.SpecificHeatRatio : If mboolIsCalculBasedOnBaseCase = True Then Return False
                Case enumCompressor.CompressibilityFactor : If mboolIsCalculBasedOnBaseCase = True Then Return False
                Case enumCompressor.GasType : If mboolIsCalculBasedOnBaseCase = True Then Return False
                Case enumCompressor.UnregulatedGasUsage : If Me.mboolIsCalculBasedOnBaseCase = False OrElse Me.menumGasType = EnumGasType.OtherGas Then Return False  'the visibility is pretty much same as shown in RibbonPage_Compressor_Result_LossesFromSystem.vb->UpdateUnregulatedGasLoss()
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Returns Name, which is an empty string for a compressor built without one.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

        ''' <summary>
        ''' Uses the copy constructor with CopyReferences left at True, so the clone also receives
        ''' the centralized aftercooler name and a results copy made with True.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New Compressor(Me)
        End Function 'Clone

        ''' <summary>
        ''' Serves as a guard for the BaseEquipment constructor. It returns True only for a
        ''' non-Nothing Compressor or a subclass of one, which is exactly when the DirectCast there
        ''' succeeds.
        ''' </summary>
        Public Shared Function IsCompressor(Equipment As BaseEquipment) As Boolean
            If Equipment Is Nothing Then Return False
            If TypeOf (Equipment) Is Compressor Then
                Return True
            End If
            Return False
        End Function

#End Region ' Functions

    End Class

End Namespace
