' Keeps one shared catalogue of gas, liquid and solid substances, each paired with a specific heat
' in kilojoules per kilogram per degree Celsius, and hands out substance objects by state and enum
' key. GetInventory creates the single instance on first use. Each of the three dictionaries stays
' Nothing until the first lookup or listing for its state, which runs the matching Populate
' routine. Populate fills a fresh dictionary through the private Add helpers, adds an Other entry
' with zero specific heat, then replaces the dictionary with one rebuilt from the entries sorted
' by substance name. The Get lookups return a newly constructed substance built from the stored
' entry, or Nothing for an absent key; GetSubstance and GetOtherSubstance route a stream type or
' state to the right lookup.
Option Explicit On
Option Strict On

Imports GalviNor.Units
Namespace HeatExchange.Stream.Substance
     
    ''' <summary>
    ''' Built only through GetInventory, because the constructor is private. Every table is filled
    ''' lazily, per state, the first time it is asked for.
    ''' </summary>
    Public Class SubstancesInventory

#Region " Constructors "

        ''' <summary>
        ''' The shared instance that GetInventory returns. It is Nothing until the first call to
        ''' GetInventory creates it, and the same object is reused afterwards.
        ''' </summary>
        Private Shared mobjSubstancesInventory As SubstancesInventory

        ''' <summary>
        ''' Gas catalogue keyed by the gas enum. It stays Nothing until PopulateGasSubstances runs,
        ''' and AddGasSubstance does nothing while it is Nothing.
        ''' </summary>
        Private marrGasSubstances As Dictionary(Of GasSubstance.enumGasSubstance, GasSubstance)
        ''' <summary>
        ''' Liquid catalogue, filled lazily by PopulateLiquidSubstances in the same way as the gas
        ''' table.
        ''' </summary>
        Private marrLiquidSubstances As Dictionary(Of LiquidSubstance.enumLiquidSubstance, LiquidSubstance)
        ''' <summary>
        ''' Solid catalogue, filled lazily by PopulateSolidSubstances in the same way as the gas
        ''' table.
        ''' </summary>
        Private marrSolidSubstances As Dictionary(Of SolidSubstance.enumSolidSubstance, SolidSubstance)

        ''' <summary>
        ''' Leaves all three dictionaries Nothing, so no data is loaded until a lookup or listing
        ''' for a given state first needs it.
        ''' </summary>
        Private Sub New()

        End Sub

#End Region ' Constructors

