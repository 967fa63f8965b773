' Builds a hash code for a direct furnace by XOR-folding its descriptions, flags, enums, decimals,
' unit-valued fields and every child in four collections. It also supplies shared helpers that
' test whether equipment is a direct furnace and collect furnace names by economizer. The NameList
' overloads all end in one three-argument overload, which routes the call to
' EconomizerNameEnumerate or NoEconomizerNameEnumerate. The hash reads every field directly, so
' each string, object and collection it touches must be set before it is called.
#Region " Imports "

Imports System.Collections.Generic

Imports GalviNor.Integration.Framework.BaseFramework

Imports GalviNor.Units

Imports GalviNor.Util

Imports AirSteam.Units

#End Region

Namespace ThermalEquipment.Direct_Furnace
    ''' <summary>
    ''' Direct Furnace Class that implemente IDirectFurnace
    ''' </summary>
    ''' <remarks></remarks>
    Public Partial Class DirectFurnace
        Inherits BaseEquipment
        Implements IDirectFurnace

#Region " Variable(s) "

#Region " Independant "

        ' Energy Section #1
        'Energy Section #2
        'Energy Section #3

        'Input - Thermochemical
        ' Melting 
        ' Fluxes
        ' Inlet / Outlet
        ' Operating Time

#Region " BurnerView Version 1.8 "
#End Region


#Region " BurnerView Version 1.8 "
#Region " Energy Section #1 "
        ' SHT
#End Region
        ' SHC
        ' Closing Section of Input Section #1
        ' Moved to WF
#End Region

        ' Input Section #3 
        ' Continuous
        ' Fusion and Vaporisation
        ' Both

#Region " Wall(s) "

#End Region

#Region " Burner "

#End Region

#End Region

#Region " Dependant "

#Region " Air Injection "

#End Region

#Region " O2 Injection "

#End Region

#Region " In "

#End Region

#Region " Out "

#End Region

#Region " Cooling Circuit "

#End Region

#Region " Opening "

#End Region

#Region "  Family State Boolean "

#End Region
#End Region

#End Region

#Region " Method(s) "

