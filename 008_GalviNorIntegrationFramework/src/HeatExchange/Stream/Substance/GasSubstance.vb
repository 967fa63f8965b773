' Models a gas in a heat-exchange stream, picked from a fixed list. It pairs the specific heat
' held by AExistingSubstance with one member of a gas enum. The constructors hand the specific
' heat, or a source object, to the base class and then set the gas member and the inherited state
' field; Clone reuses the copy constructor. Equals and GetHashCode combine the gas member with the
' base comparison. SubstanceToString turns a member into localized text through resource keys, and
' ParseSubstance reverses it by calling SubstanceToString for each candidate, so a new member
' needs a case in both.
Imports System.Diagnostics.Debug
Imports GalviNor.Units.SpecificHeat
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.Stream.Substance

    ''' <summary>
    ''' A gas-phase substance whose identity is the enum member in menumSubstance. Its specific heat
    ''' and state live in the base class.
    ''' </summary>
    Public Class GasSubstance
        Inherits AExistingSubstance

        ''' <summary>
        ''' Members take implicit values from 0 (Acetone) upward in declaration order. Reordering
        ''' them changes the numbers behind any stored or cast value and also changes the default
        ''' for an uninitialised field.
        ''' </summary>
        Public Enum enumGasSubstance

            Acetone
            Acetylene
            Air
            Ammonia
            Argon
            Benzene
            Blast_furnace_gas
            Bromine
            Carbon_dioxide
            Carbon_monoxide
            Carbon_disulphide
            Chlorine
            Chloroform
            Combustion_products
            Ethane
            Ether
            Ethylene
            Helium
            Hydrogen
            Hydrogen_Chloride
            Methane
            Natural_Gas
            Nitric_oxide
            Nitrogen
            Nitrogen_tetroxide
            Oxygen
            Pentane
            Propene_propyleneD
            Steam_150_psia
            Sulfur_dioxide
            ''' <summary>
            ''' Other is the catch-all member. ParseSubstance returns it for any text that matches
            ''' no other member, so parsing unknown text never throws.
            ''' </summary>
            Other

        End Enum

#Region "Constants"
        'From Resource.resx
        Const STR_NATURAL_GAS = 802
        ''' <summary>
        ''' These keys are passed to ResourcesUtil.GetString to fetch display names. Some gas
        ''' members share keys from a wider list, such as Steam_150_psia using STR_STEAM and Air
        ''' using STR_AIR.
        ''' </summary>
        Const STR_STEAM = 1141
        Const STR_AIR = 933
        Const STR_ACETONE = 9000
        Const STR_ALCOHOL_ETHYL = 9001
        Const STR_ALCOHOL_METHYL = 9002
        Const STR_AMMONIA = 9003
        Const STR_BENZOL = 9004

        Const STR_CALCIUM_CHLORIDE = 9005
        Const STR_ETHYLENE_GLYCOL = 9006
        Const STR_FUEL_OIL = 9007
        Const STR_GASOLINE = 9008

        Const STR_GLYCERINE = 9009
        Const STR_LIME_JUICE = 9010
        Const STR_MILK = 9011
        Const STR_OLIVE_OIL = 9012
        Const STR_ORANGE_JUICE = 9013
        Const STR_PETROLEUM = 9014
        Const STR_POTASSIUM_HYDRATE = 9015
        Const STR_SEA_WATER = 9016
        Const STR_SESAME_OIL = 9017

        Const STR_SKIM_MILK = 9018
        Const STR_SODIUM_CHLORIDE = 9019
        Const STR_SODIUM_HYDRATE = 9020
        Const STR_SOYBEAN_OIL = 9021

        Const STR_TOMATO_JUICE = 9022
        Const STR_TOLUOL = 9023
        Const STR_TURPENTINE = 9024
        Const STR_XYLENE = 9025
        Const STR_OTHER = 9026
        Const STR_ACETYLENE = 9027
        Const STR_ARGON = 9028
        Const STR_BENZENE = 9029

        Const STR_BLAST_FURNACE_GAS = 9030
        Const STR_BROMINE = 9031
        Const STR_CARBON_DIOXIDE = 9032
        Const STR_CARBON_MONOXIDE = 9033
        Const STR_CARBON_DISULPHIDE = 9034
        Const STR_CHLORINE = 9035
        Const STR_CHLOROFORM = 9036
        Const STR_COMBUSTION_PRODUCTS = 9037


        Const STR_ETHANE = 9038
        Const STR_ETHER = 9039
        Const STR_ETHYLENE = 9040
        Const STR_HELIUM = 9041
        Const STR_HYDROGEN = 9042
        Const STR_HYDROGEN_CHLORIDE = 9043
        Const STR_METHANE = 9044
        Const STR_NITRIC_OXIDE = 9045


        Const STR_NITROGEN = 9046
        Const STR_NITROGEN_TETROXIDE = 9047
        Const STR_OXYGEN = 9048
        Const STR_PENTANE = 9049
        Const STR_PROPENE_PROPYLENED = 9050
        Const STR_SULFUR_DIOXIDE = 9051
        Const STR_ALUMINUM = 9052
        Const STR_ANTIMONY = 9053
        Const STR_APATITE = 9054
        Const STR_ASBESTOS_CEMENT_BOARD = 9055
        Const STR_ASBESTOS_MILL_BOARD = 9056
        Const STR_ASHES = 9057
        Const STR_ASPHALT = 9058
        Const STR_AUGITE = 9059
        Const STR_BAKELITE_WOOD_FILLER = 9060
        Const STR_BAKELITE_ASBESTOS_FILLER = 9061
        Const STR_BARITE = 9062
        Const STR_BARIUM = 9063
        Const STR_BASALT_ROCK = 9064
        Const STR_BEESWAX = 9065
        Const STR_BERYL = 9066
        Const STR_BISMUTH = 9067
        Const STR_BONE = 9068
        Const STR_BORAX = 9069
        Const STR_BORON = 9070
        Const STR_BRASS = 9071
        Const STR_BRICK_COMMON = 9072
        Const STR_BRICK_HARD = 9073
        Const STR_CADMIUM = 9074
        Const STR_CALCITE = 9075
        Const STR_CALCIUM = 9076
        Const STR_CARBON_DIAMOND = 9077
        Const STR_CARBON_GRAPHITE = 9078
        Const STR_CARBORUNDUM = 9079
        Const STR_CASSITERITE = 9080
        Const STR_DRIED_CEMENT = 9081
        Const STR_CEMENT_POWDER = 9082
        Const STR_CHARCOAL = 9083
        Const STR_CHALK = 9084
        Const STR_CHALCOPYRITE = 9085
        Const STR_CHARCOAL_WOOD = 9086
        Const STR_CHROMIUM = 9087
        Const STR_CLAY = 9088
        Const STR_COAL_ANTHRACITE = 9089
        Const STR_COAL_BITUMINOUS = 9090
        Const STR_COBALT = 9091
        Const STR_COKE = 9092
        Const STR_CONCRETE_STONE = 9093
        Const STR_CONCRETE_LIGHT = 9094
        Const STR_COPPER = 9095
        Const STR_CORKBOARD = 9096
        Const STR_CORUNDUM = 9097
        Const STR_DIAMOND = 9098
        Const STR_DOLOMITE_ROCK = 9099
        Const STR_EARTH_DRY = 9100
        Const STR_FIBERBOARD_LIGHT = 9101
        Const STR_FIBER_HARDBOARD = 9102
        Const STR_FIREBRICK = 9103
        Const STR_FLUORITE = 9104
        Const STR_FLUORSPAR = 9105
        Const STR_GALENA = 9106
        Const STR_GARNET = 9107
        Const STR_GLASS = 9108
        Const STR_GLASS_CRYSTAL = 9109
        Const STR_GLASS_PLATE = 9110
        Const STR_GLASS_PYREX = 9111
        Const STR_GLASS_WINDOW = 9112
        Const STR_GLASS_WOOL = 9113
        Const STR_GOLD = 9114
        Const STR_GRANITE = 9115
        Const STR_GRAPHITE = 9116
        Const STR_GYPSUM = 9117
        Const STR_HAIRFELT = 9118
        Const STR_HERMATITE = 9119
        Const STR_HORNBLENDE = 9120
        Const STR_HYPERSTHENE = 9121
        Const STR_ICE = 9122
        Const STR_INDIA_RUBBER_MIN = 9123
        Const STR_INDIA_RUBBER_MAX = 9124
        Const STR_IRIDIUM = 9125
        Const STR_IRON = 9126
        Const STR_LABRADORITE = 9127
        Const STR_LIMESTONE = 9128
        Const STR_LEAD = 9129
        Const STR_LEATHER_DRY = 9130
        Const STR_LITHIUM = 9131
        Const STR_MAGNETITE = 9132
        Const STR_MALACHITE = 9133
        Const STR_MANGANESE = 9134
        Const STR_MAGNESIA = 9135
        Const STR_MARBLE = 9136
        Const STR_MERCURY = 9137
        Const STR_MICA = 9138
        Const STR_MINERAL_WOOL_BLANCKET = 9139
        Const STR_OLIGLOCOSE = 9140
        Const STR_ORTHOCLASE = 9141
        Const STR_PAPER = 9142
        Const STR_PARAFFIN_WAX = 9143
        Const STR_PEAT = 9144
        Const STR_PLASTER_LIGHT = 9145
        Const STR_PLASTER_SAND = 9146
        Const STR_PLASTICS_FOAM = 9147
        Const STR_PLASTICS_SOLID = 9148
        Const STR_PLATINUM = 9149
        Const STR_PORCELAIN = 9150
        Const STR_POTASSIUM = 9151
        Const STR_PYREX_GLASS = 9152
        Const STR_PYROLUSITE = 9153
        Const STR_PYROXYLIN_PLASTICS = 9154
        Const STR_QUARTZ_MINERAL = 9155
        Const STR_ROCK_SALT = 9156
        Const STR_RUBBER = 9157
        Const STR_SALT = 9158
        Const STR_SAND = 9159
        Const STR_SANDSTONE = 9160
        Const STR_SAWDUST = 9161
        Const STR_SERPENTINE = 9162
        Const STR_SILICA_AEROGEL = 9163
        Const STR_SILK = 9164
        Const STR_SILVER = 9165
        Const STR_SODIUM = 9166
        Const STR_SOIL_DRY = 9167
        Const STR_SOIL_WET = 9168
        Const STR_STONE = 9169
        Const STR_SULPHUR = 9170
        Const STR_TAR = 9171
        Const STR_TELLURIUM = 9172
        Const STR_TILE_HOLLOW = 9173
        Const STR_TOPAZ = 9174
        Const STR_TUNGSTEN = 9175
        Const STR_VANADIUM = 9176
        Const STR_VERMICULITE = 9177
        Const STR_VULCANITE = 9178
        Const STR_WOOD_BALSA = 9179
        Const STR_WOOD_OAK = 9180
        Const STR_WOOD_WHITE_PINE = 9181
        Const STR_WOOL_LOOSE = 9182
        Const STR_WOOL_FELT = 9183

        Const STR_THERMAL_OIL = 9184
        Const STR_COMBUSTION_GAS = 9185

