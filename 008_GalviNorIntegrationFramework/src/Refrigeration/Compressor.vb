' Models one refrigeration compressor as serializable equipment: input fields with defaults, plus
' result-backed properties that all read and write one CompressorResults object held in
' mobjCompressorResults. The name-taking constructors set the defaults through
' InitializeCompressor, and the copy constructor copies inputs, linked names and results field by
' field. AreInputValid, Equals and GetHashCode then work over the same set of inputs. Result
' setters create the results object on their first write, and result getters fall back to
' Decimal.MaxValue while it is missing. The WithSaving and Remaining properties combine stored
' results with SavingPourcentageFract and the four linked equipment names. IsFieldVisible and
' GetDecimalPrecision decide which inputs a form shows and how many decimal places each one gets.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units.Pressure
Imports GalviNor.Units.Temperature
Imports GalviNor.Util
Namespace Refrigeration
    ''' <summary>
    ''' One refrigeration compressor. It holds user inputs with defaults and validation, plus
    ''' read-through views of its calculated CompressorResults. Result values and the WithSaving
    ''' variants use Decimal.MaxValue to mean "not available", so callers must test for it before
    ''' doing arithmetic.
    ''' </summary>
    <Serializable()> Public Class Compressor
        Inherits RefrigerationEquipment
