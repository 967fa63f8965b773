' Models a supercharger as refrigeration equipment, holding its user inputs with defaults and a
' SuperchargerResults object that stores calculated values. Most result properties forward to that
' object. While it is absent their getters return Decimal.MaxValue, wrapped in the matching unit
' type where needed, and the first setter call creates it. COP, motor power, load reduction and
' remaining flow are worked out on each read from the stored results. Members that implement the
' heat-recovery and NTU interfaces present the same results as exchanger temperatures and specific
' heat, and UI helpers give display precision and field visibility. Superchargers is a list of
' these objects with a deep-copy constructor and an order-independent hash.
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units.UnitUtil
Imports GalviNor.Physics.Refrigerants.Gas


Namespace Refrigeration
    <Serializable()>
    Public Class Supercharger
        Inherits RefrigerationEquipment
        Implements IHeatRecoveryEquipmentResults


#Region "Variables"
        ''' <summary>
        ''' Has no field initializer, so it stays Nothing until InitializeSupercharger sets 5 °C or
        ''' the copy constructor copies a source value.
        ''' </summary>
        Private mdblDeltaTHX As DeltaTemperature
        ''' <summary>
        ''' Kept non-Nothing: the StreamName setter turns Nothing into "", which lets Equals and
        ''' GetHashCode call methods on it directly.
        ''' </summary>
        Private mstrStreamName As String = ""
        Private mdblIsentropicEfficacity As Decimal = 77
        Private mdblDischargePressure As Pressure
        Private mboolAllowPressureDischarge As Boolean = False
        Private mdblPercOfFullLoad As Decimal = 70
        ''' <summary>
        ''' Held as a percentage: PowerUsageWithMotorEfficiency divides it by 100 before using it as
        ''' a ratio.
        ''' </summary>
        Private mdblMotorEfficiency As Decimal = 92
        Private mdblOperatingHours As Decimal = 4000
        Private mboolRefrigerantSubcooler As Boolean = False
        ''' <summary>
        ''' Read by IsFieldVisible: OperationWithMinimumWorkingPressure hides the discharge pressure
        ''' and saturated temperature inputs.
        ''' </summary>
        Private menumCalculationMethod As Parser.SuperchargerCalculationMethod = Parser.SuperchargerCalculationMethod.UserProvidedWorkingPressure
        ''' <summary>
        ''' Stays Nothing only if the copy constructor runs with a Nothing source. Equals compares
        ''' calculators only when this instance has one.
        ''' </summary>
        Private mobjNTUCalculator As HeatExchange.HeatExchanger.NTU.NTUCalculator = Nothing
        Private mboolUseNTUMethod As Boolean = False
        ' Results Variables

        Private mobjSuperchargerResults As SuperchargerResults = Nothing


#End Region

