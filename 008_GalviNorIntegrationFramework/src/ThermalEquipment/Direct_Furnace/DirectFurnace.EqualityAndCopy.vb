' Gives the direct furnace value semantics: a field-by-field equality test against any
' IDirectFurnace, and a deep copy built by a copy constructor. Clone just calls the copy
' constructor with itself, so both paths read the same interface properties. Equals first defers
' to the base equipment comparison. It then checks text, options, measured quantities and finally
' the four child lists, returning False on the first difference. The constructor lets the base
' class copy its part first, then copies the furnace's own state, rebuilding unit values and list
' items as new objects so the copy can be edited without touching them in the source.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.Flows

Namespace ThermalEquipment.Direct_Furnace
    Partial Public Class DirectFurnace
        Inherits BaseEquipment

#Region "IDevice"
        ''' <summary>
        ''' Equality test between DirectFurnace objects
        ''' </summary>
        ''' <param name="other">Destination DirectFurnace</param>
        ''' <returns>True if equals. False if different</returns>
        ''' <remarks></remarks>
        Overloads Function Equals(ByVal other As IDirectFurnace) As Boolean
            ' A null argument is never equal, and returning here lets every check below read
            ' other's properties without guarding.
            If other Is Nothing Then Return False
            ' Base equipment state is compared first, so a mismatch there ends the test before any
            ' furnace field is read.
            If Not MyBase.Equals(other) Then Return False
            ' String.Equals is ordinal and case-sensitive, so "Kiln" and "kiln" differ; the call
            ' is made on the field, so the three description fields must hold a string.
            If Not mstrDescription.Equals(other.Description) Then Return False
            If Not mstrMaterialDescription.Equals(other.MaterialDescription) Then Return False
            If Not mstrByProductDescription.Equals(other.ByProductDescription) Then Return False

            ' Flags and enum options are compared by value. HasByProduct, HasWalls and
            ' IsFluegasPreheatingCharge are copied by the constructor but not checked here, so
            ' furnaces that differ only in those still compare equal.
            If Not menumFurnacePreheating = other.Preheating Then Return False
            If Not menumMaterialType = other.MaterialType Then Return False
            If Not mboolAutoCalculatePowerRating = other.AutoCalculatePowerRating Then Return False

            If Not menumByProductCategory = other.ByProductCategory Then Return False
            If Not mboolIsFusing = other.IsFusing Then Return False
            If Not mboolIsByProductFusing = other.IsByProductFusing Then Return False
            If Not mboolIsInjectingAir = other.IsInjectingAir Then Return False
            If Not mboolIsInjectingO2 = other.IsInjectingO2 Then Return False
            If Not mboolIsUsingCoolingCircuit = other.IsUsingCoolingCircuit Then Return False
            ' This flag is read through the property on both sides, while its neighbours read the
            ' backing field on this side.
            If Not IsUsingFossilFuels = other.IsUsingFossilFuels Then Return False
            If Not mboolIsUsingOpening = other.IsUsingOpening Then Return False
            ' Measured quantities use each unit object's own Equals, so whether two values given
            ' in different units match is decided by those unit types.
            If Not mobjAirInjectionAbsoluteHumidity.Equals(other.AirInjectionAbsoluteHumidity) Then Return False
            If Not mdecCO2Released.Equals(other.CO2Released) Then Return False
            If Not mdecCOReleased.Equals(other.COReleased) Then Return False
            If Not mdecElectricRatedPowerPercentage.Equals(other.ElectricRatedPowerPercentage) Then Return False
            If Not mobjFluegasPercentageCO.Equals(other.FluegasPercentageCO) Then Return False
            If Not mobjFluegasPercentageCO2.Equals(other.FluegasPercentageCO2) Then Return False
            If Not mobjFluegasPercentageH2.Equals(other.FluegasPercentageH2) Then Return False
            If Not mobjFluegasPercentageH2O.Equals(other.FluegasPercentageH2O) Then Return False
            If Not mobjFluegasPercentageO2.Equals(other.FluegasPercentageO2) Then Return False
            If Not mobjHumidityIn.Equals(other.HumidityIn) Then Return False
            If Not mobjHumidityOut.Equals(other.HumidityOut) Then Return False

            If Not mdecMaterialPercentageReacting.Equals(other.MaterialPercentageReacting) Then Return False
            If Not mdecO2InjectionPurity.Equals(other.O2InjectionPurity) Then Return False
            If Not mdecO2Released.Equals(other.O2Released) Then Return False

            If Not mdecOperatingHours.Equals(other.OperatingHours) Then Return False
            If Not mdecSteamEfficiency.Equals(other.SteamEfficiency) Then Return False

            If Not mobjAirInjectionFlowrate.Equals(other.AirInjectionFlowrate) Then Return False
            If Not mobjByProductFlowrate.Equals(other.ByProductFlowrate) Then Return False
            If Not mobjFlowLoadIn.Equals(other.FlowLoadIn) Then Return False
            If Not mobjFlowLoadOut.Equals(other.FlowLoadOut) Then Return False
            If Not mobjO2InjectionFlowrate.Equals(other.O2InjectionFlowrate) Then Return False
            If Not mobjSteamFlowRate.Equals(other.SteamFlowRate) Then Return False

            If Not mobjFluegasPressure.Equals(other.FluegasPressure) Then Return False
            If Not mobjFurnacePressure.Equals(other.FurnacePressure) Then Return False
            If Not mobjSteamPressure.Equals(other.SteamPressure) Then Return False

            ' The flue gas temperatures after preheating the charge and after preheating the
            ' combustion air are copied by the constructor but are not among the temperatures
            ' compared here.
            If Not mobjAirInjectionTemperature.Equals(other.AirInjectionTemperature) Then Return False
            If Not mobjWallsAmbientTemperature.Equals(other.WallsAmbientTemperature) Then Return False
            If Not mobjByProductFusionTemperature.Equals(other.ByProductFusionTemperature) Then Return False
            If Not mobjByProductTemperature.Equals(other.ByProductTemperature) Then Return False
            If Not mobjFluegasTemperature.Equals(other.FluegasTemperature) Then Return False
            If Not mobjFusingTemperature.Equals(other.FusingTemperature) Then Return False
            If Not mobjO2InjectionTemperature.Equals(other.O2InjectionTemperature) Then Return False
            If Not mobjFurnaceTemperature.Equals(other.FurnaceTemperature) Then Return False
            If Not mobjSteamSuperheat.Equals(other.SteamSuperheat) Then Return False
            If Not mobjTemperatureIn.Equals(other.TemperatureIn) Then Return False
            If Not mobjTemperatureOut.Equals(other.TemperatureOut) Then Return False
            If Not mobjWallsAverageTemperatureSurface.Equals(other.WallsAverageTemperatureSurface) Then Return False

            If Not mobjWallsCoveringSurface.Equals(other.WallsCoveringSurface) Then Return False

            If Not mobjByProductFusingLatentHeat.Equals(other.ByProductFusingLatentHeat) Then Return False
            If Not mobjFusingLatentHeat.Equals(other.FusingLatentHeat) Then Return False
            If Not mobjMaterialEnergyReleased.Equals(other.MaterialEnergyReleased) Then Return False

            If Not mobjByProductHeatCapacitySolid.Equals(other.ByProductHeatCapacitySolid) Then Return False
            If Not mobjByProductHeatCapacityOutlet.Equals(other.ByProductHeatCapacityOutlet) Then Return False
            If Not mobjCpIn.Equals(other.CpIn) Then Return False
            If Not mobjCpOut.Equals(other.CpOut) Then Return False

            ' The heat recovered from flue gas and the economizer name are likewise copied only,
            ' never compared.
            If Not mobjElectricRatedPower.Equals(other.ElectricRatedPower) Then Return False
            If Not mobjOtherEnergySources.Equals(other.OtherEnergySources) Then Return False

            If Not menumWallsMaterialEmissivity.Equals(other.WallsMaterialEmissivity) Then Return False
            If Not mdecWallsEmissivity.Equals(other.WallsEmissivity) Then Return False

            ' Each child list is compared without regard to order. Counts must match, then every
            ' item of other must be found here by Contains, which uses the item type's Equals.
            ' Duplicates are not counted: this list [A, B] against other [A, A] passes both tests
            ' and is equal, while [A, A] against [A, B] fails on B.
            If Not marrAdditionalMaterialInformations.Count.Equals(other.AdditionalMaterialInformations.Count) Then Return False
            For Each otherAdditionalMaterialInformation As IDirectFurnaceAdditionalMaterialInformation In other.AdditionalMaterialInformations
                If Not marrAdditionalMaterialInformations.Contains(otherAdditionalMaterialInformation) Then Return False
            Next

            ' Cooling circuits get the same order-free count-and-contains test, so their Index
            ' values matter only as far as the circuit's Equals compares them.
            If Not marrCoolingCircuits.Count.Equals(other.CoolingCircuits.Count) Then Return False
            For Each otherCoolingCircuit As IDirectFurnaceCoolingCircuit In other.CoolingCircuits
                If Not marrCoolingCircuits.Contains(otherCoolingCircuit) Then Return False
            Next

            ' Burners are matched the same way as the lists above.
            If Not marrBurners.Count.Equals(other.Burners.Count) Then Return False
            For Each otherBurner As IBurnerInformation In other.Burners
                If Not marrBurners.Contains(otherBurner) Then Return False
            Next

            ' Openings are the last list checked, using the same count-then-contains test.
            If Not marrOpenings.Count.Equals(other.Openings.Count) Then Return False
            For Each otherOpening As IDirectFurnaceOpening In other.Openings
                If Not marrOpenings.Contains(otherOpening) Then Return False
            Next

            ' Reached only when every field and list check above has matched.
            Return True
        End Function

        ''' <summary>
        ''' Deep cloning
        ''' </summary>
        ''' <returns>System.Object</returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            ' The clone is whatever the copy constructor produces, so a field added to the furnace
            ' must also be copied there for Clone to carry it.
            Return New DirectFurnace(Me)
        End Function

