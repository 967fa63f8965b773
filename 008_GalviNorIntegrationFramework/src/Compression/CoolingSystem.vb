' Models a compressor cooling system as compression equipment that can take part in heat recovery.
' It holds user inputs: the direct-recovery flag, building heating, combustion air, temperature
' approach, loop air temperature and NTU settings. It also exposes an externally supplied
' CoolingSystemResults object through many read-only properties. Each result property reads the
' results object when it is set and otherwise returns a value built from Decimal.MaxValue, so
' callers get an oversized number instead of an exception before a calculation. The heat-recovery
' members Tin, Tout, Cp and Flowrate switch between air-side and cooling-water values on
' IsDirectHeatRecovery. The inputs are written to XML, while the results and stream name are
' marked ignored and have to be assigned again after loading.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.LanguageResources

Namespace Compression

    ''' <summary>
    ''' XmlSerializer writes only public read/write properties without XmlIgnore, which here means
    ''' the inputs and the read/write interface members, and it builds the object through the
    ''' parameterless constructor before running the setters.
    ''' </summary>
    <Serializable(), XmlType("CoolingSystem")>
    Public Class CoolingSystem
        Inherits CompressionEquipment
        Implements IHeatRecoveryEquipmentResults

        ''' <summary>
        ''' Selects the source for Tin, Tout, Cp and Flowrate and drives IsFieldVisible; False means
        ''' the cooling-water loop values are used.
        ''' </summary>
        Private mboolIsDirectHeatRecovery As Boolean = False
        ''' <summary>
        ''' Building heating input, 50 until changed, shown with two decimals and visible only for
        ''' direct recovery whose results report Air cooling.
        ''' </summary>
        Private mdblBuildingHeating As Decimal = 50
        ''' <summary>
        ''' Combustion air input with the same default, precision and visibility rule as building
        ''' heating.
        ''' </summary>
        Private mdblCombustionAir As Decimal = 50
        ''' <summary>
        ''' Temperature approach, set to 5 °C by InitializeCoolingSystem and hidden when either the
        ''' NTU method or direct recovery is on.
        ''' </summary>
        Private mdblDeltaTHX As DeltaTemperature
        ''' <summary>
        ''' Loop inlet air temperature, set to 15 °C by InitializeCoolingSystem and hidden for
        ''' direct recovery.
        ''' </summary>
        Private mdblCoolingWaterAirTemp As Temperature
        ''' <summary>
        ''' Kept non-Nothing by the property setter and InitializeCoolingSystem, which GetHashCode
        ''' relies on when it hashes this string directly.
        ''' </summary>
        Private mstrStreamName As String = ""
        ''' <summary>
        ''' Created empty by InitializeCoolingSystem and rebuilt in the copy constructor; Equals and
        ''' GetHashCode still handle a Nothing value.
        ''' </summary>
        Private mobjNTUCalculator As NTUCalculator = Nothing
        Private mboolUseNTUMethod As Boolean = False
        ''' <summary>
        ''' Assigned from outside after a calculation; while it is Nothing every result property
        ''' returns its Decimal.MaxValue fallback and IsFieldVisible treats the cooling type as not
        ''' Air.
        ''' </summary>
        Private mobjCoolingSystemResults As CoolingSystemResults = Nothing

