' Models a liquid stream substance picked from a fixed list, built on AExistingSubstance, which
' takes the specific heat and supplies the inherited equality and hashing. The chosen entry lives
' in menumSubstance. Name turns it into display text through SubstanceToString, which looks up
' resource text by integer key and, for some variants, appends a literal temperature or
' concentration suffix. ParseSubstance goes the other way by rebuilding every label and comparing
' it with the given text, so the two Select blocks must be extended together. Clone, the copy
' constructor, Equals and GetHashCode all carry the substance value alongside the inherited state.
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.Stream.Substance
Public Class LiquidSubstance
    Inherits AExistingSubstance


#Region " Private Constants "

    ''' <summary>
    ''' Integer keys handed to ResourcesUtil.GetString. SubstanceToString reads the liquid and
    ''' glycol keys to build labels, so changing a key changes both the displayed name and the text
    ''' that ParseSubstance will accept for that entry.
    ''' </summary>
    Private Const STR_WATER As Integer = 934
    Private Const STR_ACETONE As Integer = 9000
    Private Const STR_ALCOHOL_ETHYL As Integer = 9001
    Private Const STR_ALCOHOL_METHYL As Integer = 9002
    Private Const STR_AMMONIA As Integer = 9003
    Private Const STR_BENZOL As Integer = 9004
    Private Const STR_CALCIUM_CHLORIDE As Integer = 9005
    Private Const STR_ETHYLENE_GLYCOL As Integer = 9006
    Private Const STR_FUEL_OIL As Integer = 9007
    Private Const STR_GASOLINE As Integer = 9008
    Private Const STR_GLYCERINE As Integer = 9009
    Private Const STR_LIME_JUICE As Integer = 9010
    Private Const STR_MILK As Integer = 9011
    Private Const STR_OLIVE_OIL As Integer = 9012
    Private Const STR_ORANGE_JUICE As Integer = 9013
    Private Const STR_PETROLEUM As Integer = 9014
    Private Const STR_POTASSIUM_HYDRATE As Integer = 9015
    Private Const STR_SEA_WATER As Integer = 9016
    Private Const STR_SESAME_OIL As Integer = 9017
    Private Const STR_SKIM_MILK As Integer = 9018
    Private Const STR_SODIUM_CHLORIDE As Integer = 9019
    Private Const STR_SODIUM_HYDRATE As Integer = 9020
    Private Const STR_SOYBEAN_OIL As Integer = 9021
    Private Const STR_TOMATO_JUICE As Integer = 9022
    Private Const STR_TOLUOL As Integer = 9023
    Private Const STR_TURPENTINE As Integer = 9024
    Private Const STR_XYLENE As Integer = 9025
    Private Const STR_OTHER As Integer = 9026

    Private Const STR_ACETYLENE As Integer = 9027
    Private Const STR_ARGON As Integer = 9028
    Private Const STR_BENZENE As Integer = 9029
    Private Const STR_BLAST_FURNACE_GAS As Integer = 9030
    Private Const STR_BROMINE As Integer = 9031
    Private Const STR_CARBON_DIOXIDE As Integer = 9032
    Private Const STR_CARBON_MONOXIDE As Integer = 9033
    Private Const STR_CARBON_DISULPHIDE As Integer = 9034
    Private Const STR_CHLORINE As Integer = 9035
    Private Const STR_CHLOROFORM As Integer = 9036
    Private Const STR_COMBUSTION_PRODUCTS As Integer = 9037
    Private Const STR_ETHANE As Integer = 9038
    Private Const STR_ETHER As Integer = 9039
    Private Const STR_ETHYLENE As Integer = 9040
    Private Const STR_HELIUM As Integer = 9041
    Private Const STR_HYDROGEN As Integer = 9042
    Private Const STR_HYDROGEN_CHLORIDE As Integer = 9043
    Private Const STR_METHANE As Integer = 9044
    Private Const STR_NITRIC_OXIDE As Integer = 9045
    Private Const STR_NITROGEN As Integer = 9046
    Private Const STR_NITROGEN_TETROXIDE As Integer = 9047
    Private Const STR_OXYGEN As Integer = 9048
    Private Const STR_PENTANE As Integer = 9049
    Private Const STR_PROPENE_PROPYLENED As Integer = 9050
    Private Const STR_SULFUR_DIOXIDE As Integer = 9051

    Private Const STR_ALUMINUM As Integer = 9052
    Private Const STR_ANTIMONY As Integer = 9053
    Private Const STR_APATITE As Integer = 9054
    Private Const STR_ASBESTOS_CEMENT_BOARD As Integer = 9055
    Private Const STR_ASBESTOS_MILL_BOARD As Integer = 9056
    Private Const STR_ASHES As Integer = 9057
    Private Const STR_ASPHALT As Integer = 9058
    Private Const STR_AUGITE As Integer = 9059
    Private Const STR_BAKELITE_WOOD_FILLER As Integer = 9060
    Private Const STR_BAKELITE_ASBESTOS_FILLER As Integer = 9061
    Private Const STR_BARITE As Integer = 9062
    Private Const STR_BARIUM As Integer = 9063
    Private Const STR_BASALT_ROCK As Integer = 9064
    Private Const STR_BEESWAX As Integer = 9065
    Private Const STR_BERYL As Integer = 9066
    Private Const STR_BISMUTH As Integer = 9067
    Private Const STR_BONE As Integer = 9068
    Private Const STR_BORAX As Integer = 9069
    Private Const STR_BORON As Integer = 9070
    Private Const STR_BRASS As Integer = 9071
    Private Const STR_BRICK_COMMON As Integer = 9072
    Private Const STR_BRICK_HARD As Integer = 9073
    Private Const STR_CADMIUM As Integer = 9074
    Private Const STR_CALCITE As Integer = 9075
    Private Const STR_CALCIUM As Integer = 9076
    Private Const STR_CARBON_DIAMOND As Integer = 9077
    Private Const STR_CARBON_GRAPHITE As Integer = 9078
    Private Const STR_CARBORUNDUM As Integer = 9079
    Private Const STR_CASSITERITE As Integer = 9080
    Private Const STR_DRIED_CEMENT As Integer = 9081
    Private Const STR_CEMENT_POWDER As Integer = 9082
    Private Const STR_CHARCOAL As Integer = 9083
    Private Const STR_CHALK As Integer = 9084
    Private Const STR_CHALCOPYRITE As Integer = 9085
    Private Const STR_CHARCOAL_WOOD As Integer = 9086
    Private Const STR_CHROMIUM As Integer = 9087
    Private Const STR_CLAY As Integer = 9088
    Private Const STR_COAL_ANTHRACITE As Integer = 9089
    Private Const STR_COAL_BITUMINOUS As Integer = 9090
    Private Const STR_COBALT As Integer = 9091
    Private Const STR_COKE As Integer = 9092
    Private Const STR_CONCRETE_STONE As Integer = 9093
    Private Const STR_CONCRETE_LIGHT As Integer = 9094
    Private Const STR_COPPER As Integer = 9095
    Private Const STR_CORKBOARD As Integer = 9096
    Private Const STR_CORUNDUM As Integer = 9097
    Private Const STR_DIAMOND As Integer = 9098
    Private Const STR_DOLOMITE_ROCK As Integer = 9099
    Private Const STR_EARTH_DRY As Integer = 9100
    Private Const STR_FIBERBOARD_LIGHT As Integer = 9101
    Private Const STR_FIBER_HARDBOARD As Integer = 9102
    Private Const STR_FIREBRICK As Integer = 9103
    Private Const STR_FLUORITE As Integer = 9104
    Private Const STR_FLUORSPAR As Integer = 9105
    Private Const STR_GALENA As Integer = 9106
    Private Const STR_GARNET As Integer = 9107
    Private Const STR_GLASS As Integer = 9108
    Private Const STR_GLASS_CRYSTAL As Integer = 9109
    Private Const STR_GLASS_PLATE As Integer = 9110
    Private Const STR_GLASS_PYREX As Integer = 9111
    Private Const STR_GLASS_WINDOW As Integer = 9112
    Private Const STR_GLASS_WOOL As Integer = 9113
    Private Const STR_GOLD As Integer = 9114
    Private Const STR_GRANITE As Integer = 9115
    Private Const STR_GRAPHITE As Integer = 9116
    Private Const STR_GYPSUM As Integer = 9117
    Private Const STR_HAIRFELT As Integer = 9118
    Private Const STR_HERMATITE As Integer = 9119
    Private Const STR_HORNBLENDE As Integer = 9120
    Private Const STR_HYPERSTHENE As Integer = 9121
    Private Const STR_ICE As Integer = 9122
    Private Const STR_INDIA_RUBBER_MIN As Integer = 9123
    Private Const STR_INDIA_RUBBER_MAX As Integer = 9124
    Private Const STR_IRIDIUM As Integer = 9125
    Private Const STR_IRON As Integer = 9126
    Private Const STR_LABRADORITE As Integer = 9127
    Private Const STR_LIMESTONE As Integer = 9128
    Private Const STR_LEAD As Integer = 9129
    Private Const STR_LEATHER_DRY As Integer = 9130
    Private Const STR_LITHIUM As Integer = 9131
    Private Const STR_MAGNETITE As Integer = 9132
    Private Const STR_MALACHITE As Integer = 9133
    Private Const STR_MANGANESE As Integer = 9134
    Private Const STR_MAGNESIA As Integer = 9135
    Private Const STR_MARBLE As Integer = 9136
    Private Const STR_MERCURY As Integer = 9137
    Private Const STR_MICA As Integer = 9138
    Private Const STR_MINERAL_WOOL_BLANCKET As Integer = 9139
    Private Const STR_OLIGLOCOSE As Integer = 9140
    Private Const STR_ORTHOCLASE As Integer = 9141
    Private Const STR_PAPER As Integer = 9142
    Private Const STR_PARAFFIN_WAX As Integer = 9143
    Private Const STR_PEAT As Integer = 9144
    Private Const STR_PLASTER_LIGHT As Integer = 9145
    Private Const STR_PLASTER_SAND As Integer = 9146
    Private Const STR_PLASTICS_FOAM As Integer = 9147
    Private Const STR_PLASTICS_SOLID As Integer = 9148
    Private Const STR_PLATINUM As Integer = 9149
    Private Const STR_PORCELAIN As Integer = 9150
    Private Const STR_POTASSIUM As Integer = 9151
    Private Const STR_PYREX_GLASS As Integer = 9152
    Private Const STR_PYROLUSITE As Integer = 9153
    Private Const STR_PYROXYLIN_PLASTICS As Integer = 9154
    Private Const STR_QUARTZ_MINERAL As Integer = 9155
    Private Const STR_ROCK_SALT As Integer = 9156
    Private Const STR_RUBBER As Integer = 9157
    Private Const STR_SALT As Integer = 9158
    Private Const STR_SAND As Integer = 9159
    Private Const STR_SANDSTONE As Integer = 9160
    Private Const STR_SAWDUST As Integer = 9161
    Private Const STR_SERPENTINE As Integer = 9162
    Private Const STR_SILICA_AEROGEL As Integer = 9163
    Private Const STR_SILK As Integer = 9164
    Private Const STR_SILVER As Integer = 9165
    Private Const STR_SODIUM As Integer = 9166
    Private Const STR_SOIL_DRY As Integer = 9167
    Private Const STR_SOIL_WET As Integer = 9168
    Private Const STR_STONE As Integer = 9169
    Private Const STR_SULPHUR As Integer = 9170
    Private Const STR_TAR As Integer = 9171
    Private Const STR_TELLURIUM As Integer = 9172
    Private Const STR_TILE_HOLLOW As Integer = 9173
    Private Const STR_TOPAZ As Integer = 9174
    Private Const STR_TUNGSTEN As Integer = 9175
    Private Const STR_VANADIUM As Integer = 9176
    Private Const STR_VERMICULITE As Integer = 9177
    Private Const STR_VULCANITE As Integer = 9178
    Private Const STR_WOOD_BALSA As Integer = 9179
    Private Const STR_WOOD_OAK As Integer = 9180
    Private Const STR_WOOD_WHITE_PINE As Integer = 9181
    Private Const STR_WOOL_LOOSE As Integer = 9182
    Private Const STR_WOOL_FELT As Integer = 9183

    Private Const STR_THERMAL_OIL As Integer = 9184
    Private Const STR_COMBUSTION_GAS As Integer = 9185

    ''' <summary>
    ''' Each glycol mixture has its own key, so its whole label, concentration included, comes from
    ''' resource text. Unlike the ammonia, alcohol and milk entries, SubstanceToString appends
    ''' nothing to these.
    ''' </summary>
    Private Const STR_ETHYLEN_GLYCOL_20C_20PERC As Integer = 9186
    Private Const STR_ETHYLEN_GLYCOL_20C_40PERC As Integer = 9187
    Private Const STR_ETHYLEN_GLYCOL_20C_60PERC As Integer = 9188
    Private Const STR_ETHYLEN_GLYCOL_20C_80PERC As Integer = 9189
    Private Const STR_ETHYLEN_GLYCOL_20C_100PERC As Integer = 9190
    Private Const STR_PROPYLENE_GLYCOL_20C_20PERC As Integer = 9191
    Private Const STR_PROPYLENE_GLYCOL_20C_40PERC As Integer = 9192
    Private Const STR_PROPYLENE_GLYCOL_20C_60PERC As Integer = 9193
    Private Const STR_PROPYLENE_GLYCOL_20C_80PERC As Integer = 9194
    Private Const STR_PROPYLENE_GLYCOL_20C_100PERC As Integer = 9195