#Region " GetHashCode Override "

        Public Overrides Function GetHashCode() As Integer
            ' Seeds the hash with the base Name. Name and the three description strings below must
            ' not be Nothing, or the call throws a NullReferenceException.
            Dim hashCode As Integer = MyBase.Name.GetHashCode()
            hashCode = hashCode Xor mstrDescription.GetHashCode()
            hashCode = hashCode Xor mstrByProductDescription.GetHashCode()
            hashCode = hashCode Xor mstrMaterialDescription.GetHashCode()

            ' Boolean.GetHashCode gives 1 for True and 0 for False. Each flag gets its own offset
            ' so that two True flags do not cancel under XOR. For example, True here gives 1+3=4
            ' and True on the next line gives 1+5=6, and 4 Xor 6 = 2 instead of 1 Xor 1 = 0.
            hashCode = hashCode Xor (mboolIsUsingCoolingCircuit.GetHashCode() + 3)
            hashCode = hashCode Xor (mboolIsUsingOpening.GetHashCode() + 5)

            hashCode = hashCode Xor (mboolHasWalls.GetHashCode() + 7)
            hashCode = hashCode Xor (mboolHasOpenings.GetHashCode() + 11)
            hashCode = hashCode Xor (mboolHasCoolingSystems.GetHashCode() + 13)

            hashCode = hashCode Xor (mboolHasByProduct.GetHashCode() + 19)
            hashCode = hashCode Xor (mboolAutoCalculatePowerRating.GetHashCode() + 37)

            hashCode = hashCode Xor (mboolIsInjectingAir.GetHashCode() + 41)
            hashCode = hashCode Xor (mboolIsInjectingO2.GetHashCode() + 43)

            hashCode = hashCode Xor (mboolIsFusing.GetHashCode() + 53)

            ' Enum values hash from their underlying numeric value, so two furnaces with the same
            ' selections contribute the same bits here.
            hashCode = hashCode Xor menumMaterialType.GetHashCode()
            hashCode = hashCode Xor menumFurnacePreheating.GetHashCode()
            hashCode = hashCode Xor menumByProductCategory.GetHashCode()

            ' Input #1 - General
            hashCode = hashCode Xor mdecElectricRatedPowerPercentage.GetHashCode()
            hashCode = hashCode Xor mdecSteamEfficiency.GetHashCode()
            hashCode = hashCode Xor mdecO2InjectionPurity.GetHashCode()
            ' The flue gas percentages and the other unit objects hash through their own
            ' GetHashCode. Each must be non-null for this method to succeed.
            hashCode = hashCode Xor mobjFluegasPercentageO2.GetHashCode()
            hashCode = hashCode Xor mobjFluegasPercentageCO.GetHashCode()
            hashCode = hashCode Xor mobjFluegasPercentageH2.GetHashCode()
            ' Input #2 - Time
            hashCode = hashCode Xor mdecOperatingHours.GetHashCode()
            ' Input #3 - Air Injection
            hashCode = hashCode Xor mobjHumidityIn.GetHashCode()
            hashCode = hashCode Xor mobjHumidityOut.GetHashCode()
            ' Input #4 - Material
            hashCode = hashCode Xor mdecMaterialPercentageReacting.GetHashCode()
            hashCode = hashCode Xor mdecCOReleased.GetHashCode()
            hashCode = hashCode Xor mdecCO2Released.GetHashCode()
            hashCode = hashCode Xor mdecO2Released.GetHashCode()
            ' Input #5 - Walls
            hashCode = hashCode Xor mdecWallsEmissivity.GetHashCode()
            hashCode = hashCode Xor menumWallsMaterialEmissivity.GetHashCode()
            hashCode = hashCode Xor mdecWallsConvectionCoefficient.GetHashCode()

            hashCode = hashCode Xor mobjAirInjectionAbsoluteHumidity.GetHashCode()

            hashCode = hashCode Xor mobjElectricRatedPower.GetHashCode()
            hashCode = hashCode Xor mobjSteamFlowRate.GetHashCode()
            hashCode = hashCode Xor mobjSteamPressure.GetHashCode()
            hashCode = hashCode Xor mobjSteamSuperheat.GetHashCode()
            hashCode = hashCode Xor mobjOtherEnergySources.GetHashCode()

            hashCode = hashCode Xor mobjAirInjectionTemperature.GetHashCode()
            hashCode = hashCode Xor mobjAirInjectionFlowrate.GetHashCode()

            hashCode = hashCode Xor mobjO2InjectionTemperature.GetHashCode()
            hashCode = hashCode Xor mobjO2InjectionFlowrate.GetHashCode()

            hashCode = hashCode Xor mobjFluegasTemperature.GetHashCode()
            hashCode = hashCode Xor mobjFluegasPressure.GetHashCode()

            hashCode = hashCode Xor mobjFusingLatentHeat.GetHashCode()
            hashCode = hashCode Xor mobjFusingTemperature.GetHashCode()

            hashCode = hashCode Xor mobjFlowLoadIn.GetHashCode()
            hashCode = hashCode Xor mobjFlowLoadOut.GetHashCode()

            hashCode = hashCode Xor mobjTemperatureIn.GetHashCode()
            hashCode = hashCode Xor mobjFurnaceTemperature.GetHashCode()
            hashCode = hashCode Xor mobjFurnacePressure.GetHashCode()

            hashCode = hashCode Xor mobjTemperatureOut.GetHashCode()
            hashCode = hashCode Xor mobjCpIn.GetHashCode()
            hashCode = hashCode Xor mobjCpOut.GetHashCode()

            hashCode = hashCode Xor mobjMaterialEnergyReleased.GetHashCode()

            hashCode = hashCode Xor mobjByProductTemperature.GetHashCode()
            hashCode = hashCode Xor mobjByProductHeatCapacitySolid.GetHashCode()
            hashCode = hashCode Xor mobjByProductFlowrate.GetHashCode()
            hashCode = hashCode Xor mobjByProductFusingLatentHeat.GetHashCode()
            hashCode = hashCode Xor mobjByProductFusionTemperature.GetHashCode()
            hashCode = hashCode Xor mobjByProductHeatCapacityOutlet.GetHashCode()

            hashCode = hashCode Xor mobjWallsAmbientTemperature.GetHashCode()
            hashCode = hashCode Xor mobjWallsAverageTemperatureSurface.GetHashCode()
            hashCode = hashCode Xor mobjWallsCoveringSurface.GetHashCode()

            ' XOR over the children makes the result independent of their order. A child whose
            ' hash appears an even number of times adds nothing. Each collection must exist, even
            ' if it is empty.
            For Each child As IDirectFurnaceAdditionalMaterialInformation In marrAdditionalMaterialInformations
                hashCode = hashCode Xor child.GetHashCode()
            Next

            For Each child As IBurnerInformation In marrBurners
                hashCode = hashCode Xor child.GetHashCode()
            Next

            For Each child As IDirectFurnaceCoolingCircuit In marrCoolingCircuits
                hashCode = hashCode Xor child.GetHashCode()
            Next

            For Each child As IDirectFurnaceOpening In marrOpenings
                hashCode = hashCode Xor child.GetHashCode()
            Next

            Return hashCode

        End Function