#Region " Properties "

        Public Property IsDirectHeatRecovery() As Boolean
            Get
                Return mboolIsDirectHeatRecovery
            End Get
            Set(ByVal value As Boolean)
                mboolIsDirectHeatRecovery = value
            End Set
        End Property

        Public Property BuildingHeating As Decimal
            Get
                Return mdblBuildingHeating
            End Get
            Set(ByVal value As Decimal)
                mdblBuildingHeating = value
            End Set
        End Property

        Public Property CombustionAir As Decimal
            Get
                Return mdblCombustionAir
            End Get
            Set(ByVal value As Decimal)
                mdblCombustionAir = value
            End Set
        End Property

        ''' <summary>
        ''' Temperature approach
        ''' </summary>
        Public Property DeltaTHX As DeltaTemperature
            Get
                Return mdblDeltaTHX
            End Get
            Set(ByVal value As DeltaTemperature)
                mdblDeltaTHX = value
            End Set
        End Property

        ''' <summary>
        ''' Closed loop inlet air temperature
        ''' </summary>
        Public Property CoolingWaterAirTemp As Temperature
            Get
                Return mdblCoolingWaterAirTemp
            End Get
            Set(ByVal value As Temperature)
                mdblCoolingWaterAirTemp = value
            End Set
        End Property

        ''' <summary>
        ''' Used to match the stream name but does not build a reference
        ''' </summary>
        <XmlIgnore()>
        Public Property StreamName As String Implements HeatExchange.HeatRecovery.IHeatRecoveryEquipment.StreamName
            Get
                Return mstrStreamName
            End Get
            Set(ByVal Value As String)
                ' Nothing is stored as an empty string, so Equals sees Nothing and empty as the
                ' same name.
                If Value Is Nothing Then Value = ""
                mstrStreamName = Value
            End Set
        End Property

        ''' <summary>
        ''' Tracks the heat exchange design
        ''' </summary>
        Public Property NTUCalculator As NTUCalculator Implements INTUEquipment.NTUCalculator
            Get
                Return mobjNTUCalculator
            End Get
            Set(ByVal value As NTUCalculator)
                mobjNTUCalculator = value
            End Set
        End Property

        ''' <summary>
        ''' Returns if the NTU is used or not
        ''' </summary>
        Public Property UseNTUMethod As Boolean Implements INTUEquipment.UseNTUMethod
            Get
                Return mboolUseNTUMethod
            End Get
            Set(ByVal value As Boolean)
                mboolUseNTUMethod = value
            End Set
        End Property

        ''' <summary>
        ''' Stores results from the equipment 
        ''' </summary>
        <XmlIgnore()>
        Public Property CoolingSystemResults As CoolingSystemResults
            Get
                Return mobjCoolingSystemResults
            End Get
            Set(ByVal value As CoolingSystemResults)
                mobjCoolingSystemResults = value
            End Set
        End Property