#End Region


#Region " Enumeration "

    ''' <summary>
    ''' Integer values of the selectable liquids. The members run from 1 to 42 with no member at 10,
    ''' and Other sits far apart. A value outside these members, such as 0 in a field never
    ''' assigned, has no Case in SubstanceToString and so yields an empty label.
    ''' </summary>
    Public Enum enumLiquidSubstance As Integer
        Acetone = 1
        Alcohol_ethyl_32F = 2
        Alcohol_ethyl_105F = 3
        Alcohol_methyl = 4
        Ammonia_32F = 5
        Ammonia_104F = 6
        Ammonia_176F = 7
        Benzol = 8
        Calcium_chloride = 9
        Fuel_oil = 11
        Gasoline = 12
        Glycerine = 13
        Lime_juice = 14
        Milk_3Pourc_5C = 15
        Milk_3Pourc_80C = 16
        Olive_oil = 17
        Orange_juice = 18
        Petroleum = 19
        Potassium_hydrate = 20
        Sea_water = 21
        Sesame_oil = 22
        Skim_milk_5 = 23
        Skim_milk_80C = 24
        Sodium_chloride = 25
        Sodium_hydrate = 26
        Soybean_oil = 27
        Tomato_juice = 28
        Toluol = 29
        Turpentine = 30
        Water = 31
        Xylene = 32
        Ethylene_glycol_20C_20Perc = 33
        Ethylene_glycol_20C_40Perc = 34
        Ethylene_glycol_20C_60Perc = 35
        Ethylene_glycol_20C_80Perc = 36
        Ethylene_glycol_20C_100Perc = 37
        Propylene_glycol_20C_20Perc = 38
        Propylene_glycol_20C_40Perc = 39
        Propylene_glycol_20C_60Perc = 40
        Propylene_glycol_20C_80Perc = 41
        Propylene_glycol_20C_100Perc = 42

        ''' <summary>
        ''' Other is also what ParseSubstance returns for text it cannot match, so a parsed Other
        ''' does not show that the input was the Other label.
        ''' </summary>
        Other = 9999999
    End Enum

#End Region

#Region " Properties "

    ''' <summary>
    ''' Recomputed from menumSubstance on every read, so the text follows later changes to
    ''' Substance. After the parameterless constructor the field is 0, which matches no Case, so the
    ''' name is an empty string until Substance is set.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return SubstanceToString(menumSubstance)
        End Get
    End Property

    ''' <summary>
    ''' Backing field for Substance. Equals compares it, GetHashCode mixes it in, and the copy
    ''' constructor copies it.
    ''' </summary>
    Private menumSubstance As enumLiquidSubstance
    ''' <summary>
    ''' The setter stores any Integer value without checking it against the enum members, and it
    ''' leaves the inherited state untouched. Because Equals and GetHashCode read this field,
    ''' changing it on an instance already stored in a hashed collection changes its hash.
    ''' </summary>
    Public Property Substance() As enumLiquidSubstance
        Get
            Return menumSubstance
        End Get
        Set(ByVal value As enumLiquidSubstance)
            menumSubstance = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Assigns nothing itself: the substance stays 0, which is no enum member, and neither the
    ''' specific heat nor the state is set in this body.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Cp goes to the base constructor first, because VB requires MyBase.New to be the first
    ''' statement. The entry is recorded next, and the inherited state is then marked Liquid.
    ''' </summary>
    Public Sub New(ByVal Type As enumLiquidSubstance, ByVal Cp As Units.SpecificHeat)
        MyBase.New(Cp)
        menumSubstance = Type
        menumSubstanceState = enumSubstanceState.Liquid
    End Sub

    ''' <summary>
    ''' The base copy constructor copies the inherited part first. The substance and the state are
    ''' then taken from the source, the state through its State property, so a copy keeps whatever
    ''' state the source held rather than being reset to Liquid. Passing Nothing ends in an
    ''' exception, at the latest when Substance.Substance is read.
    ''' </summary>
    Public Sub New(ByVal Substance As LiquidSubstance)
        MyBase.New(Substance)
        Me.menumSubstance = Substance.Substance
        Me.menumSubstanceState = Substance.State
    End Sub

    ''' <summary>
    ''' Goes through the copy constructor, so the clone is a LiquidSubstance with the same substance
    ''' and state, not just a copy of the base part. The result is typed Object and needs a cast.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Return New LiquidSubstance(Me)
    End Function

    ''' <summary>
    ''' The checks run cheapest first. Anything that is not a LiquidSubstance is unequal, and that
    ''' includes Nothing, because TypeOf on Nothing is False. Instances with differing substances
    ''' are unequal next, and only when both checks pass is the inherited comparison consulted.
    ''' </summary>
    Public Overrides Function Equals(ByVal other As Object) As Boolean
        If Not TypeOf other Is LiquidSubstance Then Return False
        If Not Me.menumSubstance.Equals(DirectCast(other, LiquidSubstance).Substance) Then Return False

        Return MyBase.Equals(other)
    End Function

    ''' <summary>
    ''' Combines the inherited hash with the substance so that instances differing only in substance
    ''' usually hash apart. An Integer-based enum hashes to its value, so Water (31) with a base
    ''' hash of 100 gives 100 Xor 31 = 123. Equal objects give equal codes as long as the base keeps
    ''' its own Equals and GetHashCode in step.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Dim iCode As Integer
        iCode = MyBase.GetHashCode
        iCode = iCode Xor Me.menumSubstance.GetHashCode
        Return iCode
    End Function

    ''' <summary>
    ''' Shared, so callers can label enum values without an instance. Each Case fetches one resource
    ''' text by key, and variants sharing a key are told apart only by a literal suffix. For
    ''' example, Ammonia_104F gives the ammonia text followed by " 104°F". Any value without a Case,
    ''' 0 and 10 included, drops out of the Select.
    ''' </summary>
    Public Shared Function SubstanceToString(ByVal Value As enumLiquidSubstance) As String
        Select Case Value
            Case enumLiquidSubstance.Acetone : Return ResourcesUtil.GetString(STR_ACETONE)
            ' Both ethyl alcohol entries share one key, so the appended temperature is the only
            ' part that separates their labels. ParseSubstance relies on that difference to return
            ' the right member.
            Case enumLiquidSubstance.Alcohol_ethyl_32F : Return ResourcesUtil.GetString(STR_ALCOHOL_ETHYL) & " 32°F"
            Case enumLiquidSubstance.Alcohol_ethyl_105F : Return ResourcesUtil.GetString(STR_ALCOHOL_ETHYL) & " 105°F"
            Case enumLiquidSubstance.Alcohol_methyl : Return ResourcesUtil.GetString(STR_ALCOHOL_METHYL)
            Case enumLiquidSubstance.Ammonia_32F : Return ResourcesUtil.GetString(STR_AMMONIA) & " 32°F"
            Case enumLiquidSubstance.Ammonia_104F : Return ResourcesUtil.GetString(STR_AMMONIA) & " 104°F"
            Case enumLiquidSubstance.Ammonia_176F : Return ResourcesUtil.GetString(STR_AMMONIA) & " 176°F"
            Case enumLiquidSubstance.Benzol : Return ResourcesUtil.GetString(STR_BENZOL)
            Case enumLiquidSubstance.Calcium_chloride : Return ResourcesUtil.GetString(STR_CALCIUM_CHLORIDE)
            Case enumLiquidSubstance.Fuel_oil : Return ResourcesUtil.GetString(STR_FUEL_OIL)
            Case enumLiquidSubstance.Gasoline : Return ResourcesUtil.GetString(STR_GASOLINE)
            Case enumLiquidSubstance.Glycerine : Return ResourcesUtil.GetString(STR_GLYCERINE)
            Case enumLiquidSubstance.Lime_juice : Return ResourcesUtil.GetString(STR_LIME_JUICE)
            ' The fat percentage and temperature are literal text rather than resource text, so
            ' they stay the same whatever ResourcesUtil returns for the base name.
            Case enumLiquidSubstance.Milk_3Pourc_5C : Return ResourcesUtil.GetString(STR_MILK) & " 3.5% (5°C)"
            Case enumLiquidSubstance.Milk_3Pourc_80C : Return ResourcesUtil.GetString(STR_MILK) & " 3.5% (80°C)"
            Case enumLiquidSubstance.Olive_oil : Return ResourcesUtil.GetString(STR_OLIVE_OIL)
            Case enumLiquidSubstance.Orange_juice : Return ResourcesUtil.GetString(STR_ORANGE_JUICE)
            Case enumLiquidSubstance.Petroleum : Return ResourcesUtil.GetString(STR_PETROLEUM)
            Case enumLiquidSubstance.Potassium_hydrate : Return ResourcesUtil.GetString(STR_POTASSIUM_HYDRATE)
            Case enumLiquidSubstance.Sea_water : Return ResourcesUtil.GetString(STR_SEA_WATER)
            Case enumLiquidSubstance.Sesame_oil : Return ResourcesUtil.GetString(STR_SESAME_OIL)
            Case enumLiquidSubstance.Skim_milk_5 : Return ResourcesUtil.GetString(STR_SKIM_MILK) & " (5°C)"
            Case enumLiquidSubstance.Skim_milk_80C : Return ResourcesUtil.GetString(STR_SKIM_MILK) & " (80°C)"
            Case enumLiquidSubstance.Sodium_chloride : Return ResourcesUtil.GetString(STR_SODIUM_CHLORIDE)
            Case enumLiquidSubstance.Sodium_hydrate : Return ResourcesUtil.GetString(STR_SODIUM_HYDRATE)
            Case enumLiquidSubstance.Soybean_oil : Return ResourcesUtil.GetString(STR_SOYBEAN_OIL)
            Case enumLiquidSubstance.Tomato_juice : Return ResourcesUtil.GetString(STR_TOMATO_JUICE)
            Case enumLiquidSubstance.Toluol : Return ResourcesUtil.GetString(STR_TOLUOL)
            Case enumLiquidSubstance.Turpentine : Return ResourcesUtil.GetString(STR_TURPENTINE)
            Case enumLiquidSubstance.Water : Return ResourcesUtil.GetString(STR_WATER)
            Case enumLiquidSubstance.Xylene : Return ResourcesUtil.GetString(STR_XYLENE)
            Case enumLiquidSubstance.Ethylene_glycol_20C_20Perc : Return ResourcesUtil.GetString(STR_ETHYLEN_GLYCOL_20C_20PERC)
            Case enumLiquidSubstance.Ethylene_glycol_20C_40Perc : Return ResourcesUtil.GetString(STR_ETHYLEN_GLYCOL_20C_40PERC)
            Case enumLiquidSubstance.Ethylene_glycol_20C_60Perc : Return ResourcesUtil.GetString(STR_ETHYLEN_GLYCOL_20C_60PERC)
            Case enumLiquidSubstance.Ethylene_glycol_20C_80Perc : Return ResourcesUtil.GetString(STR_ETHYLEN_GLYCOL_20C_80PERC)
            Case enumLiquidSubstance.Ethylene_glycol_20C_100Perc : Return ResourcesUtil.GetString(STR_ETHYLEN_GLYCOL_20C_100PERC)
            Case enumLiquidSubstance.Propylene_glycol_20C_20Perc : Return ResourcesUtil.GetString(STR_PROPYLENE_GLYCOL_20C_20PERC)
            Case enumLiquidSubstance.Propylene_glycol_20C_40Perc : Return ResourcesUtil.GetString(STR_PROPYLENE_GLYCOL_20C_40PERC)
            Case enumLiquidSubstance.Propylene_glycol_20C_60Perc : Return ResourcesUtil.GetString(STR_PROPYLENE_GLYCOL_20C_60PERC)
            Case enumLiquidSubstance.Propylene_glycol_20C_80Perc : Return ResourcesUtil.GetString(STR_PROPYLENE_GLYCOL_20C_80PERC)
            Case enumLiquidSubstance.Propylene_glycol_20C_100Perc : Return ResourcesUtil.GetString(STR_PROPYLENE_GLYCOL_20C_100PERC)
            Case enumLiquidSubstance.Other : Return ResourcesUtil.GetString(STR_OTHER)
        End Select
        ' Reached only for values that have no Case above.
        Return ""
    End Function

    ''' <summary>
    ''' Reverse of SubstanceToString: each Case rebuilds a label and compares it with Value, so a
    ''' name round-trips only if ResourcesUtil returns the same text at both calls. Cases are tried
    ''' top to bottom, each doing a fresh resource lookup until one matches. If two labels ever
    ''' coincide, the earlier Case wins. The comparison follows the Option Compare setting in force,
    ''' and leading or trailing spaces are not trimmed.
    ''' </summary>
    Public Shared Function ParseSubstance(ByVal Value As String) As enumLiquidSubstance
        Select Case Value
            Case SubstanceToString(enumLiquidSubstance.Acetone) : Return enumLiquidSubstance.Acetone
            Case SubstanceToString(enumLiquidSubstance.Alcohol_ethyl_32F) : Return enumLiquidSubstance.Alcohol_ethyl_32F
            Case SubstanceToString(enumLiquidSubstance.Alcohol_ethyl_105F) : Return enumLiquidSubstance.Alcohol_ethyl_105F
            Case SubstanceToString(enumLiquidSubstance.Alcohol_methyl) : Return enumLiquidSubstance.Alcohol_methyl
            Case SubstanceToString(enumLiquidSubstance.Ammonia_32F) : Return enumLiquidSubstance.Ammonia_32F
            Case SubstanceToString(enumLiquidSubstance.Ammonia_104F) : Return enumLiquidSubstance.Ammonia_104F
            Case SubstanceToString(enumLiquidSubstance.Ammonia_176F) : Return enumLiquidSubstance.Ammonia_176F
            Case SubstanceToString(enumLiquidSubstance.Benzol) : Return enumLiquidSubstance.Benzol
            Case SubstanceToString(enumLiquidSubstance.Calcium_chloride) : Return enumLiquidSubstance.Calcium_chloride
            Case SubstanceToString(enumLiquidSubstance.Fuel_oil) : Return enumLiquidSubstance.Fuel_oil
            Case SubstanceToString(enumLiquidSubstance.Gasoline) : Return enumLiquidSubstance.Gasoline
            Case SubstanceToString(enumLiquidSubstance.Glycerine) : Return enumLiquidSubstance.Glycerine
            Case SubstanceToString(enumLiquidSubstance.Lime_juice) : Return enumLiquidSubstance.Lime_juice
            Case SubstanceToString(enumLiquidSubstance.Milk_3Pourc_5C) : Return enumLiquidSubstance.Milk_3Pourc_5C
            Case SubstanceToString(enumLiquidSubstance.Milk_3Pourc_80C) : Return enumLiquidSubstance.Milk_3Pourc_80C
            Case SubstanceToString(enumLiquidSubstance.Olive_oil) : Return enumLiquidSubstance.Olive_oil
            Case SubstanceToString(enumLiquidSubstance.Orange_juice) : Return enumLiquidSubstance.Orange_juice
            Case SubstanceToString(enumLiquidSubstance.Petroleum) : Return enumLiquidSubstance.Petroleum
            Case SubstanceToString(enumLiquidSubstance.Potassium_hydrate) : Return enumLiquidSubstance.Potassium_hydrate
            Case SubstanceToString(enumLiquidSubstance.Sea_water) : Return enumLiquidSubstance.Sea_water
            Case SubstanceToString(enumLiquidSubstance.Sesame_oil) : Return enumLiquidSubstance.Sesame_oil
            Case SubstanceToString(enumLiquidSubstance.Skim_milk_5) : Return enumLiquidSubstance.Skim_milk_5
            Case SubstanceToString(enumLiquidSubstance.Skim_milk_80C) : Return enumLiquidSubstance.Skim_milk_80C
            Case SubstanceToString(enumLiquidSubstance.Sodium_chloride) : Return enumLiquidSubstance.Sodium_chloride
            Case SubstanceToString(enumLiquidSubstance.Sodium_hydrate) : Return enumLiquidSubstance.Sodium_hydrate
            Case SubstanceToString(enumLiquidSubstance.Soybean_oil) : Return enumLiquidSubstance.Soybean_oil
            Case SubstanceToString(enumLiquidSubstance.Tomato_juice) : Return enumLiquidSubstance.Tomato_juice
            Case SubstanceToString(enumLiquidSubstance.Toluol) : Return enumLiquidSubstance.Toluol
            Case SubstanceToString(enumLiquidSubstance.Turpentine) : Return enumLiquidSubstance.Turpentine
            Case SubstanceToString(enumLiquidSubstance.Water) : Return enumLiquidSubstance.Water
            Case SubstanceToString(enumLiquidSubstance.Xylene) : Return enumLiquidSubstance.Xylene
            Case SubstanceToString(enumLiquidSubstance.Ethylene_glycol_20C_20Perc) : Return enumLiquidSubstance.Ethylene_glycol_20C_20Perc
            Case SubstanceToString(enumLiquidSubstance.Ethylene_glycol_20C_40Perc) : Return enumLiquidSubstance.Ethylene_glycol_20C_40Perc
            Case SubstanceToString(enumLiquidSubstance.Ethylene_glycol_20C_60Perc) : Return enumLiquidSubstance.Ethylene_glycol_20C_60Perc
            Case SubstanceToString(enumLiquidSubstance.Ethylene_glycol_20C_80Perc) : Return enumLiquidSubstance.Ethylene_glycol_20C_80Perc
            Case SubstanceToString(enumLiquidSubstance.Ethylene_glycol_20C_100Perc) : Return enumLiquidSubstance.Ethylene_glycol_20C_100Perc
            Case SubstanceToString(enumLiquidSubstance.Propylene_glycol_20C_20Perc) : Return enumLiquidSubstance.Propylene_glycol_20C_20Perc
            Case SubstanceToString(enumLiquidSubstance.Propylene_glycol_20C_40Perc) : Return enumLiquidSubstance.Propylene_glycol_20C_40Perc
            Case SubstanceToString(enumLiquidSubstance.Propylene_glycol_20C_60Perc) : Return enumLiquidSubstance.Propylene_glycol_20C_60Perc
            Case SubstanceToString(enumLiquidSubstance.Propylene_glycol_20C_80Perc) : Return enumLiquidSubstance.Propylene_glycol_20C_80Perc
            Case SubstanceToString(enumLiquidSubstance.Propylene_glycol_20C_100Perc) : Return enumLiquidSubstance.Propylene_glycol_20C_100Perc
            ' Matching the Other label and matching nothing both give Other, so the result cannot
            ' tell them apart. Every path returns an enum member, so this method never yields 0 or
            ' an undefined value.
            Case SubstanceToString(enumLiquidSubstance.Other) : Return enumLiquidSubstance.Other
            Case Else : Return enumLiquidSubstance.Other
        End Select
    End Function

End Class
End Namespace
