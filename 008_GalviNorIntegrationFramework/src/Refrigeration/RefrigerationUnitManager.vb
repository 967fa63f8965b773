' Stores, for each refrigeration equipment type, the unit each field should be shown in, and
' answers which unit a field uses. There are six lists, one per equipment type. Each maps a field
' either to Nothing, meaning the field follows the main controller's default for that quantity, or
' to a zero-valued measure whose unit symbol is the user's override. GetUnitFor and SetUnitFor
' route by equipment type to per-type helpers. The getters create a missing list on demand, but
' the setters need it to exist already. Choosing a field's current default stores Nothing again,
' so the field keeps tracking later changes to that default.
#Region "Imports"

Imports GalviNor.Util.Collections
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller

#End Region

Namespace Refrigeration
    ''' <summary>
    ''' Implements the refrigeration unit bookkeeping on top of AUnitManager by overriding
    ''' InitializeUnits, GetUnitFor and SetUnitFor. Default units come from the DefaultUnit members
    ''' of mobjMainController, each read through CurrentUnitSymbol. The carbon emission fields are
    ''' the exception: their default is fixed to MassFlow.Unit.MetricTonPerYear and never read from
    ''' the controller.
    ''' </summary>
    Public Class RefrigerationUnitManager
        Inherits AUnitManager

#Region "Fields"

        ''' <summary>
        ''' Maps each compressor field to its unit override. A Nothing value means the field shows
        ''' in the controller's default for its quantity. Any other value is a measure created with
        ''' value 0 only to carry a unit, which the getter reads back through CurrentUnitSymbol.
        ''' </summary>
        Private marrCompressorFieldsUnit As SerializableSortedList(Of enumCompressor, AMeasure)
        ''' <summary>
        ''' Uses the same scheme for desuperheater fields. Only temperature, temperature difference,
        ''' heat load and mass flow fields can receive an override; every other entry stays Nothing.
        ''' </summary>
        Private marrDesuperheaterFieldsUnit As SerializableSortedList(Of enumDesuperheater, AMeasure)
        ''' <summary>
        ''' Holds the oil cooler overrides. This is the only list whose flow fields can hold a
        ''' VolumeFlowLiquid measure rather than a MassFlow.
        ''' </summary>
        Private marrOilcoolerFieldsUnit As SerializableSortedList(Of enumOilcooler, AMeasure)
        ''' <summary>
        ''' Holds the subcooler overrides, covering temperature, temperature difference, heat load,
        ''' electric power and mass flow fields.
        ''' </summary>
        Private marrSubcoolerFieldsUnit As SerializableSortedList(Of enumSubcooler, AMeasure)
        ''' <summary>
        ''' Holds the supercharger overrides. Apart from the compressor list, this is the only list
        ''' that holds pressure overrides, and it is one of three lists with a carbon emission field
        ''' that defaults to metric tons per year.
        ''' </summary>
        Private marrSuperchargerFieldsUnit As SerializableSortedList(Of enumSupercharger, AMeasure)
        ''' <summary>
        ''' Holds the results summary overrides. Its getter and setter handle cooling load, electric
        ''' power, heat load and carbon emission fields; COP and electricity cost never receive a
        ''' unit.
        ''' </summary>
        Private marrResultsSummaryFieldsUnit As SerializableSortedList(Of enumResultsSummary, AMeasure)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Passes no controller to the base class. Every default-unit branch in this class reads
        ''' mobjMainController, so those branches need a controller to be available by the time they
        ''' run.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        ''' <summary>
        ''' The lookups below read default units through the inherited mobjMainController, not
        ''' through this parameter.
        ''' </summary>
        Public Sub New(ByRef MainController As BaseMainController)
            MyBase.New(MainController)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Exposes the compressor list directly. Assigning a list here bypasses SetUnitFor's
        ''' checks, so the list may hold any AMeasure per key and may lack some fields. If
        ''' GetUnitFor is asked for a key the list lacks, it rebuilds the list and clears every
        ''' override in it.
        ''' </summary>
        Public Property CompressorFieldsUnit() As SerializableSortedList(Of enumCompressor, AMeasure)
            Get
                Return marrCompressorFieldsUnit
            End Get
            Set(ByVal value As SerializableSortedList(Of enumCompressor, AMeasure))
                marrCompressorFieldsUnit = value
            End Set
        End Property

        ''' <summary>
        ''' If Nothing is assigned here, GetUnitFor recreates the list before use. SetUnitFor,
        ''' however, calls ContainsKey on the list directly, so the list must be present before any
        ''' setter call.
        ''' </summary>
        Public Property DesuperheaterFieldsUnit() As SerializableSortedList(Of enumDesuperheater, AMeasure)
            Get
                Return marrDesuperheaterFieldsUnit
            End Get
            Set(ByVal value As SerializableSortedList(Of enumDesuperheater, AMeasure))
                marrDesuperheaterFieldsUnit = value
            End Set
        End Property

        ''' <summary>
        ''' The oil cooler getter rebuilds this list when asked for a key it lacks. A replacement
        ''' list that is missing a field therefore loses all its overrides on the next lookup of
        ''' that field.
        ''' </summary>
        Public Property OilcoolerFieldsUnit() As SerializableSortedList(Of enumOilcooler, AMeasure)
            Get
                Return marrOilcoolerFieldsUnit
            End Get
            Set(ByVal value As SerializableSortedList(Of enumOilcooler, AMeasure))
                marrOilcoolerFieldsUnit = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the live list, not a copy, so changes made through it take effect on
        ''' the next GetUnitFor call.
        ''' </summary>
        Public Property SubcoolerFieldsUnit() As SerializableSortedList(Of enumSubcooler, AMeasure)
            Get
                Return marrSubcoolerFieldsUnit
            End Get
            Set(ByVal value As SerializableSortedList(Of enumSubcooler, AMeasure))
                marrSubcoolerFieldsUnit = value
            End Set
        End Property

        ''' <summary>
        ''' Entries written here are read back only through their CurrentUnitSymbol. The numeric
        ''' value held by each measure plays no part in unit resolution.
        ''' </summary>
        Public Property SuperchargerFieldsUnit() As SerializableSortedList(Of enumSupercharger, AMeasure)
            Get
                Return marrSuperchargerFieldsUnit
            End Get
            Set(ByVal value As SerializableSortedList(Of enumSupercharger, AMeasure))
                marrSuperchargerFieldsUnit = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other getters, the results summary getter rebuilds this list only when it is
        ''' Nothing, never when a key is absent.
        ''' </summary>
        Public Property ResultsSummaryFieldsUnit() As SerializableSortedList(Of enumResultsSummary, AMeasure)
            Get
                Return marrResultsSummaryFieldsUnit
            End Get
            Set(ByVal value As SerializableSortedList(Of enumResultsSummary, AMeasure))
                marrResultsSummaryFieldsUnit = value
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Initialize the Units
        ''' </summary>
        Public Overrides Sub InitializeUnits()
            ' Builds all six lists from scratch. Each initializer allocates a new list, so calling
            ' this again discards every override and returns every field to its default. The six
            ' calls do not depend on one another, so their order does not matter.
            InitializeCompressorFieldsUnit()
            InitializeDesuperheaterFieldsUnit()
            InitializeOilcoolerFieldsUnit()
            InitializeSubcoolerFieldsUnit()
            InitializeSuperchargerFieldsUnit()
            InitializeResultsSummaryFieldsUnit()
        End Sub

        ''' <summary>
        ''' Creates a new compressor list with every listed field set to Nothing, meaning it follows
        ''' the controller default. Fields such as CompressorType, Refrigerant and
        ''' CalculationMethodBasedOn are added even though no getter case gives them a unit; this
        ''' lets their key check pass, and they resolve to Nothing. IsCalculBasedOnBaseCase has a
        ''' case in both the getter and the setter but is not added here.
        ''' </summary>
        Private Sub InitializeCompressorFieldsUnit()
            marrCompressorFieldsUnit = New SerializableSortedList(Of enumCompressor, AMeasure)

            ' compressor parameters
            marrCompressorFieldsUnit.Add(enumCompressor.CompressorType, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Refrigerant, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.OilCoolingType, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.CalculationMethodBasedOn, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.MotorSize, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.MotorEfficiency, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.CompressorCapacity, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.RefrigerationLoadReduction, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.AverageLoad, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.IsentropicEfficiency, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.SpecificConsumption, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.OperatingHours, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.SuctionPressure, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.EvaporatedSuperheat, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.PressureDropInSuctionLine, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.HeatIngress, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.EvaporatorPressure, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.SaturatedEvaporatorTemperature, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.TemperatureAtCompressorInlet, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.CondenserPressure, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.CondensingTemperature, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.PressureDropInDischargeLine, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.CompressorDischargePressure, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.CompressorDischargeTemperature, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.CondenserSubcooling, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.OilReturnTemperature, Nothing)

            ' results
            marrCompressorFieldsUnit.Add(enumCompressor.Result_COP, Nothing)
            ' Result fields share this list with the inputs and are resolved by the same getter
            ' cases. For example, Result_CompressorDischargeTemperature falls in the same
            ' temperature group as the CompressorDischargeTemperature input, yet the two can hold
            ' different overrides.
            marrCompressorFieldsUnit.Add(enumCompressor.Result_CompressorPowerUsage, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_MotorPowerUsage, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_CompressorDischargeTemperature, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_EnergyAvailableSuperheat, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_CondensingTemperatureAtCompressorDischarge, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_EnergyAvailableSuperheatCondensation, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_OilTemperature, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_EnergyAvailableCoolingOil, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_RefrigerantFlowRate, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_ElectricityCost, Nothing)
            marrCompressorFieldsUnit.Add(enumCompressor.Result_ElectricityCO2Emissions, Nothing)

        End Sub

        ''' <summary>
        ''' Rebuilds the desuperheater list with every field on its default. The association,
        ''' refrigerant and stream name entries exist so that key checks pass for them, but the
        ''' getter has no case for them and returns Nothing.
        ''' </summary>
        Private Sub InitializeDesuperheaterFieldsUnit()
            marrDesuperheaterFieldsUnit = New SerializableSortedList(Of enumDesuperheater, AMeasure)

            ' Compatibility
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.CompressorAssociatedToThisDesuperheater, Nothing)
            ' Both association fields are stored like any other key, but no getter or setter case
            ' applies to them, so any Value passed for them is ignored.
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.DesuperheaterAssociatedToThisDesuperheater, Nothing)

            ' Desuperheater parameters
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.MinimumTemperatureApproach, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.Refrigerant, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.StreamName, Nothing)

            ' Heat recovery potential
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HRP_RefrigerantInitialTemperature, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HRP_CondensingTemperature, Nothing)
            ' The HRP_ and HR_ prefixes group these entries only for reading. Lookups go by key,
            ' so the order of the Add calls has no effect on the results.
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HRP_EnergyAvailableSuperheat, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HRP_EnergyAvailableCondensation, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HRP_RefrigerantFlowRate, Nothing)

            ' Heat recovery
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_HeatRecovered, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_RefrigerantInletTemperature, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_RefrigerantOutletTemperature, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_CondensingFlowRateInDesuperheater, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_RemainingEnergyAvailableSuperheat, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_RemainingEnergyAvailableCondensation, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_ProcessStreamInletTemperature, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_ProcessStreamOutletTemperature, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_ProcessStreamFlowRate, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_TmaxProcessStream, Nothing)
            marrDesuperheaterFieldsUnit.Add(enumDesuperheater.HR_LMTDInDesuperheater, Nothing)
        End Sub

        ''' <summary>
        ''' Rebuilds the oil cooler list. HR_StreamName has an explicit no-unit case in the getter
        ''' and the setter but is not added here. As a result, the setter ignores it at its key
        ''' check, and the getter rebuilds this list every time it is asked for it.
        ''' </summary>
        Private Sub InitializeOilcoolerFieldsUnit()
            marrOilcoolerFieldsUnit = New SerializableSortedList(Of enumOilcooler, AMeasure)

            ' compatibility
            marrOilcoolerFieldsUnit.Add(enumOilcooler.CompressorAssociatedToThisOilcooler, Nothing)

            ' Oilcooler Parameters
            marrOilcoolerFieldsUnit.Add(enumOilcooler.MinimumTemperatureApproach, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.StreamName, Nothing)

            ' Heat recovery potential
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HRP_OilInitialTemperature, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HRP_OilReturnTemperature, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HRP_EnergyAvailableCoolingOil, Nothing)
            ' HRP_OilFlowRate, together with HR_OilFlowRate below, is one of the two fields that
            ' resolve to liquid volume flow instead of mass flow.
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HRP_OilFlowRate, Nothing)

            ' Heat Recovery
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_HeatRecovered, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_OilInletTemperature, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_OilOutletTemperature, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_OilReturnTemperature, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_RemainingEnergyAvailableCoolingOil, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_OilFlowRate, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_ProcessStreamInletTemperature, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_ProcessStreamOutletTemperature, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_ProcessStreamFlowRate, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_TmaxProcessStream, Nothing)
            marrOilcoolerFieldsUnit.Add(enumOilcooler.HR_LMTDInOilcooler, Nothing)
        End Sub

        ''' <summary>
        ''' Rebuilds the subcooler list with every field on its default. Refrigerant and both stream
        ''' name entries are present only so that key checks pass; the getter gives them no unit.
        ''' </summary>
        Private Sub InitializeSubcoolerFieldsUnit()
            marrSubcoolerFieldsUnit = New SerializableSortedList(Of enumSubcooler, AMeasure)

            ' compatibility
            marrSubcoolerFieldsUnit.Add(enumSubcooler.CompressorAssociatedToThisSubcooler, Nothing)

            ' Subcooler Parameters
            marrSubcoolerFieldsUnit.Add(enumSubcooler.MinimumTemperatureApproach, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.Refrigerant, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.StreamName, Nothing)

            ' Heat recovery potential
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HRP_RefrigerantInitialTemperature, Nothing)
            ' AssumedFinalRefrigerantTemperature has no HRP_ prefix but is handled as a
            ' temperature field in the getter and setter, like the entries around it.
            marrSubcoolerFieldsUnit.Add(enumSubcooler.AssumedFinalRefrigerantTemperature, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HRP_EnergyAvailableSubcooling, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HRP_RefrigerantFlowRateWithMaximumSubcooling, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HRP_CompressorPowerUsageReduction, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HRP_TmaxProcessStream, Nothing)

            ' Heat recovery
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_HeatRecovered, Nothing)
            ' HR_CompressorPowerUsageReductionPerc is added but has no getter or setter case, so
            ' it resolves to Nothing. The KW variant on the next line resolves to electric power.
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_CompressorPowerUsageReductionPerc, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_CompressorPowerUsageReductionKW, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_RefrigerantInletTemperature, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_RefrigerantOutletTemperature, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_RefrigerantFlowRate, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_StreamName, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_ProcessStreamInletTemperature, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_ProcessStreamOutletTemperature, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_TmaxProcessStream, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_ProcessStreamFlowRate, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_FlashedRefrigerantWithoutSubcooling, Nothing)
            ' The flashed refrigerant results are listed but have no unit case, so they always
            ' resolve to Nothing.
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_FlashedRefrigerantWithSubcooling, Nothing)
            marrSubcoolerFieldsUnit.Add(enumSubcooler.HR_LMTDInSubcooler, Nothing)
        End Sub

        ''' <summary>
        ''' Rebuilds the supercharger list. CalculationMethod, the efficiency, load and hours
        ''' parameters, the refrigerant and stream name fields, HR_COP and HR_ElectricityCost have
        ''' no unit cases, so they always resolve to Nothing.
        ''' </summary>
        Private Sub InitializeSuperchargerFieldsUnit()
            marrSuperchargerFieldsUnit = New SerializableSortedList(Of enumSupercharger, AMeasure)

            ' compatibility
            marrSuperchargerFieldsUnit.Add(enumSupercharger.CompressorAssociatedToThisSupercharger, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.DesuperheaterAssociatedToThisSupercharger, Nothing)

            ' Supercharger Parameters
            marrSuperchargerFieldsUnit.Add(enumSupercharger.CalculationMethod, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.MinimumTemperatureApproach, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.SuperchargerDischargePressure, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.SaturatedTemperature, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.IsentropicEfficiencyAtFullLoad, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.AverageLoad, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.MotorEfficiency, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.OperatingHours, Nothing)
            ' SuperchargerRefrigerantSubcooler is a parameter without a unit case; it is kept in
            ' the list only so key checks succeed.
            marrSuperchargerFieldsUnit.Add(enumSupercharger.SuperchargerRefrigerantSubcooler, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.Refrigerant, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.StreamName, Nothing)

            ' Heat Recovery Potentials
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HRP_MaximumEnergyAvailable, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HRP_MaximumRefrigerantFlowRate, Nothing)

            ' Heat Recovery
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_HeatRecovered, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_COP, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_SuperchargerDischargePressure, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_SuperchargerPowerUsage, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_MotorPowerUsage, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_SuperchargerDischargeTemperature, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_CondensingTemperatureAtSuperchargerDischarge, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_RefrigerantFlowRate, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_StreamName, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_ProcessStreamInletTemperature, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_ProcessStreamOutletTemperature, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_ProcessStreamFlowRate, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_TmaxProcessStream, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_ElectricityCost, Nothing)
            marrSuperchargerFieldsUnit.Add(enumSupercharger.HR_ElectricityCO2Emissions, Nothing)
        End Sub

        ''' <summary>
        ''' Rebuilds the results summary list. IsResultsValid and ResultSummaryValidityError are not
        ''' added. The getter reaches them only through Case Else, which never reads the list, and
        ''' the setter exits for them at its key check.
        ''' </summary>
        Private Sub InitializeResultsSummaryFieldsUnit()
            marrResultsSummaryFieldsUnit = New SerializableSortedList(Of enumResultsSummary, AMeasure)

            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.CoolingLoad, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.COP, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.MainCondenserLoad, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.PowerUsageIncludingMotorEfficiency, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.PowerUsageAtCompressorShaft, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.HeatRecovered, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.RemainingEnergyAvailable, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.RemainingEnergySuperheat, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.RemainingEnergyOil, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.ElectricityCost, Nothing)
            marrResultsSummaryFieldsUnit.Add(enumResultsSummary.ElectricityCO2Emissions, Nothing)
        End Sub

        ''' <summary>
        ''' Get the unit of the user's choice for this equipment type and field
        ''' </summary>
        Public Overrides Function GetUnitFor(EquipmentType As BaseEquipmentType, Field As Integer) As AUnit
            ' Routes the request by equipment type. The Integer Field is converted to that type's
            ' enum at each call without a range check, so the caller must pass a value from the
            ' matching enum. For example, a desuperheater field number sent with
            ' COMPRESSORREFRIGERATION is read as whichever compressor field has that number.
            Select Case EquipmentType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    Return GetUnitForCompressor(Field)
                Case BaseEquipmentType.DESUPERHEATER
                    Return GetUnitForDesuperheater(Field)
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    Return GetUnitForOilcooler(Field)
                Case BaseEquipmentType.SUBCOOLER
                    Return GetUnitForSubcooler(Field)
                Case BaseEquipmentType.SUPERCHARGER
                    Return GetUnitForSupercharger(Field)
                Case BaseEquipmentType.RESULTS_SUMMARY
                    Return GetUnitForResultsSummary(Field)
            End Select
            ' Reached for any equipment type not listed above; this manager holds no units for
            ' such types.
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the unit a compressor field should be shown in. That is the override's unit when
        ''' one is stored, otherwise the controller's current default for the field's quantity, or
        ''' Nothing for fields without a unit. A Nothing entry is resolved on each call, so a field
        ''' left on its default follows later changes to the controller default.
        ''' </summary>
        Private Function GetUnitForCompressor(Field As enumCompressor) As AUnit
            ' Lazy creation covers a list that was never initialized or was set to Nothing through
            ' the property.
            If marrCompressorFieldsUnit Is Nothing Then
                InitializeCompressorFieldsUnit()
            End If

            ' A missing key rebuilds the whole list, which clears every stored compressor
            ' override, not just the missing one. Keys the initializer never adds, such as
            ' IsCalculBasedOnBaseCase, lead here on every call. An out-of-range integer also leads
            ' here and then matches no case, so it returns Nothing.
            If Not marrCompressorFieldsUnit.ContainsKey(Field) Then
                InitializeCompressorFieldsUnit()
            End If

            ' Each group of cases shares one physical quantity. A field must appear in the
            ' initializer, in a case here and in the matching case of SetUnitForCompressor to take
            ' part in overrides; a field with no case here resolves to Nothing.
            Select Case Field
                Case enumCompressor.CompressorDischargeTemperature, enumCompressor.OilReturnTemperature, enumCompressor.SaturatedEvaporatorTemperature,
                        enumCompressor.TemperatureAtCompressorInlet, enumCompressor.CondensingTemperature, enumCompressor.Result_CompressorDischargeTemperature, enumCompressor.Result_CondensingTemperatureAtCompressorDischarge, enumCompressor.Result_OilTemperature
                    ' Nothing means there is no override, so the unit is rebuilt from the
                    ' controller's default temperature symbol. Switching the controller default
                    ' therefore changes what this field shows.
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    Else
                        ' In the override branch, only the stored measure's unit symbol is used;
                        ' the zero value it was created with is ignored.
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If

                ' Superheat, heat ingress and subcooling are temperature differences, so they use
                ' the DeltaTemperature default rather than the absolute temperature default.
                Case enumCompressor.EvaporatedSuperheat, enumCompressor.HeatIngress, enumCompressor.CondenserSubcooling
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    End If

                ' The energy-available results are expressed as heat loads and share the heat load
                ' default.
                Case enumCompressor.Result_EnergyAvailableSuperheat, enumCompressor.Result_EnergyAvailableSuperheatCondensation, enumCompressor.Result_EnergyAvailableCoolingOil
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If

                ' MotorSize is an input but shares the electric power unit with the two power
                ' usage results.
                Case enumCompressor.MotorSize, enumCompressor.Result_CompressorPowerUsage, enumCompressor.Result_MotorPowerUsage
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    End If

                ' Refrigerant flow is a mass flow and uses the controller's mass flow default.
                Case enumCompressor.Result_RefrigerantFlowRate
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                ' The emissions result is also held as a MassFlow, but its default is fixed. With
                ' no override it returns MassFlow.Unit.MetricTonPerYear directly instead of the
                ' controller's mass flow default. The setter's equality test for this field
                ' compares against the same fixed unit, so clearing and reading stay consistent.
                Case enumCompressor.Result_ElectricityCO2Emissions
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return MassFlow.Unit.MetricTonPerYear
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                ' Absolute pressures and pressure drops have separate defaults: Pressure for this
                ' group and PressureDrop for the next.
                Case enumCompressor.SuctionPressure, enumCompressor.CondenserPressure, enumCompressor.EvaporatorPressure, enumCompressor.CompressorDischargePressure
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, Pressure.Unit.Baseunit)
                    End If

                Case enumCompressor.PressureDropInSuctionLine, enumCompressor.PressureDropInDischargeLine
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressureDrop.CurrentUnitSymbol, PressureDrop.Unit.Baseunit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, PressureDrop.Unit.Baseunit)
                    End If

                ' Capacity and load reduction are cooling loads. This default is separate from the
                ' heat load default used for the energy-available results.
                Case enumCompressor.CompressorCapacity, enumCompressor.RefrigerationLoadReduction
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitCoolingLoad.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
                    End If

                ' Specific consumption uses its own refrigeration-specific quantity and default.
                Case enumCompressor.SpecificConsumption
                    If marrCompressorFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificConsumptionRefrigeration.CurrentUnitSymbol, SpecificConsumptionRefrigeration.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrCompressorFieldsUnit.Item(Field).CurrentUnitSymbol, SpecificConsumptionRefrigeration.Unit.BaseUnit)
                    End If

                    ' No unit for these fields...
                Case enumCompressor.AverageLoad

                Case enumCompressor.OperatingHours

                Case enumCompressor.MotorEfficiency

                Case enumCompressor.IsCalculBasedOnBaseCase

                Case enumCompressor.Result_ElectricityCost

            End Select

            ' Reached from the empty cases above and from every field with no case at all, such as
            ' CompressorType or Refrigerant.
            Return Nothing
        End Function

        ''' <summary>
        ''' Resolves desuperheater fields by the same rule as compressor fields: the override's unit
        ''' if one is stored, otherwise the controller default for the quantity, otherwise Nothing.
        ''' </summary>
        Private Function GetUnitForDesuperheater(Field As enumDesuperheater) As AUnit
            If marrDesuperheaterFieldsUnit Is Nothing Then
                InitializeDesuperheaterFieldsUnit()
            End If

            ' As for the compressor, an absent key rebuilds the list and drops every desuperheater
            ' override.
            If Not marrDesuperheaterFieldsUnit.ContainsKey(Field) Then
                InitializeDesuperheaterFieldsUnit()
            End If

            Select Case Field
                ' MinimumTemperatureApproach and the LMTD are both temperature differences.
                Case enumDesuperheater.MinimumTemperatureApproach, enumDesuperheater.HR_LMTDInDesuperheater
                    If marrDesuperheaterFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrDesuperheaterFieldsUnit.Item(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    End If

                ' Refrigerant, condensing, process stream and Tmax temperatures all share the
                ' absolute temperature default.
                Case enumDesuperheater.HRP_RefrigerantInitialTemperature, enumDesuperheater.HRP_CondensingTemperature, enumDesuperheater.HR_RefrigerantInletTemperature,
                    enumDesuperheater.HR_RefrigerantOutletTemperature, enumDesuperheater.HR_ProcessStreamInletTemperature, enumDesuperheater.HR_ProcessStreamOutletTemperature,
                    enumDesuperheater.HR_TmaxProcessStream
                    If marrDesuperheaterFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrDesuperheaterFieldsUnit.Item(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If

                Case enumDesuperheater.HRP_EnergyAvailableSuperheat, enumDesuperheater.HRP_EnergyAvailableCondensation, enumDesuperheater.HR_HeatRecovered,
                    enumDesuperheater.HR_RemainingEnergyAvailableSuperheat, enumDesuperheater.HR_RemainingEnergyAvailableCondensation
                    If marrDesuperheaterFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrDesuperheaterFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If

                ' The refrigerant, condensing and process stream flows here are all mass flows,
                ' unlike the oil flows in the oil cooler.
                Case enumDesuperheater.HRP_RefrigerantFlowRate, enumDesuperheater.HR_CondensingFlowRateInDesuperheater, enumDesuperheater.HR_ProcessStreamFlowRate
                    If marrDesuperheaterFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrDesuperheaterFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                    ' no unit for string fields
            End Select
            ' Association fields, Refrigerant and StreamName carry no unit and arrive here.
            Return Nothing
        End Function

        ''' <summary>
        ''' Resolves oil cooler fields by the same override-or-default rule as the other getters.
        ''' </summary>
        Private Function GetUnitForOilcooler(Field As enumOilcooler) As AUnit
            If marrOilcoolerFieldsUnit Is Nothing Then
                InitializeOilcoolerFieldsUnit()
            End If

            ' HR_StreamName is not a key of this list. Asking for it rebuilds the list, which
            ' clears every oil cooler override, before its empty case returns Nothing.
            If Not marrOilcoolerFieldsUnit.ContainsKey(Field) Then
                InitializeOilcoolerFieldsUnit()
            End If

            Select Case Field

                Case enumOilcooler.MinimumTemperatureApproach, enumOilcooler.HR_LMTDInOilcooler
                    If marrOilcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrOilcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    End If

                ' Oil temperatures and process stream temperatures share the absolute temperature
                ' default.
                Case enumOilcooler.HRP_OilInitialTemperature, enumOilcooler.HRP_OilReturnTemperature, enumOilcooler.HR_OilInletTemperature, enumOilcooler.HR_OilOutletTemperature,
                enumOilcooler.HR_OilReturnTemperature, enumOilcooler.HR_ProcessStreamInletTemperature, enumOilcooler.HR_ProcessStreamOutletTemperature, enumOilcooler.HR_TmaxProcessStream
                    If marrOilcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrOilcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If

                Case enumOilcooler.HRP_EnergyAvailableCoolingOil, enumOilcooler.HR_HeatRecovered, enumOilcooler.HR_RemainingEnergyAvailableCoolingOil
                    If marrOilcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrOilcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If

                ' The process stream flow is a mass flow, whereas the oil flows in the next case
                ' are liquid volume flows.
                Case enumOilcooler.HR_ProcessStreamFlowRate
                    If marrOilcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrOilcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                ' Oil flows resolve through the VolumeFlowLiquid default and base unit.
                Case enumOilcooler.HRP_OilFlowRate, enumOilcooler.HR_OilFlowRate
                    If marrOilcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrOilcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit)
                    End If

                    ' No unit for string fields
                Case enumOilcooler.HR_StreamName

            End Select

            ' Association fields, parameters without units, stream names and any unmatched field
            ' resolve to Nothing.
            Return Nothing
        End Function

        ''' <summary>
        ''' Resolves subcooler fields by the same override-or-default rule.
        ''' </summary>
        Private Function GetUnitForSubcooler(Field As enumSubcooler) As AUnit
            If marrSubcoolerFieldsUnit Is Nothing Then
                InitializeSubcoolerFieldsUnit()
            End If

            If Not marrSubcoolerFieldsUnit.ContainsKey(Field) Then
                InitializeSubcoolerFieldsUnit()
            End If

            Select Case Field
                Case enumSubcooler.MinimumTemperatureApproach, enumSubcooler.HR_LMTDInSubcooler
                    If marrSubcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSubcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    End If

                ' The Tmax of the process stream appears in both its HRP_ and HR_ forms; both
                ' fields resolve as temperatures but keep separate overrides.
                Case enumSubcooler.AssumedFinalRefrigerantTemperature, enumSubcooler.HRP_RefrigerantInitialTemperature, enumSubcooler.HRP_TmaxProcessStream,
                    enumSubcooler.HR_RefrigerantInletTemperature, enumSubcooler.HR_RefrigerantOutletTemperature, enumSubcooler.HR_ProcessStreamInletTemperature,
                    enumSubcooler.HR_ProcessStreamOutletTemperature, enumSubcooler.HR_TmaxProcessStream
                    If marrSubcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSubcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If

                Case enumSubcooler.HRP_EnergyAvailableSubcooling, enumSubcooler.HR_HeatRecovered
                    If marrSubcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSubcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If

                ' The potential reduction and the actual reduction in kW use the electric power
                ' default. The percentage variant has no case and yields Nothing.
                Case enumSubcooler.HRP_CompressorPowerUsageReduction, enumSubcooler.HR_CompressorPowerUsageReductionKW
                    If marrSubcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSubcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    End If

                ' All three flow fields use the mass flow default.
                Case enumSubcooler.HRP_RefrigerantFlowRateWithMaximumSubcooling, enumSubcooler.HR_RefrigerantFlowRate, enumSubcooler.HR_ProcessStreamFlowRate
                    If marrSubcoolerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSubcoolerFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

            End Select
            ' Fields such as Refrigerant, StreamName, HR_StreamName and the flashed refrigerant
            ' results have no case and return Nothing.
            Return Nothing
        End Function

        ''' <summary>
        ''' Resolves supercharger fields. Besides the thermal quantities, this getter also covers
        ''' pressure and emissions.
        ''' </summary>
        Private Function GetUnitForSupercharger(Field As enumSupercharger) As AUnit
            If marrSuperchargerFieldsUnit Is Nothing Then
                InitializeSuperchargerFieldsUnit()
            End If

            If Not marrSuperchargerFieldsUnit.ContainsKey(Field) Then
                InitializeSuperchargerFieldsUnit()
            End If

            Select Case Field
                ' MinimumTemperatureApproach is the only temperature difference field for the
                ' supercharger, which has no LMTD entry.
                Case enumSupercharger.MinimumTemperatureApproach
                    If marrSuperchargerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSuperchargerFieldsUnit.Item(Field).CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                    End If

                Case enumSupercharger.SaturatedTemperature, enumSupercharger.HR_SuperchargerDischargeTemperature, enumSupercharger.HR_CondensingTemperatureAtSuperchargerDischarge,
                    enumSupercharger.HR_ProcessStreamInletTemperature, enumSupercharger.HR_ProcessStreamOutletTemperature, enumSupercharger.HR_TmaxProcessStream
                    If marrSuperchargerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSuperchargerFieldsUnit.Item(Field).CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    End If

                Case enumSupercharger.HRP_MaximumEnergyAvailable, enumSupercharger.HR_HeatRecovered
                    If marrSuperchargerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSuperchargerFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If

                ' Supercharger and motor power usage share the electric power default.
                Case enumSupercharger.HR_SuperchargerPowerUsage, enumSupercharger.HR_MotorPowerUsage
                    If marrSuperchargerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSuperchargerFieldsUnit.Item(Field).CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    End If

                Case enumSupercharger.HRP_MaximumRefrigerantFlowRate, enumSupercharger.HR_RefrigerantFlowRate, enumSupercharger.HR_ProcessStreamFlowRate
                    If marrSuperchargerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSuperchargerFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                ' Emissions default to MassFlow.Unit.MetricTonPerYear, a fixed unit not taken from
                ' the controller, which matches the setter's comparison for this field.
                Case enumSupercharger.HR_ElectricityCO2Emissions
                    If marrSuperchargerFieldsUnit.Item(Field) Is Nothing Then
                        Return MassFlow.Unit.MetricTonPerYear
                    Else
                        Return UnitUtil.SymbolToUnit(marrSuperchargerFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                ' The discharge pressure input and its heat recovery counterpart both use the
                ' absolute pressure default.
                Case enumSupercharger.SuperchargerDischargePressure, enumSupercharger.HR_SuperchargerDischargePressure
                    If marrSuperchargerFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrSuperchargerFieldsUnit.Item(Field).CurrentUnitSymbol, Pressure.Unit.Baseunit)
                    End If
            End Select

            ' HR_COP, HR_ElectricityCost and the parameters without units arrive here.
            Return Nothing
        End Function

        ''' <summary>
        ''' Resolves results summary fields. Only a Nothing list triggers a rebuild here; there is
        ''' no key check as in the other getters. Every field that has a case is added by the
        ''' initializer, and the fields handled by Case Else never read the list.
        ''' </summary>
        Private Function GetUnitForResultsSummary(Field As enumResultsSummary) As AUnit
            If marrResultsSummaryFieldsUnit Is Nothing Then
                InitializeResultsSummaryFieldsUnit()
            End If

            Select Case Field
                ' Cooling load uses the cooling load default, the same default as the compressor's
                ' capacity fields.
                Case enumResultsSummary.CoolingLoad
                    If marrResultsSummaryFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitCoolingLoad.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit)
                    End If

                Case enumResultsSummary.PowerUsageIncludingMotorEfficiency, enumResultsSummary.PowerUsageAtCompressorShaft
                    If marrResultsSummaryFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, ElectricPower.Unit.BaseUnit)
                    End If

                ' Main condenser load, heat recovered and the remaining energies are all heat
                ' loads.
                Case enumResultsSummary.MainCondenserLoad, enumResultsSummary.HeatRecovered, enumResultsSummary.RemainingEnergyAvailable, enumResultsSummary.RemainingEnergySuperheat, enumResultsSummary.RemainingEnergyOil
                    If marrResultsSummaryFieldsUnit.Item(Field) Is Nothing Then
                        Return UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    Else
                        Return UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, HeatLoad.Unit.BaseUnit)
                    End If

                ' Uses the same fixed metric-tons-per-year default as the other emission fields.
                Case enumResultsSummary.ElectricityCO2Emissions
                    If marrResultsSummaryFieldsUnit.Item(Field) Is Nothing Then
                        Return MassFlow.Unit.MetricTonPerYear
                    Else
                        Return UnitUtil.SymbolToUnit(marrResultsSummaryFieldsUnit.Item(Field).CurrentUnitSymbol, MassFlow.Unit.BaseUnit)
                    End If

                Case Else
                    ' No unit for:
                    ' enumResultsSummary.COP
                    ' enumResultsSummary.ElectricityCost
                    ' enumResultsSummary.IsResultsValid
                    ' enumResultsSummary.ResultSummaryValidityError
            End Select

            Return Nothing
        End Function

        ''' <summary>
        ''' Set the unit of the user's choice for this equipment type and field
        ''' </summary>
        Public Overrides Sub SetUnitFor(EquipmentType As BaseEquipmentType, Field As Integer, Value As AUnit)
            ' Routes a unit choice to the setter for the equipment type; unlisted equipment types
            ' are ignored. As in GetUnitFor, the Integer Field is converted to the type's enum
            ' without a range check. The per-type setter then silently ignores any key its list
            ' lacks.
            Select Case EquipmentType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    SetUnitForCompressor(Field, Value)
                Case BaseEquipmentType.DESUPERHEATER
                    SetUnitForDesuperheater(Field, Value)
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    SetUnitForOilcooler(Field, Value)
                Case BaseEquipmentType.SUBCOOLER
                    SetUnitForSubcooler(Field, Value)
                Case BaseEquipmentType.SUPERCHARGER
                    SetUnitForSupercharger(Field, Value)
                Case BaseEquipmentType.RESULTS_SUMMARY
                    SetUnitForResultsSummary(Field, Value)
            End Select
        End Sub

        ''' <summary>
        ''' Records a compressor field's unit choice, and the list must already exist because
        ''' nothing here creates it. Each quantity group follows the same rule. A Value equal to the
        ''' controller's current default clears the override to Nothing. A Value of the group's unit
        ''' type is stored. Anything else leaves the entry untouched.
        ''' </summary>
        Private Sub SetUnitForCompressor(Field As enumCompressor, Value As AUnit)
            ' Unknown keys are ignored rather than added. IsCalculBasedOnBaseCase, which the
            ' initializer never adds, is therefore never stored, and out-of-range integers change
            ' nothing.
            If Not marrCompressorFieldsUnit.ContainsKey(Field) Then
                Exit Sub
            End If

            Select Case Field
                Case enumCompressor.CompressorDischargeTemperature, enumCompressor.OilReturnTemperature, enumCompressor.SaturatedEvaporatorTemperature,
                        enumCompressor.TemperatureAtCompressorInlet, enumCompressor.CondensingTemperature, enumCompressor.Result_CompressorDischargeTemperature, enumCompressor.Result_CondensingTemperatureAtCompressorDischarge, enumCompressor.Result_OilTemperature
                    ' Worked example: if the controller's default temperature unit is A and Value
                    ' is A, the entry becomes Nothing. GetUnitFor then follows the default, so
                    ' after the default changes to C it reports C. If Value is B instead, the
                    ' entry becomes Temperature(0, B), and GetUnitFor reports B whatever the
                    ' default is.
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        ' This is a type guard. A unit of another quantity, such as a
                        ' Pressure.Unit passed for a temperature field, fails this test when it
                        ' does not match the default. The previous entry then stays in place and
                        ' no error is raised.
                        If TypeOf Value Is Temperature.Unit Then
                            ' The measure is built with value 0 only to carry the unit; the getter
                            ' reads back its CurrentUnitSymbol.
                            marrCompressorFieldsUnit.Item(Field) = (New Temperature(0, CType(Value, Temperature.Unit)))
                        End If
                    End If

                Case enumCompressor.EvaporatedSuperheat, enumCompressor.HeatIngress, enumCompressor.CondenserSubcooling
                    ' Temperature differences are compared against the DeltaTemperature default,
                    ' not the absolute temperature default.
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is DeltaTemperature.Unit Then
                            marrCompressorFieldsUnit.Item(Field) = (New DeltaTemperature(0, CType(Value, DeltaTemperature.Unit)))
                        End If
                    End If

                Case enumCompressor.Result_EnergyAvailableSuperheat, enumCompressor.Result_EnergyAvailableSuperheatCondensation, enumCompressor.Result_EnergyAvailableCoolingOil
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is HeatLoad.Unit Then
                            marrCompressorFieldsUnit.Item(Field) = (New HeatLoad(0, CType(Value, HeatLoad.Unit)))
                        End If
                    End If

                Case enumCompressor.MotorSize, enumCompressor.Result_CompressorPowerUsage, enumCompressor.Result_MotorPowerUsage
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is ElectricPower.Unit Then
                            marrCompressorFieldsUnit.Item(Field) = (New ElectricPower(0, CType(Value, ElectricPower.Unit)))
                        End If
                    End If

                Case enumCompressor.Result_RefrigerantFlowRate, enumCompressor.Result_ElectricityCO2Emissions
                    ' This one case covers two fields with different defaults. The If operator
                    ' picks MetricTonPerYear for the emissions result and the controller's mass
                    ' flow default for the refrigerant flow, matching the two separate getter
                    ' cases. In either case, a non-default MassFlow.Unit is stored as a MassFlow.
                    If If(Field = enumCompressor.Result_ElectricityCO2Emissions, MassFlow.Unit.MetricTonPerYear, UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit)).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is MassFlow.Unit Then
                            marrCompressorFieldsUnit.Item(Field) = (New MassFlow(0, CType(Value, MassFlow.Unit)))
                        End If
                    End If

                Case enumCompressor.SuctionPressure, enumCompressor.CondenserPressure, enumCompressor.EvaporatorPressure, enumCompressor.CompressorDischargePressure
                    ' Compared against the absolute pressure default; the pressure drop fields in
                    ' the next case have their own default.
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is Pressure.Unit Then
                            marrCompressorFieldsUnit.Item(Field) = (New Pressure(0, CType(Value, Pressure.Unit)))
                        End If
                    End If


                Case enumCompressor.PressureDropInSuctionLine, enumCompressor.PressureDropInDischargeLine
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressureDrop.CurrentUnitSymbol, PressureDrop.Unit.Baseunit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is PressureDrop.Unit Then
                            marrCompressorFieldsUnit.Item(Field) = (New PressureDrop(0, CType(Value, PressureDrop.Unit)))
                        End If
                    End If

                Case enumCompressor.CompressorCapacity, enumCompressor.RefrigerationLoadReduction
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitCoolingLoad.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is CoolingLoad.Unit Then
                            marrCompressorFieldsUnit.Item(Field) = (New CoolingLoad(0, CType(Value, CoolingLoad.Unit)))
                        End If
                    End If

                Case enumCompressor.SpecificConsumption
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitSpecificConsumptionRefrigeration.CurrentUnitSymbol, SpecificConsumptionRefrigeration.Unit.BaseUnit).Equals(Value) Then
                        marrCompressorFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is SpecificConsumptionRefrigeration.Unit Then
                            ' Stored as a SpecificConsumptionRefrigeration measure so that the
                            ' getter resolves its symbol against the same quantity's base unit.
                            marrCompressorFieldsUnit.Item(Field) = (New SpecificConsumptionRefrigeration(0, CType(Value, SpecificConsumptionRefrigeration.Unit)))
                        End If
                    End If

                    ' No unit for these fields...
                Case enumCompressor.AverageLoad

                Case enumCompressor.OperatingHours

                Case enumCompressor.MotorEfficiency

                Case enumCompressor.IsCalculBasedOnBaseCase

                ' These empty cases mean fields without a unit keep their Nothing entry whatever
                ' Value is passed.
                Case enumCompressor.Result_ElectricityCost

            End Select
        End Sub

        ''' <summary>
        ''' Records desuperheater unit choices with the same rule: clear the override when Value is
        ''' the default, store it when Value is the right type. The list must exist beforehand.
        ''' </summary>
        Private Sub SetUnitForDesuperheater(Field As enumDesuperheater, Value As AUnit)
            If Not marrDesuperheaterFieldsUnit.ContainsKey(Field) Then
                Exit Sub
            End If

            Select Case Field
                Case enumDesuperheater.MinimumTemperatureApproach, enumDesuperheater.HR_LMTDInDesuperheater
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit).Equals(Value) Then
                        marrDesuperheaterFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is DeltaTemperature.Unit Then
                            marrDesuperheaterFieldsUnit.Item(Field) = (New DeltaTemperature(0, CType(Value, DeltaTemperature.Unit)))
                        End If
                    End If

                Case enumDesuperheater.HRP_RefrigerantInitialTemperature, enumDesuperheater.HRP_CondensingTemperature, enumDesuperheater.HR_RefrigerantInletTemperature,
                        enumDesuperheater.HR_RefrigerantOutletTemperature, enumDesuperheater.HR_ProcessStreamInletTemperature, enumDesuperheater.HR_ProcessStreamOutletTemperature,
                        enumDesuperheater.HR_TmaxProcessStream
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit).Equals(Value) Then
                        marrDesuperheaterFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is Temperature.Unit Then
                            marrDesuperheaterFieldsUnit.Item(Field) = (New Temperature(0, CType(Value, Temperature.Unit)))
                        End If
                    End If

                Case enumDesuperheater.HRP_EnergyAvailableSuperheat, enumDesuperheater.HRP_EnergyAvailableCondensation, enumDesuperheater.HR_HeatRecovered,
                    enumDesuperheater.HR_RemainingEnergyAvailableSuperheat, enumDesuperheater.HR_RemainingEnergyAvailableCondensation
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit).Equals(Value) Then
                        marrDesuperheaterFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is HeatLoad.Unit Then
                            marrDesuperheaterFieldsUnit.Item(Field) = (New HeatLoad(0, CType(Value, HeatLoad.Unit)))
                        End If
                    End If

                Case enumDesuperheater.HRP_RefrigerantFlowRate, enumDesuperheater.HR_CondensingFlowRateInDesuperheater, enumDesuperheater.HR_ProcessStreamFlowRate
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit).Equals(Value) Then
                        marrDesuperheaterFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is MassFlow.Unit Then
                            marrDesuperheaterFieldsUnit.Item(Field) = (New MassFlow(0, CType(Value, MassFlow.Unit)))
                        End If
                    End If

                ' Association, refrigerant and stream name fields accept no unit, so Value is
                ' ignored for them.
                Case Else
                    ' No unit for the other fields
            End Select
        End Sub

        ''' <summary>
        ''' Records oil cooler unit choices under the same rule, and likewise needs the list to
        ''' exist already.
        ''' </summary>
        Private Sub SetUnitForOilcooler(Field As enumOilcooler, Value As AUnit)
            If Not marrOilcoolerFieldsUnit.ContainsKey(Field) Then
                Exit Sub
            End If

            Select Case Field
                Case enumOilcooler.MinimumTemperatureApproach, enumOilcooler.HR_LMTDInOilcooler
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit).Equals(Value) Then
                        marrOilcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is DeltaTemperature.Unit Then
                            marrOilcoolerFieldsUnit.Item(Field) = (New DeltaTemperature(0, CType(Value, DeltaTemperature.Unit)))
                        End If
                    End If

                Case enumOilcooler.HRP_OilInitialTemperature, enumOilcooler.HRP_OilReturnTemperature, enumOilcooler.HR_OilInletTemperature, enumOilcooler.HR_OilOutletTemperature,
                        enumOilcooler.HR_OilReturnTemperature, enumOilcooler.HR_ProcessStreamInletTemperature, enumOilcooler.HR_ProcessStreamOutletTemperature, enumOilcooler.HR_TmaxProcessStream
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit).Equals(Value) Then
                        marrOilcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is Temperature.Unit Then
                            marrOilcoolerFieldsUnit.Item(Field) = (New Temperature(0, CType(Value, Temperature.Unit)))
                        End If
                    End If

                Case enumOilcooler.HRP_EnergyAvailableCoolingOil, enumOilcooler.HR_HeatRecovered, enumOilcooler.HR_RemainingEnergyAvailableCoolingOil
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit).Equals(Value) Then
                        marrOilcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is HeatLoad.Unit Then
                            marrOilcoolerFieldsUnit.Item(Field) = (New HeatLoad(0, CType(Value, HeatLoad.Unit)))
                        End If
                    End If

                Case enumOilcooler.HR_ProcessStreamFlowRate
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit).Equals(Value) Then
                        marrOilcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is MassFlow.Unit Then
                            marrOilcoolerFieldsUnit.Item(Field) = (New MassFlow(0, CType(Value, MassFlow.Unit)))
                        End If
                    End If

                ' Oil flows are compared against the liquid volume flow default.
                Case enumOilcooler.HRP_OilFlowRate, enumOilcooler.HR_OilFlowRate
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitVolumeFlowLiquid.CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit).Equals(Value) Then
                        marrOilcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is VolumeFlowLiquid.Unit Then
                            ' The VolumeFlowLiquid constructor needs a density, so Density(0) is
                            ' supplied only to let a measure carry the unit; only its unit symbol
                            ' is read back later.
                            marrOilcoolerFieldsUnit.Item(Field) = (New VolumeFlowLiquid(0, New Density(0), CType(Value, VolumeFlowLiquid.Unit)))
                        End If
                    End If

                    ' No unit for string fields
                Case enumOilcooler.HR_StreamName

            End Select
        End Sub

        ''' <summary>
        ''' Records subcooler unit choices. Fields without a case, such as the percentage power
        ''' reduction, are left unchanged.
        ''' </summary>
        Private Sub SetUnitForSubcooler(Field As enumSubcooler, Value As AUnit)
            If Not marrSubcoolerFieldsUnit.ContainsKey(Field) Then
                Exit Sub
            End If

            Select Case Field
                Case enumSubcooler.MinimumTemperatureApproach, enumSubcooler.HR_LMTDInSubcooler
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit).Equals(Value) Then
                        marrSubcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is DeltaTemperature.Unit Then
                            marrSubcoolerFieldsUnit.Item(Field) = (New DeltaTemperature(0, CType(Value, DeltaTemperature.Unit)))
                        End If
                    End If

                Case enumSubcooler.AssumedFinalRefrigerantTemperature, enumSubcooler.HRP_RefrigerantInitialTemperature, enumSubcooler.HRP_TmaxProcessStream,
                        enumSubcooler.HR_RefrigerantInletTemperature, enumSubcooler.HR_RefrigerantOutletTemperature, enumSubcooler.HR_ProcessStreamInletTemperature,
                        enumSubcooler.HR_ProcessStreamOutletTemperature, enumSubcooler.HR_TmaxProcessStream
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit).Equals(Value) Then
                        marrSubcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is Temperature.Unit Then
                            marrSubcoolerFieldsUnit.Item(Field) = (New Temperature(0, CType(Value, Temperature.Unit)))
                        End If
                    End If

                Case enumSubcooler.HRP_EnergyAvailableSubcooling, enumSubcooler.HR_HeatRecovered
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit).Equals(Value) Then
                        marrSubcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is HeatLoad.Unit Then
                            marrSubcoolerFieldsUnit.Item(Field) = (New HeatLoad(0, CType(Value, HeatLoad.Unit)))
                        End If
                    End If

                ' Both power reduction fields are compared against the electric power default.
                Case enumSubcooler.HRP_CompressorPowerUsageReduction, enumSubcooler.HR_CompressorPowerUsageReductionKW
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit).Equals(Value) Then
                        marrSubcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is ElectricPower.Unit Then
                            marrSubcoolerFieldsUnit.Item(Field) = (New ElectricPower(0, CType(Value, ElectricPower.Unit)))
                        End If
                    End If

                Case enumSubcooler.HRP_RefrigerantFlowRateWithMaximumSubcooling, enumSubcooler.HR_RefrigerantFlowRate, enumSubcooler.HR_ProcessStreamFlowRate
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit).Equals(Value) Then
                        marrSubcoolerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is MassFlow.Unit Then
                            marrSubcoolerFieldsUnit.Item(Field) = (New MassFlow(0, CType(Value, MassFlow.Unit)))
                        End If
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Records supercharger unit choices under the same rule. Pressure and emission fields are
        ''' handled here as in the compressor setter.
        ''' </summary>
        Private Sub SetUnitForSupercharger(Field As enumSupercharger, Value As AUnit)
            If Not marrSuperchargerFieldsUnit.ContainsKey(Field) Then
                Exit Sub
            End If
            Select Case Field
                Case enumSupercharger.MinimumTemperatureApproach
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitDeltaTemperature.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit).Equals(Value) Then
                        marrSuperchargerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is DeltaTemperature.Unit Then
                            marrSuperchargerFieldsUnit.Item(Field) = (New DeltaTemperature(0, CType(Value, DeltaTemperature.Unit)))
                        End If
                    End If

                Case enumSupercharger.SaturatedTemperature, enumSupercharger.HR_SuperchargerDischargeTemperature, enumSupercharger.HR_CondensingTemperatureAtSuperchargerDischarge,
                        enumSupercharger.HR_ProcessStreamInletTemperature, enumSupercharger.HR_ProcessStreamOutletTemperature, enumSupercharger.HR_TmaxProcessStream
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit).Equals(Value) Then
                        marrSuperchargerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is Temperature.Unit Then
                            marrSuperchargerFieldsUnit.Item(Field) = (New Temperature(0, CType(Value, Temperature.Unit)))
                        End If
                    End If

                Case enumSupercharger.HRP_MaximumEnergyAvailable, enumSupercharger.HR_HeatRecovered
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit).Equals(Value) Then
                        marrSuperchargerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is HeatLoad.Unit Then
                            marrSuperchargerFieldsUnit.Item(Field) = (New HeatLoad(0, CType(Value, HeatLoad.Unit)))
                        End If
                    End If

                Case enumSupercharger.HR_SuperchargerPowerUsage, enumSupercharger.HR_MotorPowerUsage
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit).Equals(Value) Then
                        marrSuperchargerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is ElectricPower.Unit Then
                            marrSuperchargerFieldsUnit.Item(Field) = (New ElectricPower(0, CType(Value, ElectricPower.Unit)))
                        End If
                    End If

                Case enumSupercharger.HRP_MaximumRefrigerantFlowRate, enumSupercharger.HR_RefrigerantFlowRate, enumSupercharger.HR_ProcessStreamFlowRate
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitMassFlow.CurrentUnitSymbol, MassFlow.Unit.BaseUnit).Equals(Value) Then
                        marrSuperchargerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is MassFlow.Unit Then
                            marrSuperchargerFieldsUnit.Item(Field) = (New MassFlow(0, CType(Value, MassFlow.Unit)))
                        End If
                    End If

                Case enumSupercharger.HR_ElectricityCO2Emissions
                    ' The emission default is the fixed MassFlow.Unit.MetricTonPerYear. Passing
                    ' that unit clears the override even when the controller's mass flow default
                    ' is a different unit.
                    If MassFlow.Unit.MetricTonPerYear.Equals(Value) Then
                        marrSuperchargerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is MassFlow.Unit Then
                            marrSuperchargerFieldsUnit.Item(Field) = (New MassFlow(0, CType(Value, MassFlow.Unit)))
                        End If
                    End If

                Case enumSupercharger.SuperchargerDischargePressure, enumSupercharger.HR_SuperchargerDischargePressure
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitPressure.CurrentUnitSymbol, Pressure.Unit.Baseunit).Equals(Value) Then
                        marrSuperchargerFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is Pressure.Unit Then
                            marrSuperchargerFieldsUnit.Item(Field) = (New Pressure(0, CType(Value, Pressure.Unit)))
                        End If
                    End If

            End Select
        End Sub

        ''' <summary>
        ''' Records results summary unit choices. Unlike its getter, this setter requires the list
        ''' to exist and skips keys the list lacks, such as IsResultsValid.
        ''' </summary>
        Private Sub SetUnitForResultsSummary(Field As enumResultsSummary, Value As AUnit)
            If Not marrResultsSummaryFieldsUnit.ContainsKey(Field) Then
                Exit Sub
            End If

            Select Case Field
                ' Cooling load is compared against the controller's cooling load default, the same
                ' default used by the getter's Nothing branch.
                Case enumResultsSummary.CoolingLoad
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitCoolingLoad.CurrentUnitSymbol, CoolingLoad.Unit.BaseUnit).Equals(Value) Then
                        marrResultsSummaryFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is CoolingLoad.Unit Then
                            marrResultsSummaryFieldsUnit.Item(Field) = (New CoolingLoad(0, CType(Value, CoolingLoad.Unit)))
                        End If
                    End If

                Case enumResultsSummary.PowerUsageIncludingMotorEfficiency, enumResultsSummary.PowerUsageAtCompressorShaft
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitElectricPower.CurrentUnitSymbol, ElectricPower.Unit.BaseUnit).Equals(Value) Then
                        marrResultsSummaryFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is ElectricPower.Unit Then
                            marrResultsSummaryFieldsUnit.Item(Field) = (New ElectricPower(0, CType(Value, ElectricPower.Unit)))
                        End If
                    End If

                Case enumResultsSummary.MainCondenserLoad, enumResultsSummary.HeatRecovered, enumResultsSummary.RemainingEnergyAvailable, enumResultsSummary.RemainingEnergySuperheat, enumResultsSummary.RemainingEnergyOil
                    If UnitUtil.SymbolToUnit(mobjMainController.DefaultUnitHeatLoad.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit).Equals(Value) Then
                        marrResultsSummaryFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is HeatLoad.Unit Then
                            marrResultsSummaryFieldsUnit.Item(Field) = (New HeatLoad(0, CType(Value, HeatLoad.Unit)))
                        End If
                    End If

                Case enumResultsSummary.ElectricityCO2Emissions
                    ' Uses the same fixed default comparison as the other emission fields, so
                    ' passing metric tons per year restores default behaviour.
                    If MassFlow.Unit.MetricTonPerYear.Equals(Value) Then
                        marrResultsSummaryFieldsUnit.Item(Field) = Nothing
                    Else
                        If TypeOf Value Is MassFlow.Unit Then
                            marrResultsSummaryFieldsUnit.Item(Field) = (New MassFlow(0, CType(Value, MassFlow.Unit)))
                        End If
                    End If

            End Select
        End Sub

#End Region

    End Class
End Namespace