#End Region

#Region " IfFilter "
        ''' <summary>
        ''' Use by filter, to filter the Direct Furnace componente in a list
        ''' </summary>
        ''' <param name="obj">IEquipment</param>
        ''' <returns>TRUE or FALSE</returns>
        ''' <remarks></remarks>
        Public Shared Function IsFilter(ByVal obj As IEquipment) As Boolean

            ' Returns True only for the DIRECTFURNANCE equipment type, so it can serve as a
            ' predicate over mixed equipment lists. A Nothing argument throws.
            If obj.EquipmentType = BaseEquipmentType.DIRECTFURNANCE Then
                Return True
            End If

            Return False

        End Function
#End Region

#Region " NameList "

        Public Overloads Shared Function NameList(ByVal List As IEnumerable(Of BaseEquipment), ByVal Name As String) As IList(Of String)

            ' Defaults to the NoEconomizer filter, which keeps furnaces whose name differs from
            ' Name and whose economizer is unset or equal to Name.
            Return NameList(List, enumNameFilterType.NoEconomizer, Name)

        End Function

        Public Overloads Shared Function NameList(ByVal List As System.Collections.Generic.IEnumerable(Of BaseEquipment), ByVal NameFilter As enumNameFilterType) As IList(Of String)

            ' Passes an empty name to the full overload. With the NoEconomizer filter, that keeps
            ' furnaces whose own name is not empty and whose economizer name is empty.
            Return NameList(List, NameFilter, "")

        End Function

        Public Overloads Shared Function NameList(ByVal List As System.Collections.Generic.IEnumerable(Of BaseEquipment), ByVal NameFilter As enumNameFilterType, ByVal Name As String) As System.Collections.Generic.List(Of String)


            ' Filter values other than the two listed here are not handled by a Case and drop
            ' through to the call after the Select.
            Select Case NameFilter

                Case enumNameFilterType.EconomizerName

                    Return EconomizerNameEnumerate(List, Name)

                Case enumNameFilterType.NoEconomizer

                    Return NoEconomizerNameEnumerate(List, Name)

            End Select

            ' The two-argument overload calls back into this one with NoEconomizer, so any
            ' unlisted filter gives the same result as NoEconomizerNameEnumerate(List, Name).
            Return NameList(List, Name)

        End Function

        Public Shared Function EconomizerNameEnumerate(ByVal List As System.Collections.Generic.IEnumerable(Of BaseEquipment), ByVal EconomizerName As String) As System.Collections.Generic.List(Of String)

            Dim Result As New List(Of String)

            ' The typed loop variable casts each element to DirectFurnace. The list may hold only
            ' direct furnaces or Nothing entries, and any other equipment type fails the cast.
            For Each de As Direct_Furnace.DirectFurnace In List

                If Not IsNothing(de) Then
                    ' Uses String.Equals, which is an exact, case-sensitive match, so "E1" does
                    ' not match "e1". A furnace whose EconomizerName is Nothing throws here.
                    If de.EconomizerName.Equals(EconomizerName) Then
                        Result.Add(de.Name)
                    End If
                End If

            Next

            Return Result

        End Function

        Public Shared Function NoEconomizerNameEnumerate(ByVal List As System.Collections.Generic.IEnumerable(Of BaseEquipment), ByVal EconomizerName As String) As System.Collections.Generic.List(Of String)

            Dim Result As New List(Of String)

            For Each de As Direct_Furnace.DirectFurnace In List

                If Not IsNothing(de) Then
                    ' Repeats the type test from IsFilter on the already-cast furnace, so only
                    ' DIRECTFURNANCE entries go on to the name checks.
                    If de.EquipmentType = BaseEquipmentType.DIRECTFURNANCE Then
                        ' Keeps a furnace when its own name differs from the given name and its
                        ' economizer is empty or equals the given name. For the name "E1": furnace
                        ' "F1" with economizer "" is kept, "F2" with "E1" is kept, "F3" with "E2"
                        ' is dropped, and a furnace named "E1" is dropped. And and Or do not
                        ' short-circuit, so every part is evaluated.
                        If De.Name.Equals(EconomizerName) = False And (UtilModule.IsNullOrEmptyString(de.EconomizerName) Or EconomizerName = de.EconomizerName) = True Then
                            Result.Add(de.Name)
                        End If
                    End If
                End If

            Next

            ' Names are returned in the order the list enumerates them. Duplicate furnace names
            ' appear as often as they occur, and an empty or all-filtered list yields an empty
            ' list, not Nothing.
            Return Result

        End Function

#End Region

#End Region

    End Class

End Namespace