#End Region

#Region "Attribute"

        ''' <summary>
        ''' The selected gas. Nothing validates it, so a value cast from an integer outside the enum
        ''' can be stored here and will give an empty Name.
        ''' </summary>
        Private menumSubstance As enumGasSubstance

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Leaves menumSubstance at the enum default, Acetone (0). It does not set the state field
        ''' to Gas, unlike the other two constructors.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The base constructor stores Cp first. After that the gas member is recorded and the
        ''' state is fixed to Gas, whatever state the base may have set.
        ''' </summary>
        Public Sub New(ByVal Type As enumGasSubstance, ByVal Cp As GalviNor.Units.SpecificHeat)
            MyBase.New(Cp)
            menumSubstance = Type
            ' menumSubstanceState is inherited from the base class. Setting it here is what marks
            ' instances from this constructor as gases.
            menumSubstanceState = enumSubstanceState.Gas
        End Sub

        ''' <summary>
        ''' Copy constructor used by Clone. The base copy runs first, then the gas member and state
        ''' are copied from the source, so the new object matches the source in every field this
        ''' class sets.
        ''' </summary>
        Public Sub New(ByVal Substance As GasSubstance)
            MyBase.New(Substance)
            menumSubstance = Substance.Substance
            ' The state is copied, not forced to Gas, so a source built with the parameterless
            ' constructor passes on whatever state it has.
            menumSubstanceState = Substance.State
        End Sub

