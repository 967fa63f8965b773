' Models a flue-gas stream by its temperature, humidity and mass flow. From these it derives the
' dew point and energy figures, using the AirSteam.AirProperties enthalpy functions with flow in
' kg/s and temperature in °C. CalculateEnergy is the basis for CalculateEnergyAt and ToString.
' CalculateDewPoint decides which enthalpy form CalculateEnergyAt and the dew-point split methods
' use. Streams combine with + by flow-weighted mixing, and equality compares the three fields
' through AMeasure.Equals. structEconomizerActualResults is a separate result record, and its
' Reset fills every field with -1 or an empty name.
Imports GalviNor.Units
Imports GalviNor.Util

Namespace ThermalEquipment.Economizer
''' <summary>
''' XmlType sets the serialized type name independently of the structure's name; changing the
''' attribute changes the XML that serializers write and expect.
''' </summary>
<CLSCompliant(True), System.Xml.Serialization.XmlType("FurnaceFlueGasProperties")> Public Structure FlueGasProperties
    ''' <summary>
    ''' This structure present the flow properties coming from the furnaces.
    ''' </summary>
    Public Temperature As Temperature
    ''' <summary>
    ''' Used as a ratio to Flow1: CalculateTotalFlow returns Flow1 × (1 + Humidity). It is also
    ''' passed as-is to DewPoint and to the absolute-humidity enthalpy.
    ''' </summary>
    Public Humidity As Decimal
    Public Flow1 As MassFlow

    ''' <summary>
    ''' Shared 20 °C threshold: CalculateEnergy counts no energy at or below it, and
    ''' CalculateEnergyAt20Celsius uses it as the target.
    ''' </summary>
    Private Shared Temperature20 As New Temperature(20, Temperature.Unit.Celsius)
#Region "Constructors"
    ''' <summary>
    ''' The implicit parameterless constructor, which the + operator uses, leaves Temperature and
    ''' Flow1 as Nothing and Humidity at 0 until they are assigned.
    ''' </summary>
    Public Sub New(ByVal TemperatureValue As Temperature, ByVal Humidity As Decimal, ByVal Flow As MassFlow)
        Me.Temperature = New Temperature(TemperatureValue)
        Me.Humidity = Humidity
        Me.Flow1 = New MassFlow(Flow)
    End Sub
#End Region

#Region "Methods"
    Public Overrides Function GetHashCode() As Integer
        Dim HashCode As Integer
        HashCode = Me.Temperature.GetHashCode()
        ' Mod keeps the decimal inside Int32 range before Convert.ToInt32 rounds it to the nearest
        ' integer, so a humidity of 0.07 contributes 0 and only the temperature and flow hashes
        ' vary.
        HashCode = HashCode Xor System.Convert.ToInt32(Me.Humidity Mod System.Int32.MaxValue)
        HashCode = HashCode Xor Me.Flow1.GetHashCode()
        Return HashCode
    End Function

    Public Overrides Function ToString() As String
        Dim strOut As String = "[EnergyStage]{"
        If Me.CalculateEnergy() IsNot Nothing Then
            ' The energy is shown in kilowatts and the temperature in °C, each with one decimal
            ' place through UtilModule.FormatNumber.
            strOut &= "Energy=" & UtilModule.FormatNumber(Me.CalculateEnergy().Value(HeatLoad.Unit.KiloWatt), 1, Nothing)
        Else
            strOut &= "Energy=0"
        End If

        If Me.Temperature IsNot Nothing Then
            strOut &= " Tampon=" & UtilModule.FormatNumber(Me.Temperature.Value(Units.Temperature.Unit.Celsius), 1, Nothing)
        Else
            strOut &= " Tampon=0"
        End If
        strOut &= "}"

        Return strOut
    End Function

    ''' <summary>
    ''' A zero flow returns 0 °C without calling DewPoint; otherwise only the humidity determines
    ''' the result, and temperature and flow size play no part.
    ''' </summary>
    Public Function CalculateDewPoint() As Temperature
        Dim objAirSteam As New AirSteam.AirProperties
        If Me.Flow1.Value(MassFlow.Unit.KiloPerSecond).Equals(Decimal.Zero) Then
            Return New Temperature(Decimal.Zero, Temperature.Unit.Celsius)
        Else
            Return New Temperature(objAirSteam.DewPoint(Me.Humidity), Temperature.Unit.Celsius)
        End If
    End Function

    ''' <summary>
    ''' Example: 2 kg/s and an enthalpy of 150 give 300, labelled kilowatts. A gas at exactly 20 °C,
    ''' or with no Temperature set, gives 0 kW.
    ''' </summary>
    Public Function CalculateEnergy() As HeatLoad

        Dim objAirSteam As New AirSteam.AirProperties
        Dim Energy As Decimal
        Energy = 0

        If Me.Temperature IsNot Nothing Then
            If Me.Temperature > Temperature20 Then
                Energy = Me.Flow1.Value(MassFlow.Unit.KiloPerSecond) * objAirSteam.EnthalpyAbsoluteHumidity(Me.Temperature.Value(Temperature.Unit.Celsius), Me.Humidity)

            End If

        End If
        Return New HeatLoad(Energy, HeatLoad.Unit.KiloWatt)

    End Function

    ''' <summary>
    ''' Hands CalculateEnergyAt a newly constructed Temperature built from the shared 20 °C value,
    ''' not the shared instance itself.
    ''' </summary>
    Public Function CalculateEnergyAt20Celsius() As HeatLoad
        Return Me.CalculateEnergyAt(New Temperature(Temperature20))
    End Function

    ''' <summary>
    ''' Returns the gas's CalculateEnergy minus flow × the enthalpy it would have at
    ''' TargetTemperature, which is the heat given up by cooling to the target.
    ''' </summary>
    Public Function CalculateEnergyAt(ByVal TargetTemperature As Temperature) As HeatLoad
        Dim objAirSteam As New AirSteam.AirProperties
        Dim Energy As Decimal
        Energy = 0

        ' VB's And evaluates both operands, so AreValidNumbers runs even when the comparison
        ' fails; the result stays 0 unless the gas is hotter than the target and both values are
        ' valid.
        If (Me.Temperature > TargetTemperature) And UnitUtil.AreValidNumbers(New AMeasure() {Me.Temperature, TargetTemperature}) Then
            Dim T1 As Temperature = Me.CalculateDewPoint

            ' With gas at 150 °C and a target of 50 °C, a dew point of 55 °C treats the gas
            ' leaving at the target as saturated (relative humidity 1). A dew point of 45 °C
            ' instead keeps the gas's own absolute humidity in the other branch.
            If T1 > TargetTemperature Then
                Energy = Me.CalculateEnergy().Value(HeatLoad.Unit.KiloWatt) - (Me.Flow1.Value(MassFlow.Unit.KiloPerSecond) * objAirSteam.EnthalpyRelativeHumidity(TargetTemperature.Value(Temperature.Unit.Celsius), CType(1, Decimal)))
            Else
                Energy = Me.CalculateEnergy().Value(HeatLoad.Unit.KiloWatt) - (Me.Flow1.Value(MassFlow.Unit.KiloPerSecond) * objAirSteam.EnthalpyAbsoluteHumidity(TargetTemperature.Value(Temperature.Unit.Celsius), Me.Humidity))
            End If
        End If

        Return New HeatLoad(Energy, HeatLoad.Unit.KiloWatt)
    End Function

    ''' <summary>
    ''' There is no 20 °C gate here, unlike CalculateEnergy. The value is flow × (enthalpy at the
    ''' gas state − saturated enthalpy at the dew point), and 0 when the gas is not above its dew
    ''' point.
    ''' </summary>
    Public Function CalculateEnergyAbovedewPoint() As HeatLoad
        Dim objAirSteam As New AirSteam.AirProperties
        Dim TDewPoint As Temperature = Me.CalculateDewPoint
        Dim Energy As Decimal
        Energy = 0

        If Me.Temperature > TDewPoint Then
            Energy = Me.Flow1.Value(MassFlow.Unit.KiloPerSecond) * (objAirSteam.EnthalpyAbsoluteHumidity(Me.Temperature.Value(Temperature.Unit.Celsius), Me.Humidity) - objAirSteam.EnthalpyRelativeHumidity(TDewPoint.Value(Temperature.Unit.Celsius), 1))

        End If

        Return New HeatLoad(Energy, HeatLoad.Unit.KiloWatt)


    End Function

    ''' <summary>
    ''' Flow × (saturated enthalpy at the dew point − saturated enthalpy at Value), with no
    ''' comparison of the two temperatures: a Value below the dew point gives a positive load and
    ''' one above it a negative load.
    ''' </summary>
    Public Function CalculateEnergyBelowDewpoint(ByVal Value As Temperature) As HeatLoad
        Dim objAirSteam As New AirSteam.AirProperties
        Dim Energy As Decimal
        Energy = 0


        Energy = Me.Flow1.Value(MassFlow.Unit.KiloPerSecond) * (objAirSteam.EnthalpyRelativeHumidity(Me.CalculateDewPoint().Value(Temperature.Unit.Celsius), 1) - objAirSteam.EnthalpyRelativeHumidity(Value.Value(Temperature.Unit.Celsius), 1))


        Return New HeatLoad(Energy)
    End Function

    ''' <summary>
    ''' Returns -1 when the flow or humidity fails AreValidNumbers, or on any exception after
    ''' logging it. Example: 2 kg/s with humidity 0.05 gives 2.1, as a plain Decimal in kg/s.
    ''' </summary>
    Public Function CalculateTotalFlow() As Decimal
        Try
            If Not UtilModule.AreValidNumbers(New Decimal() {Me.Flow1.Value(MassFlow.Unit.KiloPerSecond), Me.Humidity}) Then Return -1
            Return Me.Flow1.Value(MassFlow.Unit.KiloPerSecond) * (1 + Me.Humidity)
        Catch ex As Exception
            ExceptionAppend(ex)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Compares flow, then humidity, then temperature, and returns False at the first mismatch; the
    ''' casts make the measures compare through AMeasure's Equals.
    ''' </summary>
    Public Overloads Function Equals(ByVal Value As FlueGasProperties) As Boolean
        If Not CType(Me.Flow1, AMeasure).Equals(CType(Value.Flow1, AMeasure)) Then Return False
        If Not Me.Humidity.Equals(Value.Humidity) Then Return False
        If Not CType(Me.Temperature, AMeasure).Equals(CType(Value.Temperature, AMeasure)) Then Return False

        Return True
    End Function
#End Region

#Region " Operator "
    ''' <summary>
    ''' Named counterpart of the + operator for callers that cannot use operator overloading; it
    ''' delegates directly to +.
    ''' </summary>
    Public Shared Function Add(ByVal Value1 As FlueGasProperties, ByVal Value2 As FlueGasProperties) As FlueGasProperties
        Return Value1 + Value2
    End Function
    ''' <summary>
    ''' Both = and &lt;&gt; go through Equals(FlueGasProperties), so the two always give opposite
    ''' answers.
    ''' </summary>
    Public Shared Operator =(ByVal Value1 As FlueGasProperties, ByVal Value2 As FlueGasProperties) As Boolean
        Return Value1.Equals(Value2)
    End Operator
    Public Shared Operator <>(ByVal Value1 As FlueGasProperties, ByVal Value2 As FlueGasProperties) As Boolean
        Return Not Value1.Equals(Value2)
    End Operator
    Public Shared Operator +(ByVal value1 As FlueGasProperties, ByVal value2 As FlueGasProperties) As FlueGasProperties
        Dim output As New FlueGasProperties
        ' Sums the two flows; the weighting below divides by this total in kg/s.
        output.Flow1 = value1.Flow1.Add(value2.Flow1)
        ' Humidity is flow-weighted: 1 kg/s at 0.04 and 3 kg/s at 0.08 give 0.07. Temperature is
        ' flow-weighted in °C: 1 kg/s at 100 °C and 3 kg/s at 200 °C give 175 °C. Two zero flows
        ' give 0 for both, matching CalculateDewPoint.
        If output.Flow1.Value(MassFlow.Unit.KiloPerSecond) <> 0 Then
            output.Humidity = ((value1.Flow1.Value(MassFlow.Unit.KiloPerSecond) * value1.Humidity) + (value2.Flow1.Value(MassFlow.Unit.KiloPerSecond) * value2.Humidity)) / output.Flow1.Value(MassFlow.Unit.KiloPerSecond)
            output.Temperature = New Temperature(((value1.Flow1.Value(MassFlow.Unit.KiloPerSecond) * value1.Temperature.Value(Temperature.Unit.Celsius)) + (value2.Flow1.Value(MassFlow.Unit.KiloPerSecond) * value2.Temperature.Value(Temperature.Unit.Celsius))) / output.Flow1.Value(MassFlow.Unit.KiloPerSecond), Temperature.Unit.Celsius)
        Else
            output.Humidity = 0D
            output.Temperature = New Temperature(0D, Temperature.Unit.Celsius)
        End If
        Return output
    End Operator
#End Region

End Structure

''' <summary>
''' XmlType fixes the serialized name, independent of the structure's own name.
''' </summary>
<System.Xml.Serialization.XmlType("structFurnaceEconomizerActualResults")> Public Structure structEconomizerActualResults
    Public StreamName As String
    Public StreamFlow As MassFlow
    Public StreamTemperatureIn As Temperature
    Public StreamTemperatureOut As Temperature
    Public TotalFlueGasFlow As MassFlow
    Public DewPoint As Temperature
    Public EnergyAboveDewpoint As HeatLoad
    Public InletFlueGasTemperature As Temperature
    Public TotalEnergy As HeatLoad
    Public HeatRecoveredAboveDewpoint As HeatLoad
    Public HeatRecoveredBelowDewPoint As HeatLoad
    ''' <summary>
    ''' A plain Decimal, unlike the other temperature fields, so Equals compares it with
    ''' Decimal.Equals and not through AMeasure.
    ''' </summary>
    Public FinalFlueGasTemperature As Decimal
    Public RemainingHeat As HeatLoad
    Public TotalEnergyRecovered As HeatLoad
    Public OutletTemperature As Temperature

    ''' <summary>
    ''' Assigns through the function name, which is VB's implicit return variable, so these fields
    ''' make up the returned value. Each measure is built with -1 through its single-argument
    ''' constructor, and StreamName is set to an empty string.
    ''' </summary>
    Public Shared Function Reset() As structEconomizerActualResults
        Reset.StreamName = ""
        Reset.StreamFlow = New MassFlow(-1)
        Reset.StreamTemperatureIn = New Temperature(-1)
        Reset.StreamTemperatureOut = New Temperature(-1)
        Reset.TotalFlueGasFlow = New MassFlow(-1)
        Reset.DewPoint = New Temperature(-1)
        Reset.EnergyAboveDewpoint = New HeatLoad(-1)
        Reset.InletFlueGasTemperature = New Temperature(-1)
        Reset.TotalEnergy = New HeatLoad(-1)
        Reset.HeatRecoveredAboveDewpoint = New HeatLoad(-1)
        Reset.HeatRecoveredBelowDewPoint = New HeatLoad(-1)
        Reset.FinalFlueGasTemperature = -1
        Reset.RemainingHeat = New HeatLoad(-1)
        Reset.TotalEnergyRecovered = New HeatLoad(-1)
        Reset.OutletTemperature = New Temperature(-1)

    End Function
    ''' <summary>
    ''' Compares field by field and stops at the first mismatch. It calls Equals on Me.StreamName,
    ''' so that field must not be Nothing: Reset sets it, but a default-constructed structure leaves
    ''' it Nothing.
    ''' </summary>
    Public Overloads Function Equals(ByVal Value As structEconomizerActualResults) As Boolean
        If Not Me.StreamName.Equals(Value.StreamName) Then Return False
        If Not CType(Me.StreamFlow, AMeasure).Equals(CType(Value.StreamFlow, AMeasure)) Then Return False
        If Not CType(Me.StreamTemperatureIn, AMeasure).Equals(CType(Value.StreamTemperatureIn, AMeasure)) Then Return False
        If Not CType(Me.StreamTemperatureOut, AMeasure).Equals(CType(Value.StreamTemperatureOut, AMeasure)) Then Return False
        If Not CType(Me.TotalFlueGasFlow, AMeasure).Equals(CType(Value.TotalFlueGasFlow, AMeasure)) Then Return False
        If Not CType(Me.DewPoint, AMeasure).Equals(CType(Value.DewPoint, AMeasure)) Then Return False
        If Not CType(Me.EnergyAboveDewpoint, AMeasure).Equals(CType(Value.EnergyAboveDewpoint, AMeasure)) Then Return False
        If Not CType(Me.InletFlueGasTemperature, AMeasure).Equals(CType(Value.InletFlueGasTemperature, AMeasure)) Then Return False
        If Not CType(Me.TotalEnergy, AMeasure).Equals(CType(Value.TotalEnergy, AMeasure)) Then Return False
        If Not CType(Me.HeatRecoveredAboveDewpoint, AMeasure).Equals(CType(Value.HeatRecoveredAboveDewpoint, AMeasure)) Then Return False
        If Not CType(Me.HeatRecoveredBelowDewPoint, AMeasure).Equals(CType(Value.HeatRecoveredBelowDewPoint, AMeasure)) Then Return False
        If Not Me.FinalFlueGasTemperature.Equals(Value.FinalFlueGasTemperature) Then Return False
        If Not CType(Me.RemainingHeat, AMeasure).Equals(CType(Value.RemainingHeat, AMeasure)) Then Return False
        If Not CType(Me.TotalEnergyRecovered, AMeasure).Equals(CType(Value.TotalEnergyRecovered, AMeasure)) Then Return False
        If Not CType(Me.OutletTemperature, AMeasure).Equals(CType(Value.OutletTemperature, AMeasure)) Then Return False
        Return True
    End Function
End Structure
End Namespace
