' Models an oil cooler that moves heat from compressor oil into a process stream, and exposes its
' inputs and calculated results through the heat-recovery and NTU interfaces. The inputs are the
' approach temperature, stream name, NTU calculator and NTU switch; they live in fields and take
' part in equality, hashing and copying. Every result is held in one OilcoolerResults object that
' XML serialization skips. Result getters return -1, or a unit object built from -1, while that
' object is Nothing, and any result setter creates it on first use, so results can be assigned in
' any order. Flowrate, remaining oil energy and LMTD are not stored but recomputed from the stored
' results on each read.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Util

Namespace Refrigeration
    ''' <summary>
    ''' Secondary Refrigeration Equipment used to transfer heat available from compressor 
    ''' oil and recovered into process streams requiring heat or warming.
    ''' Refrigerants like Ammonia and Glycol use this.
    ''' Refrigerant Ethane, Propane, Butane, R-134, R-1270 should use desuperheater.
    ''' </summary>
    ''' <remarks>Using Process Stream as heat sink (water) rather than condenser secondary refrigeration loop.
    ''' Difference with the subcooler is that it takes the oil from the evap, and
    ''' uses it to heat the cold stream.
    ''' </remarks>
    <Serializable()> Public Class Oilcooler
        Inherits RefrigerationEquipment
        Implements IHeatRecoveryEquipmentResults

