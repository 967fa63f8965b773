' Holds the output records of refrigeration heat-recovery calculations for desuperheater, oil
' cooler, subcooler and supercharger equipment, plus two small groups of intermediate values used
' by oil-energy and superheat calculations. Each result class starts either empty, where
' SetAllResults fills its numeric and unit fields with Decimal.MaxValue as a not-yet-computed
' marker, or as a field-by-field copy of another instance, falling back to the empty state when
' handed Nothing. GetHashCode folds field hashes together with XOR, and the typed Equals methods
' compare field by field and return False at the first mismatch. The two group classes take their
' default from an optional constructor argument and compare some values through AreAlmostEqual
' instead of exact equality.
Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Physics.Refrigerants
Imports System.Math
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.LanguageResources


Namespace Refrigeration

#Region "Structures"

    ''' <summary>
    ''' Result record for a desuperheater calculation; it mixes plain Decimal fields with unit-typed
    ''' fields such as HeatLoad, MassFlow and Temperature, so callers must read each field in the
    ''' form it is declared.
    ''' </summary>
    Public Class DesuperheaterResults
        Implements BaseFramework.IEquipmentResults

        Public Energy_condensing_desuperheater As Decimal
        Public Mass_flow_desuperheater As Decimal
        Public Desuperheating_QRecovery As Decimal
        Public Mass_flow_condensing_desuperheater As MassFlow
        Public Tout As Decimal
        Public ToutStream As Decimal
        Public Tin As Decimal
        Public TinStream As Decimal
        Public Energy As HeatLoad
        Public Qsuperheat_Remaining_available As HeatLoad
        Public T2_SatRC As Temperature
        Public TemperatureMax As Decimal
        Public EnergyAvailableFromRefrigerant As HeatLoad
        Public EnergyCondensingTemperature As HeatLoad
        Public TIntermediate As Decimal
        Public Mass_Flow_Remaining As Decimal
        Public P2_min As Decimal
        ''' <summary>
        ''' RefrigerantType and CanLookForDesuperheatersLink get their defaults only from these
        ''' initializers; SetAllResults never touches them, so resetting an instance keeps whatever
        ''' values they already hold.
        ''' </summary>
        Public RefrigerantType As Refrigerant = Refrigerant.NoneRefrigerant
        Public CanLookForDesuperheatersLink As Boolean = True
        Public EnergyRemainingCondensingDesup As HeatLoad
        Public Cp1 As SpecificHeat

        ''' <summary>
        ''' Field initializers run before this body, so a new instance ends up with RefrigerantType
        ''' set to NoneRefrigerant, CanLookForDesuperheatersLink set to True, and every other field
        ''' set to Decimal.MaxValue.
        ''' </summary>
        Public Sub New()
            SetAllResults(Decimal.MaxValue)
        End Sub

        ''' <summary>
        ''' Copy constructor; Nothing gives the same state as the parameterless constructor,
        ''' otherwise every field, including the two that SetAllResults skips, is taken from Obj.
        ''' </summary>
        Public Sub New(Obj As DesuperheaterResults)
            If Obj Is Nothing Then
                SetAllResults(Decimal.MaxValue)
            Else
                Energy_condensing_desuperheater = Obj.Energy_condensing_desuperheater
                Mass_flow_desuperheater = Obj.Mass_flow_desuperheater
                Desuperheating_QRecovery = Obj.Desuperheating_QRecovery
                Mass_flow_condensing_desuperheater = Obj.Mass_flow_condensing_desuperheater
                Tout = Obj.Tout
                ToutStream = Obj.ToutStream
                Tin = Obj.Tin
                TinStream = Obj.TinStream
                Energy = Obj.Energy
                Qsuperheat_Remaining_available = Obj.Qsuperheat_Remaining_available
                T2_SatRC = Obj.T2_SatRC
                TemperatureMax = Obj.TemperatureMax
                EnergyAvailableFromRefrigerant = Obj.EnergyAvailableFromRefrigerant
                EnergyCondensingTemperature = Obj.EnergyCondensingTemperature
                TIntermediate = Obj.TIntermediate
                Mass_Flow_Remaining = Obj.Mass_Flow_Remaining
                P2_min = Obj.P2_min
                RefrigerantType = Obj.RefrigerantType
                CanLookForDesuperheatersLink = Obj.CanLookForDesuperheatersLink
                EnergyRemainingCondensingDesup = Obj.EnergyRemainingCondensingDesup
                ' Cp1 is the one field here passed through its type's constructor instead of being
                ' assigned straight from Obj.
                Cp1 = New SpecificHeat(Obj.Cp1)
            End If
        End Sub

        ''' <summary>
        ''' Puts Value into every numeric and unit field, wrapping it in the matching unit type
        ''' where needed; for example SetAllResults(0) gives Tout = 0 and Energy = New HeatLoad(0),
        ''' while RefrigerantType and CanLookForDesuperheatersLink keep their current values.
        ''' </summary>
        Public Sub SetAllResults(ByVal Value As Decimal)
            Energy_condensing_desuperheater = Value
            Mass_flow_desuperheater = Value
            Desuperheating_QRecovery = Value
            Mass_flow_condensing_desuperheater = New MassFlow(Value)
            Tout = Value
            ToutStream = Value
            Tin = Value
            TinStream = Value
            Energy = New HeatLoad(Value)
            Qsuperheat_Remaining_available = New HeatLoad(Value)
            T2_SatRC = New Temperature(Value)
            TemperatureMax = Value
            EnergyAvailableFromRefrigerant = New HeatLoad(Value)
            EnergyCondensingTemperature = New HeatLoad(Value)
            TIntermediate = Value
            Mass_Flow_Remaining = Value
            P2_min = Value
            EnergyRemainingCondensingDesup = New HeatLoad(Value)
            ' Unlike the other unit fields, Cp1 is built with an explicit
            ' kilojoule-per-kilogram-per-degree-Celsius unit, so Value is read in that unit.
            Cp1 = New SpecificHeat(Value, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
        End Sub

        ''' <summary>
        ''' XOR is order-independent, so the order of the lines below does not affect the result;
        ''' two fields holding equal Decimal values give equal hashes that cancel each other out.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            ' Unlike the other result classes, which start from 0, this hash starts from the
            ' base-class hash, so it also depends on what Object.GetHashCode returns for this
            ' instance.
            Dim Hash As Integer = MyBase.GetHashCode()
            Hash = Hash Xor Energy_condensing_desuperheater.GetHashCode
            Hash = Hash Xor Mass_flow_desuperheater.GetHashCode
            Hash = Hash Xor Desuperheating_QRecovery.GetHashCode
            Hash = Hash Xor Mass_flow_condensing_desuperheater.GetHashCode
            Hash = Hash Xor Tout.GetHashCode
            Hash = Hash Xor ToutStream.GetHashCode
            Hash = Hash Xor Tin.GetHashCode
            Hash = Hash Xor TinStream.GetHashCode
            Hash = Hash Xor Energy.GetHashCode
            Hash = Hash Xor Qsuperheat_Remaining_available.GetHashCode
            Hash = Hash Xor T2_SatRC.GetHashCode
            Hash = Hash Xor TemperatureMax.GetHashCode
            Hash = Hash Xor EnergyAvailableFromRefrigerant.GetHashCode
            Hash = Hash Xor EnergyCondensingTemperature.GetHashCode
            Hash = Hash Xor TIntermediate.GetHashCode
            Hash = Hash Xor Mass_Flow_Remaining.GetHashCode
            Hash = Hash Xor P2_min.GetHashCode
            Hash = Hash Xor EnergyRemainingCondensingDesup.GetHashCode
            Hash = Hash Xor Cp1.GetHashCode
            Return Hash
        End Function
    End Class

    ''' <summary>
    ''' Result record for an oil cooler calculation, with typed equality so that two results can be
    ''' compared value by value.
    ''' </summary>
    Public Class OilcoolerResults
        Implements System.IEquatable(Of OilcoolerResults)
        Implements BaseFramework.IEquipmentResults

        Public QReduction_cond As Decimal
        Public Energy As HeatLoad
        Public Tdisch_rcNum As Decimal
        Public T_final_oil As Decimal
        Public Toil_return As Temperature
        Public m_oil As VolumeFlowLiquid
        Public TemperatureMax As Decimal
        Public EnergyAvailableFromOil As Decimal
        Public Qtotal_available_oc As Decimal
        Public TinProcessStream As Decimal
        Public ToutProcessStream As Decimal
        Public EnergyRemaining As Decimal
        Public Tdisch_rc As Decimal

        Public Sub New()
            SetAllResults(Decimal.MaxValue)
        End Sub

        ''' <summary>
        ''' Copy constructor; Nothing falls back to the Decimal.MaxValue state, otherwise fields are
        ''' taken from Obj one by one.
        ''' </summary>
        Public Sub New(Obj As OilcoolerResults)
            If Obj Is Nothing Then
                SetAllResults(Decimal.MaxValue)
            Else
                QReduction_cond = Obj.QReduction_cond
                Energy = Obj.Energy
                Tdisch_rcNum = Obj.Tdisch_rcNum
                T_final_oil = Obj.T_final_oil
                Toil_return = Obj.Toil_return
                ' m_oil is rebuilt through the VolumeFlowLiquid constructor from Obj's value
                ' instead of being assigned directly like the other unit fields.
                m_oil = New VolumeFlowLiquid(Obj.m_oil)
                TemperatureMax = Obj.TemperatureMax
                EnergyAvailableFromOil = Obj.EnergyAvailableFromOil
                Qtotal_available_oc = Obj.Qtotal_available_oc
                TinProcessStream = Obj.TinProcessStream
                ToutProcessStream = Obj.ToutProcessStream
                EnergyRemaining = Obj.EnergyRemaining
                Tdisch_rc = Obj.Tdisch_rc
            End If
        End Sub

        ''' <summary>
        ''' Puts Value into every field, wrapping it in HeatLoad, Temperature or VolumeFlowLiquid
        ''' where the field is unit-typed.
        ''' </summary>
        Public Sub SetAllResults(ByVal Value As Decimal)
            QReduction_cond = Value
            Energy = New HeatLoad(Value)
            Tdisch_rcNum = Value
            T_final_oil = Value
            Toil_return = New Temperature(Value)
            ' The density always takes Decimal.MaxValue whatever Value is, so SetAllResults(0)
            ' yields a zero flow paired with a MaxValue density.
            m_oil = New VolumeFlowLiquid(Value, New Density(Decimal.MaxValue))
            TemperatureMax = Value
            EnergyAvailableFromOil = Value
            Qtotal_available_oc = Value
            TinProcessStream = Value
            ToutProcessStream = Value
            EnergyRemaining = Value
            Tdisch_rc = Value
        End Sub
        ''' <summary>
        ''' Starts at 0 and XORs each field's hash; the same fields take part here as in Equals, so
        ''' instances that Equals counts as equal give the same hash when each field's own hash
        ''' agrees with its own Equals.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim Hash As Integer = 0
            Hash = Hash Xor QReduction_cond.GetHashCode
            Hash = Hash Xor Energy.GetHashCode
            Hash = Hash Xor Tdisch_rcNum.GetHashCode
            Hash = Hash Xor T_final_oil.GetHashCode
            Hash = Hash Xor Toil_return.GetHashCode
            Hash = Hash Xor m_oil.GetHashCode
            Hash = Hash Xor TemperatureMax.GetHashCode
            Hash = Hash Xor EnergyAvailableFromOil.GetHashCode
            Hash = Hash Xor Qtotal_available_oc.GetHashCode
            Hash = Hash Xor TinProcessStream.GetHashCode
            Hash = Hash Xor ToutProcessStream.GetHashCode
            Hash = Hash Xor EnergyRemaining.GetHashCode
            Hash = Hash Xor Tdisch_rc.GetHashCode
            Return Hash

        End Function
        ''' <summary>
        ''' Compares every field in turn and returns False at the first mismatch; a Nothing argument
        ''' is never equal.
        ''' </summary>
        Public Overloads Function Equals(other As OilcoolerResults) As Boolean Implements IEquatable(Of OilcoolerResults).Equals
            If other Is Nothing Then Return False
            ' Object.Equals on two Decimals compares them by value, so 1.0 and 1.00 count as
            ' equal.
            If Not Object.Equals(QReduction_cond, other.QReduction_cond) Then Return False
            ' Unit-typed fields are compared with their own Equals, which is called on this
            ' instance's field, so that field must be set; both constructors set it.
            If Not Energy.Equals(other.Energy) Then Return False
            If Not Object.Equals(Tdisch_rcNum, other.Tdisch_rcNum) Then Return False
            If Not Object.Equals(T_final_oil, other.T_final_oil) Then Return False
            If Not Toil_return.Equals(other.Toil_return) Then Return False
            If Not m_oil.Equals(other.m_oil) Then Return False
            If Not Object.Equals(TemperatureMax, other.TemperatureMax) Then Return False
            If Not Object.Equals(EnergyAvailableFromOil, other.EnergyAvailableFromOil) Then Return False
            If Not Object.Equals(Qtotal_available_oc, other.Qtotal_available_oc) Then Return False
            If Not Object.Equals(TinProcessStream, other.TinProcessStream) Then Return False
            If Not Object.Equals(ToutProcessStream, other.ToutProcessStream) Then Return False
            If Not Object.Equals(EnergyRemaining, other.EnergyRemaining) Then Return False
            If Not Object.Equals(Tdisch_rc, other.Tdisch_rc) Then Return False
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Small group of three Decimal values, energy available from oil plus two temperatures, with
    ''' equality that tolerates small differences in two of them.
    ''' </summary>
    Public Class structCalculateOilEnergyGroup
        Implements System.IEquatable(Of structCalculateOilEnergyGroup)
        Public EnergyAvailableFromOil As Decimal
        Public TDischRc As Decimal
        Public TOilReturn As Decimal

        ''' <summary>
        ''' Every field takes DefaultValue, so New() marks all three as not computed with
        ''' Decimal.MaxValue, while New(0) starts them at zero.
        ''' </summary>
        Public Sub New(Optional DefaultValue As Decimal = Decimal.MaxValue)
            EnergyAvailableFromOil = DefaultValue
            TDischRc = DefaultValue
            TOilReturn = DefaultValue
        End Sub

        ''' <summary>
        ''' Energy and oil return temperature go through AreAlmostEqual with a tolerance argument of
        ''' 6, while TDischRc must match exactly; a Nothing argument is never equal.
        ''' </summary>
        Public Overloads Function Equals(other As structCalculateOilEnergyGroup) As Boolean Implements IEquatable(Of structCalculateOilEnergyGroup).Equals
            If other Is Nothing Then Return False
            If Not AreAlmostEqual(EnergyAvailableFromOil, other.EnergyAvailableFromOil, 6) Then Return False
            If Not TDischRc.Equals(other.TDischRc) Then Return False
            If Not AreAlmostEqual(TOilReturn, other.TOilReturn, 6) Then Return False
            Return True
        End Function
    End Class


    ''' <summary>
    ''' Group of refrigerant state values shared by superheat calculations: inlet temperature,
    ''' saturation temperature, minimum pressure, gas and liquid saturated enthalpies, energies and
    ''' desuperheater mass flow.
    ''' </summary>
    Public Class structCalculateSuperheatGroup
        Implements System.IEquatable(Of structCalculateSuperheatGroup)
        Public RefrigerantType As Refrigerant = Refrigerant.NoneRefrigerant
        Public Tin As Decimal
        Public EnergyAvailableFromRefrigerant As Decimal
        Public T2SatRC As Decimal
        ''' <summary>
        ''' These initializers run first and are then overwritten by the constructor, so New(0)
        ''' leaves P2Min at 0, not at Decimal.MaxValue.
        ''' </summary>
        Public P2Min As Decimal = Decimal.MaxValue
        Public H2GasSat As Decimal = Decimal.MaxValue
        Public H2LiqSat As Decimal = Decimal.MaxValue
        Public EnergyCondensingTemperature As Decimal = Decimal.MaxValue
        Public MassFlowDesuperheater As Decimal = Decimal.MaxValue

        ''' <summary>
        ''' Sets every Decimal field to DefaultValue; RefrigerantType is left at its NoneRefrigerant
        ''' initializer.
        ''' </summary>
        Public Sub New(Optional DefaultValue As Decimal = Decimal.MaxValue)
            Tin = DefaultValue
            EnergyAvailableFromRefrigerant = DefaultValue
            T2SatRC = DefaultValue
            P2Min = DefaultValue
            H2GasSat = DefaultValue
            H2LiqSat = DefaultValue
            EnergyCondensingTemperature = DefaultValue
            MassFlowDesuperheater = DefaultValue
        End Sub

        ''' <summary>
        ''' Only EnergyAvailableFromRefrigerant goes through AreAlmostEqual, with tolerance argument
        ''' 8; the refrigerant type and every other value must match exactly, and a Nothing argument
        ''' is never equal.
        ''' </summary>
        Public Overloads Function Equals(other As structCalculateSuperheatGroup) As Boolean Implements IEquatable(Of structCalculateSuperheatGroup).Equals
            If other Is Nothing Then Return False
            If Not RefrigerantType.Equals(other.RefrigerantType) Then Return False
            If Not Tin.Equals(other.Tin) Then Return False
            If Not AreAlmostEqual(EnergyAvailableFromRefrigerant, other.EnergyAvailableFromRefrigerant, 8) Then Return False
            If Not T2SatRC.Equals(other.T2SatRC) Then Return False
            If Not P2Min.Equals(other.P2Min) Then Return False
            If Not H2GasSat.Equals(other.H2GasSat) Then Return False
            If Not H2LiqSat.Equals(other.H2LiqSat) Then Return False
            If Not EnergyCondensingTemperature.Equals(other.EnergyCondensingTemperature) Then Return False
            If Not MassFlowDesuperheater.Equals(other.MassFlowDesuperheater) Then Return False
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Result record for a subcooler calculation, holding stream temperatures, flash gas values,
    ''' mass flows with and without subcooling, and the savings derived from them.
    ''' </summary>
    Public Class SubcoolerResults
        Implements IEquatable(Of SubcoolerResults)
        Implements BaseFramework.IEquipmentResults

        Public Tout As Decimal
        Public ToutStream As Decimal
        Public Tin As Decimal
        Public TinStream As Decimal
        Public Energy As HeatLoad
        Public EnergyPotential As HeatLoad
        Public RefrigerantInitialTemp As Decimal
        Public FlashGasRC As Decimal
        Public FlashGasSC As Decimal
        Public RefrigerantFlowRate As Decimal
        Public RefrigerantFlowRatePotential As MassFlow
        Public SavingsPourcentage As Decimal
        Public SavingsPourcentagePotential As Decimal
        Public SavingsKW As ElectricPower
        Public TmaxOutProcessStream As Temperature
        Public TemperatureMax As Decimal
        Public T1_RC_Sat As Decimal
        Public H3_SC As Decimal
        Public MassFlowWithoutSubcooling As Decimal
        Public MassFlowWithSubcooling As Decimal
        Public MassFlowSubcoolerBeforeSubcooling As Decimal
        Public MassFlowSubcoolerAfterSubcooling As Decimal
        Public DeltaT_SC_Cond As Decimal
        Public T2sat_RC As Decimal
        Public P2_RC As Decimal
        Public RefrigerantType As Refrigerant

        ''' <summary>
        ''' Leaves every field at Decimal.MaxValue and RefrigerantType at NoneRefrigerant.
        ''' </summary>
        Public Sub New()
            SetAllResults(Decimal.MaxValue)
        End Sub

        ''' <summary>
        ''' Copy constructor; Nothing falls back to the empty state, otherwise every field,
        ''' RefrigerantType included, is assigned from Obj.
        ''' </summary>
        Public Sub New(Obj As SubcoolerResults)
            If Obj Is Nothing Then
                SetAllResults(Decimal.MaxValue)
            Else
                Tout = Obj.Tout
                ToutStream = Obj.ToutStream
                Tin = Obj.Tin
                TinStream = Obj.TinStream
                Energy = Obj.Energy
                EnergyPotential = Obj.EnergyPotential
                RefrigerantInitialTemp = Obj.RefrigerantInitialTemp
                FlashGasRC = Obj.FlashGasRC
                FlashGasSC = Obj.FlashGasSC
                RefrigerantFlowRate = Obj.RefrigerantFlowRate
                RefrigerantFlowRatePotential = Obj.RefrigerantFlowRatePotential
                SavingsPourcentage = Obj.SavingsPourcentage
                SavingsPourcentagePotential = Obj.SavingsPourcentagePotential
                SavingsKW = Obj.SavingsKW
                TmaxOutProcessStream = Obj.TmaxOutProcessStream
                TemperatureMax = Obj.TemperatureMax
                T1_RC_Sat = Obj.T1_RC_Sat
                H3_SC = Obj.H3_SC
                MassFlowWithoutSubcooling = Obj.MassFlowWithoutSubcooling
                MassFlowWithSubcooling = Obj.MassFlowWithSubcooling
                MassFlowSubcoolerBeforeSubcooling = Obj.MassFlowSubcoolerBeforeSubcooling
                MassFlowSubcoolerAfterSubcooling = Obj.MassFlowSubcoolerAfterSubcooling
                DeltaT_SC_Cond = Obj.DeltaT_SC_Cond
                T2sat_RC = Obj.T2sat_RC
                P2_RC = Obj.P2_RC
                RefrigerantType = Obj.RefrigerantType
            End If
        End Sub

        ''' <summary>
        ''' Unlike the desuperheater record, this reset also sets RefrigerantType back to
        ''' NoneRefrigerant whatever Value is, so SetAllResults(0) zeroes the numbers and clears the
        ''' refrigerant.
        ''' </summary>
        Public Sub SetAllResults(ByVal Value As Decimal)
            Tout = Value
            ToutStream = Value
            Tin = Value
            TinStream = Value
            Energy = New HeatLoad(Value)
            EnergyPotential = New HeatLoad(Value)
            RefrigerantInitialTemp = Value
            FlashGasRC = Value
            FlashGasSC = Value
            RefrigerantFlowRate = Value
            RefrigerantFlowRatePotential = New MassFlow(Value)
            SavingsPourcentage = Value
            SavingsPourcentagePotential = Value
            SavingsKW = New ElectricPower(Value)
            TmaxOutProcessStream = New Temperature(Value)
            TemperatureMax = Value
            T1_RC_Sat = Value
            H3_SC = Value
            MassFlowWithoutSubcooling = Value
            MassFlowWithSubcooling = Value
            MassFlowSubcoolerBeforeSubcooling = Value
            MassFlowSubcoolerAfterSubcooling = Value
            DeltaT_SC_Cond = Value
            T2sat_RC = Value
            P2_RC = Value
            RefrigerantType = Refrigerant.NoneRefrigerant
        End Sub

        ''' <summary>
        ''' Starts at 0 and XORs every field's hash, the refrigerant enum included; the order of the
        ''' lines does not change the result.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim Hash As Integer = 0
            Hash = Hash Xor Tout.GetHashCode()
            Hash = Hash Xor ToutStream.GetHashCode()
            Hash = Hash Xor Tin.GetHashCode()
            Hash = Hash Xor TinStream.GetHashCode()
            Hash = Hash Xor Energy.GetHashCode()
            Hash = Hash Xor EnergyPotential.GetHashCode()
            Hash = Hash Xor RefrigerantInitialTemp.GetHashCode()
            Hash = Hash Xor FlashGasRC.GetHashCode()
            Hash = Hash Xor FlashGasSC.GetHashCode()
            Hash = Hash Xor RefrigerantFlowRate.GetHashCode
            Hash = Hash Xor RefrigerantFlowRatePotential.GetHashCode
            Hash = Hash Xor SavingsPourcentage.GetHashCode()
            Hash = Hash Xor SavingsPourcentagePotential.GetHashCode()
            Hash = Hash Xor SavingsKW.GetHashCode()
            Hash = Hash Xor TmaxOutProcessStream.GetHashCode()
            Hash = Hash Xor TemperatureMax.GetHashCode()
            Hash = Hash Xor T1_RC_Sat.GetHashCode()
            Hash = Hash Xor H3_SC.GetHashCode()
            Hash = Hash Xor MassFlowWithoutSubcooling.GetHashCode()
            Hash = Hash Xor MassFlowWithSubcooling.GetHashCode()
            Hash = Hash Xor MassFlowSubcoolerBeforeSubcooling.GetHashCode()
            Hash = Hash Xor MassFlowSubcoolerAfterSubcooling.GetHashCode()
            Hash = Hash Xor DeltaT_SC_Cond.GetHashCode()
            Hash = Hash Xor T2sat_RC.GetHashCode()
            Hash = Hash Xor P2_RC.GetHashCode()
            Hash = Hash Xor RefrigerantType.GetHashCode()
            Return Hash
        End Function
        ''' <summary>
        ''' Walks the fields in declaration order and returns False at the first difference;
        ''' Decimals compare by value through Object.Equals and unit-typed fields through their own
        ''' Equals.
        ''' </summary>
        Public Overloads Function Equals(other As SubcoolerResults) As Boolean Implements IEquatable(Of SubcoolerResults).Equals
            If other Is Nothing Then Return False
            If Not Object.Equals(Tout, other.Tout) Then Return False
            If Not Object.Equals(ToutStream, other.ToutStream) Then Return False
            If Not Object.Equals(Tin, other.Tin) Then Return False
            If Not Object.Equals(TinStream, other.TinStream) Then Return False
            If Not Energy.Equals(other.Energy) Then Return False
            If Not EnergyPotential.Equals(other.EnergyPotential) Then Return False
            If Not Object.Equals(RefrigerantInitialTemp, other.RefrigerantInitialTemp) Then Return False
            If Not Object.Equals(FlashGasRC, other.FlashGasRC) Then Return False
            If Not Object.Equals(FlashGasSC, other.FlashGasSC) Then Return False
            If Not Object.Equals(RefrigerantFlowRate, other.RefrigerantFlowRate) Then Return False
            If Not RefrigerantFlowRatePotential.Equals(other.RefrigerantFlowRatePotential) Then Return False
            If Not Object.Equals(SavingsPourcentage, other.SavingsPourcentage) Then Return False
            If Not Object.Equals(SavingsPourcentagePotential, other.SavingsPourcentagePotential) Then Return False
            If Not SavingsKW.Equals(other.SavingsKW) Then Return False
            If Not TmaxOutProcessStream.Equals(other.TmaxOutProcessStream) Then Return False
            If Not Object.Equals(TemperatureMax, other.TemperatureMax) Then Return False
            If Not Object.Equals(T1_RC_Sat, other.T1_RC_Sat) Then Return False
            If Not Object.Equals(H3_SC, other.H3_SC) Then Return False
            If Not Object.Equals(MassFlowWithoutSubcooling, other.MassFlowWithoutSubcooling) Then Return False
            If Not Object.Equals(MassFlowWithSubcooling, other.MassFlowWithSubcooling) Then Return False
            If Not Object.Equals(MassFlowSubcoolerBeforeSubcooling, other.MassFlowSubcoolerBeforeSubcooling) Then Return False
            If Not Object.Equals(MassFlowSubcoolerAfterSubcooling, other.MassFlowSubcoolerAfterSubcooling) Then Return False
            If Not Object.Equals(DeltaT_SC_Cond, other.DeltaT_SC_Cond) Then Return False
            If Not Object.Equals(T2sat_RC, other.T2sat_RC) Then Return False
            If Not Object.Equals(P2_RC, other.P2_RC) Then Return False
            ' The refrigerant enum is boxed and compared by value, so two results match only when
            ' both name the same refrigerant.
            If Not Object.Equals(RefrigerantType, other.RefrigerantType) Then Return False


            Return True
        End Function
    End Class

    ''' <summary>
    ''' Result record for a supercharger calculation, holding refrigerant mass flows, power use,
    ''' load reduction, pressures and temperatures, plus electricity cost and CO2 emission values.
    ''' </summary>
    Public Class SuperchargerResults
        Implements IEquatable(Of SuperchargerResults)
        Implements BaseFramework.IEquipmentResults

        Public ToutStream As Decimal
        Public TinStream As Decimal
        Public M_Refri_Supercharger As Decimal
        Public M_Refri_SuperchargerPotential As MassFlow
        Public PowerUsageWithoutMotorEfficiency As ElectricPower
        Public LoadReduction As Decimal
        Public Energy As HeatLoad
        Public EnergyPotential As HeatLoad
        Public T2_HP As Temperature
        Public P2_HP As Decimal
        Public T_Condminimale As Temperature
        Public TemperatureMax As Decimal
        Public P2_RC As Decimal
        Public M_Refrigerant_Total As Decimal
        Public TliqAfterSupercharger As Decimal
        Public ElectricityCost As Decimal
        Public ElectricityCO2Emissions As Decimal
        Public RefrigerantType As Refrigerant

        Public Sub New()
            SetAllResults(Decimal.MaxValue)
        End Sub

        ''' <summary>
        ''' Copy constructor; Nothing falls back to the empty state, otherwise each field is
        ''' assigned from Obj.
        ''' </summary>
        Public Sub New(Obj As SuperchargerResults)
            If Obj Is Nothing Then
                SetAllResults(Decimal.MaxValue)
            Else
                ToutStream = Obj.ToutStream
                TinStream = Obj.TinStream
                M_Refri_Supercharger = Obj.M_Refri_Supercharger
                M_Refri_SuperchargerPotential = Obj.M_Refri_SuperchargerPotential
                PowerUsageWithoutMotorEfficiency = Obj.PowerUsageWithoutMotorEfficiency
                LoadReduction = Obj.LoadReduction
                Energy = Obj.Energy
                EnergyPotential = Obj.EnergyPotential
                T2_HP = Obj.T2_HP
                P2_HP = Obj.P2_HP
                T_Condminimale = Obj.T_Condminimale
                TemperatureMax = Obj.TemperatureMax
                P2_RC = Obj.P2_RC
                M_Refrigerant_Total = Obj.M_Refrigerant_Total
                TliqAfterSupercharger = Obj.TliqAfterSupercharger
                ElectricityCost = Obj.ElectricityCost
                ElectricityCO2Emissions = Obj.ElectricityCO2Emissions
                RefrigerantType = Obj.RefrigerantType
            End If
        End Sub

        ''' <summary>
        ''' Puts Value into every numeric and unit field and resets RefrigerantType to
        ''' NoneRefrigerant, as the subcooler record does.
        ''' </summary>
        Public Sub SetAllResults(ByVal Value As Decimal)
            ToutStream = Value
            TinStream = Value
            M_Refri_Supercharger = Value
            M_Refri_SuperchargerPotential = New MassFlow(Value)
            PowerUsageWithoutMotorEfficiency = New ElectricPower(Value)
            LoadReduction = Value
            Energy = New HeatLoad(Value)
            EnergyPotential = New HeatLoad(Value)
            T2_HP = New Temperature(Value)
            P2_HP = Value
            T_Condminimale = New Temperature(Value)
            TemperatureMax = Value
            P2_RC = Value
            M_Refrigerant_Total = Value
            TliqAfterSupercharger = Value
            ElectricityCost = Value
            ElectricityCO2Emissions = Value
            RefrigerantType = Refrigerant.NoneRefrigerant
        End Sub

        ''' <summary>
        ''' Starts at 0 and XORs the hash of every field, the refrigerant enum included.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim Hash As Integer = 0
            Hash = Hash Xor ToutStream.GetHashCode
            Hash = Hash Xor TinStream.GetHashCode
            Hash = Hash Xor M_Refri_Supercharger.GetHashCode
            Hash = Hash Xor M_Refri_SuperchargerPotential.GetHashCode
            Hash = Hash Xor PowerUsageWithoutMotorEfficiency.GetHashCode
            Hash = Hash Xor LoadReduction.GetHashCode
            Hash = Hash Xor Energy.GetHashCode
            Hash = Hash Xor EnergyPotential.GetHashCode
            Hash = Hash Xor T2_HP.GetHashCode
            Hash = Hash Xor P2_HP.GetHashCode
            Hash = Hash Xor T_Condminimale.GetHashCode
            Hash = Hash Xor TemperatureMax.GetHashCode
            Hash = Hash Xor P2_RC.GetHashCode
            Hash = Hash Xor M_Refrigerant_Total.GetHashCode
            Hash = Hash Xor TliqAfterSupercharger.GetHashCode
            Hash = Hash Xor ElectricityCost.GetHashCode
            Hash = Hash Xor ElectricityCO2Emissions.GetHashCode
            Hash = Hash Xor RefrigerantType.GetHashCode
            Return Hash
        End Function
        ''' <summary>
        ''' Field-by-field comparison in declaration order that returns False at the first mismatch;
        ''' a Nothing argument is never equal.
        ''' </summary>
        Public Overloads Function Equals(other As SuperchargerResults) As Boolean Implements IEquatable(Of SuperchargerResults).Equals
            If other Is Nothing Then Return False
            If Not Object.Equals(ToutStream, other.ToutStream) Then Return False
            If Not Object.Equals(TinStream, other.TinStream) Then Return False
            If Not Object.Equals(M_Refri_Supercharger, other.M_Refri_Supercharger) Then Return False
            If Not M_Refri_SuperchargerPotential.Equals(other.M_Refri_SuperchargerPotential) Then Return False
            If Not PowerUsageWithoutMotorEfficiency.Equals(other.PowerUsageWithoutMotorEfficiency) Then Return False
            If Not Object.Equals(LoadReduction, other.LoadReduction) Then Return False
            If Not Energy.Equals(other.Energy) Then Return False
            If Not EnergyPotential.Equals(other.EnergyPotential) Then Return False
            If Not T2_HP.Equals(other.T2_HP) Then Return False
            ' P2_HP is a Decimal compared with Decimal.Equals directly, which gives the same
            ' result as the Object.Equals used for the other Decimal fields.
            If Not P2_HP.Equals(other.P2_HP) Then Return False
            If Not T_Condminimale.Equals(other.T_Condminimale) Then Return False
            If Not Object.Equals(TemperatureMax, other.TemperatureMax) Then Return False
            If Not Object.Equals(P2_RC, other.P2_RC) Then Return False
            If Not Object.Equals(M_Refrigerant_Total, other.M_Refrigerant_Total) Then Return False
            If Not Object.Equals(TliqAfterSupercharger, other.TliqAfterSupercharger) Then Return False
            If Not Object.Equals(ElectricityCost, other.ElectricityCost) Then Return False
            If Not Object.Equals(ElectricityCO2Emissions, other.ElectricityCO2Emissions) Then Return False
            If Not Object.Equals(RefrigerantType, other.RefrigerantType) Then Return False
            Return True
        End Function
    End Class
#End Region

End Namespace
