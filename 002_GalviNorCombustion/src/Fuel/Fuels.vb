Imports GalviNor.Units

Namespace Fuel
    ''' <summary>
    ''' Global class to store the predefined list of fuels names
    '''  and also the custom fuels.
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class Fuels

        Private Const DEFAULT_ELECTRICITY_COST As Decimal = 0.05D

        Private Const STR_ELECTRICITY As Integer = 801
        Private Const STR_NATURAL_GAS As Integer = 802

        ''' <summary>
        ''' Define the default natural gas
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Property NaturalGas As IGasFuel

        ''' <summary>
        ''' Define the default oil no. 2
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Property Oil2 As ISolidFuel

        ''' <summary>
        ''' Define the default low sulphur oil no. 2
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Property Oil2LowSulphur As ISolidFuel

        ''' <summary>
        ''' Define the default oil no. 6
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Property Oil6 As ISolidFuel

        ''' <summary>
        ''' Define the default low sulphur oil no. 6
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Property Oil6LowSulphur As ISolidFuel

        ''' <summary>
        ''' Electricity fuel
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Property Electricity As IFuel

        Private Shared _CustomFuels As IDictionary(Of Guid, AFuel)
        Private Shared _PrototypeFuels As IDictionary(Of Guid, AFuel)

        ''' <summary>
        ''' Get all custom fuels
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Custom As IEnumerable(Of AFuel)
            Get
                ' This returns the dictionary's live value collection. Adding, replacing or
                ' removing a custom fuel while it is being enumerated makes the enumeration fail.
                Return _CustomFuels.Values
            End Get
        End Property

        ''' <summary>
        ''' Get all fuels with prototype.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Prototypes As IEnumerable(Of AFuel)
            Get
                Return _PrototypeFuels.Values
            End Get
        End Property

        ' Static constructor. It is executed once before any other
        ' members are accessed.
        Shared Sub New()
            ' The indexer throws if one of these GUIDs is missing from the prototype tables, which
            ' makes the whole class unusable. The five standard fuels are the same objects as the
            ' prototype entries.
            NaturalGas = GasFuel.Prototypes(New Guid("5CC5AA73-6A9D-4B89-8615-7F49E25F777B"))
            Oil2 = SolidFuel.Prototypes(New Guid("4DDD64AF-20BE-4E95-B001-00AC180FE9A1"))
            Oil2LowSulphur = SolidFuel.Prototypes(New Guid("41902273-6A55-4007-B6CE-7FA98E59582B"))
            Oil6 = SolidFuel.Prototypes(New Guid("419B3AF5-ED27-4D60-A966-3F787CA49BB4"))
            Oil6LowSulphur = SolidFuel.Prototypes(New Guid("8E5AAF37-887F-4CF5-938D-BA6ACC4AE6E2"))
            Electricity = InitializeElectricity()

            _CustomFuels = New Dictionary(Of Guid, AFuel)
            _PrototypeFuels = New Dictionary(Of Guid, AFuel)

            ' Initialize list of solid fuels
            For Each fuel As IFuel In SolidFuel.Prototypes.Values
                _PrototypeFuels.Add(fuel.ID, fuel)
            Next

            ' Initialize list of gas fuels
            For Each fuel As IFuel In GasFuel.Prototypes.Values
                _PrototypeFuels.Add(fuel.ID, fuel)
            Next
        End Sub

        Private Sub New()
            ' Disbale default constructor to forbid instanciation of the class
        End Sub

        Private Shared Function InitializeElectricity() As IFuel
            Dim electricity As New ElectricFuel

            ' The ID is a fixed GUID so electricity keeps the same ID in every run.
            CType(electricity, INameID).ID = New Guid("F27C002A-CA10-444F-A510-DC0BFD85567F")
            ' This is a string index passed to Language.GetString, which resolves the display name
            ' in the current language.
            CType(electricity, INameID).Name = GalviNor.Combustion.Language.Language.GetString(STR_ELECTRICITY)
            CType(electricity, IFuel).NameIndex = STR_ELECTRICITY

            CType(electricity, IFuel).Properties = New FuelProperties()
            CType(electricity, IFuel).CO2 = New Co2Ratio(2, LatentHeat.OneGigaJoulePerKilo, Co2Ratio.Co2RatioUnit.GramPerKiloWattHour)
            CType(electricity, IFuel).HasCustomCO2 = True

            ' The default cost is 0.05 dollars per kilowatt-hour.
            CType(electricity, IFuel).Cost = New EnergyCost(DEFAULT_ELECTRICITY_COST, New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo), EnergyCost.EnergyUnit.DollarPerKiloWattHour, Nothing)
            CType(electricity, IFuel).Density = New Density(0, Density.Unit.GramsPerCubicCentimeter)

            Return electricity
        End Function

        Public Shared Function SearchPremadeFuel(name As String) As IFuel
            If String.IsNullOrEmpty(name) Then Return Nothing

            ' The standard fuels shadow any prototype with the same name. The match is
            ' case-sensitive.
            If name.Equals(Electricity.Name) Then Return Electricity
            If name.Equals(NaturalGas.Name) Then Return NaturalGas

            If name.Equals(Oil2.Name) Then Return Oil2
            If name.Equals(Oil6.Name) Then Return Oil6

            If name.Equals(Oil2LowSulphur.Name) Then Return Oil2LowSulphur
            If name.Equals(Oil6LowSulphur.Name) Then Return Oil6LowSulphur

            For Each fuel As IFuel In Prototypes
                If fuel.Name.Equals(name) Then
                    Return fuel
                End If
            Next

            Return Nothing
        End Function

        Public Shared Function SearchCustomFuel(name As String) As IFuel
            If String.IsNullOrEmpty(name) Then Return Nothing

            ' The standard fuels shadow any custom fuel with the same name. Prototypes are not
            ' searched.
            If name.Equals(Electricity.Name) Then Return Electricity
            If name.Equals(NaturalGas.Name) Then Return NaturalGas

            If name.Equals(Oil2.Name) Then Return Oil2
            If name.Equals(Oil6.Name) Then Return Oil6

            If name.Equals(Oil2LowSulphur.Name) Then Return Oil2LowSulphur
            If name.Equals(Oil6LowSulphur.Name) Then Return Oil6LowSulphur

            For Each fuel As IFuel In Custom
                If fuel.Name.Equals(name) Then
                    Return fuel
                End If
            Next

            Return Nothing
        End Function


        Public Shared Function SearchFuel(name As String) As IFuel
            If String.IsNullOrEmpty(name) Then Return Nothing

            ' The standard fuels are checked first, so a custom fuel with the same name is never
            ' returned. Names match case-sensitively, and custom fuels win over prototypes.
            If name.Equals(Electricity.Name) Then Return Electricity
            If name.Equals(NaturalGas.Name) Then Return NaturalGas

            If name.Equals(Oil2.Name) Then Return Oil2
            If name.Equals(Oil6.Name) Then Return Oil6

            If name.Equals(Oil2LowSulphur.Name) Then Return Oil2LowSulphur
            If name.Equals(Oil6LowSulphur.Name) Then Return Oil6LowSulphur

            For Each fuel As IFuel In Custom
                If fuel.Name.Equals(name) Then
                    Return fuel
                End If
            Next

            For Each fuel As IFuel In Prototypes
                If fuel.Name.Equals(name) Then
                    Return fuel
                End If
            Next

            Return Nothing
        End Function

        Public Shared Function SearchFuel(id As Guid) As IFuel
            If id.Equals(Guid.Empty) Then Return Nothing

            ' Unlike the name search, prototypes are checked before custom fuels here.
            If id.Equals(Electricity.ID) Then Return Electricity
            If id.Equals(NaturalGas.ID) Then Return NaturalGas

            If id.Equals(Oil2.ID) Then Return Oil2
            If id.Equals(Oil6.ID) Then Return Oil6

            If id.Equals(Oil2LowSulphur.ID) Then Return Oil2LowSulphur
            If id.Equals(Oil6LowSulphur.ID) Then Return Oil6LowSulphur

            For Each fuel As IFuel In Prototypes
                If fuel.ID.Equals(id) Then
                    Return fuel
                End If
            Next

            For Each fuel As IFuel In Custom
                If fuel.ID.Equals(id) Then
                    Return fuel
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Check if the fuel exists or not
        ''' </summary>
        ''' <param name="name"></param>
        ''' <returns>True - contains fuel False - does not</returns>
        ''' <remarks></remarks>
        Public Shared Function Contains(name As String) As Boolean
            ' This returns True if the name matches a standard, prototype or custom fuel, with a
            ' case-sensitive match.
            If String.IsNullOrEmpty(name) Then Return False

            If name.Equals(Electricity.Name) Then Return True
            If name.Equals(NaturalGas.Name) Then Return True

            If name.Equals(Oil2.Name) Then Return True
            If name.Equals(Oil6.Name) Then Return True

            If name.Equals(Oil2LowSulphur.Name) Then Return True
            If name.Equals(Oil6LowSulphur.Name) Then Return True

            For Each fuel As AFuel In Prototypes
                If CType(fuel, INameID).Name.Equals(name) Then
                    Return True
                End If
            Next

            For Each fuel As AFuel In Custom
                If CType(fuel, INameID).Name.Equals(name) Then
                    Return True
                End If
            Next

            Return False
        End Function

        Public Shared Function IsFuelElectric(fuel As IFuel) As Boolean
            If fuel Is Nothing Then Return False
            ' Only the concrete ElectricFuel type counts as electric, and Nothing is not electric.
            Return TypeOf (fuel) Is ElectricFuel
        End Function

        ''' <summary>
        ''' Generate the fuel name list sorted
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GenerateFuelNameList() As IEnumerable(Of String)
            Return GenerateFuelNameList(True, True)
        End Function

        Public Shared Function GenerateFuelNameList(onlySelectedFuel As Boolean) As IEnumerable(Of String)
            Return GenerateFuelNameList(onlySelectedFuel, True)
        End Function

        ''' <summary>
        ''' The result is not sorted; electricity always comes first, then the standard fuels, then
        ''' custom fuels in dictionary order. Prototypes other than the five standard fuels are left
        ''' out. A custom fuel named like a standard fuel appears twice.
        ''' </summary>
        Public Shared Function GenerateFuelNameList(onlySelectedFuel As Boolean, showElectricity As Boolean) As IEnumerable(Of String)
            Dim listFuels As New List(Of String)

            ' Add fuels with prototypes
            If onlySelectedFuel Then
                If showElectricity AndAlso Electricity.Selected Then
                    listFuels.Add(Electricity.Name)
                End If

                If NaturalGas.Selected Then
                    listFuels.Add(NaturalGas.Name)
                End If

                If Oil2.Selected Then
                    listFuels.Add(Oil2.Name)
                End If

                If Oil2LowSulphur.Selected Then
                    listFuels.Add(Oil2LowSulphur.Name)
                End If

                If Oil6.Selected Then
                    listFuels.Add(Oil6.Name)
                End If

                If Oil6LowSulphur.Selected Then
                    listFuels.Add(Oil6LowSulphur.Name)
                End If

                For Each fuel As AFuel In Custom
                    If fuel.Selected Then
                        listFuels.Add(fuel.Name)
                    End If
                Next

            Else
                If showElectricity Then
                    listFuels.Add(Electricity.Name)
                End If

                listFuels.Add(NaturalGas.Name)
                listFuels.Add(Oil2.Name)
                listFuels.Add(Oil2LowSulphur.Name)
                listFuels.Add(Oil6.Name)
                listFuels.Add(Oil6LowSulphur.Name)

                For Each fuel As AFuel In Custom
                    listFuels.Add(fuel.Name)
                Next
            End If

            Return listFuels
        End Function

        Public Shared Function GenerateAllFuelsNameList(showElectricity As Boolean) As IEnumerable(Of String)
            ' The assignment to a List depends on the overload above returning a List object.
            Dim listFuels As List(Of String) = GenerateFuelNameList(False, showElectricity)

            ' This adds the remaining prototypes without duplicates and leaves the result
            ' unsorted.
            For Each fuel As AFuel In Prototypes
                If Not listFuels.Contains(fuel.Name) Then
                    listFuels.Add(fuel.Name)
                End If
            Next

            Return listFuels
        End Function

        Public Shared Function GenerateAllFuelsNameList(category As String, showElectricity As Boolean) As IEnumerable(Of String)
            Dim listFuels As New List(Of String)

            ' The category must match exactly, case-sensitively.
            For Each fuel As AFuel In Prototypes
                If fuel.Category.Equals(category) Then
                    If Not listFuels.Contains(fuel.Name) Then
                        listFuels.Add(fuel.Name)
                    End If
                End If
            Next

            ' This sorts with the default string comparer, which uses the current culture.
            listFuels.Sort()

            Return listFuels
        End Function

        ''' <summary>
        ''' Add or update the solid fuel database.
        ''' </summary>
        ''' <param name="fuel">The fuel to update</param>
        ''' <returns>True - updated False - fuel is null or unable to update</returns>
        ''' <remarks>Update is performed by the Guid of the solid fuel.</remarks>
        Public Shared Function AddUpdatePrototype(fuel As ISolidFuel) As Boolean
            If fuel Is Nothing Then Return False

            ' If the guid is empty then it can't be updated.
            If fuel.ID.Equals(Guid.Empty) Then Return False

            ' Force as prototype and not as custom
            fuel.PrototypeID = Guid.Empty
            fuel.IsCustom = False

            ' Update the prototype fuel
            If _PrototypeFuels.ContainsKey(fuel.ID) Then
                _PrototypeFuels(fuel.ID) = fuel
            Else
                _PrototypeFuels.Add(fuel.ID, fuel)
            End If

            ' Update the solid fuel in the specialized class
            If SolidFuel.Prototypes.ContainsKey(fuel.ID) Then
                SolidFuel.Prototypes(fuel.ID) = fuel
            Else
                SolidFuel.Prototypes.Add(fuel.ID, fuel)
            End If

            ' Keep the standard fuels on the same objects as their prototype entries
            If fuel.ID.Equals(Oil2.ID) Then Oil2 = fuel
            If fuel.ID.Equals(Oil2LowSulphur.ID) Then Oil2LowSulphur = fuel
            If fuel.ID.Equals(Oil6.ID) Then Oil6 = fuel
            If fuel.ID.Equals(Oil6LowSulphur.ID) Then Oil6LowSulphur = fuel

            Return True
        End Function

        ''' <summary>
        ''' Add or update the gas fuel database.
        ''' </summary>
        ''' <param name="fuel">The fuel to update</param>
        ''' <returns>True - updated False - fuel is null or unable to update</returns>
        ''' <remarks>Update is performed by the Guid of the gas fuel.</remarks>
        Public Shared Function AddUpdatePrototype(fuel As IGasFuel) As Boolean
            If fuel Is Nothing Then Return False

            ' If the guid is empty then it can't be updated.
            If fuel.ID.Equals(Guid.Empty) Then Return False

            ' Force as prototype and not as custom
            fuel.PrototypeID = Guid.Empty
            fuel.IsCustom = False

            ' Update the prototype fuel
            If _PrototypeFuels.ContainsKey(fuel.ID) Then
                _PrototypeFuels(fuel.ID) = fuel
            Else
                _PrototypeFuels.Add(fuel.ID, fuel)
            End If

            ' Update the gas fuel in the specialized class
            If GasFuel.Prototypes.ContainsKey(fuel.ID) Then
                GasFuel.Prototypes(fuel.ID) = fuel
            Else
                GasFuel.Prototypes.Add(fuel.ID, fuel)
            End If

            ' Keep the standard fuel on the same object as its prototype entry
            If fuel.ID.Equals(NaturalGas.ID) Then NaturalGas = fuel

            Return True
        End Function

        ''' <summary>
        ''' Remove the specified fuel by the ID.
        ''' </summary>
        ''' <param name="id">The ID of the fuel to remove</param>
        ''' <remarks></remarks>
        Public Shared Sub RemoveCustomFuel(id As Guid)
            ' An unknown ID is ignored without error.
            If _CustomFuels.ContainsKey(id) Then
                _CustomFuels.Remove(id)
            End If
        End Sub

        Public Shared Function GetCustomFuel(id As Guid) As IFuel
            If id.Equals(Guid.Empty) Then Return Nothing

            If _CustomFuels.ContainsKey(id) Then
                Return _CustomFuels(id)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Add an updated custom fuel to the list.
        ''' </summary>
        ''' <param name="fuel">The custom fuel to update.</param>
        ''' <returns>True if successfull or False if fuel is null or ID is empty.</returns>
        ''' <remarks></remarks>
        Public Shared Function AddUpdateCustom(fuel As IFuel) As Boolean
            If fuel Is Nothing Then Return False
            If fuel.ID.Equals(Guid.Empty) Then Return False

            ' This marks the caller's object itself. The fuel must also be an AFuel, or storing it
            ' in the dictionary fails the conversion.
            fuel.IsCustom = True

            If _CustomFuels.Keys.Contains(fuel.ID) Then
                _CustomFuels(fuel.ID) = fuel
            Else
                _CustomFuels.Add(fuel.ID, fuel)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Generate the list of fuel names that shall not be allowed might make an infinite loop.
        ''' </summary>
        ''' <param name="sourceName">The source fuel name</param>
        ''' <param name="fuelList">The fuel list to include the source name to be modified by user.</param>
        ''' <returns>Return a list that contains the source name, and the list is recursif.</returns>
        ''' <remarks>Included the source name in the list means that the fuel list
        ''' must not contains fuel mix that also contains the source name.</remarks>
        Public Shared Function GenerateIgnoreFuelList(sourceName As String,
                                                      fuelList As IEnumerable(Of IFuel)) As IEnumerable(Of String)

            ' A fuel is added only if it mixes in sourceName with a positive share. The fuels that
            ' in turn mix that fuel are added before it. For example, if B holds 20% of A and C
            ' holds 50% of B, the call for "A" returns C then B.
            Dim ignoreFuelList As New List(Of String)

            If fuelList Is Nothing Then Return ignoreFuelList

            For Each fuel As IFuel In fuelList
                If Not fuel.Name.Equals(sourceName) Then
                    If TypeOf (fuel) Is IMixedFuelPercentage Then
                        For Each fuelMix As FuelMixPercentProperties In CType(fuel, IMixedFuelPercentage).MixList
                            If fuelMix.Fuel.Name.Equals(sourceName) Then
                                ' Verify that the percentage is different than 0.
                                If fuelMix.Percentage <= 0 Then Exit For

                                ' Recusively call for fuels that depends on the fuel mix
                                ignoreFuelList.AddRange(GenerateIgnoreFuelList(fuel.Name, fuelList))

                                ' Verify that the new fuel is not already in the 
                                ' list (could not happened but add security anyway).
                                If ignoreFuelList.Contains(fuel.Name) Then Exit For

                                ' Add unvalid fuel name to the list
                                ignoreFuelList.Add(fuel.Name)

                                ' Exit the loop
                                Exit For
                            End If
                        Next
                    ElseIf TypeOf (fuel) Is IMixedFuelFlow Then
                        For Each fuelMix As FuelMixFlowProperties In CType(fuel, IMixedFuelFlow).MixList
                            If fuelMix.Fuel.Name.Equals(sourceName) Then
                                ' Verify that the flow is different than 0.
                                If fuelMix.FlowKps <= 0 Then Exit For

                                ' Recusively call for fuels that depends on the fuel mix
                                ignoreFuelList.AddRange(GenerateIgnoreFuelList(fuel.Name, fuelList))

                                ' Verify that the new fuel is not already in the 
                                ' list (could not happened but add security anyway).
                                If ignoreFuelList.Contains(fuel.Name) Then Exit For

                                ' Add unvalid fuel name to the list
                                ignoreFuelList.Add(fuel.Name)

                                ' Exit the loop
                                Exit For
                            End If
                        Next
                    End If

                End If
            Next

            Return ignoreFuelList
        End Function

        Friend Shared Function FormatNumber(value As Decimal,
                                            Optional precision As Integer = 1,
                                            Optional formatProvider As IFormatProvider = Nothing) As String

            ' Decimal.MaxValue is shown as "---" and Decimal.MinValue as "0". Otherwise the N
            ' format applies, for example 1234.56 with precision 1 gives "1,234.6" under a culture
            ' that uses comma grouping. Without a provider, the current culture is used.
            If value = 0 Then Return "0"

            ' A negative precision is treated as zero decimals.
            If precision < 0 Then precision = 0
            Dim format As String = "N" & precision

            If value = Decimal.MaxValue Then
                Return "---"
            ElseIf value = Decimal.MinValue Then
                Return "0"
            Else
                If formatProvider Is Nothing Then Return value.ToString(format)
                Return value.ToString(format, formatProvider)
            End If
        End Function

#Region " File serialization "

        ''' <summary>
        ''' The first six entries are always the standard fuels in a fixed order, which
        ''' DeserializeFuelList depends on. Prototypes are not written unless they are one of these
        ''' six.
        ''' </summary>
        Public Shared Function GenerateSerializationFuelList() As IList(Of AFuel)
            Dim listFuels As New List(Of AFuel)

            listFuels.Add(CType(Electricity, AFuel))
            listFuels.Add(CType(NaturalGas, AFuel))

            listFuels.Add(CType(Oil2, AFuel))
            listFuels.Add(CType(Oil2LowSulphur, AFuel))

            listFuels.Add(CType(Oil6, AFuel))
            listFuels.Add(CType(Oil6LowSulphur, AFuel))

            For Each fuel As IFuel In Custom
                listFuels.Add(CType(fuel, AFuel))
            Next

            Return listFuels
        End Function

        ''' <summary>
        ''' The list must be in the order GenerateSerializationFuelList writes it: electricity,
        ''' natural gas, oil 2, low sulphur oil 2, oil 6, low sulphur oil 6, then custom fuels. A
        ''' list shorter than six leaves every fuel unchanged, and a wrong type at one of the first
        ''' six places fails the cast.
        ''' </summary>
        Public Shared Sub DeserializeFuelList(list As IList(Of AFuel))
            If list Is Nothing OrElse list.Count <= 0 Then Return
            If list.Count < 6 Then Return

            Electricity = list(0)
            NaturalGas = CType(list(1), IGasFuel)
            Oil2 = CType(list(2), ISolidFuel)
            Oil2LowSulphur = CType(list(3), ISolidFuel)
            Oil6 = CType(list(4), ISolidFuel)
            Oil6LowSulphur = CType(list(5), ISolidFuel)

            ' Custom fuels are cloned and merged into the existing ones, which are not cleared
            ' first. A clone whose ID is already present replaces that entry, and one with an
            ' empty ID is dropped. The six standard fuels above are stored without cloning and are
            ' not put into the prototype dictionaries.
            For index As Integer = 6 To list.Count - 1
                Dim customFuel As AFuel = list(index)
                AddUpdateCustom(CType(customFuel.Clone(), IFuel))
            Next
        End Sub

#End Region

    End Class

End Namespace