#End Region

#Region "Function"
        ''' <summary>
        ''' Returns a separate GasSubstance built by the copy constructor. Changing Substance on the
        ''' clone later does not affect the original.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New GasSubstance(Me)
        End Function

        ''' <summary>
        ''' Two objects are equal only when both are GasSubstance, their gas members match, and the
        ''' base class also reports equality.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' TypeOf ... Is gives False for Nothing, so Equals(Nothing) returns False before any
            ' cast is tried. The cast on the next line is safe only because of this check.
            If Not TypeOf other Is GasSubstance Then Return False
            ' The cheap enum comparison runs before the base comparison. Objects for different
            ' gases are rejected without comparing the inherited values.
            If Not menumSubstance.Equals(CType(other, GasSubstance).Substance) Then Return False
            ' The base comparison covers the inherited specific heat and any other base fields.
            Return MyBase.Equals(other)
        End Function
        ''' <summary>
        ''' Combines the base hash with the gas member's hash, so objects that Equals treats as
        ''' equal get the same hash code.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim result As Integer = MyBase.GetHashCode
            ' XOR keeps the result within Integer range without overflow checks. Example: a base
            ' hash of 6 and Air (value 2) give 6 Xor 2 = 4.
            result = result Xor menumSubstance.GetHashCode
            Return result
        End Function

#End Region

#Region "Shared Functions"
        ''' <summary>
        ''' Returns the localized display name for a gas member by picking its resource key and
        ''' asking ResourcesUtil for the text. Each enum member has exactly one case here.
        ''' </summary>
        Public Shared Function SubstanceToString(ByVal Value As enumGasSubstance) As String
            Select Case Value
                Case enumGasSubstance.Acetone
                    Return ResourcesUtil.GetString(STR_ACETONE)
                Case enumGasSubstance.Acetylene
                    Return ResourcesUtil.GetString(STR_ACETYLENE)
                Case enumGasSubstance.Air
                    Return ResourcesUtil.GetString(STR_AIR)
                Case enumGasSubstance.Ammonia
                    Return ResourcesUtil.GetString(STR_AMMONIA)
                Case enumGasSubstance.Argon
                    Return ResourcesUtil.GetString(STR_ARGON)
                Case enumGasSubstance.Benzene
                    Return ResourcesUtil.GetString(STR_BENZENE)
                Case enumGasSubstance.Blast_furnace_gas
                    Return ResourcesUtil.GetString(STR_BLAST_FURNACE_GAS)
                Case enumGasSubstance.Bromine
                    Return ResourcesUtil.GetString(STR_BROMINE)
                Case enumGasSubstance.Carbon_dioxide
                    Return ResourcesUtil.GetString(STR_CARBON_DIOXIDE)
                Case enumGasSubstance.Carbon_monoxide
                    Return ResourcesUtil.GetString(STR_CARBON_MONOXIDE)
                Case enumGasSubstance.Carbon_disulphide
                    Return ResourcesUtil.GetString(STR_CARBON_DISULPHIDE)
                Case enumGasSubstance.Chlorine
                    Return ResourcesUtil.GetString(STR_CHLORINE)
                Case enumGasSubstance.Chloroform
                    Return ResourcesUtil.GetString(STR_CHLOROFORM)
                Case enumGasSubstance.Combustion_products
                    Return ResourcesUtil.GetString(STR_COMBUSTION_PRODUCTS)
                Case enumGasSubstance.Ethane
                    Return ResourcesUtil.GetString(STR_ETHANE)
                Case enumGasSubstance.Ether
                    Return ResourcesUtil.GetString(STR_ETHER)
                Case enumGasSubstance.Ethylene
                    Return ResourcesUtil.GetString(STR_ETHYLENE)
                Case enumGasSubstance.Helium
                    Return ResourcesUtil.GetString(STR_HELIUM)
                Case enumGasSubstance.Hydrogen
                    Return ResourcesUtil.GetString(STR_HYDROGEN)
                Case enumGasSubstance.Hydrogen_Chloride
                    Return ResourcesUtil.GetString(STR_HYDROGEN_CHLORIDE)
                Case enumGasSubstance.Methane
                    Return ResourcesUtil.GetString(STR_METHANE)
                Case enumGasSubstance.Natural_Gas
                    Return ResourcesUtil.GetString(STR_NATURAL_GAS)
                Case enumGasSubstance.Nitric_oxide
                    Return ResourcesUtil.GetString(STR_NITRIC_OXIDE)
                Case enumGasSubstance.Nitrogen
                    Return ResourcesUtil.GetString(STR_NITROGEN)
                Case enumGasSubstance.Nitrogen_tetroxide
                    Return ResourcesUtil.GetString(STR_NITROGEN_TETROXIDE)
                Case enumGasSubstance.Oxygen
                    Return ResourcesUtil.GetString(STR_OXYGEN)
                Case enumGasSubstance.Pentane
                    Return ResourcesUtil.GetString(STR_PENTANE)
                Case enumGasSubstance.Propene_propyleneD
                    Return ResourcesUtil.GetString(STR_PROPENE_PROPYLENED)
                ' The steam member uses the general steam string, not a key specific to the 150
                ' psia case.
                Case enumGasSubstance.Steam_150_psia
                    Return ResourcesUtil.GetString(STR_STEAM)
                Case enumGasSubstance.Sulfur_dioxide
                    Return ResourcesUtil.GetString(STR_SULFUR_DIOXIDE)
                Case enumGasSubstance.Other
                    Return ResourcesUtil.GetString(STR_OTHER)
                ' Reached only for integers cast to the enum that match no member. Example:
                ' CType(99, enumGasSubstance) returns an empty string.
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Converts display text back to a gas member. The match is against whatever
        ''' SubstanceToString returns at call time, so text saved under one set of resource strings
        ''' only parses against the same strings.
        ''' </summary>
        Public Shared Function ParseSubstance(ByVal Value As String) As enumGasSubstance
            ' The Case expressions are not constants, so VB checks them one by one from the top,
            ' calling SubstanceToString for each candidate. A late match such as Sulfur_dioxide
            ' costs about thirty resource lookups. If two members resolve to the same text, the
            ' earlier one wins.
            Select Case Value
                Case SubstanceToString(enumGasSubstance.Acetone)
                    Return enumGasSubstance.Acetone
                Case SubstanceToString(enumGasSubstance.Acetylene)
                    Return enumGasSubstance.Acetylene

                Case SubstanceToString(enumGasSubstance.Air)
                    Return enumGasSubstance.Air

                Case SubstanceToString(enumGasSubstance.Ammonia)
                    Return enumGasSubstance.Ammonia

                Case SubstanceToString(enumGasSubstance.Argon)
                    Return enumGasSubstance.Argon

                Case SubstanceToString(enumGasSubstance.Benzene)
                    Return enumGasSubstance.Benzene

                Case SubstanceToString(enumGasSubstance.Blast_furnace_gas)
                    Return enumGasSubstance.Blast_furnace_gas

                Case SubstanceToString(enumGasSubstance.Bromine)
                    Return enumGasSubstance.Bromine

                Case SubstanceToString(enumGasSubstance.Carbon_dioxide)
                    Return enumGasSubstance.Carbon_dioxide

                Case SubstanceToString(enumGasSubstance.Carbon_monoxide)
                    Return enumGasSubstance.Carbon_monoxide

                Case SubstanceToString(enumGasSubstance.Carbon_disulphide)
                    Return enumGasSubstance.Carbon_disulphide

                Case SubstanceToString(enumGasSubstance.Chlorine)
                    Return enumGasSubstance.Chlorine

                Case SubstanceToString(enumGasSubstance.Chloroform)
                    Return enumGasSubstance.Chloroform

                Case SubstanceToString(enumGasSubstance.Combustion_products)
                    Return enumGasSubstance.Combustion_products

                Case SubstanceToString(enumGasSubstance.Ethane)
                    Return enumGasSubstance.Ethane

                Case SubstanceToString(enumGasSubstance.Ether)
                    Return enumGasSubstance.Ether

                Case SubstanceToString(enumGasSubstance.Ethylene)
                    Return enumGasSubstance.Ethylene

                Case SubstanceToString(enumGasSubstance.Helium)
                    Return enumGasSubstance.Helium

                Case SubstanceToString(enumGasSubstance.Hydrogen)
                    Return enumGasSubstance.Hydrogen

                Case SubstanceToString(enumGasSubstance.Hydrogen_Chloride)
                    Return enumGasSubstance.Hydrogen_Chloride

                Case SubstanceToString(enumGasSubstance.Methane)
                    Return enumGasSubstance.Methane

                Case SubstanceToString(enumGasSubstance.Natural_Gas)
                    Return enumGasSubstance.Natural_Gas

                Case SubstanceToString(enumGasSubstance.Nitric_oxide)
                    Return enumGasSubstance.Nitric_oxide

                Case SubstanceToString(enumGasSubstance.Nitrogen)
                    Return enumGasSubstance.Nitrogen

                Case SubstanceToString(enumGasSubstance.Nitrogen_tetroxide)
                    Return enumGasSubstance.Nitrogen_tetroxide

                Case SubstanceToString(enumGasSubstance.Oxygen)
                    Return enumGasSubstance.Oxygen

                Case SubstanceToString(enumGasSubstance.Pentane)
                    Return enumGasSubstance.Pentane

                Case SubstanceToString(enumGasSubstance.Propene_propyleneD)
                    Return enumGasSubstance.Propene_propyleneD

                ' Steam_150_psia parses from the general steam string, the same text
                ' SubstanceToString produces for it, so the round trip holds.
                Case SubstanceToString(enumGasSubstance.Steam_150_psia)
                    Return enumGasSubstance.Steam_150_psia
                Case SubstanceToString(enumGasSubstance.Sulfur_dioxide)
                    Return enumGasSubstance.Sulfur_dioxide

                Case SubstanceToString(enumGasSubstance.Other)
                    Return enumGasSubstance.Other
                ' Unrecognised text, including names of liquids or solids from the wider resource
                ' list, falls back to Other without any error.
                Case Else
                    Return enumGasSubstance.Other
            End Select
        End Function
#End Region


#Region "Properties"
        ''' <summary>
        ''' Returns the localized name of the current gas through SubstanceToString, so it follows
        ''' the active resource strings rather than the enum identifier.
        ''' </summary>
        Public Overrides ReadOnly Property Name As String
            Get
                Return SubstanceToString(menumSubstance)
            End Get
        End Property

        ''' <summary>
        ''' The gas member can be changed after construction. The specific heat and state are not
        ''' updated to match, and Equals and GetHashCode change with it.
        ''' </summary>
        Public Property Substance As enumGasSubstance
            Get
                Return menumSubstance
            End Get
            Set(ByVal value As enumGasSubstance)
                ' Any value is accepted, including out-of-range casts. Changing it on an object
                ' already used as a hash key alters its hash code.
                menumSubstance = value
            End Set
        End Property
#End Region

    End Class

End Namespace
