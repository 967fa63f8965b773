' Models a flue-gas stream as a dry-gas mass flow, a temperature and an absolute humidity in kg of
' water per kg of dry air, and derives heat and psychrometric results from it. Every calculation
' gets its enthalpy, dew point and saturation values from one shared AirProperties instance. The
' energy-to-target methods build on CalculateEnergy and CalculateDewPoint, and WetBulbTemperature
' compares against the dew point. Add and the + operator mix two streams, weighting humidity and
' temperature by dry flow.
Imports System.Math

Imports GalviNor.Units
Imports AirSteam

''' <summary>
''' As a structure holding reference-type unit objects, plain assignment copies the references, so
''' copies share the same Temperature and MassFlow until Clone is used; a default instance has both
''' set to Nothing.
''' </summary>
<Serializable()> Public Structure FlueGasProperties
    Implements ICloneable
    Implements IEquatable(Of FlueGasProperties)

#Region "private member fields "
    ''' <summary>
    ''' Shared threshold: CalculateEnergy counts no heat at or below 20 °C, and
    ''' CalculateEnergyAt20Celsius uses it as the target.
    ''' </summary>
    Private Shared Temperature20 As New Temperature(20D, Temperature.Unit.Celsius)
    Private Shared AirProp As New AirProperties
#End Region

#Region "Public Properties"

    ''' <summary>Température des gaz</summary>
    Public Property GasTemperature As Temperature
    ''' <summary>Quantité d'humidité dans le gaz en (Kg/kg dry air)</summary>
    Public Property Humidity As Decimal
    ''' <summary>Débit des gaz</summary>
    Public Property DryGasFlow As MassFlow

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Rejects a null temperature or flow, then stores the results of Clone on each instead of the
    ''' caller's instances; humidity is not range-checked.
    ''' </summary>
    Public Sub New(ByVal temperature As Temperature, ByVal humidity As Decimal, ByVal flow As MassFlow)
        Me.New()
        If temperature Is Nothing Then Throw New ArgumentNullException("temperature")
        If flow Is Nothing Then Throw New ArgumentNullException("flow")

        Me.GasTemperature = DirectCast(temperature.Clone, GalviNor.Units.Temperature)
        Me.Humidity = humidity
        Me.DryGasFlow = DirectCast(flow.Clone, MassFlow)
    End Sub

    ''' <summary>
    ''' Backs Clone by building new Temperature and MassFlow instances from the source's values.
    ''' </summary>
    Private Sub New(ByVal value As FlueGasProperties)
        Me.New()
        Me.GasTemperature = New Temperature(value.GasTemperature)
        Me.Humidity = value.Humidity
        Me.DryGasFlow = New MassFlow(value.DryGasFlow)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Zero dry flow gives a 0 °C dew point whatever the humidity; otherwise the dew point depends
    ''' only on Humidity, not on GasTemperature.
    ''' </summary>
    Public Function CalculateDewPoint() As Temperature
        If 0D.Equals(Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)) Then Return New Temperature(0D, Temperature.Unit.Celsius)
        Return New Temperature(AirProp.DewPoint(Me.Humidity), Temperature.Unit.Celsius)
    End Function

    ''' <summary>
    ''' Dry flow in kg/s times the moist-air enthalpy at the gas temperature and humidity, labelled
    ''' kilowatts: 2 kg/s with an enthalpy of 150 gives 300 kW. A missing temperature, or one at or
    ''' below 20 °C, gives 0 kW.
    ''' </summary>
    Public Function CalculateEnergy() As HeatLoad
        Dim stageEnergy As Decimal = 0D
        If (Not Me.GasTemperature Is Nothing) AndAlso (Me.GasTemperature > Temperature20) Then stageEnergy = Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * AirProp.EnthalpyAbsoluteHumidity(Me.GasTemperature.Value(Temperature.Unit.Celsius), Me.Humidity)
        Return New HeatLoad(stageEnergy, HeatLoad.Unit.KiloWatt)
    End Function


    Public Function CalculateEnergyAt20Celsius() As HeatLoad
        ' Passes a fresh Temperature built from the shared value, so the shared instance never
        ' reaches callers.
        Return Me.CalculateEnergyAt(New Temperature(Temperature20))
    End Function

    ''' <summary>
    ''' Heat released by cooling to targetTemperature is the current heat content minus flow times
    ''' the enthalpy at the target. It is 0 kW when the gas is not hotter than the target or either
    ''' temperature fails the validity check.
    ''' </summary>
    Public Function CalculateEnergyAt(ByVal targetTemperature As Temperature) As HeatLoad
        Dim Energy As Decimal
        Energy = 0D

        If Me.GasTemperature > targetTemperature And UnitUtil.AreValidNumbers(Me.GasTemperature, targetTemperature) Then
            ' A target below the dew point means the gas saturates on the way down, so the end
            ' state is saturated air at relative humidity 1.0. For example, gas with a 50 °C dew
            ' point cooled to 40 °C takes this branch, while cooling it to 60 °C keeps the
            ' original absolute humidity.
            If Me.CalculateDewPoint > targetTemperature Then
                Energy = Me.CalculateEnergy.Value(HeatLoad.Unit.KiloWatt) - Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * AirProp.EnthalpyRelativeHumidity(targetTemperature.Value(Temperature.Unit.Celsius), 1.0D)
            Else
                Energy = Me.CalculateEnergy.Value(HeatLoad.Unit.KiloWatt) - Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * AirProp.EnthalpyAbsoluteHumidity(targetTemperature.Value(Temperature.Unit.Celsius), Me.Humidity)
            End If

        End If
        Return New HeatLoad(Energy, HeatLoad.Unit.KiloWatt)
    End Function

    ''' <summary>Calcul pour déterminer la chaleur latente contenue sous le point de rosée en KJ/Kg</summary>
    ''' <returns>Retourne la chaleur latente des gaz dans des conditions sous le point de rosée</returns>
    Public Function CalculateEnergyAbovedewPoint() As HeatLoad
        ' Flow times the drop from the enthalpy at the gas temperature to that of saturated air at
        ' the dew point; gas at or below its dew point gives 0 kW.
        Dim DewPoint As Temperature = Me.CalculateDewPoint
        Dim Energy As Decimal

        Energy = 0D

        If Me.GasTemperature > DewPoint Then
            Energy = Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * (AirProp.EnthalpyAbsoluteHumidity(Me.GasTemperature.Value(Temperature.Unit.Celsius), Me.Humidity) - AirProp.EnthalpyRelativeHumidity(DewPoint.Value(Temperature.Unit.Celsius), 1.0D))
        Else
            Energy = 0D
        End If

        Return New HeatLoad(Energy, HeatLoad.Unit.KiloWatt)
    End Function

    ''' <summary>Calcul pour déterminer la chaleur latente contenue sous le point de rosée en KJ/Kg</summary>
    ''' <returns>Retourne la chaleur latente des gaz dans des conditions sous le point de rosée</returns>
    Public Function CalculateEnergyBelowDewpoint(ByVal value As Temperature) As HeatLoad
        If value Is Nothing Then Throw New ArgumentNullException("value")
        Dim Energy As Decimal

        If Not CombustionUtil.IsValidNumber(value) Then Return New HeatLoad(0.0D, HeatLoad.Unit.KiloWatt)
        Energy = 0D

        ' Flow times the enthalpy difference between saturated air at the dew point and saturated
        ' air at the given temperature; an invalid temperature returned 0 kW above.
        Energy = Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * (AirProp.EnthalpyRelativeHumidity(Me.CalculateDewPoint.Value(Temperature.Unit.Celsius), 1.0D) - AirProp.EnthalpyRelativeHumidity(value.Value(Temperature.Unit.Celsius), 1.0D))
    
        Return New HeatLoad(Energy)
    End Function


    ''' <summary>Calculate the total mass flow in Kg/sec</summary>
    Public Function CalculateTotalFlow() As MassFlow
        ' Total flow is dry flow times (1 + humidity): 10 kg/s at 0.05 gives 10.5 kg/s. Invalid
        ' inputs and any exception both yield Decimal.MaxValue instead of an error.
        Try
            If Not CombustionUtil.AreValidNumbers(Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond), Me.Humidity) Then Return New MassFlow(Decimal.MaxValue)

            Return New MassFlow(Me.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * (1.0D + Me.Humidity), MassFlow.Unit.KiloPerSecond)
        Catch ex As Exception
            Return New MassFlow(Decimal.MaxValue)
        End Try
    End Function

    ''' <summary>Calculate the specific enthalpy (KJ/Kg)</summary>
    Public Function CalculateSpecificEnthalpy() As HeatLoadPerMass
         Return New HeatLoadPerMass(AirProp.EnthalpyAbsoluteHumidity(Me.GasTemperature.Value(Temperature.Unit.Celsius), Me.Humidity) / 1000, HeatLoadPerMass.Unit.GJPerton)
    End Function

    ''' <summary>Calcul de la température psychrométrique des gaz</summary>
    ''' <returns>Retourne la température psychrométrique des gaz</returns>
    Public Function WetBulbTemperature() As Temperature
        ' Gas at its dew point is already saturated, so its wet-bulb temperature is a clone of its
        ' own temperature. Otherwise it is the temperature at which saturated air has the gas's
        ' enthalpy.
        If Me.GasTemperature = Me.CalculateDewPoint Then
            Return DirectCast(Me.GasTemperature.Clone, Temperature)
        Else
            Return New Temperature(AirProp.TemperatureEnthalpySat(AirProp.EnthalpyAbsoluteHumidity(Me.GasTemperature.Value(Temperature.Unit.Celsius), Me.Humidity)), Temperature.Unit.Celsius)
        End If
    End Function

    Public Overloads Function Clone() As Object Implements System.ICloneable.Clone
        Return New FlueGasProperties(Me)
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Humidity passes through Mod and a rounding Integer conversion, so fractional values such
        ' as 0.05 or 0.3 contribute 0 and only temperature and flow vary the hash.
        Return CType(Me.GasTemperature.GetHashCode Xor CType(Me.Humidity Mod Int32.MaxValue, Int32) Xor Me.DryGasFlow.GetHashCode, Integer)
    End Function

    Public Overrides Function ToString() As String
        Dim current As IFormatProvider = Globalization.CultureInfo.InvariantCulture
        ' Builds "[EnergyStage]{Energy=… Tampon=…}" with kilowatts and the gas temperature in °C,
        ' in invariant culture.
        Dim str As String = "[EnergyStage]{"
        If Not Me.CalculateEnergy Is Nothing Then
            str = str & "Energy=" & Me.CalculateEnergy.Value(HeatLoad.Unit.KiloWatt).ToString(current)
        Else
            str = str & "Energy=0"
        End If

        If Not Me.GasTemperature Is Nothing Then
            str = str & " Tampon=" & Me.GasTemperature.Value(Temperature.Unit.Celsius).ToString(current)
        Else
            str = str & " Tampon=0"
        End If
        str = str & "}"


        Return str
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If TypeOf obj Is FlueGasProperties Then
            Return Equals(CType(obj, GalviNor.Combustion.FlueGasProperties))
        Else
            Return False
        End If
    End Function

    Public Overloads Function Equals(ByVal other As FlueGasProperties) As Boolean Implements System.IEquatable(Of GalviNor.Combustion.FlueGasProperties).Equals
        ' Exact member-wise comparison through each unit type's Equals and Decimal equality, with
        ' no tolerance.
        If Not Me.GasTemperature.Equals(other.GasTemperature) Then Return False
        If Not Me.Humidity.Equals(other.Humidity) Then Return False
        If Not Me.DryGasFlow.Equals(other.DryGasFlow) Then Return False
        Return True
    End Function

    Public Shared Operator +(ByVal value1 As FlueGasProperties, ByVal value2 As FlueGasProperties) As FlueGasProperties
        Return Add(value1, value2)
    End Operator

    ''' <summary>
    ''' Dry flows add; humidity and °C temperature are averaged by dry flow. For example, 2 kg/s at
    ''' 100 °C and 0.04 mixed with 3 kg/s at 200 °C and 0.09 gives 5 kg/s, humidity 0.35/5 = 0.07
    ''' and 800/5 = 160 °C.
    ''' </summary>
    Public Shared Function Add(ByVal value1 As FlueGasProperties, ByVal value2 As FlueGasProperties) As FlueGasProperties
        Dim result As New FlueGasProperties
        result.DryGasFlow = value1.DryGasFlow.Add(value2.DryGasFlow)

        If result.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) <> 0D Then
            result.Humidity = (value1.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * value1.Humidity + value2.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * value2.Humidity) / result.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond)
            result.GasTemperature = New Temperature((value1.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * value1.GasTemperature.Value(Temperature.Unit.Celsius) + value2.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond) * value2.GasTemperature.Value(Temperature.Unit.Celsius)) / result.DryGasFlow.Value(MassFlow.Unit.KiloPerSecond), Temperature.Unit.Celsius)
        Else
            ' A zero total flow gives humidity 0 and 0 °C, matching CalculateDewPoint.
            result.Humidity = 0D
            result.GasTemperature = New Temperature(0D, Temperature.Unit.Celsius)
        End If

        Return result

    End Function

    Public Shared Operator =(ByVal value1 As FlueGasProperties, ByVal value2 As FlueGasProperties) As Boolean
        Return value1.Equals(value2)
    End Operator

    Public Shared Operator <>(ByVal value1 As FlueGasProperties, ByVal value2 As FlueGasProperties) As Boolean
        Return Not value1.Equals(value2)
    End Operator
#End Region
End Structure