#Region "Properties"

        Public Property DeltaTHX() As DeltaTemperature
            Get
                Return mdblDeltaTHX
            End Get
            Set(ByVal value As DeltaTemperature)
                mdblDeltaTHX = value
            End Set
        End Property

        ''' <summary>
        ''' Setting Nothing stores "" instead, so the string is never null when Equals or
        ''' GetHashCode call methods on it.
        ''' </summary>
        Public Property StreamName() As String Implements HeatExchange.HeatRecovery.IHeatRecoveryEquipment.StreamName
            Get
                Return mstrStreamName
            End Get
            Set(ByVal Value As String)
                If Value Is Nothing Then Value = ""
                mstrStreamName = Value
            End Set
        End Property

        Public Property IsentropicEfficacitY() As Decimal
            Get
                Return mdblIsentropicEfficacity
            End Get
            Set(ByVal value As Decimal)
                mdblIsentropicEfficacity = value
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

        Public Property AllowPressureDischarge() As Boolean
            Get
                Return mboolAllowPressureDischarge
            End Get
            Set(ByVal value As Boolean)
                mboolAllowPressureDischarge = value
            End Set
        End Property

        Public Property PercOfFullLoad() As Decimal
            Get
                Return mdblPercOfFullLoad
            End Get
            Set(ByVal value As Decimal)
                mdblPercOfFullLoad = value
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

        Public Property OperatingHours() As Decimal
            Get
                Return mdblOperatingHours
            End Get
            Set(ByVal value As Decimal)
                mdblOperatingHours = value
            End Set
        End Property

        Public Property RefrigerantSubcooler() As Boolean
            Get
                Return mboolRefrigerantSubcooler
            End Get
            Set(ByVal value As Boolean)
                mboolRefrigerantSubcooler = value
            End Set
        End Property

        ''' <summary>
        ''' Selects which inputs IsFieldVisible reports as shown. It is copied and compared like the
        ''' other inputs.
        ''' </summary>
        Public Property CalculationMethod() As Parser.SuperchargerCalculationMethod
            Get
                Return menumCalculationMethod
            End Get
            Set(ByVal value As Parser.SuperchargerCalculationMethod)
                menumCalculationMethod = value
            End Set
        End Property

        ''' <summary>
        ''' Implements INTUEquipment.NTUCalculator. The setter accepts Nothing, and Equals then
        ''' skips the calculator comparison.
        ''' </summary>
        Public Property NTUCalculator() As HeatExchange.HeatExchanger.NTU.NTUCalculator Implements HeatExchange.HeatExchanger.NTU.INTUEquipment.NTUCalculator
            Get
                Return mobjNTUCalculator
            End Get
            Set(ByVal value As HeatExchange.HeatExchanger.NTU.NTUCalculator)
                mobjNTUCalculator = value
            End Set
        End Property

        ''' <summary>
        ''' When True, IsFieldVisible hides MinimumTemperatureApproach.
        ''' </summary>
        Public Property UseNTUMethod() As Boolean Implements HeatExchange.HeatExchanger.NTU.INTUEquipment.UseNTUMethod
            Get
                Return mboolUseNTUMethod

            End Get
            Set(ByVal value As Boolean)
                mboolUseNTUMethod = value
            End Set
        End Property

        ' Results

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property SuperchargerResults() As SuperchargerResults
            Get
                Return mobjSuperchargerResults
            End Get
            Set(ByVal value As SuperchargerResults)
                mobjSuperchargerResults = value
            End Set
        End Property

        ''' <summary>
        ''' Every results property from here on follows one pattern. The getter returns the stored
        ''' value, or Decimal.MaxValue when no results object exists. The setter creates a
        ''' SuperchargerResults on first use and then stores the value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property ToutStream() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.ToutStream
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(value As Decimal)
                If mobjSuperchargerResults Is Nothing Then
                    mobjSuperchargerResults = New GalviNor.Integration.Framework.Refrigeration.SuperchargerResults()
                End If
                mobjSuperchargerResults.ToutStream = value
            End Set
        End Property
        <System.Xml.Serialization.XmlIgnore()>
        Public Property TinStream() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.TinStream
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(value As Decimal)
                If mobjSuperchargerResults Is Nothing Then
                    mobjSuperchargerResults = New GalviNor.Integration.Framework.Refrigeration.SuperchargerResults()
                End If
                mobjSuperchargerResults.TinStream = value
            End Set
        End Property

        ''' <summary>
        ''' Private, but it still implements IHeatRecoveryExchanger.Flowrate. Callers going through
        ''' that interface therefore read and write M_Refri_Supercharger, not the public Flowrate
        ''' below.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore> _
        Private Property FlowrateIHX() As Decimal Implements IHeatRecoveryExchanger.Flowrate
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.M_Refri_Supercharger
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(ByVal value As Decimal)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.M_Refri_Supercharger = value
            End Set
        End Property
        ''' <summary>
        ''' Missing results yield a MassFlow built from Decimal.MaxValue, not Nothing, so callers
        ''' can test it like the other sentinels.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore> _
        Public Property M_Refri_SuperchargerPotential() As MassFlow
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.M_Refri_SuperchargerPotential
                Else
                    Return New MassFlow(Decimal.MaxValue)
                End If
            End Get
            Set(ByVal value As MassFlow)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.M_Refri_SuperchargerPotential = value
            End Set
        End Property
        <System.Xml.Serialization.XmlIgnore> _
        Public Property PowerUsageWithoutMotorEfficiency() As ElectricPower
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency
                Else
                    Return New ElectricPower(Decimal.MaxValue)
                End If
            End Get
            Set(ByVal value As ElectricPower)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency = value
            End Set
        End Property

        ''' <summary>
        ''' Implements IHeatRecoveryEquipmentResults.HeatRecovery by mapping to the results' Energy
        ''' value. COP and LoadReduction also read that value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HeatRecovery() As HeatLoad Implements IHeatRecoveryEquipmentResults.HeatRecovery
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.Energy
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If
            End Get
            Set(ByVal value As HeatLoad)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.Energy = value
            End Set
        End Property

        ''' <summary>
        ''' Stored separately from Energy, so the potential and the recovered heat can differ.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property EnergyPotential() As Units.HeatLoad
            Get

                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.EnergyPotential
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If
            End Get
            Set(ByVal value As Units.HeatLoad)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.EnergyPotential = value
            End Set
        End Property
        ''' <summary>
        ''' Tin reports this value as a Temperature. Without results it is
        ''' Temperature(Decimal.MaxValue).
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property T2_HP() As Temperature
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.T2_HP
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If

            End Get
            Set(ByVal value As Temperature)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.T2_HP = value
            End Set
        End Property
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property P2_HP() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.P2_HP
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(ByVal value As Decimal)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.P2_HP = value
            End Set
        End Property

        ''' <summary>
        ''' Tout reports this value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore> _
        Public Property T_Condminimale() As Temperature
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.T_Condminimale
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
            Set(ByVal value As Temperature)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.T_Condminimale = value
            End Set
        End Property
        ''' <summary>
        ''' Implements IHeatRecoveryEquipmentResults.TemperatureMax as a plain decimal, with no unit
        ''' wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public Property TemperatureMax() As Decimal Implements IHeatRecoveryEquipmentResults.TemperatureMax
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.TemperatureMax
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(value As Decimal)
                If mobjSuperchargerResults Is Nothing Then
                    mobjSuperchargerResults = New GalviNor.Integration.Framework.Refrigeration.SuperchargerResults()
                End If
                mobjSuperchargerResults.TemperatureMax = value
            End Set
        End Property
        ''' <summary>
        ''' Cp passes this value to the enthalpy lookups and also requires it to be a valid number.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property P2_RC() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.P2_RC
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(ByVal value As Decimal)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.P2_RC = value
            End Set
        End Property
        ''' <summary>
        ''' M_Remaining subtracts M_Refri_Supercharger from this total.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property M_Refrigerant_Total() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.M_Refrigerant_Total
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(ByVal value As Decimal)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.M_Refrigerant_Total = value
            End Set
        End Property
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property TliqAfterSupercharger() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.TliqAfterSupercharger
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(ByVal value As Decimal)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.TliqAfterSupercharger = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ElectricityCost() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.ElectricityCost
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(ByVal value As Decimal)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.ElectricityCost = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ElectricityCO2Emissions() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    Return mobjSuperchargerResults.ElectricityCO2Emissions
                Else
                    Return Decimal.MaxValue
                End If
            End Get
            Set(ByVal value As Decimal)
                If (mobjSuperchargerResults Is Nothing) Then mobjSuperchargerResults = New SuperchargerResults
                mobjSuperchargerResults.ElectricityCO2Emissions = value
            End Set
        End Property

        ''' <summary>
        ''' Implements IHeatRecoveryExchanger.Tin. Both branches of the RefrigerantSubcooler test
        ''' wrap T2_HP, so the flag does not change the result. The setter discards whatever is
        ''' assigned.
        ''' </summary>
        Public Property Tin() As Temperature Implements IHeatRecoveryExchanger.Tin
            'the Tin and Tout and temp. approximation there were swapped after discussion
            Get
                ' Wrapping T2_HP in a new Temperature means callers get a separate instance from
                ' the one in the results.
                If mboolRefrigerantSubcooler Then
                    Return New Temperature(Me.T2_HP)
                Else
                    Return New Temperature(Me.T2_HP)
                End If
            End Get
            Set(ByVal value As Temperature)
            End Set
        End Property
        'be carfull   
        Public Property Tout() As Temperature Implements IHeatRecoveryExchanger.Tout
            'the Tin and Tout and temp. approximation there were swapped after discussion
            Get
                If mboolRefrigerantSubcooler Then
                    Return New Temperature(Me.T_Condminimale)
                Else
                    Return New Temperature(Me.T_Condminimale)
                End If
            End Get
            Set(ByVal value As Temperature)
            End Set
        End Property
        ''' <summary>
        ''' Implements INTUEquipment.Cp as the mean specific heat between Tin and Tout. It is
        ''' computed from two refrigerant enthalpy lookups and is not stored.
        ''' </summary>
        Public Property Cp() As GalviNor.Units.SpecificHeat Implements HeatExchange.HeatExchanger.NTU.INTUEquipment.Cp
            Get
                ' Results must exist, Tin and Tout must be valid measures, and P2_RC and Flowrate
                ' must be valid decimals before any refrigerant property is looked up.
                If (Not mobjSuperchargerResults Is Nothing) AndAlso UnitUtil.AreValidNumbers(New AMeasure() {Tin, Tout}) AndAlso
                  UtilModule.AreValidNumbers(New Decimal() {mobjSuperchargerResults.P2_RC, Flowrate}) Then
                    ' Both enthalpies come from RefrigerantProperties.Calculate for the results'
                    ' refrigerant type and the same P2_RC value. Only the Celsius temperature
                    ' passed differs: Tin here, Tout on the next call.
                    Dim H_Refrigerant_Before As Decimal = RefrigerantProperties.Calculate(mobjSuperchargerResults.RefrigerantType,
                                                                                       KnownProperties.VapourQuality, mobjSuperchargerResults.P2_RC, Tin.Value(Temperature.Unit.Celsius), ThermoDynamicProperty.Enthalpy)
                    Dim H_Refrigerant_After As Decimal = RefrigerantProperties.Calculate(mobjSuperchargerResults.RefrigerantType,
                                                                                       KnownProperties.VapourQuality, mobjSuperchargerResults.P2_RC, Tout.Value(Temperature.Unit.Celsius), ThermoDynamicProperty.Enthalpy)

                    ' Guards against division by zero, which happens when Tin equals Tout.
                    If UtilModule.IsValidDenominator(Tin.Value(Temperature.Unit.Celsius) - Tout.Value(Temperature.Unit.Celsius)) Then
                        ' The result divides the enthalpy drop by the temperature drop. For
                        ' example, enthalpies of 1500 and 300 and Tin 80 °C, Tout 20 °C give
                        ' 1200 / 60 = 20 kJ/(kg·°C).
                        Return New SpecificHeat((H_Refrigerant_Before - H_Refrigerant_After) / (Tin.Value(Temperature.Unit.Celsius) - Tout.Value(Temperature.Unit.Celsius)), SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    End If
                End If
                ' Reached when any precondition fails or when Tin equals Tout. Callers then
                ' receive the same MaxValue sentinel as the results properties.
                Return New SpecificHeat(Decimal.MaxValue)

            End Get
            Set(value As GalviNor.Units.SpecificHeat)

            End Set
        End Property
        ''' <summary>
        ''' This public Flowrate does not implement the interface. Its getter always returns
        ''' Decimal.MaxValue and the setter discards values. The real flow is in FlowrateIHX and
        ''' M_Refri_Supercharger.
        ''' </summary>
        Public Property Flowrate() As Decimal
            Get
                Return Decimal.MaxValue
            End Get
            Set(ByVal value As Decimal)

            End Set
        End Property

#End Region



#Region "Calculated Properties"


        ''' <summary>
        ''' Heat recovered divided by power drawn before motor losses, both in kW. For example,
        ''' Energy 120 kW and power 30 kW give 120 / 30 = 4.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore> _
        Public ReadOnly Property COP() As Decimal
            Get
                If Not mobjSuperchargerResults Is Nothing Then
                    ' And evaluates both checks, but the division runs only when Energy is valid
                    ' and the power is a usable denominator.
                    If UnitUtil.IsValidNumber(Me.mobjSuperchargerResults.Energy) And _
                        UtilModule.IsValidDenominator(Me.mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency.Value(ElectricPower.Unit.KiloWatt)) Then
                        Return Me.mobjSuperchargerResults.Energy.Value(HeatLoad.Unit.KiloWatt) / Me.mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency.Value(ElectricPower.Unit.KiloWatt)
                    Else
                        Return Decimal.MaxValue  ' for flagging purpose (equation results doesn't exist with different input parameters)
                    End If
                Else
                    Return Decimal.MaxValue
                End If 'question in 3.2.1
            End Get
        End Property
        ''' <summary>
        ''' Converts the stored power into electrical input by dividing by the motor efficiency as a
        ''' fraction. For example, 46 kW at the default 92 gives 46 / 0.92 = 50 kW.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore> _
        Public ReadOnly Property PowerUsageWithMotorEfficiency() As ElectricPower
            Get
                If Not Me.mobjSuperchargerResults Is Nothing Then
                    ' IsValidDenominator on the percentage is what stops a zero efficiency from
                    ' reaching the division.
                    If UnitUtil.IsValidNumber(Me.mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency) And _
                        UtilModule.IsValidDenominator(mdblMotorEfficiency) Then
                        Return New ElectricPower(Me.mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency.Value(ElectricPower.Unit.KiloWatt) / (mdblMotorEfficiency / 100), ElectricPower.Unit.KiloWatt)
                    Else
                        Return New ElectricPower(Decimal.MaxValue) ' for flagging purpose (equation results doesn't exist with different input parameters)
                    End If
                Else
                    Return New ElectricPower(Decimal.MaxValue)
                End If
            End Get
        End Property
        ''' <summary>
        ''' Recovered heat minus power drawn without motor losses, both in kW. For example, 120 − 30
        ''' = 90. A negative value is returned as is.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore> _
        Public ReadOnly Property LoadReduction() As Decimal
            Get
                If Not Me.mobjSuperchargerResults Is Nothing Then
                    If UnitUtil.IsValidNumber(Me.mobjSuperchargerResults.Energy) And UnitUtil.IsValidNumber(Me.mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency) Then
                        Return Me.mobjSuperchargerResults.Energy.Value(HeatLoad.Unit.KiloWatt) - Me.mobjSuperchargerResults.PowerUsageWithoutMotorEfficiency.Value(ElectricPower.Unit.KiloWatt)
                    Else
                        Return Decimal.MaxValue ' for flagging purpose (equation results doesn't exist with different input parameters)
                    End If
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property
        ''' <summary>
        ''' Refrigerant flow that does not pass through the supercharger: the total minus
        ''' M_Refri_Supercharger. For example, 10 − 4 = 6. Both results must be valid numbers,
        ''' otherwise MaxValue is returned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore> _
        Public ReadOnly Property M_Remaining() As Decimal
            Get
                If Not Me.mobjSuperchargerResults Is Nothing Then
                    If UtilModule.IsValidNumber(Me.mobjSuperchargerResults.M_Refrigerant_Total) And UtilModule.IsValidNumber(Me.mobjSuperchargerResults.M_Refri_Supercharger) Then
                        Return Me.mobjSuperchargerResults.M_Refrigerant_Total - Me.mobjSuperchargerResults.M_Refri_Supercharger
                    Else
                        Return Decimal.MaxValue
                    End If
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Implements INTUEquipment.CanCondense and is unconditionally True for this equipment.
        ''' </summary>
        Public ReadOnly Property CanCondense() As Boolean Implements HeatExchange.HeatExchanger.NTU.INTUEquipment.CanCondense
            Get
                Return True
            End Get
        End Property
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Delegates to New(String) with an empty name, so the defaults and the SUPERCHARGER
        ''' equipment type are already in place when the following lines run.
        ''' </summary>
        Public Sub New()
            Me.New("")
            InitializeSupercharger()
            EquipmentType() = GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.SUPERCHARGER


        End Sub

        ''' <summary>
        ''' Defaults are applied before the name, so every input has a value before the object is
        ''' used.
        ''' </summary>
        Public Sub New(ByVal Name As String)
            InitializeSupercharger()
            Me.Name() = Name
            EquipmentType() = GalviNor.Integration.Framework.BaseFramework.BaseEquipmentType.SUPERCHARGER
        End Sub

        ''' <summary>
        ''' Copies every input, giving DeltaTHX, DischargePressure, NTUCalculator and the results
        ''' new instances built from the source's. If obj is Nothing, only the field initializers
        ''' apply, so DeltaTHX, DischargePressure and the results stay Nothing.
        ''' </summary>
        Public Sub New(obj As Supercharger, Optional CopyReferences As Boolean = True)
            MyBase.New(obj)
            If Not obj Is Nothing Then
                Me.Name() = obj.Name
                Me.EquipmentType = obj.EquipmentType
                Me.mdblDeltaTHX = New DeltaTemperature(obj.DeltaTHX)
                Me.mdblIsentropicEfficacity = obj.mdblIsentropicEfficacity
                Me.mdblDischargePressure = New Pressure(obj.mdblDischargePressure)
                Me.mboolAllowPressureDischarge = obj.mboolAllowPressureDischarge
                Me.mdblPercOfFullLoad = obj.mdblPercOfFullLoad
                Me.mdblMotorEfficiency = obj.mdblMotorEfficiency
                Me.mdblOperatingHours = obj.mdblOperatingHours
                Me.mboolRefrigerantSubcooler = obj.mboolRefrigerantSubcooler
                Me.menumCalculationMethod = obj.menumCalculationMethod
                Me.mobjNTUCalculator = New HeatExchange.HeatExchanger.NTU.NTUCalculator(obj.NTUCalculator)
                Me.mboolUseNTUMethod = obj.UseNTUMethod
                ' With CopyReferences False the stream name keeps its initializer value, so the
                ' copy is not tied to the source's stream.
                If CopyReferences Then
                    Me.mstrStreamName = obj.StreamName
                End If
                Me.mobjSuperchargerResults = New SuperchargerResults(obj.SuperchargerResults)


            End If
        End Sub

        ''' <summary>
        ''' CType throws InvalidCastException when Equipment is a different equipment type. Nothing
        ''' passes through and reaches the copy constructor's Nothing check.
        ''' </summary>
        Public Sub New(Equipment As GalviNor.Integration.Framework.BaseFramework.BaseEquipment)
            Me.New(CType(Equipment, Supercharger), True)
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Resets every input to its default and creates a fresh NTU calculator. It leaves the
        ''' results object untouched, so previously calculated results survive a reset.
        ''' </summary>
        Private Sub InitializeSupercharger()
            mdblDeltaTHX = New DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
            mstrStreamName = ""
            mdblIsentropicEfficacity = 77
            mdblDischargePressure = New Pressure(450, Pressure.Unit.psiG)
            mboolAllowPressureDischarge = False
            mdblPercOfFullLoad = 70
            mdblMotorEfficiency = 92
            mdblOperatingHours = 4000
            mboolRefrigerantSubcooler = False
            menumCalculationMethod = Parser.SuperchargerCalculationMethod.UserProvidedWorkingPressure
            mobjNTUCalculator = New HeatExchange.HeatExchanger.NTU.NTUCalculator
            mboolUseNTUMethod = False

        End Sub

        ''' <summary>
        ''' The TypeOf test returns False for Nothing and for other types before any cast. The
        ''' inputs, stream name, NTU settings and base data are compared field by field. The results
        ''' object takes no part in equality.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean
            If TypeOf (other) IsNot Supercharger Then Return False
            Dim Other_Supercharger As Supercharger = CType(other, Supercharger)
            If other Is Nothing Then
                Return False
            ElseIf Object.Equals(Name, other.Name) = False Then
                Return False
            ElseIf EquipmentType.Equals(other.EquipmentType) = False Then
                Return False
            ElseIf mdblDeltaTHX.Equals(Other_Supercharger.DeltaTHX) = False Then
                Return False
            ElseIf mdblIsentropicEfficacity.Equals(Other_Supercharger.IsentropicEfficacitY) = False Then
                Return False
            ElseIf mdblDischargePressure.Equals(Other_Supercharger.DischargePressure) = False Then
                Return False
            ElseIf mboolAllowPressureDischarge.Equals(Other_Supercharger.AllowPressureDischarge) = False Then
                Return False
            ElseIf mdblPercOfFullLoad.Equals(Other_Supercharger.PercOfFullLoad) = False Then
                Return False
            ElseIf mdblMotorEfficiency.Equals(Other_Supercharger.MotorEfficiency) = False Then
                Return False
            ElseIf mdblOperatingHours.Equals(Other_Supercharger.OperatingHours) = False Then
                Return False
            ElseIf mboolRefrigerantSubcooler.Equals(Other_Supercharger.RefrigerantSubcooler) = False Then
                Return False
            ElseIf menumCalculationMethod.Equals(Other_Supercharger.CalculationMethod) = False Then
                Return False
            ElseIf mstrStreamName.Equals(Other_Supercharger.StreamName) = False Then
                Return False
            Else
                ' only validate them if they have been initialized
                If (mobjNTUCalculator IsNot Nothing) Then
                    If mobjNTUCalculator.Equals(Other_Supercharger.NTUCalculator) = False Then
                        Return False
                    End If
                End If
                If mboolUseNTUMethod.Equals(Other_Supercharger.UseNTUMethod) = False Then
                    Return False
                End If
                ' Only when every local field matches does the base comparison decide the outcome.
                Return MyBase.Equals(other)
            End If
        End Function

        ''' <summary>
        ''' Combines the base hash with every input by XOR. The NTU calculator and the results
        ''' object are mixed in only when they are not Nothing.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = MyBase.GetHashCode() Xor mdblDeltaTHX.GetHashCode() Xor _
                  mstrStreamName.GetHashCode() Xor _
                  mdblIsentropicEfficacity.GetHashCode() Xor _
                  mdblDischargePressure.GetHashCode() Xor _
                  mboolAllowPressureDischarge.GetHashCode() Xor _
                  mdblPercOfFullLoad.GetHashCode() Xor _
                  mdblMotorEfficiency.GetHashCode() Xor _
                  mdblOperatingHours.GetHashCode() Xor _
                  mboolRefrigerantSubcooler.GetHashCode() Xor _
                  menumCalculationMethod.GetHashCode() Xor _
                  mboolUseNTUMethod.GetHashCode()

            ' only validate them if they have been initialized
            If (mobjNTUCalculator IsNot Nothing) Then
                hash = hash Xor mobjNTUCalculator.GetHashCode()
            End If

            ' only validate them if they have been calculated
            If (mobjSuperchargerResults IsNot Nothing) Then
                hash = hash Xor mobjSuperchargerResults.GetHashCode()
            End If
            Return hash
        End Function

        ''' <summary>
        ''' Only the four numeric inputs and the two measures are checked. The booleans and the
        ''' calculation method are not part of input validity.
        ''' </summary>
        Public Overrides Function AreInputValid() As Boolean
            If Not UtilModule.AreValidNumbers(New Decimal() {mdblIsentropicEfficacity, mdblPercOfFullLoad, mdblMotorEfficiency, mdblOperatingHours}) Then Return False
            If Not UnitUtil.AreValidNumbers(New AMeasure() {mdblDeltaTHX, mdblDischargePressure}) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Gives the number of decimals used to show each input. For example,
        ''' SuperchargerDischargePressure shows one decimal and OperatingHours none. Inputs not
        ''' listed fall back to 0.
        ''' </summary>
        Public Shared Function GetDecimalPrecision(ByVal InputType As enumSupercharger) As Integer
            Select Case InputType

                Case enumSupercharger.MinimumTemperatureApproach
                    Return 1
                Case enumSupercharger.SuperchargerDischargePressure
                    Return 1
                Case enumSupercharger.SaturatedTemperature
                    Return 1
                Case enumSupercharger.IsentropicEfficiencyAtFullLoad
                    Return 1
                Case enumSupercharger.AverageLoad
                    Return 1
                Case enumSupercharger.MotorEfficiency
                    Return 1
                Case enumSupercharger.OperatingHours
                    Return 0
                Case Else
                    ' Return Precision of 0 if not specified
                    Return 0
            End Select
        End Function

        ''' <summary>
        ''' A field is hidden only by the matching Return False below. Every other field, and every
        ''' case whose condition is not met, falls through to True.
        ''' </summary>
        Public Function IsFieldVisible(ByVal Field As enumSupercharger) As Boolean

            Select Case Field
                Case enumSupercharger.MinimumTemperatureApproach
                    ' The minimum temperature approach is not used as an input when the NTU method
                    ' is selected.
                    If mboolUseNTUMethod = True Then Return False

                Case enumSupercharger.SuperchargerDischargePressure
                    ' Under OperationWithMinimumWorkingPressure, both the discharge pressure and
                    ' the saturated temperature are hidden.
                    If menumCalculationMethod = Parser.SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure Then Return False


                Case enumSupercharger.SaturatedTemperature
                    If menumCalculationMethod = Parser.SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure Then Return False


            End Select
            Return True
        End Function

        ''' <summary>
        ''' Used for groups of supercharger in the equipment results tree view
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String
            Return Name()
        End Function

        ''' <summary>
        ''' Uses the copy constructor with CopyReferences True, so the clone keeps the stream name
        ''' and a copy of the results.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New Supercharger(Me, True)
        End Function

        ''' <summary>
        ''' Returns False for Nothing, and True only when the equipment's runtime type is
        ''' Supercharger or derives from it.
        ''' </summary>
        Public Shared Function IsSupercharger(ByVal Equipment As GalviNor.Integration.Framework.BaseFramework.BaseEquipment) As Boolean
            If Equipment Is Nothing Then Return False
            If TypeOf Equipment Is Supercharger Then Return True Else Return False
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Typed list of superchargers built on EquipmentList. It adds copying and hashing over its
    ''' elements.
    ''' </summary>
    <Serializable()>
    Public Class Superchargers
        Inherits GalviNor.Integration.Framework.BaseFramework.EquipmentList(Of Supercharger)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Deep copy: each element is copied through the Supercharger copy constructor with
        ''' references kept. A Nothing source gives an empty list.
        ''' </summary>
        Public Sub New(Superchargers As Superchargers)
            Me.New()
            If Not Superchargers Is Nothing Then
                For Each Supercharger As Supercharger In Superchargers
                    Me.Add(New Supercharger(Supercharger, True))
                Next
            End If
        End Sub
#End Region

#Region "Methods"

        ''' <summary>
        ''' XOR of the element hashes, skipping Nothing entries. Element order does not affect the
        ''' result, and an empty list hashes to 0.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = 0
            For Each supercharger As Supercharger In marrList
                If Not supercharger Is Nothing Then hash = hash Xor supercharger.GetHashCode()
            Next
            Return hash
        End Function

#End Region

    End Class
End Namespace