#Region "IHeatExchangeEquipmentResults"

        ''' <summary>
        ''' Reports the results' TMax, or Decimal.MaxValue before any results exist. The setter
        ''' drops every assignment, including values XmlSerializer reads back, since this property
        ''' is not marked XmlIgnore.
        ''' </summary>
        Public Property TemperatureMax() As Decimal Implements IHeatRecoveryEquipmentResults.TemperatureMax

            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.TMax
                Else
                    Return Decimal.MaxValue
                End If
            End Get

            Set(ByVal value As Decimal)

            End Set

        End Property

        ''' <summary>
        ''' Same pattern for recovered heat: the results' HeatRecovery, or a HeatLoad built from
        ''' Decimal.MaxValue; assigned values are ignored.
        ''' </summary>
        Public Property HeatRecovery() As HeatLoad Implements IHeatRecoveryEquipmentResults.HeatRecovery

            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.HeatRecovery
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If

            End Get

            Set(ByVal Value As HeatLoad)

            End Set

        End Property

        ''' <summary>
        ''' XmlIgnore matters here because XmlSerializer would otherwise write a read-only list
        ''' property. Without results, a fresh empty list is returned on each read, so items added
        ''' to it are lost.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EquipmentNotRequiredList() As List(Of String)

            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EquipmentNotRequiredList
                Else
                    Return New List(Of String)
                End If

            End Get

        End Property

#End Region

#Region "IExchangerElement"

        ''' <summary>
        ''' From here on, each property forwards one value from the results. When there are none, it
        ''' falls back to a measure built from Decimal.MaxValue, or the bare Decimal.MaxValue for
        ''' Decimal properties, so callers must validate values before doing arithmetic with them.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property FlowByPass As MassFlow

            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FlowByPass
                Else
                    Return New MassFlow(Decimal.MaxValue)
                End If

            End Get

        End Property

        ''' <summary>
        ''' True only when results exist, both EnergyAvailable and HeatRecovery pass IsValidNumber,
        ''' and their kilowatt values round to the same whole number; every other case reaches the
        ''' final False.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property IsEnergyRemainingNull() As Boolean

            Get

                If mobjCoolingSystemResults IsNot Nothing Then

                    ' And evaluates both validity checks even when the first fails, but the
                    ' comparison below runs only when both pass.
                    If UnitUtil.IsValidNumber(mobjCoolingSystemResults.EnergyAvailable) And UnitUtil.IsValidNumber(mobjCoolingSystemResults.HeatRecovery) Then

                        ' Rounding to zero decimals uses round-half-to-even: 120.4 and 119.6 kW
                        ' both give 120 and match, 120.4 and 120.6 give 120 and 121 and do not,
                        ' and 120.5 goes to 120 while 121.5 goes to 122.
                        If Math.Round(mobjCoolingSystemResults.EnergyAvailable.Value(HeatLoad.Unit.KiloWatt), 0) = Math.Round(mobjCoolingSystemResults.HeatRecovery.Value(HeatLoad.Unit.KiloWatt), 0) Then

                            Return True

                        End If

                    End If

                End If

                Return False

            End Get

        End Property

        ''' <summary>
        ''' Without results this is False rather than a sentinel, so missing results read the same
        ''' as a false comparison.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property Is_ToutFinal_HighterThan_TAfter As Boolean

            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.Is_ToutFinal_HighterThan_TAfter
                Else
                    Return False
                End If

            End Get

        End Property

        ''' <summary>
        ''' The three final cooling-water temperatures with heat recovery are bare Decimals, so
        ''' their fallback is Decimal.MaxValue with no unit attached.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property FinalCoolingWaterTemperatureInAftercoolerWithHR As Decimal
            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterTemperatureInAftercoolerWithHR
                Else
                    Return Decimal.MaxValue
                End If

            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalCoolingWaterTemperatureInIntercoolerWithHR As Decimal
            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterTemperatureInIntercoolerWithHR
                Else
                    Return Decimal.MaxValue
                End If

            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalCoolingWaterTemperatureInOilcoolerWithHR As Decimal
            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterTemperatureInOilcoolerWithHR
                Else
                    Return Decimal.MaxValue
                End If

            End Get
        End Property

        ''' <summary>
        ''' Total available energy; Tout divides by its kilowatt value, and IsEnergyRemainingNull
        ''' compares it with HeatRecovery.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailable As HeatLoad
            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyAvailable
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If

            End Get
        End Property

        ''' <summary>
        ''' The aftercooler, intercooler and oil cooler shares of available energy use the same
        ''' HeatLoad fallback as the total.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailableInAftercooler As HeatLoad
            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyAvailableInAftercooler
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If

            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailableInIntercooler As HeatLoad
            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyAvailableInIntercooler
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If

            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property EnergyAvailableInOilcooler As HeatLoad
            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyAvailableInOilcooler
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If

            End Get
        End Property

        ''' <summary>
        ''' Starting air temperature, which Tin wraps for direct recovery and Tout uses as the upper
        ''' end of the interpolated drop.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property InitialAirTemperature As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialAirTemperature
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        ''' <summary>
        ''' The per-cooler initial air temperatures below follow the Temperature fallback, while the
        ''' WithHR variants further down return Decimals.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property InitialAirTemperatureInAftercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialAirTemperatureInAftercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialAirTemperatureInIntercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialAirTemperatureInIntercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialAirTemperatureInCentralizedAftercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialAirTemperatureInCentralizedAftercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returned as a Decimal, so the unit is whatever the results hold and the fallback is
        ''' Decimal.MaxValue.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property InitialAirTemperatureWithHR As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialAirTemperatureWithHR
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialAirTemperatureInAftercoolerWithHR As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialAirTemperatureInAftercoolerWithHR
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialAirTemperatureInIntercoolerWithHR As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialAirTemperatureInIntercoolerWithHR
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Final air temperature, the lower end of the range Tout interpolates across for direct
        ''' recovery.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property FinalAirTemperature As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalAirTemperature
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalAirTemperatureInAftercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalAirTemperatureInAftercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalAirTemperatureInIntercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalAirTemperatureInIntercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalAirTemperatureInCentralizedAftercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalAirTemperatureInCentralizedAftercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalAirTemperatureWithHR As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalAirTemperatureWithHR
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalAirTemperatureInAftercoolerWithHR As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalAirTemperatureInAftercoolerWithHR
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalAirTemperatureInIntercoolerWithHR As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalAirTemperatureInIntercoolerWithHR
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' This property and FinalCoolingWaterAirTemperatureWithoutHR have no XmlIgnore, but as
        ''' read-only non-collection properties they are skipped by XmlSerializer anyway.
        ''' </summary>
        Public ReadOnly Property InitialCoolingWaterAirTemperatureWithoutHR As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterAirTemperatureWithoutHR
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialCoolingWaterAirTemperatureWithoutHRInAftercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterAirTemperatureWithoutHRInAftercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialCoolingWaterAirTemperatureWithoutHRInIntercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterAirTemperatureWithoutHRInIntercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialCoolingWaterAirTemperatureWithoutHRInOilcooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterAirTemperatureWithoutHRInOilcooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        Public ReadOnly Property FinalCoolingWaterAirTemperatureWithoutHR As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterAirTemperatureWithoutHR
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalCoolingWaterAirTemperatureWithoutHRInAftercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterAirTemperatureWithoutHRInAftercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalCoolingWaterAirTemperatureWithoutHRInIntercooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterAirTemperatureWithoutHRInIntercooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property FinalCoolingWaterAirTemperatureWithoutHRInOilcooler As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterAirTemperatureWithoutHRInOilcooler
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Declared as Decimal, unlike the other per-cooler final loop temperatures, which return
        ''' Temperature.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterAirTemperatureWithoutHRInCentralizedAftercooler
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Air mass flow that Flowrate reports for direct recovery.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property AirFlowRate As MassFlow
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.AirFlowRate
                Else
                    Return New MassFlow(Decimal.MaxValue)
                End If
            End Get
        End Property

        ''' <summary>
        ''' The fallback liquid volume flow also carries a density built from Decimal.MaxValue.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property OilFlowRate As VolumeFlowLiquid
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.OilFlowRate
                Else
                    Return New VolumeFlowLiquid(Decimal.MaxValue, New Density(Decimal.MaxValue))
                End If
            End Get
        End Property

        ''' <summary>
        ''' Initial oil temperature, paired with OilReturnTemperature below and using the same
        ''' sentinel fallback.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property InitialOilTemperature As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialOilTemperature
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property OilReturnTemperature As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.OilReturnTemperature
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Total remaining energy as a HeatLoad, while the per-cooler remaining energies below are
        ''' bare Decimals with Decimal.MaxValue fallbacks.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property EnergyRemaining As HeatLoad
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyRemaining
                Else
                    Return New HeatLoad(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property EnergyRemainingInAftercooler As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyRemainingInAftercooler
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property EnergyRemainingInIntercooler As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyRemainingInIntercooler
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property EnergyRemainingInOilcooler As Decimal
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.EnergyRemainingInOilcooler
                Else
                    Return Decimal.MaxValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' These Inlet and Outlet names read the results' Initial and Final cooling-water
        ''' temperatures with heat recovery; Tin and Tout use the unsuffixed pair when recovery is
        ''' not direct.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property InletCoolingWaterTemperatureWithHR As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterTemperatureWithHR
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InletCoolingWaterTemperatureInAftercoolerWithHR As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterTemperatureInAftercoolerWithHR
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InletCoolingWaterTemperatureInIntercoolerWithHR As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterTemperatureInIntercoolerWithHR
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property InletCoolingWaterTemperatureInOilcoolerWithHR As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.InitialCoolingWaterTemperatureInOilcoolerWithHR
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property OutletCoolingWaterTemperatureWithHR As Temperature
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.FinalCoolingWaterTemperatureWithHR
                Else
                    Return New Temperature(Decimal.MaxValue)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loop air mass flow that Flowrate reports when recovery is not direct.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property CoolingWaterAirFlowRate As MassFlow
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.CoolingWaterAirFlowRate
                Else
                    Return New MassFlow(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property CoolingWaterAirFlowRateInAftercooler As MassFlow
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.CoolingWaterAirFlowRateInAftercooler
                Else
                    Return New MassFlow(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property CoolingWaterAirFlowRateInIntercooler As MassFlow
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.CoolingWaterAirFlowRateInIntercooler
                Else
                    Return New MassFlow(Decimal.MaxValue)
                End If
            End Get
        End Property

        <XmlIgnore()>
        Public ReadOnly Property CoolingWaterAirFlowRateInOilcooler As MassFlow
            Get
                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.CoolingWaterAirFlowRateInOilcooler
                Else
                    Return New MassFlow(Decimal.MaxValue)
                End If
            End Get
        End Property


        ''' <summary>
        ''' Log mean temperature difference from the results, or a DeltaTemperature built from
        ''' Decimal.MaxValue.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property LMTD As DeltaTemperature

            Get

                If mobjCoolingSystemResults IsNot Nothing Then
                    Return mobjCoolingSystemResults.LMTD
                Else
                    Return New DeltaTemperature(Decimal.MaxValue)
                End If

            End Get

        End Property

#End Region

#Region "IPinchElement"

        ''' <summary>
        ''' The flag alone picks the source: the air side for direct recovery, otherwise the
        ''' cooling-water inlet. The chosen value is wrapped in a new Temperature, so without
        ''' results the sentinel temperature comes through, and the empty setter ignores
        ''' assignments.
        ''' </summary>
        Public Property Tin As Temperature Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Tin

            Get

                If mboolIsDirectHeatRecovery Then
                    Return New Temperature(InitialAirTemperature)
                Else
                    Return New Temperature(InletCoolingWaterTemperatureWithHR)
                End If

            End Get

            Set(value As Temperature)

            End Set

        End Property

        ''' <summary>
        ''' For indirect recovery, the outlet is the loop's final cooling-water temperature with
        ''' heat recovery. For direct recovery, the air outlet is interpolated linearly by the
        ''' fraction of available energy actually recovered.
        ''' </summary>
        Public Property Tout As Temperature Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Tout
            Get
                If mboolIsDirectHeatRecovery Then
                    ' Any of the four measures failing validation gives Temperature.Null instead
                    ' of a computed value.
                    If Not UnitUtil.AreValidNumbers(New AMeasure() {FinalAirTemperature, HeatRecovery, EnergyAvailable, InitialAirTemperature}) Then
                        Return Temperature.Null
                    End If
                    ' Guards the division by EnergyAvailable below, returning Temperature.Null
                    ' when the check fails.
                    If Not IsValidDenominator(EnergyAvailable.Value(HeatLoad.Unit.KiloWatt)) Then
                        Return Temperature.Null
                    End If

                    ' Tout = Tinit - HR / EA * (Tinit - Tfinal) in Celsius and kilowatts: with
                    ' Tinit 90 °C, Tfinal 30 °C, EA 100 kW and HR 50 kW this gives 90 - 0.5 * 60 =
                    ' 60 °C. Recovering all available energy yields Tfinal, and recovering none
                    ' yields Tinit.
                    Dim gdblToutResultInCelsius As Decimal = InitialAirTemperature.Value(Temperature.Unit.Celsius) - HeatRecovery.Value(HeatLoad.Unit.KiloWatt) / EnergyAvailable.Value(HeatLoad.Unit.KiloWatt) * (InitialAirTemperature.Value(Temperature.Unit.Celsius) - FinalAirTemperature.Value(Temperature.Unit.Celsius))

                    Return New Temperature(gdblToutResultInCelsius, Temperature.Unit.Celsius)
                Else

                    Return New Temperature(OutletCoolingWaterTemperatureWithHR)
                End If
            End Get
            Set(value As Temperature)

            End Set
        End Property

        ''' <summary>
        ''' Specific heat of the recovery stream: air for direct recovery, otherwise air or water by
        ''' the results' cooling type. With no results, or any other cooling type, the getter
        ''' returns a SpecificHeat of Decimal.MaxValue, and assignments are ignored.
        ''' </summary>
        Public Property Cp As SpecificHeat Implements INTUEquipment.Cp

            Get

                If mobjCoolingSystemResults IsNot Nothing Then

                    ' Returns before CoolingType is examined, so direct recovery yields air Cp
                    ' even when the results report water cooling.
                    If mboolIsDirectHeatRecovery Then
                        Return SpecificHeat.GenerateAirCP()

                    End If
                    ' Cooling types other than Air and Water match no case and fall through to the
                    ' sentinel below.
                    Select Case mobjCoolingSystemResults.CoolingType
                        Case BaseFramework.Parser.enumCoolingType.Air
                            Return SpecificHeat.GenerateAirCP()

                        Case BaseFramework.Parser.enumCoolingType.Water
                            Return SpecificHeat.GenerateWaterCP()

                    End Select


                End If

                Return New SpecificHeat(Decimal.MaxValue)

            End Get

            Set(value As SpecificHeat)

            End Set

        End Property

        ''' <summary>
        ''' Mass flow in kg/s of the same stream that Tin and Tout describe; assignments are
        ''' ignored.
        ''' </summary>
        Public Property Flowrate As Decimal Implements HeatExchange.HeatRecovery.IHeatRecoveryExchanger.Flowrate

            Get

                If mboolIsDirectHeatRecovery Then
                    ' Used whenever direct recovery is set, regardless of cooling type; with no
                    ' results the sentinel MassFlow is converted to kg/s, so the number depends on
                    ' the unit MassFlow(Decimal) assumes.
                    Return AirFlowRate.Value(MassFlow.Unit.KiloPerSecond)
                End If
                Return CoolingWaterAirFlowRate.Value(MassFlow.Unit.KiloPerSecond)

            End Get

            Set(value As Decimal)

            End Set

        End Property

        ''' <summary>
        ''' Returns if an element can have a condensation zone.
        ''' </summary>
        Public ReadOnly Property CanCondense As Boolean Implements INTUEquipment.CanCondense
            Get
                ' Constant False, so this equipment is never given a condensation zone.
                Return False
            End Get
        End Property

#End Region

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Parameterless constructor used by XmlSerializer. It runs the named constructor with an
        ''' empty name, which already applies defaults and sets the equipment type, then calls
        ''' InitializeCoolingSystem again, which resets the same defaults.
        ''' </summary>
        Public Sub New()

            MyClass.New("")
            InitializeCoolingSystem()

        End Sub

        ''' <summary>
        ''' Base construction runs first, then the defaults, then the name and COOLINGSYSTEM type;
        ''' the results stay Nothing until assigned.
        ''' </summary>
        Public Sub New(ByVal Name As String)

            MyBase.New()

            'initialize object 
            InitializeCoolingSystem()

            'set values
            MyBase.Name = Name

            'set equipment type
            MyBase.EquipmentType = BaseEquipmentType.COOLINGSYSTEM

        End Sub

        ''' <summary>
        ''' Copies inputs field by field and rebuilds measures and the NTU calculator through their
        ''' constructors. With obj Nothing, it returns right after base construction, so the fields
        ''' keep only their declaration values: DeltaTHX, CoolingWaterAirTemp, the calculator and
        ''' the results stay Nothing.
        ''' </summary>
        Public Sub New(ByVal obj As CoolingSystem, Optional ByVal CopyReferences As Boolean = True)

            MyBase.New(obj)
            If obj Is Nothing Then Exit Sub

            MyBase.Name = obj.Name
            MyBase.EquipmentType = obj.EquipmentType

            mboolIsDirectHeatRecovery = obj.IsDirectHeatRecovery
            mdblBuildingHeating = obj.BuildingHeating
            mdblCombustionAir = obj.CombustionAir
            mdblDeltaTHX = New DeltaTemperature(obj.DeltaTHX)
            ' New measure objects are created, so changing a measure object held by the copy does
            ' not touch the source's objects.
            mdblCoolingWaterAirTemp = New Temperature(obj.CoolingWaterAirTemp)

            mobjNTUCalculator = New NTUCalculator(obj.NTUCalculator)
            mboolUseNTUMethod = obj.UseNTUMethod

            ' When False, the stream name keeps its empty initial value, so Equals against a
            ' source with a non-empty name returns False.
            If CopyReferences Then
                'StreamName doesn't build a reference but instead it saves the name of the tag to verify that the reference was valid.
                mstrStreamName = obj.StreamName
            End If

            ' Reads the source's private field and passes it to the CoolingSystemResults
            ' constructor, so the copy always starts with a results object rather than Nothing.
            mobjCoolingSystemResults = New CoolingSystemResults(obj.mobjCoolingSystemResults)

        End Sub

        ''' <summary>
        ''' CType raises InvalidCastException for any BaseEquipment that is not a CoolingSystem,
        ''' while Nothing passes through to the copy constructor's early exit.
        ''' </summary>
        Public Sub New(ByVal Equipment As BaseEquipment)

            Me.New(CType(Equipment, CoolingSystem), True)

        End Sub

        ''' <summary>
        ''' Resets every input field to its default but leaves the results field untouched, so
        ''' existing results survive a call.
        ''' </summary>
        Private Sub InitializeCoolingSystem()

            mboolIsDirectHeatRecovery = False
            mdblBuildingHeating = 50
            mdblCombustionAir = 50
            mdblDeltaTHX = New DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
            mdblCoolingWaterAirTemp = New Temperature(15, Temperature.Unit.Celsius)
            mstrStreamName = ""
            mobjNTUCalculator = New NTUCalculator
            mboolUseNTUMethod = False


        End Sub

#End Region

#Region "Methods"

        Public Overrides Function Equals(ByVal other As Object) As Boolean

            ' TypeOf on Nothing is False, so a Nothing argument already returns here, and a
            ' subclass instance passes the test.
            If Not (TypeOf other Is CoolingSystem) Then Return False
            If other Is Nothing Then Return False

            Dim othercoolingBox As CoolingSystem = CType(other, CoolingSystem)
            If Not (mboolIsDirectHeatRecovery.Equals(othercoolingBox.IsDirectHeatRecovery)) Then Return False

            ' Decimal.Equals compares numeric value, so 50 and 50.00 count as equal.
            If Not (mdblBuildingHeating.Equals(othercoolingBox.BuildingHeating)) Then Return False
            If Not (mdblCombustionAir.Equals(othercoolingBox.CombustionAir)) Then Return False
            If Not (mdblDeltaTHX.Equals(othercoolingBox.DeltaTHX)) Then Return False
            If Not (mdblCoolingWaterAirTemp.Equals(othercoolingBox.CoolingWaterAirTemp)) Then Return False

            ' String equality is ordinal and case-sensitive, so names differing only in case make
            ' the systems unequal.
            If Not (Object.Equals(mstrStreamName, othercoolingBox.StreamName)) Then Return False

            ' The calculators are compared when either side has one, so a system without one equals
            ' only another without one.
            If mobjNTUCalculator IsNot Nothing OrElse othercoolingBox.NTUCalculator IsNot Nothing Then
                If mobjNTUCalculator Is Nothing OrElse Not mobjNTUCalculator.Equals(othercoolingBox.NTUCalculator) Then Return False
            End If

            If Not Object.Equals(mboolUseNTUMethod, othercoolingBox.UseNTUMethod) Then Return False

            ' The base comparison runs last, after all field checks of this class have passed.
            Return MyBase.Equals(othercoolingBox)

        End Function

        Public Overrides Function GetHashCode() As Integer

            ' XOR-combines the base hash with each compared field. Boolean hashes are 1 or 0, so
            ' with both flags True their bits cancel, and the hash matches that of both flags
            ' False.
            Dim gint As Integer = MyBase.GetHashCode _
                                              Xor mboolIsDirectHeatRecovery.GetHashCode _
                                              Xor mdblBuildingHeating.GetHashCode _
                                              Xor mdblCombustionAir.GetHashCode _
                                              Xor mdblDeltaTHX.GetHashCode _
                                              Xor mdblCoolingWaterAirTemp.GetHashCode _
                                              Xor mstrStreamName.GetHashCode _
                                              Xor mboolUseNTUMethod.GetHashCode

            ' The NTU calculator is mixed in only when present, as Equals compares it. The results
            ' are left out, because Equals does not compare them.
            If mobjNTUCalculator IsNot Nothing Then gint = gint Xor mobjNTUCalculator.GetHashCode

            Return gint

        End Function

        ''' <summary>
        ''' Valid when the two Decimal inputs pass AreValidNumbers and the approach and loop air
        ''' temperature pass UnitUtil.AreValidNumbers; stream name, NTU settings and results are not
        ''' checked.
        ''' </summary>
        Public Overrides Function AreInputValid() As Boolean

            If Not AreValidNumbers(New Decimal() {mdblBuildingHeating, mdblCombustionAir}) Then Return False
            If Not UnitUtil.AreValidNumbers(New AMeasure() {mdblDeltaTHX, mdblCoolingWaterAirTemp}) Then Return False
            Return True

        End Function

        ''' <summary>
        ''' Display decimals per input: 1 for the two temperatures, 2 for building heating and
        ''' combustion air, and 0 for any other field such as StreamName.
        ''' </summary>
        Public Shared Function GetDecimalPrecision(ByVal InputType As enumCoolingSystem) As Integer

            Select Case InputType
                Case enumCoolingSystem.CoolingWaterAirTemperature : Return 1
                Case enumCoolingSystem.DeltaThx : Return 1
                Case enumCoolingSystem.BuildingHeating : Return 2
                Case enumCoolingSystem.CombustionAir : Return 2
            End Select

            Return 0

        End Function

        ''' <summary>
        ''' Direct recovery with Air results shows BuildingHeating and CombustionAir but hides
        ''' StreamName, CoolingWaterAirTemperature and DeltaThx. Indirect recovery without NTU shows
        ''' StreamName, CoolingWaterAirTemperature and DeltaThx but hides BuildingHeating and
        ''' CombustionAir. Any field not rejected by a case falls through to True.
        ''' </summary>
        Public Function IsFieldVisible(ByVal Field As enumCoolingSystem) As Boolean

            Select Case Field

                Case enumCoolingSystem.CoolingWaterAirTemperature
                    If mboolIsDirectHeatRecovery Then Return False

                Case enumCoolingSystem.DeltaThx
                    ' Or evaluates both flags, and the approach is hidden if either is set.
                    If mboolUseNTUMethod Or mboolIsDirectHeatRecovery Then Return False

                Case enumCoolingSystem.BuildingHeating
                    ' AndAlso reads CoolingType only for direct heat recovery with results present.
                    ' Without results, the cooling type is treated as not Air.
                    If Not (mboolIsDirectHeatRecovery AndAlso mobjCoolingSystemResults IsNot Nothing AndAlso mobjCoolingSystemResults.CoolingType = BaseFramework.Parser.enumCoolingType.Air) Then Return False

                Case enumCoolingSystem.CombustionAir
                    If Not (mboolIsDirectHeatRecovery AndAlso mobjCoolingSystemResults IsNot Nothing AndAlso mobjCoolingSystemResults.CoolingType = BaseFramework.Parser.enumCoolingType.Air) Then Return False

                Case enumCoolingSystem.StreamName
                    ' The inverse of the two conditions above: the stream name is hidden exactly
                    ' when building heating and combustion air are shown.
                    If (mboolIsDirectHeatRecovery AndAlso mobjCoolingSystemResults IsNot Nothing AndAlso mobjCoolingSystemResults.CoolingType = BaseFramework.Parser.enumCoolingType.Air) Then Return False

                ' The three associated-cooler fields have no rule and always reach Return True.
                Case enumCoolingSystem.IntercoolerAssociatedWithCoolingSystem


                Case enumCoolingSystem.AftercoolerAssociatedWithCoolingSystem

                Case enumCoolingSystem.OilcoolerAssociatedWithCoolingSystem

            End Select

            Return True

        End Function

        ''' <summary>
        ''' Used in the CMBO, displays the name. 
        ''' </summary>
        Public Overrides Function ToString() As String
            ' Returns only the base Name, so two systems with the same name display the same text.
            Return MyBase.Name


        End Function

        Public Overrides Function Clone() As Object

            ' Uses CopyReferences True, so the clone keeps the stream name and can compare equal
            ' to this system.
            Return New CoolingSystem(Me, True)

        End Function

        ''' <summary>
        ''' Nothing gives False, and TypeOf also accepts any subclass of CoolingSystem.
        ''' </summary>
        Public Shared Function IsCoolingSystem(Equipment As BaseEquipment) As Boolean

            If Equipment Is Nothing Then Return False
            If TypeOf (Equipment) Is CoolingSystem Then Return True

            Return False

        End Function

#End Region

    End Class

End Namespace