#Region " Methods "

        ''' <summary>
        ''' Wraps the Cp number in a SpecificHeat in kilojoules per kilogram per degree Celsius and
        ''' stores a GasSubstance under the enum key. Dictionary.Add throws ArgumentException if
        ''' that key is already present, so each gas may be added only once per population.
        ''' </summary>
        Private Sub AddGasSubstance(ByVal Substance As GasSubstance.enumGasSubstance, _
                                    ByVal Cp As Decimal)

            ' Calling this before PopulateGasSubstances has created the dictionary is silently
            ' ignored rather than failing on a Nothing reference.
            If marrGasSubstances Is Nothing Then Exit Sub

            marrGasSubstances.Add(Substance, _
                New GasSubstance(Substance, _
                             New SpecificHeat(Cp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)))
        End Sub

        ''' <summary>
        ''' Same pattern as AddGasSubstance, for liquids: the Cp number becomes a
        ''' kilojoule-per-kilogram-Celsius SpecificHeat, and a repeated key throws from
        ''' Dictionary.Add.
        ''' </summary>
        Private Sub AddLiquidSubstance(ByVal Substance As LiquidSubstance.enumLiquidSubstance, _
                                       ByVal Cp As Decimal)

            ' Silently skips the entry if the liquid dictionary has not been created yet.
            If marrLiquidSubstances Is Nothing Then Exit Sub

            marrLiquidSubstances.Add(Substance, _
                New LiquidSubstance(Substance, _
                            New SpecificHeat(Cp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)))
        End Sub

        ''' <summary>
        ''' Same pattern as AddGasSubstance, for solids, including the exception on a repeated key.
        ''' </summary>
        Private Sub AddSolidSubstance(ByVal Substance As SolidSubstance.enumSolidSubstance, _
                                      ByVal Cp As Decimal)

            ' Silently skips the entry if the solid dictionary has not been created yet.
            If marrSolidSubstances Is Nothing Then Exit Sub

            marrSolidSubstances.Add(Substance, _
                New SolidSubstance(Substance, _
                                New SpecificHeat(Cp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)))
        End Sub

        ''' <summary>
        ''' Returns a new EmptySubstance on every call and never touches the three catalogues.
        ''' </summary>
        Public Function EmptySubstance() As ASubstance
            Return New EmptySubstance
        End Function

        ''' <summary>
        ''' Lazily creates the single inventory. Later calls return that same object, so all callers
        ''' share the catalogues it fills.
        ''' </summary>
        Public Shared Function GetInventory() As SubstancesInventory

            If mobjSubstancesInventory Is Nothing Then
                mobjSubstancesInventory = New SubstancesInventory
            End If

            Return mobjSubstancesInventory
        End Function

        ''' <summary>
        ''' Looks up a gas by enum key, filling the gas table first if this is the first gas
        ''' request.
        ''' </summary>
        Public Function GetGasSubstance _
            (ByVal Substance As GasSubstance.enumGasSubstance) As ASubstance

            ' After PopulateGasSubstances runs the field is no longer Nothing, so the ContainsKey
            ' call below always has a dictionary to work on.
            If marrGasSubstances Is Nothing Then PopulateGasSubstances()

            If Not marrGasSubstances.ContainsKey(Substance) Then
                ' Returned for any key that was never added, for example an integer passed through
                ' GetSubstance that matches no catalogue entry.
                Return Nothing
            Else
                ' Hands back a new GasSubstance constructed from the stored entry rather than the
                ' stored instance itself.
                Return New GasSubstance(marrGasSubstances.Item(Substance))
            End If
        End Function

        ''' <summary>
        ''' Liquid counterpart of GetGasSubstance: it fills the liquid table on first use, then
        ''' returns a new LiquidSubstance or Nothing.
        ''' </summary>
        Public Function GetLiquidSubstance _
            (ByVal Substance As LiquidSubstance.enumLiquidSubstance) As ASubstance

            ' The first liquid request triggers population, so the lookup below never sees a
            ' Nothing dictionary.
            If marrLiquidSubstances Is Nothing Then PopulateLiquidSubstances()

            If Not marrLiquidSubstances.ContainsKey(Substance) Then
                Return Nothing
            Else
                ' Constructs a new LiquidSubstance from the catalogue entry instead of returning
                ' the catalogue's own object.
                Return New LiquidSubstance(marrLiquidSubstances.Item(Substance))
            End If
        End Function

        ''' <summary>
        ''' Maps a substance state to that state's Other entry. Each Other entry is added with a
        ''' specific heat of 0 in its Populate routine.
        ''' </summary>
        Public Function GetOtherSubstance(ByVal State As enumSubstanceState) As ASubstance

            ' Each branch goes through GetInventory. Because the constructor is private and only
            ' GetInventory creates instances, this is the same shared object as Me.
            Select Case State
                Case enumSubstanceState.Gas
                    Return GetInventory.GetGasSubstance(GasSubstance.enumGasSubstance.Other)
                Case enumSubstanceState.Liquid
                    Return GetInventory.GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Other)
                Case enumSubstanceState.Solid
                    Return GetInventory.GetSolidSubstance(SolidSubstance.enumSolidSubstance.Other)
            End Select

            ' Reached for any state value matched by none of the three cases, which falls back to
            ' the liquid Other entry instead of returning Nothing.
            Return GetInventory.GetLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Other)

        End Function

        ''' <summary>
        ''' Solid counterpart of GetGasSubstance: it fills the solid table on first use, then
        ''' returns a new SolidSubstance or Nothing.
        ''' </summary>
        Public Function GetSolidSubstance _
            (ByVal Substance As SolidSubstance.enumSolidSubstance) As ASubstance

            ' The first solid request triggers population before the key check.
            If marrSolidSubstances Is Nothing Then PopulateSolidSubstances()

            If Not marrSolidSubstances.ContainsKey(Substance) Then
                Return Nothing
            Else
                ' Constructs a new SolidSubstance from the catalogue entry instead of returning
                ' the catalogue's own object.
                Return New SolidSubstance(marrSolidSubstances.Item(Substance))
            End If
        End Function
        ''' <summary>
        ''' Reads the Substance integer as a gas, liquid or solid enum value depending on the stream
        ''' type. For example, ProcessGas with the integer value of the Air member is cast to Air
        ''' and passed to GetGasSubstance, which returns a new GasSubstance built from the entry
        ''' holding 1.011 kJ/kg°C.
        ''' </summary>
        Public Function GetSubstance _
            (ByVal SubstanceState As StreamType.enumStreamType, _
             ByVal Substance As Integer) As ASubstance

            ' CType from Integer to an enum does not check that the value is a defined member. An
            ' undefined number passes through to the lookup, misses in ContainsKey and comes back
            ' as Nothing.
            Select Case SubstanceState
                Case StreamType.enumStreamType.ProcessGas
                    Return GetGasSubstance(CType(Substance, GasSubstance.enumGasSubstance))
                Case StreamType.enumStreamType.ProcessLiquid
                    Return GetLiquidSubstance(CType(Substance, LiquidSubstance.enumLiquidSubstance))
                Case StreamType.enumStreamType.ProcessSolid
                    Return GetSolidSubstance(CType(Substance, SolidSubstance.enumSolidSubstance))
            End Select  'substance state      

            ' Any stream type other than the three process types listed above yields Nothing.
            Return Nothing

        End Function

        ''' <summary>
        ''' Returns the inventory's own gas dictionary, filling it first if needed. Because the
        ''' field itself is returned, any change a caller makes to it is seen by later lookups.
        ''' </summary>
        Public Function GasSubstances _
            () As Dictionary(Of GasSubstance.enumGasSubstance, GasSubstance)

            ' Ensures the caller never receives Nothing, even when no gas lookup has happened yet.
            If marrGasSubstances Is Nothing Then PopulateGasSubstances()

            Return marrGasSubstances
        End Function

        ''' <summary>
        ''' Returns the live liquid dictionary after lazy population, with the same sharing as
        ''' GasSubstances.
        ''' </summary>
        Public Function LiquidSubstances _
            () As Dictionary(Of LiquidSubstance.enumLiquidSubstance, LiquidSubstance)

            If marrLiquidSubstances Is Nothing Then PopulateLiquidSubstances()

            Return marrLiquidSubstances
        End Function

        ''' <summary>
        ''' Returns the live solid dictionary after lazy population, with the same sharing as
        ''' GasSubstances.
        ''' </summary>
        Public Function SolidSubstances() As Dictionary(Of SolidSubstance.enumSolidSubstance, SolidSubstance)

            If marrSolidSubstances Is Nothing Then PopulateSolidSubstances()

            Return marrSolidSubstances
        End Function

        ''' <summary>
        ''' Builds the gas catalogue. It is only called while the field is Nothing, so each instance
        ''' loads it once.
        ''' </summary>
        Private Sub PopulateGasSubstances()

            ' Must run before the Add calls, since AddGasSubstance exits without adding anything
            ' when the dictionary is Nothing.
            marrGasSubstances = New Dictionary(Of GasSubstance.enumGasSubstance, GasSubstance)

            ' Each value is a specific heat in kilojoules per kilogram per degree Celsius, wrapped
            ' by AddGasSubstance. Each enum member appears once here, because a repeated member
            ' would throw from Dictionary.Add.
            AddGasSubstance(GasSubstance.enumGasSubstance.Acetone, 1.47D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Acetylene, 1.47D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Air, 1.011D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Ammonia, 2.19D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Argon, 0.52D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Benzene, 1.09D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Blast_furnace_gas, 1.03D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Bromine, 0.25D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Carbon_dioxide, 0.86D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Carbon_monoxide, 1.02D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Carbon_disulphide, 0.67D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Chlorine, 0.48D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Chloroform, 0.63D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Combustion_products, 1D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Ethane, 1.62D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Ether, 2.01D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Ethylene, 1.67D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Helium, 5.23D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Hydrogen, 14.32D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Hydrogen_Chloride, 0.8D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Methane, 2.48D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Natural_Gas, 2.34D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Nitric_oxide, 0.96D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Nitrogen, 1.03D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Nitrogen_tetroxide, 4.69D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Oxygen, 0.88D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Pentane, 0.91D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Propene_propyleneD, 1.65D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Steam_150_psia, 2.26D)
            AddGasSubstance(GasSubstance.enumGasSubstance.Sulfur_dioxide, 0.64D)

            ' The catch-all gas with zero specific heat, which GetOtherSubstance returns for the
            ' gas state.
            AddGasSubstance(GasSubstance.enumGasSubstance.Other, 0)

            ' Rebuilds the table with entries taken in ascending Name order. The Select only
            ' re-creates each pair with the same key and value. ToDictionary cannot hit a
            ' duplicate key, because the keys come from an existing dictionary. The sorted copy
            ' then replaces the field.
            marrGasSubstances = (From entry As KeyValuePair(Of GasSubstance.enumGasSubstance, GasSubstance) In marrGasSubstances _
                                 Order By entry.Value.Name _
                                 Select (New KeyValuePair(Of GasSubstance.enumGasSubstance, GasSubstance)(entry.Key, entry.Value))). _
                                    ToDictionary(Of GasSubstance.enumGasSubstance, GasSubstance)(Function(entry) entry.Key, Function(entry) entry.Value)

        End Sub

        ''' <summary>
        ''' Builds the liquid catalogue in the same three steps as the gas one: create, add, then
        ''' re-sort by name.
        ''' </summary>
        Private Sub PopulateLiquidSubstances()
            ' Created first so that the AddLiquidSubstance calls below are not skipped.
            marrLiquidSubstances = New Dictionary(Of LiquidSubstance.enumLiquidSubstance, LiquidSubstance)

            ' Liquid specific heats in kilojoules per kilogram per degree Celsius, each enum
            ' member added once.
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Acetone, 2.13D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Alcohol_ethyl_32F, 2.3D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Alcohol_ethyl_105F, 2.72D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Alcohol_methyl, 2.46D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ammonia_32F, 4.6D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ammonia_104F, 4.85D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ammonia_176F, 5.39D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Benzol, 1.75D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Calcium_chloride, 3.05D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ethylene_glycol_20C_20Perc, 3.89D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ethylene_glycol_20C_40Perc, 3.51D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ethylene_glycol_20C_60Perc, 3.1D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ethylene_glycol_20C_80Perc, 2.71D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Ethylene_glycol_20C_100Perc, 2.35D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Fuel_oil, 1.67D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Gasoline, 2.21D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Glycerine, 2.42D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Lime_juice, 3.89D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Milk_3Pourc_5C, 3.76D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Milk_3Pourc_80C, 3.93D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Olive_oil, 1.96D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Orange_juice, 3.72D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Petroleum, 2.13D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Potassium_hydrate, 3.68D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Propylene_glycol_20C_20Perc, 4.02D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Propylene_glycol_20C_40Perc, 3.76D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Propylene_glycol_20C_60Perc, 3.39D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Propylene_glycol_20C_80Perc, 2.91D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Propylene_glycol_20C_100Perc, 2.49D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Sea_water, 3.93D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Sesame_oil, 1.63D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Skim_milk_5, 3.91D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Skim_milk_80C, 4.05D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Sodium_chloride, 3.3D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Sodium_hydrate, 3.93D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Soybean_oil, 1.96D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Tomato_juice, 3.97D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Toluol, 1.5D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Turpentine, 1.71D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Water, 4.18D)
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Xylene, 1.71D)

            ' Zero-specific-heat liquid Other entry. GetOtherSubstance returns it for the liquid
            ' state and for any unmatched state.
            AddLiquidSubstance(LiquidSubstance.enumLiquidSubstance.Other, 0)

            ' Replaces the liquid dictionary with a copy built from its entries ordered by
            ' substance Name, leaving keys and values unchanged.
            marrLiquidSubstances = (From entry As KeyValuePair(Of LiquidSubstance.enumLiquidSubstance, LiquidSubstance) In marrLiquidSubstances _
                                 Order By entry.Value.Name _
                                 Select (New KeyValuePair(Of LiquidSubstance.enumLiquidSubstance, LiquidSubstance)(entry.Key, entry.Value))). _
                                    ToDictionary(Of LiquidSubstance.enumLiquidSubstance, LiquidSubstance)(Function(entry) entry.Key, Function(entry) entry.Value)
        End Sub

        ''' <summary>
        ''' Builds the solid catalogue with the same create, add and re-sort steps as the gas and
        ''' liquid tables.
        ''' </summary>
        Private Sub PopulateSolidSubstances()
            ' Created first so that the AddSolidSubstance calls below are not skipped.
            marrSolidSubstances = New Dictionary(Of SolidSubstance.enumSolidSubstance, SolidSubstance)

            ' Solid specific heats in kilojoules per kilogram per degree Celsius. Plain integer
            ' literals such as 1 or 2 further down widen to Decimal, which Option Strict allows.
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Aluminum_0oC, 0.87D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Antimony, 0.21D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Apatite, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Asbestos_cement_board, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Asbestos_mill_board, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Ashes, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Asphalt, 0.92D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Augite, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Bakelite_wood_filler, 1.38D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Bakelite_asbestos_filler, 1.59D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Barite, 0.46D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Barium, 0.29D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Basalt_rock, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Beeswax, 3.4D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Beryl, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Bismuth, 0.13D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Bone, 0.44D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Borax, 1)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Boron, 1.3D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Brass, 0.38D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Brick_common, 0.9D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Brick_hard, 1)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Cadmium, 0.25D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Calcite_32_to_100F, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Calcite_32_to_212F, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Calcium, 0.63D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Carbon_Diamond, 0.52D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Carbon_Graphite, 0.71D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Carborundum, 0.67D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Cassiterite, 0.38D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Dried_cement, 1.55D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Cement_powder, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Charcoal, 1)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Chalk, 0.9D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Chalcopyrite, 0.54D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Charcoal_wood, 1)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Chromium, 0.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Clay, 0.92D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Coal_anthracite, 1.26D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Coal_bituminous, 1.38D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Cobalt, 0.46D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Coke, 0.85D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Concrete_stone, 0.75D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Concrete_light, 0.96D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Copper, 0.39D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Corkboard, 1.9D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Corundum, 0.42D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Diamond, 0.63D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Dolomite_rock, 0.92D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Earth_dry, 1.26D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Fiberboard_light, 2.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Fiber_hardboard, 2.1D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Firebrick, 1.05D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Fluorite, 0.92D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Fluorspar, 0.88D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Galena, 0.21D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Garnet, 0.75D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Glass, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Glass_crystal, 0.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Glass_plate, 0.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Glass_Pyrex, 0.75D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Glass_window, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Glass_wool, 0.67D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Gold, 0.13D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Granite, 0.79D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Graphite, 0.71D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Gypsum, 1.09D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Hairfelt, 2.1D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Hermatite, 0.67D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Hornblende, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Hypersthene, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Ice_Minus_112oF, 1.47D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Ice_Minus_40oF, 1.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Ice_Minus_4oF, 1.97D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Ice_32oF, 2.09D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.India_rubber_min, 1.13D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.India_rubber_max, 4.1D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Iridium, 0.13D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Iron_20oC, 0.46D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Labradorite, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Limestone, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Lead, 0.13D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Leather_dry, 1.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Lithium, 3.58D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Magnetite, 0.67D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Malachite, 0.75D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Manganese, 0.46D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Magnesia_85pourc, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Marble, 0.88D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Mercury, 0.14D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Mica, 0.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Mineral_wool_blanket, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Oliglocose, 0.88D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Orthoclase, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Paper, 1.4D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Paraffin_wax, 2.9D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Peat, 1.88D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Plaster_light, 1)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Plaster_sand, 0.9D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Plastics_foam, 1.3D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Plastics_solid, 1.67D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Platinum_0oC, 0.13D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Porcelain, 1.07D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Potassium, 0.54D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Pyrex_glass, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Pyrolusite, 0.67D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Pyroxylin_plastics, 1.51D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Quartz_mineral_55_to_212oF, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Quartz_mineral_32oF, 0.71D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Rock_salt, 0.92D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Rubber, 2.01D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Salt, 0.88D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Sand, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Sandstone, 0.92D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Sawdust, 0.9D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Serpentine, 1.09D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Silica_aerogel, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Silk, 1.38D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Silver_20oC, 0.23D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Sodium, 1.26D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Soil_dry, 0.8D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Soil_wet, 1.48D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Stone, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Sulphur, 0.71D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Tar, 1.47D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Tellurium, 0.21D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Tile_hollow, 0.63D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Topaz, 0.88D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Tungsten, 0.17D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Vanadium, 0.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Vermiculite, 0.84D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Vulcanite, 1.38D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Wood_balsa, 2.9D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Wood_oak, 2)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Wood_white_pine, 2.5D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Wool_loose, 1.26D)
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Wool_felt, 1.38D)

            ' Zero-specific-heat solid Other entry, which GetOtherSubstance returns for the solid
            ' state.
            AddSolidSubstance(SolidSubstance.enumSolidSubstance.Other, 0)

            ' Replaces the solid dictionary with a copy built from its entries ordered by
            ' substance Name. Keys and values are unchanged, so lookups by enum behave as before
            ' the re-sort.
            marrSolidSubstances = (From entry As KeyValuePair(Of SolidSubstance.enumSolidSubstance, SolidSubstance) In marrSolidSubstances _
                                 Order By entry.Value.Name _
                                 Select (New KeyValuePair(Of SolidSubstance.enumSolidSubstance, SolidSubstance)(entry.Key, entry.Value))). _
                                    ToDictionary(Of SolidSubstance.enumSolidSubstance, SolidSubstance)(Function(entry) entry.Key, Function(entry) entry.Value)

        End Sub

#End Region 'methods

    End Class

End Namespace