#End Region 'IDevice

#Region "Constructors/Destructors"
        ''' <summary>
        ''' Constructor 
        ''' Initializes default internal variable values
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal Copie As IDirectFurnace)
            ' The base constructor runs first and is handed Copie as it is, including Nothing.
            MyBase.New(Copie)
            ' With no source, none of the assignments below run and the furnace keeps the values
            ' its fields start with.
            If Copie Is Nothing Then
                Exit Sub
            End If

            ' Strings are immutable, so assigning them directly means later changes to either
            ' furnace's text cannot affect the other.
            mstrDescription = Copie.Description
            mstrMaterialDescription = Copie.MaterialDescription
            mstrByProductDescription = Copie.ByProductDescription

            menumFurnacePreheating = Copie.Preheating
            menumMaterialType = Copie.MaterialType
            mboolHasByProduct = Copie.HasByProduct
            menumByProductCategory = Copie.ByProductCategory
            mboolIsFusing = Copie.IsFusing
            mboolIsByProductFusing = Copie.IsByProductFusing
            mboolIsInjectingAir = Copie.IsInjectingAir
            mboolIsInjectingO2 = Copie.IsInjectingO2
            mboolAutoCalculatePowerRating = Copie.AutoCalculatePowerRating
            mboolHasWalls = Copie.HasWalls
            mboolIsUsingCoolingCircuit = Copie.IsUsingCoolingCircuit
            mboolIsUsingOpening = Copie.IsUsingOpening
            mboolIsFluegasPreheatingCharge = Copie.IsFluegasPreheatingCharge

            ' These values are assigned as read, without building a new object, unlike the unit
            ' values that follow.
            mobjAirInjectionAbsoluteHumidity = Copie.AirInjectionAbsoluteHumidity
            mdecCO2Released = Copie.CO2Released
            mdecCOReleased = Copie.COReleased
            mdecElectricRatedPowerPercentage = Copie.ElectricRatedPowerPercentage
            ' Unit values are rebuilt through their types' copy constructors, so the copy holds
            ' its own instances rather than the source's.
            mobjFluegasPercentageCO = New Units.DryWet(Copie.FluegasPercentageCO)
            mobjFluegasPercentageCO2 = New Units.DryWet(Copie.FluegasPercentageCO2)
            mobjFluegasPercentageH2 = New Units.DryWet(Copie.FluegasPercentageH2)
            mobjFluegasPercentageH2O = New Units.DryWet(Copie.FluegasPercentageH2O)
            mobjFluegasPercentageO2 = New Units.DryWet(Copie.FluegasPercentageO2)
            mobjHumidityIn = Copie.HumidityIn
            mobjHumidityOut = Copie.HumidityOut

            mdecMaterialPercentageReacting = Copie.MaterialPercentageReacting
            mdecO2InjectionPurity = Copie.O2InjectionPurity
            mdecO2Released = Copie.O2Released

            mdecOperatingHours = Copie.OperatingHours
            mdecSteamEfficiency = Copie.SteamEfficiency

            mobjAirInjectionFlowrate = New Units.MassFlow(Copie.AirInjectionFlowrate)
            mobjByProductFlowrate = New Units.MassFlow(Copie.ByProductFlowrate)
            mobjFlowLoadIn = New Units.MassFlow(Copie.FlowLoadIn)
            mobjFlowLoadOut = New Units.MassFlow(Copie.FlowLoadOut)
            mobjO2InjectionFlowrate = New Units.MassFlow(Copie.O2InjectionFlowrate)
            mobjSteamFlowRate = New Units.MassFlow(Copie.SteamFlowRate)

            mobjByProductFlowrate = New Units.MassFlow(Copie.ByProductFlowrate)

            mobjFluegasPressure = New Units.Pressure(Copie.FluegasPressure)
            mobjFurnacePressure = New Units.Pressure(Copie.FurnacePressure)
            mobjSteamPressure = New Units.Pressure(Copie.SteamPressure)

            mobjAirInjectionTemperature = New Units.Temperature(Copie.AirInjectionTemperature)
            mobjWallsAmbientTemperature = New Units.Temperature(Copie.WallsAmbientTemperature)
            mobjByProductFusionTemperature = New Units.Temperature(Copie.ByProductFusionTemperature)
            mobjByProductTemperature = New Units.Temperature(Copie.ByProductTemperature)
            mobjFluegasTemperature = New Units.Temperature(Copie.FluegasTemperature)
            mobjFusingTemperature = New Units.Temperature(Copie.FusingTemperature)
            mobjO2InjectionTemperature = New Units.Temperature(Copie.O2InjectionTemperature)
            mobjFurnaceTemperature = New Units.Temperature(Copie.FurnaceTemperature)
            ' Superheat is a temperature difference, so it is rebuilt as a DeltaTemperature rather
            ' than a Temperature.
            mobjSteamSuperheat = New Units.DeltaTemperature(Copie.SteamSuperheat)
            mobjTemperatureIn = New Units.Temperature(Copie.TemperatureIn)
            mobjTemperatureOut = New Units.Temperature(Copie.TemperatureOut)
            mobjWallsAverageTemperatureSurface = New Units.Temperature(Copie.WallsAverageTemperatureSurface)

            mobjByProductTemperature = New Units.Temperature(Copie.ByProductTemperature)
            mobjByProductFusionTemperature = New Units.Temperature(Copie.ByProductFusionTemperature)
            ' Both flue gas temperatures after preheating are copied here even though Equals
            ' ignores them.
            mobjFluegasTemperatureAfterPreheatingCharge = New Units.Temperature(Copie.FluegasTemperatureAfterPreheatingCharge)
            mobjFluegasTemperatureAfterPreheatingCombustionAir = New Units.Temperature(Copie.FluegasTemperatureAfterPreheatingCombustionAir)

            mobjWallsCoveringSurface = New Units.Surface(Copie.WallsCoveringSurface)

            mobjByProductFusingLatentHeat = New Units.LatentHeat(Copie.ByProductFusingLatentHeat)
            mobjFusingLatentHeat = New Units.LatentHeat(Copie.FusingLatentHeat)
            ' Released material energy is held in the same LatentHeat type as the two fusing
            ' heats.
            mobjMaterialEnergyReleased = New Units.LatentHeat(Copie.MaterialEnergyReleased)

            mobjByProductHeatCapacitySolid = New Units.SpecificHeat(Copie.ByProductHeatCapacitySolid)
            mobjByProductHeatCapacityOutlet = New Units.SpecificHeat(Copie.ByProductHeatCapacityOutlet)
            mobjCpIn = New Units.SpecificHeat(Copie.CpIn)
            mobjCpOut = New Units.SpecificHeat(Copie.CpOut)

            mobjByProductHeatCapacitySolid = New Units.SpecificHeat(Copie.ByProductHeatCapacitySolid)
            mobjByProductHeatCapacityOutlet = New Units.SpecificHeat(Copie.ByProductHeatCapacityOutlet)

            ' Electric rated power and other energy sources are both stored as HeatLoad values.
            mobjElectricRatedPower = New Units.HeatLoad(Copie.ElectricRatedPower)
            mobjOtherEnergySources = New Units.HeatLoad(Copie.OtherEnergySources)

            mobjFluegasHeatRecovered_ToPreheatCombustionAir = New Units.HeatLoad(Copie.FluegasHeatRecovered_ToPreheatCombustionAir)
            mobjFluegasHeatRecovered_ToPreheatFurnaceCharge = New Units.HeatLoad(Copie.FluegasHeatRecovered_ToPreheatFurnaceCharge)

            menumWallsMaterialEmissivity = Copie.WallsMaterialEmissivity

            mstrEconomizerName = Copie.EconomizerName

            ' Each child list is a new list of new items, each made by its item type's copy
            ' constructor from the interface. Adding, removing or editing items in the copy
            ' therefore leaves the source's lists alone.
            marrAdditionalMaterialInformations = New System.Collections.Generic.List(Of DirectFurnaceAdditionalMaterialInformation)
            For Each additionalMaterialInformation As IDirectFurnaceAdditionalMaterialInformation In Copie.AdditionalMaterialInformations
                marrAdditionalMaterialInformations.Add(New DirectFurnaceAdditionalMaterialInformation(additionalMaterialInformation))
            Next

            marrCoolingCircuits = New System.Collections.Generic.List(Of DirectFurnaceCoolingCircuit)
            For Each coolingCircuit As IDirectFurnaceCoolingCircuit In Copie.CoolingCircuits
                ' The copy is kept through the interface so its Index can be set after it joins
                ' the list, while the list itself stores the concrete type.
                Dim copiedCircuit As IDirectFurnaceCoolingCircuit = New DirectFurnaceCoolingCircuit(coolingCircuit)
                ' Index is the list count right after Add, so numbering is 1-based and follows the
                ' source's enumeration order: the third circuit read gets Index 3, whatever index
                ' it had in the source.
                marrCoolingCircuits.Add(CType(copiedCircuit, DirectFurnaceCoolingCircuit))
                ' The index is assigned to the copy just added, not to the item being read from the
                ' source.
                copiedCircuit.Index = marrCoolingCircuits.Count
            Next

            ' Burners are copied item by item in source order, with no index reassigned.
            marrBurners = New System.Collections.Generic.List(Of BurnerInformation)
            For Each burner As IBurnerInformation In Copie.Burners
                marrBurners.Add(New BurnerInformation(burner))
            Next

            ' Openings are copied like burners. Unlike cooling circuits, whatever numbering they
            ' carry comes only from their own copy constructor.
            marrOpenings = New System.Collections.Generic.List(Of DirectFurnaceOpening)
            For Each opening As IDirectFurnaceOpening In Copie.Openings
                marrOpenings.Add(New DirectFurnaceOpening(opening))
            Next
        End Sub
#End Region 'Constructor
    End Class
End Namespace