#Region " Properties "
        ''' <summary>
        ''' When True, RefrigerationLoadReduction becomes visible and must be a valid number for
        ''' AreInputValid to pass.
        ''' </summary>
        Public Property IsCalculBasedOnBaseCase As Boolean
            Get
                ' AreInputValid, Equals and GetHashCode read the backing field directly, while
                ' IsFieldVisible goes through this property; both give the same value because the
                ' getter adds no logic.
                Return mboolIsCalculBasedOnBaseCase
            End Get
            Set(ByVal value As Boolean)
                ' Toggling the flag does not clear RefrigerationLoadReduction, so a reduction
                ' entered earlier stays stored and becomes required by AreInputValid again as soon
                ' as the flag returns to True.
                mboolIsCalculBasedOnBaseCase = value
            End Set
        End Property
        ''' <summary>
        ''' Screw types enable the oil outputs. Reciprocating switches the discharge temperature to
        ''' T2, hides the oil fields and drops the discharge temperature requirement.
        ''' </summary>
        Public Property CompressorType As Parser.CompressorType
            Get
                ' The field initializer and InitializeCompressor both default this to TwinScrew,
                ' so a freshly built compressor counts as a screw type and its oil outputs are
                ' live.
                Return menumCompressorType
            End Get
            Set(ByVal value As Parser.CompressorType)
                ' No recalculation happens here. CompressorDischargeTemperature, OilTemperature
                ' and EnergyAvailableInTheOil test the field on every read, so changing the type
                ' immediately changes which stored result they report.
                menumCompressorType = value
            End Set
        End Property
        ''' <summary>
        ''' The refrigerant is passed to RefrigerantProperties.Calculate by TSat_CompressorDischarge
        ''' and CondensingTemperatureAtCondenser on every call, so changing it changes those two
        ''' values at once without touching stored results.
        ''' </summary>
        Public Property Refrigerant As Physics.Refrigerants.Refrigerant
            Get
                Return menumRefrigerant
            End Get
            Set(ByVal value As Physics.Refrigerants.Refrigerant)
                menumRefrigerant = value
            End Set
        End Property
        ''' <summary>
        ''' The method decides whether MotorSize is shown; AreInputValid checks MotorSize whatever
        ''' the method.
        ''' </summary>
        Public Property CalculationMethod As Parser.CompressorEfficiencyCalculation
            Get
                ' Within this class only IsFieldVisible reads the method, to show or hide
                ' MotorSize; Equals compares it and the copy constructor carries it over.
                Return menumCompressorEfficiencyCalculation
            End Get
            Set(ByVal value As Parser.CompressorEfficiencyCalculation)
                menumCompressorEfficiencyCalculation = value
            End Set
        End Property
        ''' <summary>
        ''' Specific consumption input. InitializeCompressor seeds it with 77 in BhpPerTR, and until
        ''' that runs it holds no unit object, because the field has no initializer.
        ''' </summary>
        Public Property Eff_Load As Units.SpecificConsumptionRefrigeration
            Get
                Return mdblEff_Load
            End Get
            Set(ByVal value As Units.SpecificConsumptionRefrigeration)
                mdblEff_Load = value
            End Set
        End Property
        ''' <summary>
        ''' A plain Decimal whose field initializer gives 85. Unlike the unit-typed inputs, it
        ''' therefore has a usable default even on the copy-constructor path that skips
        ''' InitializeCompressor.
        ''' </summary>
        Public Property AverageLoad As Decimal
            Get
                Return mdblAver_Load
            End Get
            Set(ByVal value As Decimal)
                mdblAver_Load = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 4000 from both the field initializer and InitializeCompressor, and
        ''' GetDecimalPrecision gives it 0 decimal places.
        ''' </summary>
        Public Property OperatingHours As Decimal
            Get
                Return mdblOperatingHours
            End Get
            Set(ByVal value As Decimal)
                mdblOperatingHours = value
            End Set
        End Property
        ''' <summary>
        ''' Seeded as 28 psiG. The value is stored in whatever unit the caller supplies, and
        ''' conversion happens only where code asks Value for a specific unit.
        ''' </summary>
        Public Property SuctionPressure As Units.Pressure
            Get
                Return mdblSuctionPressure
            End Get
            Set(ByVal value As Units.Pressure)
                mdblSuctionPressure = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to a 0.5 Celsius difference and is compared in Equals with the plain
        ''' one-argument Equals, unlike the pressures.
        ''' </summary>
        Public Property EvaporatorSuperheat As Units.DeltaTemperature
            Get
                Return mdblEvaporatorSuperheat
            End Get
            Set(ByVal value As Units.DeltaTemperature)
                mdblEvaporatorSuperheat = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to a 2 psi drop. Equals compares it with the three-argument overload, the same
        ''' way it compares SuctionPressure, CondenserPressure and PaDischLosses.
        ''' </summary>
        Public Property PaSuctionLosses As Units.PressureDrop
            Get
                Return mdblPaSuctionLosses
            End Get
            Set(ByVal value As Units.PressureDrop)
                mdblPaSuctionLosses = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to a 0.5 Celsius difference, the same as EvaporatorSuperheat, and
        ''' GetDecimalPrecision gives it 1 decimal place.
        ''' </summary>
        Public Property HeatIngress As Units.DeltaTemperature
            Get
                Return mdblHeatIngress
            End Get
            Set(ByVal value As Units.DeltaTemperature)
                mdblHeatIngress = value
            End Set
        End Property
        ''' <summary>
        ''' Seeded as 125 psiG. CondensingTemperatureAtCondenser, CompressorDischargePressure and
        ''' TSat_CompressorDischarge all read it back with Value(psiG), so any Units.Pressure unit
        ''' is accepted here.
        ''' </summary>
        Public Property CondenserPressure As Units.Pressure
            Get
                Return mdblCondenserPressure
            End Get
            Set(ByVal value As Units.Pressure)
                mdblCondenserPressure = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 80 Celsius. This input is not what CompressorDischargeTemperature returns,
        ''' which comes from the results. AreInputValid requires it only for non-reciprocating
        ''' types.
        ''' </summary>
        Public Property DischargeTemperature As Units.Temperature
            Get
                Return mdblDischargeTemperature
            End Get
            Set(ByVal value As Units.Temperature)
                mdblDischargeTemperature = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 2 psi. CompressorDischargePressure adds it to the condenser pressure, and
        ''' TSat_CompressorDischarge adds it before the 14.7 conversion to absolute pressure.
        ''' </summary>
        Public Property PaDischLosses As Units.PressureDrop
            Get
                Return mdblPaDischLosses
            End Get
            Set(ByVal value As Units.PressureDrop)
                mdblPaDischLosses = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to a 2 Celsius difference and is validated by AreInputValid for every
        ''' compressor type.
        ''' </summary>
        Public Property CondenserSubcooling As Units.DeltaTemperature
            Get
                Return mdblCondenserSubcooling
            End Get
            Set(ByVal value As Units.DeltaTemperature)
                mdblCondenserSubcooling = value
            End Set
        End Property
        ''' <summary>
        ''' LiquidInjection hides OilReturnTemperature. This input enum is separate from the
        ''' calculated OilCoolingType value held in the results.
        ''' </summary>
        Public Property Oil_Cooling As Parser.OilcoolingType
            Get
                ' Defaults to Thermosiphon, so OilReturnTemperature is visible for the default
                ' screw compressor.
                Return menumOil_Cooling
            End Get
            Set(ByVal value As Parser.OilcoolingType)
                ' Within this class only IsFieldVisible acts on this value, to hide
                ' OilReturnTemperature under LiquidInjection; Equals and GetHashCode also include
                ' it.
                menumOil_Cooling = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 55 Celsius. AreInputValid still checks it when IsFieldVisible hides it, so a
        ''' hidden but invalid value still blocks validation.
        ''' </summary>
        Public Property OilReturnTemperature As Units.Temperature
            Get
                Return mdblOilReturnTemperature
            End Get
            Set(ByVal value As Units.Temperature)
                mdblOilReturnTemperature = value
            End Set
        End Property
        ''' <summary>
        ''' A plain Decimal with a default of 0. AreInputValid checks it together with the other
        ''' plain numbers through a single UtilModule.AreValidNumbers call.
        ''' </summary>
        Public Property HeatLoss As Decimal
            Get
                Return mdblHeatLoss
            End Get
            Set(ByVal value As Decimal)
                mdblHeatLoss = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as entered with a default of 94, and shown with 1 decimal place. Nothing in this
        ''' class divides it by 100.
        ''' </summary>
        Public Property MotorEff As Decimal
            Get
                Return mdblMotorEff
            End Get
            Set(ByVal value As Decimal)
                mdblMotorEff = value
            End Set
        End Property
        ''' <summary>
        ''' Seeded as 250 horsepower. AreInputValid checks it even when the calculation method hides
        ''' it, so it must stay a valid number.
        ''' </summary>
        Public Property MotorSize As Units.ElectricPower
            Get
                Return mdblMotorSize
            End Get
            Set(ByVal value As Units.ElectricPower)
                mdblMotorSize = value
            End Set
        End Property
        ''' <summary>
        ''' Seeded as 400 tons of refrigeration. Equals tests it twice, once as tons with a
        ''' tolerance of 10 and once with plain Equals, and both tests must pass.
        ''' </summary>
        Public Property CompressorCapacity As Units.CoolingLoad
            Get
                Return mdblCompressorCapacity
            End Get
            Set(ByVal value As Units.CoolingLoad)
                mdblCompressorCapacity = value
            End Set
        End Property
        ''' <summary>
        ''' Seeded as 0 tons, which is a valid number, so switching IsCalculBasedOnBaseCase on
        ''' without entering a value still passes AreInputValid.
        ''' </summary>
        Public Property RefrigerationLoadReduction As Units.CoolingLoad
            Get
                Return mdblRefrigerationLoadReduction
            End Get
            Set(ByVal value As Units.CoolingLoad)
                mdblRefrigerationLoadReduction = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to False. In this class it is only carried by the copy constructor and compared
        ''' by Equals and GetHashCode; no calculation here reads it.
        ''' </summary>
        Public Property AutoCalculateIsentropicEff As Boolean
            Get
                Return mboolAutoCalculateIsentropicEff
            End Get
            Set(ByVal value As Boolean)
                mboolAutoCalculateIsentropicEff = value
            End Set
        End Property
        ''' <summary>
        ''' Nothing is stored as an empty string, so an empty name always means no linked equipment.
        ''' GetHashCode calls GetHashCode on these four names and relies on them never being
        ''' Nothing.
        ''' </summary>
        Public Property SuperchargerName As String
            Get
                ' With both the field initializer and the setter supplying an empty string, this
                ' getter never returns Nothing.
                Return mstrSuperchargerName
            End Get
            Set(ByVal value As String)
                ' Clearing the link with Nothing or with an empty string leaves the same stored
                ' state, so Equals and GetHashCode treat the two the same.
                If value Is Nothing Then value = ""
                mstrSuperchargerName = value
            End Set
        End Property
        Public Property SubcoolerName As String
            Get
                Return mstrSubcoolerName
            End Get
            Set(ByVal value As String)
                ' Emptying this name makes SavingPourcentageFract read 0 without clearing the
                ' stored fraction, so setting the name again brings the old fraction back.
                If value Is Nothing Then value = ""
                mstrSubcoolerName = value
            End Set
        End Property
        Public Property DesuperheaterName As String
            Get
                Return mstrDesuperheaterName
            End Get
            Set(ByVal value As String)
                ' RemainingEnergySuperheat returns a value only while this name is empty, so
                ' linking any desuperheater name switches it to Decimal.MaxValue.
                If value Is Nothing Then value = ""
                mstrDesuperheaterName = value
            End Set
        End Property
        Public Property OilCoolerName As String
            Get
                Return mstrOilCoolerName
            End Get
            Set(ByVal value As String)
                ' RemainingEnergyOil returns a value only while this name is empty, so linking any
                ' oil cooler name switches it to Decimal.MaxValue.
                If value Is Nothing Then value = ""
                mstrOilCoolerName = value
            End Set
        End Property
        ''' <summary>
        ''' Results are kept out of XML; every result-backed property below reads through this
        ''' object. When it is Nothing, their getters return Decimal.MaxValue, or a unit wrapping
        ''' it, as the "not calculated" marker. Their setters create the object on first write.
        ''' </summary>
        <XmlIgnore()>
        Public Property CompressorResults As CompressorResults
            Get
                ' Returns the held reference itself, so a caller that changes this object's fields
                ' changes what every result-backed property of this compressor reports.
                Return mobjCompressorResults
            End Get
            Set(ByVal value As CompressorResults)
                ' Assigning Nothing sends every XmlIgnore result getter back to its
                ' Decimal.MaxValue fallback, and SavingPourcentageFract back to 0. Assigning an
                ' object makes this compressor read that exact instance.
                mobjCompressorResults = value
            End Set
        End Property
        ''' <summary>
        ''' Calculated value read from the results, distinct from the Oil_Cooling input above.
        ''' </summary>
        <XmlIgnore()>
        Public Property OilCoolingType As Decimal
            Get
                ' This calculated value is a Decimal, not the Parser.OilcoolingType enum, so its
                ' not-calculated marker is the same Decimal.MaxValue the other numeric results
                ' use.
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.OilCoolingType
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                ' This lazy-creation line appears in every result setter. The first write creates
                ' a new CompressorResults, and the fields not written yet hold whatever that new
                ' object starts with.
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.OilCoolingType = value
            End Set
        End Property
        ''' <summary>
        ''' This is the only result-backed property not marked XmlIgnore, so it is serialized, and
        ''' deserializing it runs the setter, which creates the results object. The getter reports 0
        ''' while SubcoolerName is empty, even when a fraction is stored. The setter stores the
        ''' value either way.
        ''' </summary>
        Public Property SavingPourcentageFract As Decimal
            Get
                ' The fraction is returned only when both a subcooler name is set and results
                ' exist. Missing results also give 0 here, not the Decimal.MaxValue that the other
                ' result getters use.
                If Not UtilModule.IsNullOrEmptyString(SubcoolerName) Then
                    If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.SavingPourcentageFract
                End If
                Return 0
            End Get
            Set(ByVal value As Decimal)
                ' Because this property is serialized, loading a saved compressor usually creates
                ' a results object here. TSat_CompressorDischarge, which needs only a non-Nothing
                ' results object, can then return a temperature before any new calculation.
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.SavingPourcentageFract = value
            End Set
        End Property
        ''' <summary>
        ''' Raw COP from the results. SystemCOPWithSaving divides this value by one minus the saving
        ''' fraction, instead of multiplying as the other WithSaving values do.
        ''' </summary>
        <XmlIgnore()>
        Public Property SystemCOP As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.SystemCOP
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.SystemCOP = value
            End Set
        End Property
        ''' <summary>
        ''' Raw power from the results. MotorPowerUsageWithSaving scales this value by one minus the
        ''' fraction and labels the product in kilowatts.
        ''' </summary>
        <XmlIgnore()>
        Public Property CompressorPower As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.CompressorPower
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.CompressorPower = value
            End Set
        End Property
        ''' <summary>
        ''' Not written to XML, so after loading it reports Decimal.MaxValue when no results object
        ''' exists, or otherwise whatever value the results object holds.
        ''' </summary>
        <XmlIgnore()>
        Public Property ElectricityCost As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.ElectricityCost
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.ElectricityCost = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property ElectricityCO2Emissions As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.ElectricityCO2Emissions
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.ElectricityCO2Emissions = value
            End Set
        End Property
        ''' <summary>
        ''' A unit-typed result. Its fallback wraps Decimal.MaxValue in a CoolingLoad built without
        ''' a unit argument, the same pattern EvaporatorPressure, Tsat_evaporator and T1_Gas use.
        ''' </summary>
        <XmlIgnore()>
        Public Property Cooling_Load As Units.CoolingLoad
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.Cooling_Load
                Return New Units.CoolingLoad(Decimal.MaxValue)
            End Get
            Set(ByVal value As Units.CoolingLoad)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.Cooling_Load = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property CondensersLoad As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.CondensersLoad
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.CondensersLoad = value
            End Set
        End Property
        ''' <summary>
        ''' The raw oil energy, which may be negative. EnergyAvailableInTheOil clamps it at 0 for
        ''' screw types, while EnergyAvailableFromOilWithSaving scales it without clamping.
        ''' </summary>
        <XmlIgnore()>
        Public Property EnergyAvailableFromOil As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.EnergyAvailableFromOil
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.EnergyAvailableFromOil = value
            End Set
        End Property
        ''' <summary>
        ''' Feeds EnergyAvailableSuperheatWithSaving, and through it RemainingEnergySuperheat, so an
        ''' invalid value here also makes both of those report Decimal.MaxValue.
        ''' </summary>
        <XmlIgnore()>
        Public Property EnergyAvailableFromRefrigerant As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.EnergyAvailableFromRefrigerant
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.EnergyAvailableFromRefrigerant = value
            End Set
        End Property
        ''' <summary>
        ''' Scaled by RefrigerantFlowRateWithSaving, which labels the product KiloPerSecond.
        ''' </summary>
        <XmlIgnore()>
        Public Property M_refri As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.M_refri
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.M_refri = value
            End Set
        End Property
        ''' <summary>
        ''' Scaled by EnergyAvailableCondensationWithSaving, which returns a bare Decimal with no
        ''' unit attached.
        ''' </summary>
        <XmlIgnore()>
        Public Property EnergyCondensingTemperature As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.EnergyCondensingTemperature
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.EnergyCondensingTemperature = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property P1_RC As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.P1_RC
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.P1_RC = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property P2_RC As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.P2_RC
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.P2_RC = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property H3_RC As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.H3_RC
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.H3_RC = value
            End Set
        End Property
        ''' <summary>
        ''' For reciprocating compressors, CompressorDischargeTemperature returns this stored value
        ''' labelled as Celsius.
        ''' </summary>
        <XmlIgnore()>
        Public Property T2 As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.T2
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.T2 = value
            End Set
        End Property
        ''' <summary>
        ''' Read by CompressorDischargeTemperature for every non-reciprocating type and by
        ''' OilTemperature for screw types, so one stored value backs both outputs.
        ''' </summary>
        <XmlIgnore()>
        Public Property Aver_dish_temp As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.Aver_dish_temp
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.Aver_dish_temp = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property MaxTemperatureRefrigerant As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.MaxTemperatureRefrigerant
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.MaxTemperatureRefrigerant = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property MaxTemperatureOil As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.MaxTemperatureOil
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.MaxTemperatureOil = value
            End Set
        End Property
        ''' <summary>
        ''' The base for CompressorPowerUsageWithSaving, which labels its scaled value in kilowatts.
        ''' </summary>
        <XmlIgnore()>
        Public Property CompressorPowerUsage As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.CompressorPowerUsage
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.CompressorPowerUsage = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property CondensingTemperature As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.CondensingTemperature
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.CondensingTemperature = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property StreamFlowRate As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.StreamFlowRate
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.StreamFlowRate = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property MinSpecificConsumption As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.MinSpecificConsumption
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.MinSpecificConsumption = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as a fraction and read as a percentage, so a stored 0.72 reads back as 72. The
        ''' setter stores its argument as given, with no division by 100.
        ''' </summary>
        <XmlIgnore()>
        Public Property IsentropicEfficiency As Decimal
            Get
                ' A value read here must be divided by 100 before it is written back if the stored
                ' fraction is to stay the same. For example, a reading of 72 must be written as
                ' 0.72.
                If mobjCompressorResults IsNot Nothing Then
                    ' A stored value that fails the validity check is not scaled and falls through
                    ' to the Decimal.MaxValue return below.
                    If UtilModule.IsValidNumber(mobjCompressorResults.IsentropicEfficiency) Then Return mobjCompressorResults.IsentropicEfficiency * 100
                End If
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.IsentropicEfficiency = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property H2_Screw As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.H2_Screw
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.H2_Screw = value
            End Set
        End Property

        <XmlIgnore()>
        Public Property H2_Losses As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.H2_Losses
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.H2_Losses = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property MassFlowSubcoolerBeforeSubcooling As Decimal 'massflow after condenser in second stage before subcooling
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.MassFlowSubcoolerBeforeSubcooling
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.MassFlowSubcoolerBeforeSubcooling = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property MassFlowSubcoolerAfterSubcooling As Decimal 'masflow after condenser in second stage after subcooling
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.MassFlowSubcoolerAfterSubcooling
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.MassFlowSubcoolerAfterSubcooling = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property H_EvaporatorGas As Decimal 'enthalpy at the evaporator outlet (gas at suction press and temp)
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.H_EvaporatorGas
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.H_EvaporatorGas = value
            End Set
        End Property

        <XmlIgnore()>
        Public Property H_EvaporatorSatGas As Decimal 'enthalpy at the evaporator outlet (saturated gas at suc press)
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.H_EvaporatorSatGas
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.H_EvaporatorSatGas = value
            End Set
        End Property

        <XmlIgnore()>
        Public Property H_EvaporatorLiquid As Decimal 'enthalpy at the evaporator inlet (liquid at cond press and tsat[suc temp])
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.H_EvaporatorLiquid
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.H_EvaporatorLiquid = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property FlashGasBeforeSubcooling As Decimal 'flash gas in evaporator before subcooling
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.FlashGasBeforeSubcooling
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.FlashGasBeforeSubcooling = value
            End Set
        End Property

        <XmlIgnore()>
        Public Property FlashGasAfterSubcooling As Decimal 'flash gas  in evaporator after subcooling
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.FlashGasAfterSubcooling
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.FlashGasAfterSubcooling = value
            End Set
        End Property

        <XmlIgnore()>
        Public Property M_Oil As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.M_Oil
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.M_Oil = value
            End Set
        End Property
        ''' <summary>
        ''' A unit-typed result. When results are missing, its fallback is a Pressure built from
        ''' Decimal.MaxValue alone, with no unit argument.
        ''' </summary>
        <XmlIgnore()>
        Public Property EvaporatorPressure As Units.Pressure
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.EvaporatorPressure
                Return New Units.Pressure(Decimal.MaxValue)
            End Get
            Set(ByVal value As Units.Pressure)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.EvaporatorPressure = value
            End Set
        End Property

        <XmlIgnore()>
        Public Property Tsat_evaporator As Units.Temperature
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.Tsat_evaporator
                Return New Units.Temperature(Decimal.MaxValue)
            End Get
            Set(ByVal value As Units.Temperature)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.Tsat_evaporator = value
            End Set
        End Property
        ''' <summary>
        ''' Scaled by EnergyTotalAvailableRefrigerantWithSaving, the one WithSaving value that
        ''' validates its two inputs with a single UtilModule.AreValidNumbers call.
        ''' </summary>
        <XmlIgnore()>
        Public Property EnergyTotalAvailableRefrigerant As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.EnergyTotalAvailableRefrigerant
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.EnergyTotalAvailableRefrigerant = value
            End Set
        End Property
        <XmlIgnore()>
        Public Property H2S As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.H2S
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.H2S = value
            End Set
        End Property

        <XmlIgnore()>
        Public Property T1_Gas As Units.Temperature
            Get
                If mobjCompressorResults IsNot Nothing Then Return mobjCompressorResults.T1_Gas
                Return New Units.Temperature(Decimal.MaxValue)
            End Get
            Set(ByVal value As Units.Temperature)
                If mobjCompressorResults Is Nothing Then mobjCompressorResults = New CompressorResults()
                mobjCompressorResults.T1_Gas = value
            End Set
        End Property

        ''' <summary>
        ''' Reciprocating compressors report T2; every other type reports Aver_dish_temp. Both are
        ''' taken as Celsius.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property CompressorDischargeTemperature As Units.Temperature
            Get
                ' The stored result is wrapped with no validity check, so a Decimal.MaxValue held
                ' inside the results comes back labelled as Celsius, not as the unit-less fallback
                ' below.
                If mobjCompressorResults IsNot Nothing Then
                    If menumCompressorType = Parser.CompressorType.Reciprocating Then
                        Return New Units.Temperature(mobjCompressorResults.T2, Units.Temperature.Unit.Celsius)
                    Else
                        Return New Units.Temperature(mobjCompressorResults.Aver_dish_temp, Units.Temperature.Unit.Celsius)
                    End If
                End If
                Return New Units.Temperature(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Only screw compressors have an oil temperature, and it is the same Aver_dish_temp used
        ''' for their discharge temperature. Every other type gets Decimal.MaxValue.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property OilTemperature As Units.Temperature
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' Reciprocating compressors, and any type other than the two screw kinds, skip
                    ' this test and reach the Decimal.MaxValue return even when results exist.
                    If menumCompressorType = Parser.CompressorType.SingleScrew Or menumCompressorType = Parser.CompressorType.TwinScrew Then
                        Return New Units.Temperature(mobjCompressorResults.Aver_dish_temp, Units.Temperature.Unit.Celsius)
                    End If
                End If
                Return New Units.Temperature(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' For screw types a negative oil energy is clamped to 0, so the result is never negative
        ''' for them. Other types get Decimal.MaxValue rather than 0, which keeps "not applicable"
        ''' apart from "nothing to recover".
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailableInTheOil As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then
                    If menumCompressorType = Parser.CompressorType.SingleScrew Or menumCompressorType = Parser.CompressorType.TwinScrew Then
                        ' Zero also takes the Return 0 path. For example, a stored -5 returns 0,
                        ' while a stored 12 returns 12.
                        If mobjCompressorResults.EnergyAvailableFromOil > 0 Then Return mobjCompressorResults.EnergyAvailableFromOil
                        Return 0
                    End If
                End If
                Return Decimal.MaxValue
            End Get
        End Property

        ''' <summary>
        ''' Power after the subcooler saving, in kW: CompressorPowerUsage × (1 − fraction). For
        ''' example, 200 kW with a fraction of 0.15 gives 170 kW. The fraction is read straight from
        ''' the results object, so SubcoolerName is not checked here and any stored fraction is
        ''' applied. Returns Decimal.MaxValue when there are no results or either number is invalid.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property CompressorPowerUsageWithSaving As Units.ElectricPower
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' Multiplying by (1 − fraction) keeps only the share not saved, so a fraction
                    ' of 0 returns the usage unchanged and 0.5 halves it.
                    If UtilModule.IsValidNumber(mobjCompressorResults.CompressorPowerUsage) And UtilModule.IsValidNumber(mobjCompressorResults.SavingPourcentageFract) Then Return New Units.ElectricPower(mobjCompressorResults.CompressorPowerUsage * (Decimal.One - mobjCompressorResults.SavingPourcentageFract), Units.ElectricPower.Unit.KiloWatt)
                End If
                Return New Units.ElectricPower(Decimal.MaxValue)
            End Get
        End Property
        ''' <summary>
        ''' Same reduction as CompressorPowerUsageWithSaving, but applied to CompressorPower.
        ''' SubcoolerName is not checked here either.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property MotorPowerUsageWithSaving As Units.ElectricPower
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' For example, a CompressorPower of 100 with a fraction of 0.1 gives 90. The
                    ' product is labelled KiloWatt, so the raw result is taken to be in kilowatts.
                    If UtilModule.IsValidNumber(mobjCompressorResults.CompressorPower) And UtilModule.IsValidNumber(mobjCompressorResults.SavingPourcentageFract) Then Return New Units.ElectricPower(mobjCompressorResults.CompressorPower * (Decimal.One - mobjCompressorResults.SavingPourcentageFract), Units.ElectricPower.Unit.KiloWatt)
                End If
                Return New Units.ElectricPower(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Superheat heat after saving, in kW: EnergyAvailableFromRefrigerant × (1 − fraction). For
        ''' example, 50 kW at 0.2 gives 40 kW.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailableSuperheatWithSaving As Units.HeatLoad
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' The fraction is only validated as a number, not range-checked, so whatever
                    ' value is stored passes straight into the (1 − fraction) factor.
                    If UtilModule.IsValidNumber(mobjCompressorResults.EnergyAvailableFromRefrigerant) And UtilModule.IsValidNumber(mobjCompressorResults.SavingPourcentageFract) Then Return New Units.HeatLoad(mobjCompressorResults.EnergyAvailableFromRefrigerant * (Decimal.One - mobjCompressorResults.SavingPourcentageFract), Units.HeatLoad.Unit.KiloWatt)
                End If
                Return New Units.HeatLoad(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Total refrigerant heat after saving, in kW. Both numbers must be valid, otherwise the
        ''' result is Decimal.MaxValue.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyTotalAvailableRefrigerantWithSaving As Units.HeatLoad
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' For example, a stored total of 300 kW with a fraction of 0.1 gives 270 kW,
                    ' labelled KiloWatt as a HeatLoad.
                    If UtilModule.AreValidNumbers(mobjCompressorResults.EnergyTotalAvailableRefrigerant, mobjCompressorResults.SavingPourcentageFract) Then Return New Units.HeatLoad(mobjCompressorResults.EnergyTotalAvailableRefrigerant * (Decimal.One - mobjCompressorResults.SavingPourcentageFract), Units.HeatLoad.Unit.KiloWatt)
                End If
                Return New Units.HeatLoad(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Returns a plain Decimal with no unit wrapper, unlike the other WithSaving values. The
        ''' same (1 − fraction) factor applies.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailableCondensationWithSaving As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' For example, 120 with a fraction of 0.5 returns 60. Callers get no unit
                    ' object here and must supply the unit themselves.
                    If UtilModule.IsValidNumber(mobjCompressorResults.EnergyCondensingTemperature) And UtilModule.IsValidNumber(mobjCompressorResults.SavingPourcentageFract) Then Return mobjCompressorResults.EnergyCondensingTemperature * (Decimal.One - mobjCompressorResults.SavingPourcentageFract)
                End If
                Return Decimal.MaxValue
            End Get
        End Property

        ''' <summary>
        ''' Oil heat after saving, in kW. This does not apply the zero clamp used by
        ''' EnergyAvailableInTheOil, so a negative stored value stays negative here.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailableFromOilWithSaving As Units.HeatLoad
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' For example, a stored -10 with a fraction of 0.2 gives -8 here, while
                    ' EnergyAvailableInTheOil reports 0 for the same screw compressor.
                    If UtilModule.IsValidNumber(mobjCompressorResults.EnergyAvailableFromOil) And UtilModule.IsValidNumber(mobjCompressorResults.SavingPourcentageFract) Then Return New Units.HeatLoad(mobjCompressorResults.EnergyAvailableFromOil * (Decimal.One - mobjCompressorResults.SavingPourcentageFract), Units.HeatLoad.Unit.KiloWatt)
                End If
                Return New Units.HeatLoad(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Refrigerant mass flow after saving, in kg/s. For example, 1.2 kg/s at a fraction of 0.25
        ''' gives 0.9 kg/s.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property RefrigerantFlowRateWithSaving As Units.MassFlow
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' The product is labelled KiloPerSecond, so the stored raw flow is taken to be
                    ' in kg/s.
                    If UtilModule.IsValidNumber(mobjCompressorResults.M_refri) And UtilModule.IsValidNumber(mobjCompressorResults.SavingPourcentageFract) Then Return New Units.MassFlow(mobjCompressorResults.M_refri * (Decimal.One - mobjCompressorResults.SavingPourcentageFract), Units.MassFlow.Unit.KiloPerSecond)
                End If
                Return New Units.MassFlow(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Saturation temperature at the compressor outlet. The discharge-line drop in psi, plus
        ''' the condenser gauge pressure, plus 14.7 gives absolute pressure; with the defaults that
        ''' is 2 + 125 + 14.7 = 141.7. Only inputs are used, yet the value stays Decimal.MaxValue
        ''' until a results object exists.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property TSat_CompressorDischarge As Units.Temperature
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' Each input is converted before the sum, the drop to psi and the condenser
                    ' pressure to psiG, so values entered in other units give the same total. The
                    ' lookup result is labelled Celsius.
                    If Units.UnitUtil.IsValidNumber(mdblPaDischLosses) And Units.UnitUtil.IsValidNumber(mdblCondenserPressure) Then Return New Units.Temperature(RefrigerantProperties.Calculate(menumRefrigerant, Physics.Refrigerants.Gas.KnownProperties.Pressure, mdblPaDischLosses.Value(Units.Pressure.Unit.psi) + mdblCondenserPressure.Value(Units.Pressure.Unit.psiG) + 14.7D, 0, Physics.Refrigerants.Gas.ThermoDynamicProperty.Temperature), Units.Temperature.Unit.Celsius)
                End If
                Return New Units.Temperature(Decimal.MaxValue)

            End Get
        End Property

        ''' <summary>
        ''' For the same cooling, COP rises as power falls, so the fraction divides here instead of
        ''' multiplying. A COP of 3.0 with a fraction of 0.25 gives 3.0 / 0.75 = 4.0. The
        ''' denominator check stops a fraction of exactly 1 from dividing by zero; that case returns
        ''' Decimal.MaxValue.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property SystemCOPWithSaving As Decimal
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' The COP check reads through the CompressorResults property, which returns
                    ' the same object as mobjCompressorResults, so both checks test one results
                    ' instance.
                    If UtilModule.IsValidNumber(mobjCompressorResults.SavingPourcentageFract) And UtilModule.IsValidNumber(CompressorResults.SystemCOP) Then
                        ' For example, a fraction of 0.5 gives 3.0 / 0.5 = 6.0. A fraction of 1
                        ' leaves a zero denominator, and that case falls through to
                        ' Decimal.MaxValue.
                        If UtilModule.IsValidDenominator(Decimal.One - mobjCompressorResults.SavingPourcentageFract) Then
                            Return mobjCompressorResults.SystemCOP / (Decimal.One - mobjCompressorResults.SavingPourcentageFract)
                        End If
                    End If
                End If
                Return Decimal.MaxValue
            End Get
        End Property

        ''' <summary>
        ''' Superheat energy counts as remaining only while no desuperheater is linked. Once
        ''' DesuperheaterName is set, this returns Decimal.MaxValue, not 0.
        ''' </summary>
        Public ReadOnly Property RemainingEnergySuperheat As Units.HeatLoad
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' This returns the WithSaving value, so the result can still be
                    ' Decimal.MaxValue when the stored numbers are invalid, not only when a
                    ' desuperheater is linked.
                    If UtilModule.IsNullOrEmptyString(mstrDesuperheaterName) Then
                        Return EnergyAvailableSuperheatWithSaving
                    End If
                End If
                Return New Units.HeatLoad(Decimal.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Oil energy counts as remaining only while OilCoolerName is empty. Otherwise this returns
        ''' Decimal.MaxValue.
        ''' </summary>
        Public ReadOnly Property RemainingEnergyOil As Units.HeatLoad
            Get
                If mobjCompressorResults IsNot Nothing Then
                    ' This reuses EnergyAvailableFromOilWithSaving, so the compressor type is not
                    ' checked here and a negative oil energy stays negative instead of being
                    ' clamped.
                    If UtilModule.IsNullOrEmptyString(mstrOilCoolerName) Then
                        Return EnergyAvailableFromOilWithSaving
                    End If
                End If
                Return New Units.HeatLoad(Decimal.MaxValue)
            End Get
        End Property


#End Region
#Region " Member variables "
        ''' <summary>
        ''' Field initializers cover only enums, numbers and names. Unit-typed fields are Nothing
        ''' until InitializeCompressor runs.
        ''' </summary>
        Private mboolIsCalculBasedOnBaseCase As Boolean = False
        ''' <summary>
        ''' Enum defaults here match what InitializeCompressor assigns, so a compressor copied from
        ''' Nothing still gets TwinScrew, R22, IsentropicEfficiency and Thermosiphon.
        ''' </summary>
        Private menumCompressorType As Parser.CompressorType = Parser.CompressorType.TwinScrew
        Private menumRefrigerant As Physics.Refrigerants.Refrigerant = Physics.Refrigerants.Refrigerant.R22 'not possible to set a null Value
        Private menumCompressorEfficiencyCalculation As Parser.CompressorEfficiencyCalculation = Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
        Private mdblEff_Load As Units.SpecificConsumptionRefrigeration
        ''' <summary>
        ''' These numeric defaults (85, 4000, and later 0 and 94) are repeated in
        ''' InitializeCompressor, so changing a default means changing both places.
        ''' </summary>
        Private mdblAver_Load As Decimal = 85
        Private mdblOperatingHours As Decimal = 4000
        Private mdblSuctionPressure As Units.Pressure
        Private mdblEvaporatorSuperheat As Units.DeltaTemperature
        Private mdblPaSuctionLosses As Units.PressureDrop
        Private mdblHeatIngress As Units.DeltaTemperature
        Private mdblCondenserPressure As Units.Pressure
        Private mdblDischargeTemperature As Units.Temperature
        Private mdblPaDischLosses As Units.PressureDrop
        Private mdblCondenserSubcooling As Units.DeltaTemperature
        Private menumOil_Cooling As Parser.OilcoolingType = Parser.OilcoolingType.Thermosiphon
        Private mdblOilReturnTemperature As Units.Temperature
        Private mdblHeatLoss As Decimal = 0
        Private mdblMotorEff As Decimal = 94
        Private mdblCompressorCapacity As Units.CoolingLoad
        Private mdblRefrigerationLoadReduction As Units.CoolingLoad
        Private mdblMotorSize As Units.ElectricPower
        Private mboolAutoCalculateIsentropicEff As Boolean
        ''' <summary>
        ''' Empty-string initializers, together with the name setters, keep all four name fields
        ''' non-Nothing on every constructor path, including the copy constructor's Nothing exit.
        ''' </summary>
        Private mstrSuperchargerName As String = ""
        Private mstrSubcoolerName As String = ""
        Private mstrDesuperheaterName As String = ""
        Private mstrOilCoolerName As String = ""
        ''' <summary>
        ''' Starts as Nothing, so a new compressor reports the Decimal.MaxValue marker from its
        ''' XmlIgnore result getters until a result is set or a results object is assigned.
        ''' </summary>
        Private mobjCompressorResults As CompressorResults = Nothing
#End Region
#Region " Constructors "
        ''' <summary>
        ''' Chains to New(""), which already sets the equipment type and defaults. Repeating those
        ''' calls leaves the same state.
        ''' </summary>
        Public Sub New()
            ' Chaining with an empty string gives the base Name an empty value before the type and
            ' the defaults are applied.
            MyClass.New("")
            EquipmentType = BaseEquipmentType.COMPRESSORREFRIGERATION
            InitializeCompressor()
        End Sub

        Public Sub New(
         ByVal Name As String
        )
            ' Name is set through the base class before InitializeCompressor, which leaves Name
            ' alone.
            MyBase.Name = Name
            EquipmentType = BaseEquipmentType.COMPRESSORREFRIGERATION
            ' Runs last, so the unit-typed inputs get their only defaults and the value fields are
            ' set again to the same numbers as their initializers.
            InitializeCompressor()
        End Sub


        ''' <summary>
        ''' MyBase.New runs before the Nothing check. When Nothing is passed, only the field
        ''' initializers apply and InitializeCompressor is not called, so the unit-typed fields stay
        ''' Nothing.
        ''' </summary>
        Public Sub New(
         ByVal obj As Compressor, Optional ByVal CopyReferences As Boolean = True
        )
            ' The base copy constructor receives obj even when it is Nothing. When obj is present,
            ' the lines below then set Name and EquipmentType again from obj.
            MyBase.New(obj)
            If obj Is Nothing Then Exit Sub
            MyBase.Name = obj.Name
            EquipmentType = obj.EquipmentType
            ' Some values are read through obj's public properties and others through its private
            ' fields. For these inputs both give the same value, because the getters simply return
            ' the fields.
            mboolIsCalculBasedOnBaseCase = obj.IsCalculBasedOnBaseCase
            menumCompressorType = obj.menumCompressorType
            menumRefrigerant = obj.menumRefrigerant
            menumCompressorEfficiencyCalculation = obj.CalculationMethod
            mdblEff_Load = New Units.SpecificConsumptionRefrigeration(obj.mdblEff_Load)
            mdblAver_Load = obj.mdblAver_Load
            mdblOperatingHours = obj.mdblOperatingHours
            mdblSuctionPressure = New Units.Pressure(obj.mdblSuctionPressure)
            mdblEvaporatorSuperheat = New Units.DeltaTemperature(obj.mdblEvaporatorSuperheat)
            mdblPaSuctionLosses = New Units.PressureDrop(obj.mdblPaSuctionLosses)
            mdblHeatIngress = New Units.DeltaTemperature(obj.mdblHeatIngress)
            mdblCondenserPressure = New Units.Pressure(obj.mdblCondenserPressure)
            mdblDischargeTemperature = New Units.Temperature(obj.mdblDischargeTemperature)
            mdblPaDischLosses = New Units.PressureDrop(obj.mdblPaDischLosses)
            mdblCondenserSubcooling = New Units.DeltaTemperature(obj.mdblCondenserSubcooling)
            menumOil_Cooling = obj.menumOil_Cooling
            mdblOilReturnTemperature = New Units.Temperature(obj.mdblOilReturnTemperature)
            mdblHeatLoss = obj.mdblHeatLoss
            mdblMotorEff = obj.mdblMotorEff
            mdblCompressorCapacity = New Units.CoolingLoad(obj.mdblCompressorCapacity)
            ' RefrigerationLoadReduction is taken through the property and copied with Clone,
            ' while the other unit inputs go through their unit type's constructor.
            mdblRefrigerationLoadReduction = obj.RefrigerationLoadReduction.Clone()
            mdblMotorSize = New Units.ElectricPower(obj.mdblMotorSize)
            mboolAutoCalculateIsentropicEff = obj.AutoCalculateIsentropicEff
            ' With CopyReferences False, the four linked names keep their empty defaults. The
            ' copy's SavingPourcentageFract then reads 0, and its RemainingEnergySuperheat and
            ' RemainingEnergyOil become available.
            If CopyReferences Then
                mstrSuperchargerName = obj.mstrSuperchargerName
                mstrSubcoolerName = obj.mstrSubcoolerName
                mstrDesuperheaterName = obj.mstrDesuperheaterName
                mstrOilCoolerName = obj.mstrOilCoolerName
            End If
            ' Unlike the four names, results are always copied from obj, whether or not
            ' CopyReferences is set, so the copy keeps obj's calculated values.
            mobjCompressorResults = New CompressorResults(obj.CompressorResults)
        End Sub

        ''' <summary>
        ''' CType throws InvalidCastException for equipment that is not a Compressor. Nothing passes
        ''' through and takes the early exit in the copy constructor.
        ''' </summary>
        Public Sub New(
         ByVal Equipment As BaseEquipment
        )
            ' The cast happens before the copy constructor runs, so for a non-Compressor the
            ' exception is thrown before any field of the new object is set.
            Me.New(CType(Equipment, Compressor), True)
        End Sub
#End Region

        ''' <summary>
        ''' Resets every input to its default. The unit-typed fields get their only defaults here:
        ''' pressures in psiG, line drops in psi, temperatures in Celsius, capacity in tons of
        ''' refrigeration, and motor size in horsepower. Any constructor path that skips this call
        ''' leaves those fields Nothing.
        ''' </summary>
        Private Sub InitializeCompressor()
            ' Only inputs and names are reset. CompressorResults and base-class state are left
            ' alone, so calling this on a calculated compressor keeps its old results.
            mboolIsCalculBasedOnBaseCase = False
            menumCompressorType = Parser.CompressorType.TwinScrew
            menumRefrigerant = Physics.Refrigerants.Refrigerant.R22
            menumCompressorEfficiencyCalculation = Parser.CompressorEfficiencyCalculation.IsentropicEfficiency
            mdblEff_Load = New Units.SpecificConsumptionRefrigeration(77, Units.SpecificConsumptionRefrigeration.Unit.BhpPerTR)
            mdblAver_Load = 85
            mdblOperatingHours = 4000
            ' Pressures are seeded as gauge values. CompressorDischargePressure and both
            ' saturation lookups read them back in psiG and add 14.7 only where an absolute
            ' pressure is needed.
            mdblSuctionPressure = New Units.Pressure(28, Units.Pressure.Unit.psiG)
            mdblEvaporatorSuperheat = New Units.DeltaTemperature(0.5D, Units.DeltaTemperature.Unit.Celsius)
            mdblPaSuctionLosses = New Units.PressureDrop(2, Units.PressureDrop.Unit.psi)
            mdblHeatIngress = New Units.DeltaTemperature(0.5D, Units.DeltaTemperature.Unit.Celsius)
            mdblCondenserPressure = New Units.Pressure(125, Units.Pressure.Unit.psiG)
            mdblDischargeTemperature = New Units.Temperature(80, Units.Temperature.Unit.Celsius)
            mdblPaDischLosses = New Units.PressureDrop(2, Units.PressureDrop.Unit.psi)
            mdblCondenserSubcooling = New Units.DeltaTemperature(2, Units.DeltaTemperature.Unit.Celsius)
            menumOil_Cooling = Parser.OilcoolingType.Thermosiphon
            mdblOilReturnTemperature = New Units.Temperature(55, Units.Temperature.Unit.Celsius)
            mdblHeatLoss = 0
            mdblMotorEff = 94
            mdblCompressorCapacity = New Units.CoolingLoad(400, Units.CoolingLoad.Unit.TonRefrigeration)
            ' Starts at a valid 0, so enabling base-case calculation does not by itself make
            ' AreInputValid fail.
            mdblRefrigerationLoadReduction = New Units.CoolingLoad(0, Units.CoolingLoad.Unit.TonRefrigeration)
            mdblMotorSize = New Units.ElectricPower(250, Units.ElectricPower.Unit.HorsePower)
            ' Resetting the names unlinks any supercharger, subcooler, desuperheater or oil
            ' cooler. SavingPourcentageFract then reads 0, and both Remaining properties can
            ' return values again.
            mstrSuperchargerName = ""
            mstrSubcoolerName = ""
            mstrDesuperheaterName = ""
            mstrOilCoolerName = ""
            mboolAutoCalculateIsentropicEff = False
        End Sub

        ''' <summary>
        ''' Converts gauge to absolute by adding 14.7 psi before the property lookup, so the default
        ''' 125 psiG becomes 139.7. Unlike TSat_CompressorDischarge, this ignores the discharge-line
        ''' drop and does not need results.
        ''' </summary>
        Public Function CondensingTemperatureAtCondenser() As Units.Temperature
            ' Only the condenser pressure is validated here. The refrigerant is an enum and so
            ' always has a value for the lookup.
            If Units.UnitUtil.IsValidNumber(mdblCondenserPressure) Then Return New Units.Temperature(RefrigerantProperties.Calculate(menumRefrigerant, Physics.Refrigerants.Gas.KnownProperties.Pressure, mdblCondenserPressure.Value(Units.Pressure.Unit.psiG) + 14.7D, 0, Physics.Refrigerants.Gas.ThermoDynamicProperty.Temperature), Units.Temperature.Unit.Celsius)
            ' The fallback is a Temperature wrapping Decimal.MaxValue with no unit argument, the
            ' same not-available marker the result getters use.
            Return New Units.Temperature(Decimal.MaxValue)
        End Function

        ''' <summary>
        ''' Both terms are relative to atmosphere, so no 14.7 is added and the result stays in psiG.
        ''' The defaults give 125 + 2 = 127 psiG.
        ''' </summary>
        Public Function CompressorDischargePressure() As Units.Pressure
            ' For example, 130 psiG with a 3 psi drop gives 133 psiG. Both inputs must be valid,
            ' or the unit-less Decimal.MaxValue pressure is returned.
            If Units.UnitUtil.IsValidNumber(mdblCondenserPressure) And Units.UnitUtil.IsValidNumber(mdblPaDischLosses) Then Return New Units.Pressure(mdblCondenserPressure.Value(Units.Pressure.Unit.psiG) + mdblPaDischLosses.Value(Units.Pressure.Unit.psi), Units.Pressure.Unit.psiG)
            Return New Units.Pressure(Decimal.MaxValue)
        End Function

        ''' <summary>
        ''' Compares inputs only; CompressorResults is not part of equality. Pressures, pressure
        ''' drops and motor size use the Equals overload with two extra arguments, and the other
        ''' unit values use plain Equals.
        ''' </summary>
        Public Overrides Function Equals(
         ByVal other As Object
        ) As Boolean
            ' Anything that is not a Compressor, including Nothing, returns False here, before any
            ' field is compared.
            If TypeOf other IsNot Compressor Then Return False
            If other Is Nothing Then Return False

            ' Fields are compared in order and the first mismatch returns False. The base-class
            ' comparison runs only after every compressor input matches.
            Dim otherCompressor As Compressor = CType(other, Compressor)
            If Not mboolIsCalculBasedOnBaseCase.Equals(other.IsCalculBasedOnBaseCase) Then Return False

            If Not Object.Equals(menumCompressorType, otherCompressor.CompressorType) Then Return False
            If Not Object.Equals(menumRefrigerant, otherCompressor.Refrigerant) Then Return False
            If Not Object.Equals(menumCompressorEfficiencyCalculation, otherCompressor.CalculationMethod) Then Return False
            If Not mdblEff_Load.Equals(otherCompressor.Eff_Load) Then Return False
            If Not mdblAver_Load.Equals(otherCompressor.AverageLoad) Then Return False
            If Not mdblOperatingHours.Equals(otherCompressor.OperatingHours) Then Return False
            If Not mdblSuctionPressure.Equals(otherCompressor.SuctionPressure, 1, False) Then Return False
            If Not mdblEvaporatorSuperheat.Equals(otherCompressor.EvaporatorSuperheat) Then Return False
            If Not mdblPaSuctionLosses.Equals(otherCompressor.PaSuctionLosses, 1, False) Then Return False
            If Not mdblHeatIngress.Equals(otherCompressor.HeatIngress) Then Return False
            If Not mdblCondenserPressure.Equals(otherCompressor.CondenserPressure, 1, False) Then Return False
            If Not mdblDischargeTemperature.Equals(otherCompressor.DischargeTemperature) Then Return False
            If Not mdblPaDischLosses.Equals(otherCompressor.PaDischLosses, 1, False) Then Return False
            If Not mdblCondenserSubcooling.Equals(otherCompressor.CondenserSubcooling) Then Return False
            If Not Object.Equals(menumOil_Cooling, otherCompressor.Oil_Cooling) Then Return False
            If Not mdblOilReturnTemperature.Equals(otherCompressor.OilReturnTemperature) Then Return False
            If Not mdblHeatLoss.Equals(otherCompressor.HeatLoss) Then Return False
            If Not mdblMotorEff.Equals(otherCompressor.MotorEff) Then Return False
            ' Capacity must pass both this near-equality test, at 10 in tons of refrigeration, and
            ' the plain Equals on the next line.
            If Not UtilModule.AreAlmostEqual(mdblCompressorCapacity.Value(Units.CoolingLoad.Unit.TonRefrigeration), otherCompressor.CompressorCapacity.Value(Units.CoolingLoad.Unit.TonRefrigeration), 10) Then Return False
            If Not mdblCompressorCapacity.Equals(otherCompressor.CompressorCapacity) Then Return False
            If Not mdblRefrigerationLoadReduction.Equals(otherCompressor.RefrigerationLoadReduction) Then Return False
            If Not mdblMotorSize.Equals(otherCompressor.MotorSize, 1, False) Then Return False
            ' Names are compared as exact strings with Object.Equals, so two names that differ
            ' only in case or spacing make the compressors unequal.
            If Not Object.Equals(mstrSuperchargerName, otherCompressor.SuperchargerName) Then Return False
            If Not Object.Equals(mstrSubcoolerName, otherCompressor.SubcoolerName) Then Return False
            If Not Object.Equals(mstrDesuperheaterName, otherCompressor.DesuperheaterName) Then Return False
            If Not Object.Equals(mstrOilCoolerName, otherCompressor.OilCoolerName) Then Return False
            If Not mboolAutoCalculateIsentropicEff.Equals(otherCompressor.AutoCalculateIsentropicEff) Then Return False
            ' Base equality is checked last, so two compressors with equal inputs but different
            ' base-class state still compare unequal.
            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The base hash and every input that Equals compares are combined with Xor. The name
            ' fields are never Nothing, so each GetHashCode call has an object to run on.
            Dim hash As Integer = MyBase.GetHashCode() Xor mboolIsCalculBasedOnBaseCase.GetHashCode() Xor menumCompressorType.GetHashCode() Xor menumRefrigerant.GetHashCode() Xor menumCompressorEfficiencyCalculation.GetHashCode() Xor mdblEff_Load.GetHashCode() Xor mdblAver_Load.GetHashCode() Xor mdblOperatingHours.GetHashCode() Xor mdblSuctionPressure.GetHashCode() Xor mdblEvaporatorSuperheat.GetHashCode() Xor mdblPaSuctionLosses.GetHashCode() Xor mdblHeatIngress.GetHashCode() Xor mdblCondenserPressure.GetHashCode() Xor mdblDischargeTemperature.GetHashCode() Xor mdblPaDischLosses.GetHashCode() Xor mdblCondenserSubcooling.GetHashCode() Xor menumOil_Cooling.GetHashCode() Xor mdblOilReturnTemperature.GetHashCode() Xor mdblHeatLoss.GetHashCode() Xor mdblMotorEff.GetHashCode() Xor mdblCompressorCapacity.GetHashCode() Xor mdblRefrigerationLoadReduction.GetHashCode() Xor mdblMotorSize.GetHashCode() Xor mstrSuperchargerName.GetHashCode() Xor mstrSubcoolerName.GetHashCode() Xor mstrDesuperheaterName.GetHashCode() Xor mstrOilCoolerName.GetHashCode() Xor mboolAutoCalculateIsentropicEff.GetHashCode()

            ' The results hash is added only when a results object exists.
            If mobjCompressorResults IsNot Nothing Then hash = hash Xor mobjCompressorResults.GetHashCode
            Return hash
        End Function

        ''' <summary>
        ''' Every numeric and unit input is checked, including MotorSize even when the calculation
        ''' method hides it.
        ''' </summary>
        Public Overloads Overrides Function AreInputValid() As Boolean
            ' The plain Decimal inputs are checked first, and a failure returns False before any
            ' unit-typed value is examined.
            If Not UtilModule.AreValidNumbers(mdblAver_Load,
                mdblOperatingHours,
                mdblHeatLoss,
                mdblMotorEff
            ) Then Return False
            ' OilReturnTemperature is in this list too, so it must be valid even for reciprocating
            ' compressors or LiquidInjection cooling, where IsFieldVisible hides it.
            If Not Units.UnitUtil.AreValidNumbers(
                mdblEff_Load,
                mdblSuctionPressure,
                mdblEvaporatorSuperheat,
                mdblPaSuctionLosses,
                mdblHeatIngress,
                mdblCondenserPressure,
                mdblPaDischLosses,
                mdblCondenserSubcooling,
                mdblOilReturnTemperature,
                mdblCompressorCapacity,
                mdblMotorSize
            ) Then Return False
            ' Required only for base-case calculations. This matches IsFieldVisible, which hides
            ' RefrigerationLoadReduction under the same condition.
            If mboolIsCalculBasedOnBaseCase And Not Units.UnitUtil.IsValidNumber(mdblRefrigerationLoadReduction) Then Return False

            ' Reciprocating compressors report the calculated T2 as their discharge temperature,
            ' and the input is required only for the other types.
            If menumCompressorType <> Parser.CompressorType.Reciprocating Then
                If Not Units.UnitUtil.IsValidNumber(mdblDischargeTemperature) Then Return False
            End If
            ' When IsCalculBasedOnBaseCase is False, RefrigerationLoadReduction may hold any
            ' value. When the type is Reciprocating, DischargeTemperature may hold any value.
            Return True
        End Function

        ''' <summary>
        ''' Display precision for each input. Anything not listed rounds to 0 places, and
        ''' SpecificConsumption is the only input with 2.
        ''' </summary>
        Public Shared Function GetDecimalPrecision(
         ByVal InputType As enumCompressor
        ) As Integer
            ' For example, SpecificConsumption gives 2, OperatingHours gives 0 and SuctionPressure
            ' gives 1.
            Select Case InputType
                Case enumCompressor.MotorSize
                    Return 1
                Case enumCompressor.MotorEfficiency
                    Return 1
                Case enumCompressor.CompressorCapacity
                    Return 1
                Case enumCompressor.RefrigerationLoadReduction
                    Return 1
                Case enumCompressor.AverageLoad
                    Return 1
                Case enumCompressor.IsentropicEfficiency
                    Return 1
                Case enumCompressor.SpecificConsumption
                    Return 2
                Case enumCompressor.OperatingHours
                    Return 0
                Case enumCompressor.SuctionPressure
                    Return 1
                Case enumCompressor.EvaporatedSuperheat
                    Return 1
                Case enumCompressor.PressureDropInSuctionLine
                    Return 1
                Case enumCompressor.HeatIngress
                    Return 1
                Case enumCompressor.EvaporatorPressure
                    Return 1
                Case enumCompressor.SaturatedEvaporatorTemperature
                    Return 1
                Case enumCompressor.TemperatureAtCompressorInlet
                    Return 1
                Case enumCompressor.CondenserPressure
                    Return 1
                Case enumCompressor.CondensingTemperature
                    Return 1
                Case enumCompressor.PressureDropInDischargeLine
                    Return 1
                Case enumCompressor.CompressorDischargePressure
                    Return 1
                Case enumCompressor.CompressorDischargeTemperature
                    Return 1
                Case enumCompressor.CondenserSubcooling
                    Return 1
                Case enumCompressor.OilReturnTemperature
                    Return 1
                Case Else
                    Return 0
            End Select
        End Function

        ''' <summary>
        ''' Only the four cases below can hide a field. Every other field, and any listed field
        ''' whose condition is false, falls through to True.
        ''' </summary>
        Public Function IsFieldVisible(
            ByVal Field As enumCompressor
           ) As Boolean
            ' For example, a reciprocating compressor with LiquidInjection hides both
            ' OilCoolingType and OilReturnTemperature, while a TwinScrew with Thermosiphon shows
            ' both.
            Select Case Field
                Case enumCompressor.OilCoolingType
                    ' Each case returns only to hide its field. A visible case leaves the Select
                    ' and reaches the final True.
                    If menumCompressorType = Parser.CompressorType.Reciprocating Then Return False
                Case enumCompressor.MotorSize
                    ' Motor size is shown only when the calculation method is neither
                    ' IsentropicEfficiency nor SpecificConsumption.
                    If menumCompressorEfficiencyCalculation = Parser.CompressorEfficiencyCalculation.IsentropicEfficiency Or menumCompressorEfficiencyCalculation = Parser.CompressorEfficiencyCalculation.SpecificConsumption Then Return False
                Case enumCompressor.OilReturnTemperature
                    ' Oil return temperature is hidden for reciprocating compressors and for
                    ' liquid-injection oil cooling.
                    If menumCompressorType = Parser.CompressorType.Reciprocating Or menumOil_Cooling = Parser.OilcoolingType.LiquidInjection Then Return False
                Case enumCompressor.RefrigerationLoadReduction
                    ' With the default of False, RefrigerationLoadReduction stays hidden until
                    ' base-case calculation is switched on.
                    If Not IsCalculBasedOnBaseCase Then Return False
            End Select
            Return True
        End Function

        Public Overrides Function ToString() As String
            ' The display text is only the base Name, so two compressors with the same name print
            ' alike even when Equals returns False.
            Return MyBase.Name

        End Function

        ''' <summary>
        ''' Goes through the copy constructor with CopyReferences True, so the linked names and the
        ''' results object come along.
        ''' </summary>
        Public Overrides Function Clone(
        ) As Object
            ' Calls the one-argument copy constructor, where CopyReferences defaults to True.
            Return New Compressor(Me)
        End Function

        Public Shared Function IsCompressor(
         ByVal Equipment As BaseEquipment
        ) As Boolean
            ' Returns False for Nothing rather than throwing. Callers can use this before
            ' New(BaseEquipment) to avoid its InvalidCastException for other equipment types.
            If Equipment Is Nothing Then Return False
            ' TypeOf also matches any class derived from Compressor, so derived equipment counts
            ' as a compressor here.
            If TypeOf Equipment Is Compressor Then Return True
            Return False
        End Function

    End Class
End Namespace
