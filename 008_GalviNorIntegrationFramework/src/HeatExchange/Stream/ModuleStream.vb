' Provides the fluid catalogs that heat-exchange streams pick from: liquid, gas, solid,
' hot-utility and boiler-feed-water lists, each an array of PhysicalProperty built from a
' localized name and a decimal value. Names are fetched through ResourcesUtil.GetString with the
' private integer resource ids declared here, so they follow whatever language the resource layer
' currently serves. A fluid is identified elsewhere only by its position in one of these arrays,
' so the steam index constants and GetFluidName depend on the exact order of the entries.
' GetFluidName maps a stream type to one of the lists and turns a stored index back into a display
' name.
#Region " Imports "

Imports GalviNor.Util.Localization
Imports GalviNor.Integration.LanguageResources

Imports Up = GalviNor.Units.UnitsProvider
Imports U = GalviNor.Units.Unit
Imports UF = GalviNor.Units.UnitFactors

#End Region

Namespace HeatExchange.Stream

    ''' <summary>
    ''' Being a Module, every member is shared and reachable without a qualifier; nothing here keeps
    ''' state between calls, and each list function builds a brand-new array every time it is
    ''' called.
    ''' </summary>
    Public Module ModuleStream

#Region " Properties "

        ''' <summary>
        ''' Position of the steam entry in GasFluidList, counted from zero: acetone is 0, air 2,
        ''' natural gas 21, propene 27, steam 28, sulfur dioxide 29 and Other 30. Adding, removing
        ''' or reordering any gas entry before steam moves it, and this value must then change with
        ''' it or steam checks will point at a different gas.
        ''' </summary>
        Public Const GAS_STEAM_FLUID_INDEX As Integer = 28
        ''' <summary>
        ''' Position of the steam entry in fctHotUtilityList, where steam is the first of its four
        ''' entries; steam must stay first there or this value must follow it.
        ''' </summary>
        Public Const HOTUTILITY_STEAM_FLUID_INDEX As Integer = 0

        ''' <summary>
        ''' Resource ids handed to ResourcesUtil.GetString to get each display name; the trailing
        ''' remarks are only labels, and the text actually shown is whatever the resource returns.
        ''' Several ids are reused across lists (acetone, ammonia, water, steam, Other), so the same
        ''' localized name can appear in more than one catalog with a different value.
        ''' </summary>
        Const STR_NATURAL_GAS As Integer = 802 'Natural Gas 
        Const STR_AIR As Integer = 933 'Gas: Air
        Const STR_WATER As Integer = 934 'Gas: Water
        Const STR_STEAM As Integer = 1141 'Gas: Steam
        Const STR_ACETONE As Integer = 9000 'Gas acetone
        Const STR_ALCOHOL_ETHYL As Integer = 9001 'Gas Ethyl Alcohol
        Const STR_ALCOHOL_METHYL As Integer = 9002 'Gas Methyl alcohol
        Const STR_AMMONIA As Integer = 9003 'Gas Ammonia
        Const STR_BENZOL As Integer = 9004 'Gas Benzol
        Const STR_CALCIUM_CHLORIDE As Integer = 9005 'Gas Camcium Chloride
        Const STR_ETHYLENE_GLYCOL As Integer = 9006 'Gas Ethylene Glycol
        Const STR_FUEL_OIL As Integer = 9007 'Gas Fuel Oil
        Const STR_GASOLINE As Integer = 9008 'Gas gasoline
        Const STR_GLYCERINE As Integer = 9009 'Gas Glycerine
        Const STR_LIME_JUICE As Integer = 9010 'Gas Lime juice
        Const STR_MILK As Integer = 9011 'Gas Milk
        Const STR_OLIVE_OIL As Integer = 9012 'Gas Olive oil
        Const STR_ORANGE_JUICE As Integer = 9013 'Gas orange juice
        Const STR_PETROLEUM As Integer = 9014
        Const STR_POTASSIUM_HYDRATE As Integer = 9015 'Gas Potassium hydrate
        Const STR_SEA_WATER As Integer = 9016 'Gas Sea water
        Const STR_SESAME_OIL As Integer = 9017 'Gas Sesame oil
        Const STR_SKIM_MILK As Integer = 9018 'Gas Skim milk
        Const STR_SODIUM_CHLORIDE As Integer = 9019 'Gas Sodium chloride
        Const STR_SODIUM_HYDRATE As Integer = 9020 'Gas Sodium hydrate
        Const STR_SOYBEAN_OIL As Integer = 9021 'Gas Soybean oil
        Const STR_TOMATO_JUICE As Integer = 9022 'Gas tomato juice
        Const STR_TOLUOL As Integer = 9023 'Gas Toluol
        Const STR_TURPENTINE As Integer = 9024 'Gas Turpentine
        Const STR_XYLENE As Integer = 9025 'Gas Xylene
        ''' <summary>
        ''' Shared catch-all entry: it closes LiquidFluidList (index 32) and GasFluidList (index 30)
        ''' with a value of 0.0, and is the last entry of fctHotUtilityList with 2.3 instead.
        ''' </summary>
        Const STR_OTHER As Integer = 9026
        ''' <summary>
        ''' Ids from acetylene through sulfur dioxide are used only by GasFluidList.
        ''' </summary>
        Const STR_ACETYLENE As Integer = 9027 'Acetylene 
        Const STR_ARGON As Integer = 9028 'Argon
        Const STR_BENZENE As Integer = 9029 'Benzene
        Const STR_BLAST_FURNACE_GAS As Integer = 9030 'Blast furnace gas
        Const STR_BROMINE As Integer = 9031 'Bromine
        Const STR_CARBON_DIOXIDE As Integer = 9032 'Carbon dioxide
        Const STR_CARBON_MONOXIDE As Integer = 9033 'Carbon monoxide
        Const STR_CARBON_DISULPHIDE As Integer = 9034 'Carbon disulphide
        Const STR_CHLORINE As Integer = 9035 'Chlorine
        Const STR_CHLOROFORM As Integer = 9036 'Chloroform
        Const STR_COMBUSTION_PRODUCTS As Integer = 9037 'Combustion Products
        Const STR_ETHANE As Integer = 9038 'Ethane
        Const STR_ETHER As Integer = 9039 'Ether
        Const STR_ETHYLENE As Integer = 9040 'Ethylene (ethene)
        Const STR_HELIUM As Integer = 9041 'Helium
        Const STR_HYDROGEN As Integer = 9042 'Hydrogen
        Const STR_HYDROGEN_CHLORIDE As Integer = 9043 'Hydrogen chloride
        Const STR_METHANE As Integer = 9044 'Methane
        Const STR_NITRIC_OXIDE As Integer = 9045 'Nitric oxide
        Const STR_NITROGEN As Integer = 9046 'Nitrogen
        Const STR_NITROGEN_TETROXIDE As Integer = 9047 'Nitrogen tetroxide
        Const STR_OXYGEN As Integer = 9048 'Oxygen
        Const STR_PENTANE As Integer = 9049 'Pentane
        Const STR_PROPENE_PROPYLENED As Integer = 9050  'Propene (propylene)
        Const STR_SULFUR_DIOXIDE As Integer = 9051 'Sulphur dioxide
        ''' <summary>
        ''' Ids from aluminum through wool felt are used only by SolidFluidList, where some are
        ''' combined with literal temperature or percentage suffixes.
        ''' </summary>
        Const STR_ALUMINUM As Integer = 9052 'Aluminum
        Const STR_ANTIMONY As Integer = 9053 'Antimony
        Const STR_APATITE As Integer = 9054 'Apatite
        Const STR_ASBESTOS_CEMENT_BOARD As Integer = 9055 'Asbestos cement board
        Const STR_ASBESTOS_MILL_BOARD As Integer = 9056 'Asbestos mill board
        Const STR_ASHES As Integer = 9057 'Ashes
        Const STR_ASPHALT As Integer = 9058 'Asphalt
        Const STR_AUGITE As Integer = 9059 'Augite
        Const STR_BAKELITE_WOOD_FILLER As Integer = 9060 'Bakelite wood filler
        Const STR_BAKELITE_ASBESTOS_FILLER As Integer = 9061 'Bakelite asbestos filler
        Const STR_BARITE As Integer = 9062 'Barite
        Const STR_BARIUM As Integer = 9063 'Barium
        Const STR_BASALT_ROCK As Integer = 9064 'Basalt rock
        Const STR_BEESWAX As Integer = 9065 'Beeswax
        Const STR_BERYL As Integer = 9066 'Beryl
        Const STR_BISMUTH As Integer = 9067 'Bismuth
        Const STR_BONE As Integer = 9068 'Bone
        Const STR_BORAX As Integer = 9069 'Borax
        Const STR_BORON As Integer = 9070 'Boron
        Const STR_BRASS As Integer = 9071 'Brass
        Const STR_BRICK_COMMON As Integer = 9072 'Brick, common
        Const STR_BRICK_HARD As Integer = 9073 'Brick, hard
        Const STR_CADMIUM As Integer = 9074 'Cadmium
        Const STR_CALCITE As Integer = 9075 'Calcite
        Const STR_CALCIUM As Integer = 9076 'Calcium
        Const STR_CARBON_DIAMOND As Integer = 9077 'Carbon, diamond
        Const STR_CARBON_GRAPHITE As Integer = 9078 'Carbon, graphite
        Const STR_CARBORUNDUM As Integer = 9079 'Carborundum
        Const STR_CASSITERITE As Integer = 9080 'Cassiterite
        Const STR_DRIED_CEMENT As Integer = 9081 'Dried cement
        Const STR_CEMENT_POWDER As Integer = 9082 'Cement, powder
        Const STR_CHARCOAL As Integer = 9083 'Charcoal
        Const STR_CHALK As Integer = 9084 'Chalk
        Const STR_CHALCOPYRITE As Integer = 9085 'Chalcopyrite
        Const STR_CHARCOAL_WOOD As Integer = 9086 'Charcoal, wood
        Const STR_CHROMIUM As Integer = 9087 'Chromium
        Const STR_CLAY As Integer = 9088 'Clay
        Const STR_COAL_ANTHRACITE As Integer = 9089 'Coal, anthracite
        Const STR_COAL_BITUMINOUS As Integer = 9090 'Coal, bituminous
        Const STR_COBALT As Integer = 9091 'Cobalt
        Const STR_COKE As Integer = 9092 'Coke
        Const STR_CONCRETE_STONE As Integer = 9093 'Concrete, stone
        Const STR_CONCRETE_LIGHT As Integer = 9094 'Concrete, light
        Const STR_COPPER As Integer = 9095 'Copper
        Const STR_CORKBOARD As Integer = 9096 'Corkboard
        Const STR_CORUNDUM As Integer = 9097 'Corundum
        Const STR_DIAMOND As Integer = 9098 'Diamond
        Const STR_DOLOMITE_ROCK As Integer = 9099 'Dolomite rock
        Const STR_EARTH_DRY As Integer = 9100 'Earth, dry
        Const STR_FIBERBOARD_LIGHT As Integer = 9101 'Fiberboard, light
        Const STR_FIBER_HARDBOARD As Integer = 9102 'Fiberboard, hard
        Const STR_FIREBRICK As Integer = 9103 'Firebrick
        Const STR_FLUORITE As Integer = 9104 'Fluorite
        Const STR_FLUORSPAR As Integer = 9105 'Fluorspar
        Const STR_GALENA As Integer = 9106 'Galena
        Const STR_GARNET As Integer = 9107 'Garnet
        Const STR_GLASS As Integer = 9108 'Glass
        Const STR_GLASS_CRYSTAL As Integer = 9109 'Glass, crystal
        Const STR_GLASS_PLATE As Integer = 9110 'Glass, plate
        Const STR_GLASS_PYREX As Integer = 9111 'Glass, pyrex
        Const STR_GLASS_WINDOW As Integer = 9112 'Glass, window
        Const STR_GLASS_WOOL As Integer = 9113 'Glass, wool
        Const STR_GOLD As Integer = 9114 'Gold
        Const STR_GRANITE As Integer = 9115 'Granite
        Const STR_GRAPHITE As Integer = 9116 'Graphite
        Const STR_GYPSUM As Integer = 9117 'Gypsum (shuttstone)
        Const STR_HAIRFELT As Integer = 9118 'Hairfelt
        Const STR_HERMATITE As Integer = 9119 'Hermatite
        Const STR_HORNBLENDE As Integer = 9120 'Hornblende
        Const STR_HYPERSTHENE As Integer = 9121 'Hypersthene
        Const STR_ICE As Integer = 9122 'Ice
        Const STR_INDIA_RUBBER_MIN As Integer = 9123 'India rubber, min.
        Const STR_INDIA_RUBBER_MAX As Integer = 9124 'India rubber, max.
        Const STR_IRIDIUM As Integer = 9125 'Iridium
        Const STR_IRON As Integer = 9126 'Iron
        Const STR_LABRADORITE As Integer = 9127 'Labradorite
        Const STR_LIMESTONE As Integer = 9128 'Limestone
        Const STR_LEAD As Integer = 9129 'Lead
        Const STR_LEATHER_DRY As Integer = 9130 'Leather, dry
        Const STR_LITHIUM As Integer = 9131 'Lithium
        Const STR_MAGNETITE As Integer = 9132 'Magnetite
        Const STR_MALACHITE As Integer = 9133 'Malachite
        Const STR_MANGANESE As Integer = 9134 'Manganese
        Const STR_MAGNESIA As Integer = 9135 'Magnesia
        Const STR_MARBLE As Integer = 9136 'Marble
        Const STR_MERCURY As Integer = 9137 'Mercury
        Const STR_MICA As Integer = 9138 'Mica
        Const STR_MINERAL_WOOL_BLANCKET As Integer = 9139  'Mineral wool blanket
        Const STR_OLIGLOCOSE As Integer = 9140 'Oliglocose
        Const STR_ORTHOCLASE As Integer = 9141 'Orthoclase
        Const STR_PAPER As Integer = 9142 'Paper
        Const STR_PARAFFIN_WAX As Integer = 9143 'Paraffin wax
        Const STR_PEAT As Integer = 9144 'Peat
        Const STR_PLASTER_LIGHT As Integer = 9145 'Plaster, light
        Const STR_PLASTER_SAND As Integer = 9146 'Plaster, sand
        Const STR_PLASTICS_FOAM As Integer = 9147 'Plastics, foam
        Const STR_PLASTICS_SOLID As Integer = 9148 'Plastics, solid
        Const STR_PLATINUM As Integer = 9149 'Platinum
        Const STR_PORCELAIN As Integer = 9150 'Porcelain
        Const STR_POTASSIUM As Integer = 9151 'Potassium
        Const STR_PYREX_GLASS As Integer = 9152 'Pyrex glass
        Const STR_PYROLUSITE As Integer = 9153 'Pyrolusite
        Const STR_PYROXYLIN_PLASTICS As Integer = 9154 'Pyroxylin plastics
        Const STR_QUARTZ_MINERAL As Integer = 9155 'Quartz, mineral
        Const STR_ROCK_SALT As Integer = 9156 'Rock salt
        Const STR_RUBBER As Integer = 9157 'Rubber
        Const STR_SALT As Integer = 9158 'Salt
        Const STR_SAND As Integer = 9159 'Sand
        Const STR_SANDSTONE As Integer = 9160 'Sandstone
        Const STR_SAWDUST As Integer = 9161 'Sawdust
        Const STR_SERPENTINE As Integer = 9162 'Serpentine
        Const STR_SILICA_AEROGEL As Integer = 9163 'Silica aerogel
        Const STR_SILK As Integer = 9164 'Silk
        Const STR_SILVER As Integer = 9165 'Silver
        Const STR_SODIUM As Integer = 9166 'Sodium
        Const STR_SOIL_DRY As Integer = 9167 'Soil, dry
        Const STR_SOIL_WET As Integer = 9168 'Soil, wet
        Const STR_STONE As Integer = 9169 'Stone
        Const STR_SULPHUR As Integer = 9170 'Sulphur
        Const STR_TAR As Integer = 9171 'Tar
        Const STR_TELLURIUM As Integer = 9172 'Tellurium
        Const STR_TILE_HOLLOW As Integer = 9173 'Tile, hollow
        Const STR_TOPAZ As Integer = 9174 'Topaz
        Const STR_TUNGSTEN As Integer = 9175 'Tungsten
        Const STR_VANADIUM As Integer = 9176 'Vanadium
        Const STR_VERMICULITE As Integer = 9177 'Vermiculite
        Const STR_VULCANITE As Integer = 9178 'Vulcanite
        Const STR_WOOD_BALSA As Integer = 9179 'Wood, balsa
        Const STR_WOOD_OAK As Integer = 9180 'Wood, oak
        Const STR_WOOD_WHITE_PINE As Integer = 9181 'Wood, white pine
        Const STR_WOOL_LOOSE As Integer = 9182 'Wool, loose
        Const STR_WOOL_FELT As Integer = 9183 'Wool, felt

        ''' <summary>
        ''' These two ids are used only by fctHotUtilityList.
        ''' </summary>
        Const STR_THERMAL_OIL As Integer = 9184
        Const STR_COMBUSTION_GAS As Integer = 9185

        ''' <summary>
        ''' Return True if index corresponds to the steam of gas stream
        ''' </summary>
        ''' <param name="Index"></param>
        ''' <returns></returns>
        Public Function IsGasSteamFluidIndex(Index As Integer) As Boolean

            ' Exact match only: 28 gives True, 27 or 29 gives False, and negative or out-of-range
            ' values simply give False without any check against the length of GasFluidList.
            Select Case Index
                Case GAS_STEAM_FLUID_INDEX : Return True
                Case Else : Return False
            End Select

        End Function

        ''' <summary>
        ''' Return True if index corresponds to the steam of hotutility stream
        ''' </summary>
        ''' <param name="Index"></param>
        ''' <returns></returns>
        Public Function IsHotUtilitySteamFluidIndex(Index As Integer) As Boolean

            ' Only 0 gives True; since 0 is also the first entry of the gas, liquid, solid and
            ' boiler-feed-water lists, the result is meaningful only when the caller knows the
            ' index refers to fctHotUtilityList.
            Select Case Index
                Case HOTUTILITY_STEAM_FLUID_INDEX : Return True
                Case Else : Return False
            End Select

        End Function

        ''' <summary>
        ''' Hands out the same value as GAS_STEAM_FLUID_INDEX, 28, so callers can ask for the steam
        ''' position in GasFluidList through a function.
        ''' </summary>
        Public Function GetGasSteamFluidIndex() As Integer
            Return GAS_STEAM_FLUID_INDEX
        End Function

        ''' <summary>
        ''' Builds the liquid catalog anew on every call, resolving each name through the resource
        ''' layer at that moment. An entry's position is its fluid index, so water is 30 and Other
        ''' is 32 in this 33-entry array; GetFluidName reads this list for ProcessLiquid,
        ''' LiquidEffluent and Liquid streams.
        ''' </summary>
        Public Function LiquidFluidList() As PhysicalProperty()

            ' Some base names appear several times with a literal suffix appended after
            ' localization, so the suffix text itself is never translated; for example ammonia
            ' occupies indexes 4, 5 and 6 as "32°F", "104°F" and "176°F", each with its own value,
            ' and milk and skim milk each have a 5°C and an 80°C entry.
            Dim List() As PhysicalProperty = _
                 {New PhysicalProperty(ResourcesUtil.GetString(STR_ACETONE), 2.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ALCOHOL_ETHYL) + " 32°F", 2.3D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ALCOHOL_ETHYL) + " 105°F", 2.72D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ALCOHOL_METHYL), 2.46D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_AMMONIA) + " 32°F", 4.6D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_AMMONIA) + " 104°F", 4.85D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_AMMONIA) + " 176°F", 5.39D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BENZOL), 1.75D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CALCIUM_CHLORIDE), 3.05D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ETHYLENE_GLYCOL), 2.21D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_FUEL_OIL), 1.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GASOLINE), 2.21D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GLYCERINE), 2.42D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_LIME_JUICE), 3.89D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MILK) + " 3.5% (5°C)", 3.76D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MILK) + " 3.5% (80°C)", 3.93D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_OLIVE_OIL), 1.96D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ORANGE_JUICE), 3.72D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PETROLEUM), 2.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_POTASSIUM_HYDRATE), 3.68D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SEA_WATER), 3.93D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SESAME_OIL), 1.63D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SKIM_MILK) + " (5°C)", 3.91D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SKIM_MILK) + " (80°C)", 4.05D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SODIUM_CHLORIDE), 3.3D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SODIUM_HYDRATE), 3.93D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SOYBEAN_OIL), 1.96D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TOMATO_JUICE), 3.97D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TOLUOL), 1.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TURPENTINE), 1.71D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_WATER), 4.18D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_XYLENE), 1.71D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_OTHER), 0.0D)}

            ' The caller receives a freshly built array, so changing its elements affects only
            ' that copy and not the next call.
            Return List

        End Function

        ''' <summary>
        ''' Builds the gas catalog anew on every call, 31 entries with Other last at index 30.
        ''' GetFluidName reads this list for ProcessGas, GasEffluent and Gas streams and also for
        ''' any stream type it does not list, and the steam entry's position here is what
        ''' GAS_STEAM_FLUID_INDEX and IsGasSteamFluidIndex depend on.
        ''' </summary>
        Public Function GasFluidList() As PhysicalProperty()

            ' Entry order fixes every gas index: for example GetFluidName with a Gas stream and
            ' index 28 resolves the STR_STEAM name, and index 21 resolves the natural gas name
            ' even though its resource id comes from a different numeric range.
            Dim List() As PhysicalProperty = _
                 {New PhysicalProperty(ResourcesUtil.GetString(STR_ACETONE), 1.47D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ACETYLENE), 1.47D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_AIR), 1.011D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_AMMONIA), 2.19D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ARGON), 0.52D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BENZENE), 1.09D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BLAST_FURNACE_GAS), 1.03D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BROMINE), 0.25D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CARBON_DIOXIDE), 0.86D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CARBON_MONOXIDE), 1.02D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CARBON_DISULPHIDE), 0.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CHLORINE), 0.48D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CHLOROFORM), 0.63D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_COMBUSTION_PRODUCTS), 1.0D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ETHANE), 1.62D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ETHER), 2.01D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ETHYLENE), 1.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_HELIUM), 5.23D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_HYDROGEN), 14.32D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_HYDROGEN_CHLORIDE), 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_METHANE), 2.48D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_NATURAL_GAS), 2.34D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_NITRIC_OXIDE), 0.96D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_NITROGEN), 1.03D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_NITROGEN_TETROXIDE), 4.69D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_OXYGEN), 0.88D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PENTANE), 0.91D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PROPENE_PROPYLENED), 1.65D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_STEAM), 2.26D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SULFUR_DIOXIDE), 0.64D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_OTHER), 0.0D)}

            ' As with the other catalogs, the array is new on each call, so callers cannot alter
            ' the entries seen by later calls.
            Return List

        End Function

        ''' <summary>
        ''' Builds the solid catalog anew on every call; GetFluidName reads it for ProcessSolid and
        ''' SolidEffluent streams. Unlike the gas and liquid lists it has no Other entry at the end,
        ''' so there is no catch-all slot, and an index past the last solid only yields an empty
        ''' name from GetFluidName.
        ''' </summary>
        Public Function SolidFluidList() As PhysicalProperty()

            ' Where a material has several variants, the same resource name is repeated with a
            ' literal suffix and a different value, as with ice at -112°F, -40°F, -4°F and 32°F,
            ' calcite over two ranges and quartz over two conditions; the suffixes are appended
            ' after localization and are not translated.
            Dim List() As PhysicalProperty = _
                 {New PhysicalProperty(ResourcesUtil.GetString(STR_ALUMINUM) + ", 0°C", 0.87D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ANTIMONY), 0.21D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_APATITE), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ASBESTOS_CEMENT_BOARD), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ASBESTOS_MILL_BOARD), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ASHES), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ASPHALT), 0.92D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_AUGITE), 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BAKELITE_WOOD_FILLER), 1.38D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BAKELITE_ASBESTOS_FILLER), 1.59D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BARITE), 0.46D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BARIUM), 0.29D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BASALT_ROCK), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BEESWAX), 3.4D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BERYL), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BISMUTH), 0.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BONE), 0.44D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BORAX), 1.0D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BORON), 1.3D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BRASS), 0.38D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BRICK_COMMON), 0.9D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_BRICK_HARD), 1.0D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CADMIUM), 0.25D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CALCITE) + " 32 - 100°F", 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CALCITE) + " 32 - 212°F", 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CALCIUM), 0.63D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CARBON_DIAMOND), 0.52D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CARBON_GRAPHITE), 0.71D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CARBORUNDUM), 0.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CASSITERITE), 0.38D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_DRIED_CEMENT), 1.55D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CEMENT_POWDER), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CHARCOAL), 1.0D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CHALK), 0.9D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CHALCOPYRITE), 0.54D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CHARCOAL_WOOD), 1.0D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CHROMIUM), 0.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CLAY), 0.92D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_COAL_ANTHRACITE), 1.26D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_COAL_BITUMINOUS), 1.38D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_COBALT), 0.46D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_COKE), 0.85D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CONCRETE_STONE), 0.75D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CONCRETE_LIGHT), 0.96D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_COPPER), 0.39D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CORKBOARD), 1.9D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_CORUNDUM), 0.42D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_DIAMOND), 0.63D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_DOLOMITE_ROCK), 0.92D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_EARTH_DRY), 1.26D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_FIBERBOARD_LIGHT), 2.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_FIBER_HARDBOARD), 2.1D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_FIREBRICK), 1.05D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_FLUORITE), 0.92D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_FLUORSPAR), 0.88D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GALENA), 0.21D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GARNET), 0.75D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GLASS), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GLASS_CRYSTAL), 0.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GLASS_PLATE), 0.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GLASS_PYREX), 0.75D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GLASS_WINDOW), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GLASS_WOOL), 0.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GOLD), 0.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GRANITE), 0.79D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GRAPHITE), 0.71D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_GYPSUM), 1.09D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_HAIRFELT), 2.1D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_HERMATITE), 0.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_HORNBLENDE), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_HYPERSTHENE), 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ICE) + " -112°F", 1.47D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ICE) + " -40°F", 1.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ICE) + " -4°F", 1.97D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ICE) + " 32°F (0°C)", 2.09D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_INDIA_RUBBER_MIN), 1.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_INDIA_RUBBER_MAX), 4.1D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_IRIDIUM), 0.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_IRON) + ", 20°C", 0.46D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_LABRADORITE), 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_LIMESTONE), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_LEAD), 0.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_LEATHER_DRY), 1.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_LITHIUM), 3.58D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MAGNETITE), 0.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MALACHITE), 0.75D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MANGANESE), 0.46D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MAGNESIA) + " (85%)", 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MARBLE), 0.88D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MERCURY), 0.14D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MICA), 0.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_MINERAL_WOOL_BLANCKET), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_OLIGLOCOSE), 0.88D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ORTHOCLASE), 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PAPER), 1.4D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PARAFFIN_WAX), 2.9D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PEAT), 1.88D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PLASTER_LIGHT), 1.0D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PLASTER_SAND), 0.9D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PLASTICS_FOAM), 1.3D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PLASTICS_SOLID), 1.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PLATINUM) + ", 0°C", 0.13D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PORCELAIN), 1.07D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_POTASSIUM), 0.54D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PYREX_GLASS), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PYROLUSITE), 0.67D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_PYROXYLIN_PLASTICS), 1.51D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_QUARTZ_MINERAL) + " 55 - 212°F", 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_QUARTZ_MINERAL) + " 32°F (0°C)", 0.71D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_ROCK_SALT), 0.92D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_RUBBER), 2.01D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SALT), 0.88D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SAND), 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SANDSTONE), 0.92D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SAWDUST), 0.9D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SERPENTINE), 1.09D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SILICA_AEROGEL), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SILK), 1.38D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SILVER) + ", 20°C", 0.23D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SODIUM), 1.26D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SOIL_DRY), 0.8D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SOIL_WET), 1.48D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_STONE), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_SULPHUR), 0.71D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TAR), 1.47D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TELLURIUM), 0.21D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TILE_HOLLOW), 0.63D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TOPAZ), 0.88D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_TUNGSTEN), 0.17D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_VANADIUM), 0.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_VERMICULITE), 0.84D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_VULCANITE), 1.38D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_WOOD_BALSA), 2.9D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_WOOD_OAK), 2.0D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_WOOD_WHITE_PINE), 2.5D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_WOOL_LOOSE), 1.26D),
                 New PhysicalProperty(ResourcesUtil.GetString(STR_WOOL_FELT), 1.38D)}

            ' Returned as a new array each time, so nothing the caller does to it carries over.
            Return List

        End Function

        ''' <summary>
        ''' Builds the hot-utility catalog anew on each call: steam first (the position named by
        ''' HOTUTILITY_STEAM_FLUID_INDEX), then thermal oil, combustion gas and Other. Here Other
        ''' carries 2.3 rather than the 0.0 it has in the gas and liquid lists. GetFluidName never
        ''' reads this list, because no stream type is mapped to it there.
        ''' </summary>
        Public Function fctHotUtilityList() As PhysicalProperty()

            ' The steam entry carries the same 2.26 as the steam entry of GasFluidList, and
            ' thermal oil the same 2.3 as Other.
            Dim List() As PhysicalProperty = _
                    {New PhysicalProperty(ResourcesUtil.GetString(STR_STEAM), 2.26D),
                     New PhysicalProperty(ResourcesUtil.GetString(STR_THERMAL_OIL), 2.3D),
                     New PhysicalProperty(ResourcesUtil.GetString(STR_COMBUSTION_GAS), 1.0D),
                     New PhysicalProperty(ResourcesUtil.GetString(STR_OTHER), 2.3D)}

            Return List

        End Function

        ''' <summary>
        ''' Single-entry catalog holding water with the same 4.18 as the water entry of
        ''' LiquidFluidList, so its only valid index is 0; GetFluidName does not consult it.
        ''' </summary>
        Public Function fctBoilerFeedWaterList() As PhysicalProperty()

            Dim List() As PhysicalProperty = _
                 {New PhysicalProperty(ResourcesUtil.GetString(STR_WATER), 4.18D)}

            Return List

        End Function

#End Region

#Region " Methods "

        ''' <summary>
        ''' Turns a stream type and stored fluid index back into a display name by rebuilding the
        ''' matching catalog and reading the entry at that position. Any index that does not land
        ''' inside the chosen list gives an empty string instead of raising an error. Because the
        ''' list is rebuilt on each call, the name comes back in the language the resource layer is
        ''' serving at that moment.
        ''' </summary>
        Public Function GetFluidName(FluidType As StreamType.enumStreamType, FluidIndex As Integer) As String

            Dim Fluid() As PhysicalProperty

            ' Rejecting negative indexes before any list is built keeps the later array access
            ' from going below zero; for example an index of -1 returns an empty string for every
            ' stream type.
            If FluidIndex < 0 Then Return ""

            ' Stream types sharing a phase share a catalog: the process, effluent and plain
            ' variants of gas read the gas list, those of liquid read the liquid list, and the
            ' process and effluent solid types read the solid list.
            Select Case FluidType
                Case StreamType.enumStreamType.ProcessGas, _
                StreamType.enumStreamType.GasEffluent, _
                StreamType.enumStreamType.Gas
                    Fluid = GasFluidList()

                Case StreamType.enumStreamType.ProcessLiquid, _
                StreamType.enumStreamType.LiquidEffluent, _
                StreamType.enumStreamType.Liquid
                    Fluid = LiquidFluidList()

                Case StreamType.enumStreamType.ProcessSolid, _
                StreamType.enumStreamType.SolidEffluent
                    Fluid = SolidFluidList()

                ' Every stream type not named above falls back to the gas list, so an index stored
                ' against such a type is read as a gas position; index 0 there resolves to the
                ' acetone name, and the hot-utility and boiler-feed-water lists are never used
                ' here.
                Case Else
                    Fluid = GasFluidList()
            End Select

            ' Upper bound check against the chosen list's length: for a Liquid stream index 32
            ' returns the Other name, while 33 returns an empty string; for a Gas stream 30 is the
            ' last valid index.
            If FluidIndex >= Fluid.Length Then
                Return ""
            Else
                ' Returns only the Name of the selected entry; its decimal value is not used here.
                Return Fluid(FluidIndex).Name
            End If

        End Function

#End Region

    End Module
End Namespace