#Region " Members "
        ''' <summary>
        ''' Sub cooler Approach Temperature (lowerst point for both streams)
        ''' </summary>
        ''' <remarks></remarks>
        Private mdblDeltaTHX As Units.DeltaTemperature
        ''' <summary>
        ''' Name of the process stream this unit heats. Empty means no stream is assigned, which
        ''' makes RemainingEnergyOil report the full oil energy rather than the remainder.
        ''' </summary>
        Private mstrStreamName As String = ""
        ''' <summary>
        ''' Starts as a new NTUCalculator in InitializeOilcooler, and the copy constructor rebuilds
        ''' it instead of sharing it.
        ''' </summary>
        Private mobjNTUCalculator As NTUCalculator = Nothing
        ''' <summary>
        ''' When True, IsFieldVisible hides the minimum approach temperature field.
        ''' </summary>
        Private mboolUseNTUMethod As Boolean = False
        ''' <summary>
        ''' Stays Nothing until a result setter runs or a copy brings results across; while it is
        ''' Nothing, the result getters return -1 values. Equals and GetHashCode leave it out.
        ''' </summary>
        Private mobjOilcoolerResults As OilcoolerResults = Nothing
#End Region

#Region " Properties "
        ''' <summary>
        ''' [deg C] Approach Temperature
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DeltaTHX() As Units.DeltaTemperature
            Get
                Return mdblDeltaTHX
            End Get
            Set(ByVal Value As Units.DeltaTemperature)
                mdblDeltaTHX = Value
            End Set
        End Property

        Public Property StreamName() As String Implements IHeatRecoveryEquipmentResults.StreamName
            Get
                Return mstrStreamName
            End Get
            Set(ByVal Value As String)
                ' Nothing or empty input is stored as "", so the "no stream" state has a single
                ' value for RemainingEnergyOil to test.
                If IsNullOrEmptyString(Value) Then Value = ""
                mstrStreamName = Value
            End Set
        End Property

        ''' <summary>
        ''' Calculated results when using NTU method.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property NTUCalculator() As NTUCalculator Implements INTUEquipment.NTUCalculator
            Get
                Return mobjNTUCalculator
            End Get
            Set(ByVal value As NTUCalculator)
                mobjNTUCalculator = value
            End Set
        End Property

        ''' <summary>
        ''' Indicates whether using NTU Method
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property UseNTUMethod() As Boolean Implements INTUEquipment.UseNTUMethod
            Get
                Return mboolUseNTUMethod
            End Get
            Set(ByVal value As Boolean)
                mboolUseNTUMethod = value
            End Set
        End Property

#Region " Results "

        ''' <summary>
        ''' Oil cooler Results
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Temporary used for test cases</remarks>
        <XmlIgnore()> Public Property OilcoolerResults() As OilcoolerResults
            Get
                Return mobjOilcoolerResults
            End Get
            Set(ByVal Value As OilcoolerResults)
                mobjOilcoolerResults = Value
            End Set
        End Property

        ''' <summary>
        ''' [kW] Heat reduced
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore()> Public Property QReduction_cond() As Decimal
            Get
                ' Every result property below follows this pattern: read through the results
                ' object, else return -1; writing creates the results object if it is missing, so
                ' after one set the other getters read from that object instead of returning -1.
                If (Not mobjOilcoolerResults Is Nothing) Then
                    Return (mobjOilcoolerResults.QReduction_cond)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.QReduction_cond = Value
            End Set
        End Property

        <XmlIgnore()> Public Property HeatRecovery() As Units.HeatLoad Implements IHeatRecoveryEquipmentResults.HeatRecovery
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' Heat recovery for the interface is the Energy value of the results.
                    Return (mobjOilcoolerResults.Energy)
                End If
                Return New Units.HeatLoad(-1)
            End Get
            Set(ByVal Value As Units.HeatLoad)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.Energy = Value
            End Set
        End Property

        ''' <summary>
        ''' [deg C] Compressor Discharge Temperature
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore()> Public Property Tdisch_rcNum() As Decimal
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' Tdisch_rcNum is stored separately from Tdisch_rc; Tin and LMTD read
                    ' Tdisch_rc, not this value.
                    Return (mobjOilcoolerResults.Tdisch_rcNum)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.Tdisch_rcNum = Value
            End Set
        End Property

        ''' <summary>
        ''' Refrigeration Equipment Outlet Temperature [deg C]
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Alias</remarks>
        <XmlIgnore()> Public Property Tout() As Units.Temperature Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Tout
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' The outlet temperature given to the heat-recovery interface is the final oil
                    ' temperature, read as Celsius.
                    Return (New Units.Temperature(mobjOilcoolerResults.T_final_oil, Units.Temperature.Unit.Celsius))
                End If
                Return New Units.Temperature(-1)
            End Get
            Set(ByVal Value As Units.Temperature)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                ' Converted to Celsius before storing, so a temperature passed in any unit reads
                ' back as the same temperature.
                mobjOilcoolerResults.T_final_oil = Value.Value(Units.Temperature.Unit.Celsius)
            End Set
        End Property

        <XmlIgnore()> Public Property Toil_return() As Units.Temperature
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' Returned as stored, with no conversion.
                    Return (mobjOilcoolerResults.Toil_return)
                End If
                Return New Units.Temperature(-1)
            End Get
            Set(ByVal Value As Units.Temperature)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.Toil_return = Value
            End Set
        End Property

        <XmlIgnore()> Public Property m_oil() As Units.VolumeFlowLiquid

            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    Return (mobjOilcoolerResults.m_oil)
                End If
                ' With no results, both the flow and its density are -1.
                Return New Units.VolumeFlowLiquid(-1, New Units.Density(-1))
            End Get
            Set(ByVal Value As Units.VolumeFlowLiquid)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.m_oil = Value
            End Set
        End Property

        <XmlIgnore()> Public Property TemperatureMax() As Decimal Implements IHeatRecoveryEquipmentResults.TemperatureMax
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    Return (mobjOilcoolerResults.TemperatureMax)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.TemperatureMax = Value
            End Set
        End Property

        <XmlIgnore()> Public Property EnergyAvailableFromOil() As Decimal
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' RemainingEnergyOil returns this value whole when no stream is set, and uses
                    ' it as the starting value of the remainder otherwise.
                    Return (mobjOilcoolerResults.EnergyAvailableFromOil)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.EnergyAvailableFromOil = Value
            End Set
        End Property

        ''' <summary>
        ''' Energy Measured in kW
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore()> Public Property Qtotal_available_oc() As Decimal
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' RemainingEnergyAvailableFromOil subtracts this value from
                    ' EnergyAvailableFromOil.
                    Return (mobjOilcoolerResults.Qtotal_available_oc)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.Qtotal_available_oc = Value
            End Set
        End Property


        <XmlIgnore()> Public Property TinProcessStream() As Decimal
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' LMTD uses this as the cold-side inlet temperature.
                    Return (mobjOilcoolerResults.TinProcessStream)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.TinProcessStream = Value
            End Set
        End Property

        <XmlIgnore()> Public Property ToutProcessStream() As Decimal
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' LMTD uses this as the cold-side outlet temperature.
                    Return (mobjOilcoolerResults.ToutProcessStream)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.ToutProcessStream = Value
            End Set
        End Property

        <XmlIgnore()> Public Property EnergyRemaining() As Decimal
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' Stored as given; the remaining-energy properties below compute their own
                    ' figure and do not read this one.
                    Return (mobjOilcoolerResults.EnergyRemaining)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.EnergyRemaining = Value
            End Set
        End Property
        ''' <summary>
        ''' Refrigeration Equipment Inlet Temperature [deg C]
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Alias</remarks>
        <XmlIgnore()> Public Property Tin() As Units.Temperature Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Tin
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' The inlet temperature reported to the interface is the discharge temperature
                    ' Tdisch_rc, which the setter below stores in Celsius.
                    Return (New Units.Temperature(mobjOilcoolerResults.Tdisch_rc))
                End If
                Return New Units.Temperature(-1)
            End Get
            Set(ByVal Value As Units.Temperature)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                mobjOilcoolerResults.Tdisch_rc = Value.Value(Units.Temperature.Unit.Celsius)
            End Set
        End Property
        ''' <summary>
        ''' The getter always returns the oil specific heat from GenerateOilCP, and the setter
        ''' discards its value, so assigning Cp has no effect.
        ''' </summary>
        Public Property Cp() As Units.SpecificHeat Implements INTUEquipment.Cp
            Get
                Return Units.SpecificHeat.GenerateOilCP
            End Get
            Set(ByVal Value As Units.SpecificHeat)
            End Set
        End Property

        ''' <summary>
        ''' Mass flow of oil [kg/s], from the volume flow in US gallons per minute at 900 kg/m^3.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore()> Public Property Flowrate() As Decimal Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Flowrate
            Get
                ' m_oil is held as a volume flow; this getter converts it to a mass flow.
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' An invalid stored flow returns -1 instead of being converted.
                    If Not Units.UnitUtil.IsValidNumber(mobjOilcoolerResults.m_oil) Then
                        Return -1
                    End If
                    ' US gallons per minute times 3.78 gives litres per minute, dividing by 60
                    ' gives litres per second, and multiplying by 900/1000 gives kilograms per
                    ' second at 900 kg/m³. For 10 gpm: 10 * 3.78 / 60 = 0.63 L/s, and 0.63 * 0.9 =
                    ' 0.567 kg/s.
                    Return (mobjOilcoolerResults.m_oil.Value(Units.AbstractVolumeFlow.Unit.USGallonPerMinute) * 3.78D / 60 * 900 / 1000)
                End If
                Return -1
            End Get
            Set(ByVal Value As Decimal)
                If (mobjOilcoolerResults Is Nothing) Then mobjOilcoolerResults = New OilcoolerResults()
                ' The value given is taken as US gallons per minute at 900 kg/m³, so setting 10
                ' reads back from the getter as 0.567.
                mobjOilcoolerResults.m_oil = New Units.VolumeFlowLiquid(Value, New Units.Density(900, Units.Density.Unit.KiloPerCubicMeter),
                                                                    Units.AbstractVolumeFlow.Unit.USGallonPerMinute)
            End Set
        End Property

        ''' <summary>
        ''' Chooses which oil energy figure to report: with no stream assigned, all the energy the
        ''' oil holds counts as still available.
        ''' </summary>
        Public ReadOnly Property RemainingEnergyOil() As Units.HeatLoad
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    If IsNullOrEmptyString(mstrStreamName) Then
                        Return (New Units.HeatLoad(EnergyAvailableFromOil, Units.HeatLoad.Unit.KiloWatt))
                    Else
                        ' With a stream assigned, the energy already taken by it is subtracted.
                        Return (RemainingEnergyAvailableFromOil)
                    End If
                Else
                    Return (New Units.HeatLoad(-1))
                End If
            End Get
        End Property

        ''' <summary>
        ''' Remaining RemainingEnergyAvailableFromOil kW.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore> Public ReadOnly Property RemainingEnergyAvailableFromOil() As Units.HeatLoad
            Get
                If (Not mobjOilcoolerResults Is Nothing) Then
                    ' Both terms must be valid numbers; otherwise the sentinel -1 is returned.
                    If (IsValidNumber(mobjOilcoolerResults.EnergyAvailableFromOil) And
                        IsValidNumber(mobjOilcoolerResults.Qtotal_available_oc)) Then
                        ' Remaining energy is available minus taken, in kW; for example, 120 kW
                        ' available and 45 kW taken give 75 kW.
                        Return (New Units.HeatLoad(mobjOilcoolerResults.EnergyAvailableFromOil - mobjOilcoolerResults.Qtotal_available_oc, Units.HeatLoad.Unit.KiloWatt))
                    End If
                End If
                Return (New Units.HeatLoad(-1))
            End Get
        End Property

        ''' <summary>
        ''' L.M.T.D. [deg C]
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <XmlIgnore()> Public ReadOnly Property LMTD() As Units.DeltaTemperature
            Get
                ' Any exception during the calculation is logged through ExceptionAppend and
                ' reported as -1, so callers only need to test for the sentinel.
                Try
                    If (Not mobjOilcoolerResults Is Nothing) Then

                        ' All four temperatures must be valid before any difference is taken; if
                        ' any one is missing, the result is -1.
                        If (Not IsValidNumber(mobjOilcoolerResults.T_final_oil)) Then Return (New Units.DeltaTemperature(-1))
                        If (Not IsValidNumber(mobjOilcoolerResults.TinProcessStream)) Then Return (New Units.DeltaTemperature(-1))
                        If (Not IsValidNumber(mobjOilcoolerResults.Tdisch_rc)) Then Return (New Units.DeltaTemperature(-1))
                        If (Not IsValidNumber(mobjOilcoolerResults.ToutProcessStream)) Then Return (New Units.DeltaTemperature(-1))

                        ' The hot inlet must be above the cold outlet; otherwise the hot-end
                        ' difference Tdisch_rc - ToutProcessStream is zero or negative and its
                        ' logarithm is undefined.
                        If (Tin.Value(Units.Temperature.Unit.Celsius) > ToutProcessStream) Then
                            If (IsValidDenominator(mobjOilcoolerResults.T_final_oil - mobjOilcoolerResults.TinProcessStream) And
                            IsValidDenominator(Math.Log((mobjOilcoolerResults.Tdisch_rc - mobjOilcoolerResults.ToutProcessStream)))) Then
                                ' Three guards apply: the cold-end difference must be non-zero,
                                ' the ratio of the two end differences must be positive, and its
                                ' logarithm must be non-zero. The last guard excludes equal end
                                ' differences, where the formula would divide by zero.
                                If ((mobjOilcoolerResults.T_final_oil - mobjOilcoolerResults.TinProcessStream) <> 0 And
                                    Math.Log((mobjOilcoolerResults.Tdisch_rc - mobjOilcoolerResults.ToutProcessStream) / (mobjOilcoolerResults.T_final_oil - mobjOilcoolerResults.TinProcessStream)) <> 0 And
                                     (mobjOilcoolerResults.Tdisch_rc - mobjOilcoolerResults.ToutProcessStream) / (mobjOilcoolerResults.T_final_oil - mobjOilcoolerResults.TinProcessStream) > 0) Then
                                    ' LMTD = (dT1 - dT2) / ln(dT1 / dT2), where dT1 = Tdisch_rc -
                                    ' ToutProcessStream and dT2 = T_final_oil - TinProcessStream.
                                    ' For example, 80 and 50 give dT1 = 30, and 40 and 30 give dT2
                                    ' = 10, so LMTD = 20 / ln 3 ≈ 18.2 °C.
                                    Return (New Units.DeltaTemperature((mobjOilcoolerResults.Tdisch_rc - mobjOilcoolerResults.ToutProcessStream _
                                          - (mobjOilcoolerResults.T_final_oil - mobjOilcoolerResults.TinProcessStream)) _
                                          / Math.Log((mobjOilcoolerResults.Tdisch_rc - mobjOilcoolerResults.ToutProcessStream) / (mobjOilcoolerResults.T_final_oil - mobjOilcoolerResults.TinProcessStream)), Units.DeltaTemperature.Unit.Celsius))
                                End If
                            End If
                        End If
                    End If
                    ' Reached when there are no results or any guard above fails.
                    Return (New Units.DeltaTemperature(-1))

                Catch ex As Exception
                    ExceptionAppend(ex)
                    Return (New Units.DeltaTemperature(-1))
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Whether the current stream can be condensed.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property CanCondense() As Boolean Implements INTUEquipment.CanCondense
            Get

                ' An oil cooler never reports its stream as condensable.
                Return (False)

            End Get
        End Property

#End Region

#End Region

#Region " Construtors "
        ''' <summary>
        ''' Delegates to the named constructor with an empty name, then sets the defaults and the
        ''' equipment type.
        ''' </summary>
        Public Sub New()
            Me.New("")
            InitializeOilcooler()
            Me.EquipmentType = BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
        End Sub

        Public Sub New(ByVal Name As String)
            ' Sets the 5 °C approach, an empty stream name and a fresh NTU calculator with NTU
            ' off, before the name and equipment type are assigned.
            InitializeOilcooler()

            MyBase.Name = Name
            Me.EquipmentType = BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
        End Sub

        Public Sub New(ByVal obj As Oilcooler, Optional CopyReferences As Boolean = True)
            MyBase.New(obj)
            ' A Nothing source leaves only what the base constructor and the field initializers
            ' set; InitializeOilcooler is not called on this path.
            If (obj Is Nothing) Then Exit Sub

            MyBase.Name = obj.Name
            MyBase.EquipmentType = obj.EquipmentType
            ' The approach temperature and NTU calculator are rebuilt as new objects rather than
            ' shared with the source.
            mdblDeltaTHX = New Units.DeltaTemperature(obj.DeltaTHX)
            mobjNTUCalculator = New NTUCalculator(obj.NTUCalculator)
            mboolUseNTUMethod = obj.UseNTUMethod

            ' When CopyReferences is False, the stream link is dropped and StreamName keeps its ""
            ' initializer, so the copy is not tied to any process stream.
            If (CopyReferences) Then
                mstrStreamName = obj.StreamName
            End If

            ' Results are rebuilt from the source's results object rather than shared with it.
            mobjOilcoolerResults = New OilcoolerResults(obj.OilcoolerResults)
        End Sub

        Public Sub New(ByVal Equipment As BaseFramework.BaseEquipment)
            ' DirectCast throws InvalidCastException for any equipment that is not an Oilcooler;
            ' Nothing passes through, and the copy constructor then exits early.
            Me.New(DirectCast(Equipment, Oilcooler))
        End Sub
        Private Sub InitializeOilcooler()
            mdblDeltaTHX = New Units.DeltaTemperature(5, Units.DeltaTemperature.Unit.Celsius)
            mstrStreamName = ""

            mobjNTUCalculator = New NTUCalculator()
            mboolUseNTUMethod = False
        End Sub

#End Region

#Region " Overrides "

        ''' <summary>
        ''' Equality covers name, equipment type, approach, stream name, NTU calculator and NTU
        ''' switch, then defers to the base class. Results are not compared, so two units with
        ''' different results can still be equal.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            'Check whether the compared object is of the same type.
            If (Not TypeOf other Is Oilcooler) Then Return (False)
            Dim obj As Oilcooler = DirectCast(other, Oilcooler)
            'Check whether the compared object is null.
            If (other Is Nothing) Then Return (False)
            'Check whether the compared object has the same name.
            If (Not Object.Equals(MyBase.Name, other.Name)) Then Return (False)
            'Check whether the compared object equipmentType is the same
            If (Not EquipmentType.Equals(other.EquipmentType)) Then Return (False)

            If (Not mdblDeltaTHX.Equals(obj.DeltaTHX)) Then Return (False)

            If (Not Object.Equals(mstrStreamName, obj.StreamName)) Then Return (False)

            ' The NTU calculator is compared only when this instance has one.
            If (Not mobjNTUCalculator Is Nothing) Then
                If (Not mobjNTUCalculator.Equals(obj.NTUCalculator)) Then Return (False)
            End If

            If (Not Object.Equals(mboolUseNTUMethod, obj.UseNTUMethod)) Then Return (False)

            Return (MyBase.Equals(other))
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Combined with XOR over the inputs Equals compares; the results are left out, as
            ' Equals leaves them out. StreamName can never be Nothing here, because the setter and
            ' initializer store "".
            Dim HashCode As Integer = MyBase.GetHashCode() Xor _
                                mdblDeltaTHX.GetHashCode() Xor _
                                mstrStreamName.GetHashCode() Xor _
                                mboolUseNTUMethod.GetHashCode()

            ' The calculator adds to the hash only when present, matching Equals, which compares
            ' it only when present.
            If (Not mobjNTUCalculator Is Nothing) Then
                HashCode = HashCode Xor mobjNTUCalculator.GetHashCode()
            End If

            Return (HashCode)
        End Function

        Public Overrides Function AreInputValid() As Boolean
            ' Only the approach temperature is checked; a valid DeltaTHX alone makes the inputs
            ' valid.
            If (Not Units.UnitUtil.AreValidNumbers(mdblDeltaTHX)) Then Return (False)
            Return (True)
        End Function

        Public Shared Function GetDecimalPrecision(ByVal InputType As enumOilcooler) As Integer
            ' The minimum approach temperature is shown with one decimal; every other field gets
            ' zero.
            Select Case InputType
                Case enumOilcooler.MinimumTemperatureApproach : Return (1)
            End Select
            Return (0)
        End Function

        Public Function IsFieldVisible(ByVal Field As enumOilcooler) As Boolean
            Select Case Field
                ' The approach temperature is hidden when the NTU method is used; every other
                ' field is always visible.
                Case enumOilcooler.MinimumTemperatureApproach
                    If (mboolUseNTUMethod) Then Return (False)
            End Select
            Return (True)
        End Function

        Public Overrides Function ToString() As String
            Return (MyBase.Name)
        End Function

        Public Overrides Function Clone() As Object
            ' Uses the copy constructor with CopyReferences left at True, so the clone keeps the
            ' stream name.
            Return (New Oilcooler(Me))
        End Function

        Public Shared Function IsOilcooler(ByVal Equipment As BaseFramework.BaseEquipment) As Boolean
            If (Equipment Is Nothing) Then Return (False)
            ' TypeOf also accepts instances of classes derived from Oilcooler.
            If (TypeOf Equipment Is Oilcooler) Then Return (True)
            Return (False)
        End Function


#End Region

    End Class
End Namespace
