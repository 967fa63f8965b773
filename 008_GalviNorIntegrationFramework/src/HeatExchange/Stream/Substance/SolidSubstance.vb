' Represents a solid material in a heat-exchange stream, identified by one value from a fixed list
' of materials, with the specific heat and substance state held by the base class. Its display
' name is not stored: each read maps the current enum value to a localized resource string through
' SubstanceToString. ParseSubstance works the other way, comparing text against each name in turn.
' Instances are built either from an enum value and a specific heat, which also marks the state as
' Solid, or by copying another instance, which Clone relies on. Equality and hashing combine the
' enum value with the base class's own comparison and hash.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.Stream.Substance

    Public Class SolidSubstance
        Inherits AExistingSubstance

#Region "Strings"
        ''' <summary>
        ''' Each STR_ constant is a resource identifier handed to ResourcesUtil.GetString to fetch a
        ''' localized name. Changing a number here changes which text is looked up, so every value
        ''' must keep matching its entry in the resource tables.
        ''' </summary>
        Private Const STR_NATURAL_GAS As Integer = 802

        Private Const STR_STEAM As Integer = 1141

        Private Const STR_AIR As Integer = 933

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

        ''' <summary>
        ''' STR_OTHER backs the name of enumSolidSubstance.Other. ParseSubstance also returns Other
        ''' for any unmatched text, so input that equals this name and input that matches nothing
        ''' give the same result.
        ''' </summary>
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

        ''' <summary>
        ''' Every identifier from STR_ALUMINUM through STR_WOOL_FELT backs at least one case in
        ''' SubstanceToString. Some are shared by several enum members that differ only in a fixed
        ''' suffix appended after the lookup.
        ''' </summary>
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

        ''' <summary>
        ''' STR_CALCITE backs both Calcite_32_to_100F and Calcite_32_to_212F. The two names differ
        ''' only by the literal temperature ranges " 32 - 100°F" and " 32 - 212°F" appended in
        ''' SubstanceToString.
        ''' </summary>
        Private Const STR_CALCITE As Integer = 9075

        Private Const STR_CALCIUM As Integer = 9076

        ''' <summary>
        ''' STR_CARBON_DIAMOND and STR_DIAMOND, and likewise STR_CARBON_GRAPHITE and STR_GRAPHITE,
        ''' are separate identifiers for separate enum members. If their resources ever held
        ''' identical text, ParseSubstance would return whichever member its case list tests first.
        ''' </summary>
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

        ''' <summary>
        ''' STR_GLASS_PYREX and STR_PYREX_GLASS back the distinct members Glass_Pyrex and
        ''' Pyrex_glass. Their resource texts must differ for ParseSubstance to tell the two apart,
        ''' because it returns the first case that matches.
        ''' </summary>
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

        ''' <summary>
        ''' STR_ICE is shared by four enum members. SubstanceToString appends " -112°F", " -40°F", "
        ''' -4°F" or " 32°F (0°C)" to separate them, so those suffixes are what make the four names
        ''' unique.
        ''' </summary>
        Private Const STR_ICE As Integer = 9122

        Private Const STR_INDIA_RUBBER_MIN As Integer = 9123

        Private Const STR_INDIA_RUBBER_MAX As Integer = 9124

        Private Const STR_IRIDIUM As Integer = 9125

        ''' <summary>
        ''' The iron name gets the literal suffix ", 20°C" appended in SubstanceToString. The
        ''' resource text alone therefore does not equal the full name that ParseSubstance expects.
        ''' </summary>
        Private Const STR_IRON As Integer = 9126

        Private Const STR_LABRADORITE As Integer = 9127

        Private Const STR_LIMESTONE As Integer = 9128

        Private Const STR_LEAD As Integer = 9129

        Private Const STR_LEATHER_DRY As Integer = 9130

        Private Const STR_LITHIUM As Integer = 9131

        Private Const STR_MAGNETITE As Integer = 9132

        Private Const STR_MALACHITE As Integer = 9133

        Private Const STR_MANGANESE As Integer = 9134

        ''' <summary>
        ''' STR_MAGNESIA is looked up for Magnesia_85pourc and followed by the fixed text " (85%)".
        ''' That text is not localized and stays the same whatever language the resource returns.
        ''' </summary>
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

        ''' <summary>
        ''' Platinum and aluminum both get ", 0°C" appended, and silver gets ", 20°C". The
        ''' temperature travels in the appended text, not in the resource string.
        ''' </summary>
        Private Const STR_PLATINUM As Integer = 9149

        Private Const STR_PORCELAIN As Integer = 9150

        Private Const STR_POTASSIUM As Integer = 9151

        Private Const STR_PYREX_GLASS As Integer = 9152

        Private Const STR_PYROLUSITE As Integer = 9153

        Private Const STR_PYROXYLIN_PLASTICS As Integer = 9154

        ''' <summary>
        ''' STR_QUARTZ_MINERAL serves Quartz_mineral_55_to_212oF with " 55 - 212°F" and
        ''' Quartz_mineral_32oF with " 32°F (0°C)". The suffix is the only difference between the
        ''' two displayed names.
        ''' </summary>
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

        ''' <summary>
        ''' STR_THERMAL_OIL and STR_COMBUSTION_GAS sit beside the other identifiers. Their numbers
        ''' must stay distinct from the ones SubstanceToString uses so each lookup keeps resolving
        ''' to the intended text.
        ''' </summary>
        Private Const STR_THERMAL_OIL As Integer = 9184

        Private Const STR_COMBUSTION_GAS As Integer = 9185

#End Region ' Strings

#Region "Enumerations"

        ''' <summary>
        ''' The members run contiguously from 1 to 137, plus Other at 9999999. Zero is not a member,
        ''' so a default-initialized field holds a value that SubstanceToString maps to the empty
        ''' string. The numbers are independent of the STR_ resource identifiers; SubstanceToString
        ''' pairs them explicitly.
        ''' </summary>
        Public Enum enumSolidSubstance
            ''' <summary>
            ''' The temperature in the member name reappears as the ", 0°C" suffix of the displayed
            ''' name.
            ''' </summary>
            Aluminum_0oC = 1
            Antimony = 2
            Apatite = 3
            Asbestos_cement_board = 4
            Asbestos_mill_board = 5
            Ashes = 6
            Asphalt = 7
            Augite = 8
            Bakelite_wood_filler = 9
            Bakelite_asbestos_filler = 10
            Barite = 11
            Barium = 12
            Basalt_rock = 13
            Beeswax = 14
            Beryl = 15
            Bismuth = 16
            Bone = 17
            Borax = 18
            Boron = 19
            Brass = 20
            Brick_common = 21
            Brick_hard = 22
            Cadmium = 23
            ''' <summary>
            ''' The two calcite members share one resource string and differ only in the temperature
            ''' range appended to it.
            ''' </summary>
            Calcite_32_to_100F = 24
            Calcite_32_to_212F = 25
            Calcium = 26
            Carbon_Diamond = 27
            Carbon_Graphite = 28
            Carborundum = 29
            Cassiterite = 30
            Dried_cement = 31
            Cement_powder = 32
            Charcoal = 33
            Chalk = 34
            Chalcopyrite = 35
            Charcoal_wood = 36
            Chromium = 37
            Clay = 38
            Coal_anthracite = 39
            Coal_bituminous = 40
            Cobalt = 41
            Coke = 42
            Concrete_stone = 43
            Concrete_light = 44
            Copper = 45
            Corkboard = 46
            Corundum = 47
            Diamond = 48
            Dolomite_rock = 49
            Earth_dry = 50
            Fiberboard_light = 51
            Fiber_hardboard = 52
            Firebrick = 53
            Fluorite = 54
            Fluorspar = 55
            Galena = 56
            Garnet = 57
            Glass = 58
            Glass_crystal = 59
            Glass_plate = 60
            Glass_Pyrex = 61
            Glass_window = 62
            Glass_wool = 63
            Gold = 64
            Granite = 65
            Graphite = 66
            Gypsum = 67
            Hairfelt = 68
            Hermatite = 69
            Hornblende = 70
            Hypersthene = 71
            ''' <summary>
            ''' The four ice members share STR_ICE. Adding another ice variant needs its own
            ''' distinct suffix in SubstanceToString, or ParseSubstance will return the earlier
            ''' member with the same text.
            ''' </summary>
            Ice_Minus_112oF = 72
            Ice_Minus_40oF = 73
            Ice_Minus_4oF = 74
            Ice_32oF = 75
            India_rubber_min = 76
            India_rubber_max = 77
            Iridium = 78
            ''' <summary>
            ''' This member's displayed name ends with ", 20°C", added in SubstanceToString.
            ''' </summary>
            Iron_20oC = 79
            Labradorite = 80
            Limestone = 81
            Lead = 82
            Leather_dry = 83
            Lithium = 84
            Magnetite = 85
            Malachite = 86
            Manganese = 87
            ''' <summary>
            ''' The "85pourc" in the name is shown to users as " (85%)" after the localized magnesia
            ''' text.
            ''' </summary>
            Magnesia_85pourc = 88
            Marble = 89
            Mercury = 90
            Mica = 91
            Mineral_wool_blanket = 92
            Oliglocose = 93
            Orthoclase = 94
            Paper = 95
            Paraffin_wax = 96
            Peat = 97
            Plaster_light = 98
            Plaster_sand = 99
            Plastics_foam = 100
            Plastics_solid = 101
            Platinum_0oC = 102
            Porcelain = 103
            Potassium = 104
            Pyrex_glass = 105
            Pyrolusite = 106
            Pyroxylin_plastics = 107
            ''' <summary>
            ''' The quartz members differ only in their appended temperature text, " 55 - 212°F"
            ''' versus " 32°F (0°C)".
            ''' </summary>
            Quartz_mineral_55_to_212oF = 108
            Quartz_mineral_32oF = 109
            Rock_salt = 110
            Rubber = 111
            Salt = 112
            Sand = 113
            Sandstone = 114
            Sawdust = 115
            Serpentine = 116
            Silica_aerogel = 117
            Silk = 118
            Silver_20oC = 119
            Sodium = 120
            Soil_dry = 121
            Soil_wet = 122
            Stone = 123
            Sulphur = 124
            Tar = 125
            Tellurium = 126
            Tile_hollow = 127
            Topaz = 128
            Tungsten = 129
            Vanadium = 130
            Vermiculite = 131
            Vulcanite = 132
            Wood_balsa = 133
            Wood_oak = 134
            Wood_white_pine = 135
            Wool_loose = 136
            Wool_felt = 137
            ''' <summary>
            ''' Other is the fallback member: ParseSubstance returns it for any text it cannot
            ''' match. Its large value keeps it clear of the contiguous 1–137 range.
            ''' </summary>
            Other = 9999999
        End Enum

#End Region 'Enumerations

#Region "Members"

        ''' <summary>
        ''' Holds the selected material and is the only state this class adds to the base. It starts
        ''' at 0 under the parameterless constructor, which matches no named member until Substance
        ''' is set.
        ''' </summary>
        Private menumSubstance As enumSolidSubstance

#End Region 'Members

#Region "Properties"
        ''' <summary>
        ''' The name is rebuilt from the resources on every read rather than cached, so it always
        ''' reflects the current enum value and the current default-language text. An enum value
        ''' outside the listed members yields the empty string.
        ''' </summary>
        Public Overrides ReadOnly Property Name As String
            Get
                Return SubstanceToString(menumSubstance)
            End Get
        End Property

        ''' <summary>
        ''' The setter stores whatever value it receives without checking it. Any integer cast to
        ''' the enum is accepted, and Name then returns the empty string for values
        ''' SubstanceToString does not list.
        ''' </summary>
        Public Property Substance As enumSolidSubstance
            Get
                Return menumSubstance
            End Get
            Set(value As enumSolidSubstance)
                menumSubstance = value
            End Set
        End Property

#End Region 'Properties 

#Region "Constructors"
        ''' <summary>
        ''' Default Emtpy Constructor
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' The base constructor runs first with the specific heat; only then are the material and
        ''' state set on this instance.
        ''' </summary>
        Public Sub New(ByVal Type As enumSolidSubstance, ByVal Cp As SpecificHeat)
            MyBase.New(Cp)
            menumSubstance = Type
            ' menumSubstanceState is inherited. Setting it here makes instances built this way
            ' report Solid, whereas the parameterless constructor leaves it at whatever the base
            ' class initializes.
            menumSubstanceState = enumSubstanceState.Solid
        End Sub

        ''' <summary>
        ''' Copy constructor used by Clone: the base portion is built from the source first, then
        ''' this class's two fields are copied from it.
        ''' </summary>
        Public Sub New(ByVal Substance As SolidSubstance)
            'note: Argument passed to base object's clone are copied by reference 
            'thus, all changes to theses arguments change from both the source and the clone
            MyBase.New(Substance)
            ' The state is read through the source's State property, so the copy keeps whatever
            ' state the source had, not necessarily Solid.
            Me.menumSubstanceState = Substance.State
            ' The enum is a value type, so the copy's material is independent; later changing
            ' Substance on either object does not affect the other.
            Me.menumSubstance = Substance.Substance
        End Sub

#End Region 'Constructors
#Region "Standard Methods"
        ''' <summary>
        ''' Delegates to the copy constructor. The result therefore shares the base-class arguments
        ''' as that constructor's note describes, while the material value is copied outright.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New SolidSubstance(Me)
        End Function

        ''' <summary>
        ''' Checks run cheapest first: type test, then material, then the base comparison. The base
        ''' class is consulted only when both objects are SolidSubstance with the same material.
        ''' </summary>
        Public Overrides Function Equals(
                           ByVal other As Object) As Boolean 'objet a comparer

            ' TypeOf ... Is evaluates to False when other is Nothing, so a null argument returns
            ' False here without reaching the cast below.
            If Not TypeOf other Is SolidSubstance Then
                Return False
            ElseIf Not Me.menumSubstance.Equals(CType(other, SolidSubstance).Substance) Then
                Return False
            End If
            ' With the material matched, the remaining comparison, including the data held by the
            ' base class, is left to the base implementation.
            Return MyBase.Equals(other)
        End Function

        ''' <summary>
        ''' Folds the material into the base hash so the hash depends on the same enum field that
        ''' Equals compares. Two instances with equal base hashes and the same material always hash
        ''' alike.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer
            hash = MyBase.GetHashCode()

            ' XOR combines the two parts. Worked example: a base hash of 12 and Copper (45, since
            ' an Int32-based enum hashes to its value) give 12 Xor 45 = 33.
            hash = hash Xor Me.menumSubstance.GetHashCode()

            Return hash
        End Function

#End Region 'Standard Methods

#Region "Class Methods"
        ''' <summary>
        ''' Maps each listed member to its display text. The text is fetched by resource identifier
        ''' in the default language, and a few members append a fixed, non-localized suffix. Members
        ''' that are not listed, such as 0 or 138, drop out of the Select and reach the empty-string
        ''' return at the end.
        ''' </summary>
        Public Shared Function SubstanceToString(ByVal Value As enumSolidSubstance) As String
            Select Case Value
                Case enumSolidSubstance.Aluminum_0oC
                    ' Worked example: Aluminum_0oC returns the localized aluminum text followed by
                    ' ", 0°C". ParseSubstance must receive that whole string to get Aluminum_0oC
                    ' back.
                    Return ResourcesUtil.GetString(STR_ALUMINUM, LanguageSelection.Default) & ", 0°C"
                Case enumSolidSubstance.Antimony
                    Return ResourcesUtil.GetString(STR_ANTIMONY, LanguageSelection.Default)
                Case enumSolidSubstance.Apatite
                    Return ResourcesUtil.GetString(STR_APATITE, LanguageSelection.Default)
                Case enumSolidSubstance.Asbestos_cement_board
                    Return ResourcesUtil.GetString(STR_ASBESTOS_CEMENT_BOARD, LanguageSelection.Default)
                Case enumSolidSubstance.Asbestos_mill_board
                    Return ResourcesUtil.GetString(STR_ASBESTOS_MILL_BOARD, LanguageSelection.Default)
                Case enumSolidSubstance.Ashes
                    Return ResourcesUtil.GetString(STR_ASHES, LanguageSelection.Default)
                Case enumSolidSubstance.Asphalt
                    Return ResourcesUtil.GetString(STR_ASPHALT, LanguageSelection.Default)
                Case enumSolidSubstance.Augite
                    Return ResourcesUtil.GetString(STR_AUGITE, LanguageSelection.Default)
                Case enumSolidSubstance.Bakelite_wood_filler
                    Return ResourcesUtil.GetString(STR_BAKELITE_WOOD_FILLER, LanguageSelection.Default)
                Case enumSolidSubstance.Bakelite_asbestos_filler
                    Return ResourcesUtil.GetString(STR_BAKELITE_ASBESTOS_FILLER, LanguageSelection.Default)
                Case enumSolidSubstance.Barite
                    Return ResourcesUtil.GetString(STR_BARITE, LanguageSelection.Default)
                Case enumSolidSubstance.Barium
                    Return ResourcesUtil.GetString(STR_BARIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Basalt_rock
                    Return ResourcesUtil.GetString(STR_BASALT_ROCK, LanguageSelection.Default)
                Case enumSolidSubstance.Beeswax
                    Return ResourcesUtil.GetString(STR_BEESWAX, LanguageSelection.Default)
                Case enumSolidSubstance.Beryl
                    Return ResourcesUtil.GetString(STR_BERYL, LanguageSelection.Default)
                Case enumSolidSubstance.Bismuth
                    Return ResourcesUtil.GetString(STR_BISMUTH, LanguageSelection.Default)
                Case enumSolidSubstance.Bone
                    Return ResourcesUtil.GetString(STR_BONE, LanguageSelection.Default)
                Case enumSolidSubstance.Borax
                    Return ResourcesUtil.GetString(STR_BORAX, LanguageSelection.Default)
                Case enumSolidSubstance.Boron
                    Return ResourcesUtil.GetString(STR_BORON, LanguageSelection.Default)
                Case enumSolidSubstance.Brass
                    Return ResourcesUtil.GetString(STR_BRASS, LanguageSelection.Default)
                Case enumSolidSubstance.Brick_common
                    Return ResourcesUtil.GetString(STR_BRICK_COMMON, LanguageSelection.Default)
                Case enumSolidSubstance.Brick_hard
                    Return ResourcesUtil.GetString(STR_BRICK_HARD, LanguageSelection.Default)
                Case enumSolidSubstance.Cadmium
                    Return ResourcesUtil.GetString(STR_CADMIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Calcite_32_to_100F
                    ' The same calcite resource is used here and in the next case. The appended
                    ' range text is what keeps the two results different.
                    Return ResourcesUtil.GetString(STR_CALCITE, LanguageSelection.Default) & " 32 - 100°F"
                Case enumSolidSubstance.Calcite_32_to_212F
                    Return ResourcesUtil.GetString(STR_CALCITE, LanguageSelection.Default) & " 32 - 212°F"
                Case enumSolidSubstance.Calcium
                    Return ResourcesUtil.GetString(STR_CALCIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Carbon_Diamond
                    Return ResourcesUtil.GetString(STR_CARBON_DIAMOND, LanguageSelection.Default)
                Case enumSolidSubstance.Carbon_Graphite
                    Return ResourcesUtil.GetString(STR_CARBON_GRAPHITE, LanguageSelection.Default)
                Case enumSolidSubstance.Carborundum
                    Return ResourcesUtil.GetString(STR_CARBORUNDUM, LanguageSelection.Default)
                Case enumSolidSubstance.Cassiterite
                    Return ResourcesUtil.GetString(STR_CASSITERITE, LanguageSelection.Default)
                Case enumSolidSubstance.Dried_cement
                    Return ResourcesUtil.GetString(STR_DRIED_CEMENT, LanguageSelection.Default)
                Case enumSolidSubstance.Cement_powder
                    Return ResourcesUtil.GetString(STR_CEMENT_POWDER, LanguageSelection.Default)
                Case enumSolidSubstance.Charcoal
                    Return ResourcesUtil.GetString(STR_CHARCOAL, LanguageSelection.Default)
                Case enumSolidSubstance.Chalk
                    Return ResourcesUtil.GetString(STR_CHALK, LanguageSelection.Default)
                Case enumSolidSubstance.Chalcopyrite
                    Return ResourcesUtil.GetString(STR_CHALCOPYRITE, LanguageSelection.Default)
                Case enumSolidSubstance.Charcoal_wood
                    Return ResourcesUtil.GetString(STR_CHARCOAL_WOOD, LanguageSelection.Default)
                Case enumSolidSubstance.Chromium
                    Return ResourcesUtil.GetString(STR_CHROMIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Clay
                    Return ResourcesUtil.GetString(STR_CLAY, LanguageSelection.Default)
                Case enumSolidSubstance.Coal_anthracite
                    Return ResourcesUtil.GetString(STR_COAL_ANTHRACITE, LanguageSelection.Default)
                Case enumSolidSubstance.Coal_bituminous
                    Return ResourcesUtil.GetString(STR_COAL_BITUMINOUS, LanguageSelection.Default)
                Case enumSolidSubstance.Cobalt
                    Return ResourcesUtil.GetString(STR_COBALT, LanguageSelection.Default)
                Case enumSolidSubstance.Coke
                    Return ResourcesUtil.GetString(STR_COKE, LanguageSelection.Default)
                Case enumSolidSubstance.Concrete_stone
                    Return ResourcesUtil.GetString(STR_CONCRETE_STONE, LanguageSelection.Default)
                Case enumSolidSubstance.Concrete_light
                    Return ResourcesUtil.GetString(STR_CONCRETE_LIGHT, LanguageSelection.Default)
                Case enumSolidSubstance.Copper
                    Return ResourcesUtil.GetString(STR_COPPER, LanguageSelection.Default)
                Case enumSolidSubstance.Corkboard
                    Return ResourcesUtil.GetString(STR_CORKBOARD, LanguageSelection.Default)
                Case enumSolidSubstance.Corundum
                    Return ResourcesUtil.GetString(STR_CORUNDUM, LanguageSelection.Default)
                Case enumSolidSubstance.Diamond
                    Return ResourcesUtil.GetString(STR_DIAMOND, LanguageSelection.Default)
                Case enumSolidSubstance.Dolomite_rock
                    Return ResourcesUtil.GetString(STR_DOLOMITE_ROCK, LanguageSelection.Default)
                Case enumSolidSubstance.Earth_dry
                    Return ResourcesUtil.GetString(STR_EARTH_DRY, LanguageSelection.Default)
                Case enumSolidSubstance.Fiberboard_light
                    Return ResourcesUtil.GetString(STR_FIBERBOARD_LIGHT, LanguageSelection.Default)
                Case enumSolidSubstance.Fiber_hardboard
                    Return ResourcesUtil.GetString(STR_FIBER_HARDBOARD, LanguageSelection.Default)
                Case enumSolidSubstance.Firebrick
                    Return ResourcesUtil.GetString(STR_FIREBRICK, LanguageSelection.Default)
                Case enumSolidSubstance.Fluorite
                    Return ResourcesUtil.GetString(STR_FLUORITE, LanguageSelection.Default)
                Case enumSolidSubstance.Fluorspar
                    Return ResourcesUtil.GetString(STR_FLUORSPAR, LanguageSelection.Default)
                Case enumSolidSubstance.Galena
                    Return ResourcesUtil.GetString(STR_GALENA, LanguageSelection.Default)
                Case enumSolidSubstance.Garnet
                    Return ResourcesUtil.GetString(STR_GARNET, LanguageSelection.Default)
                Case enumSolidSubstance.Glass
                    Return ResourcesUtil.GetString(STR_GLASS, LanguageSelection.Default)
                Case enumSolidSubstance.Glass_crystal
                    Return ResourcesUtil.GetString(STR_GLASS_CRYSTAL, LanguageSelection.Default)
                Case enumSolidSubstance.Glass_plate
                    Return ResourcesUtil.GetString(STR_GLASS_PLATE, LanguageSelection.Default)
                Case enumSolidSubstance.Glass_Pyrex
                    Return ResourcesUtil.GetString(STR_GLASS_PYREX, LanguageSelection.Default)
                Case enumSolidSubstance.Glass_window
                    Return ResourcesUtil.GetString(STR_GLASS_WINDOW, LanguageSelection.Default)
                Case enumSolidSubstance.Glass_wool
                    Return ResourcesUtil.GetString(STR_GLASS_WOOL, LanguageSelection.Default)
                Case enumSolidSubstance.Gold
                    Return ResourcesUtil.GetString(STR_GOLD, LanguageSelection.Default)
                Case enumSolidSubstance.Granite
                    Return ResourcesUtil.GetString(STR_GRANITE, LanguageSelection.Default)
                Case enumSolidSubstance.Graphite
                    Return ResourcesUtil.GetString(STR_GRAPHITE, LanguageSelection.Default)
                Case enumSolidSubstance.Gypsum
                    Return ResourcesUtil.GetString(STR_GYPSUM, LanguageSelection.Default)
                Case enumSolidSubstance.Hairfelt
                    Return ResourcesUtil.GetString(STR_HAIRFELT, LanguageSelection.Default)
                Case enumSolidSubstance.Hermatite
                    Return ResourcesUtil.GetString(STR_HERMATITE, LanguageSelection.Default)
                Case enumSolidSubstance.Hornblende
                    Return ResourcesUtil.GetString(STR_HORNBLENDE, LanguageSelection.Default)
                Case enumSolidSubstance.Hypersthene
                    Return ResourcesUtil.GetString(STR_HYPERSTHENE, LanguageSelection.Default)
                Case enumSolidSubstance.Ice_Minus_112oF
                    ' The four ice cases share one resource lookup and are distinguished solely by
                    ' the temperature text concatenated after it.
                    Return ResourcesUtil.GetString(STR_ICE, LanguageSelection.Default) & " -112°F"
                Case enumSolidSubstance.Ice_Minus_40oF
                    Return ResourcesUtil.GetString(STR_ICE, LanguageSelection.Default) & " -40°F"
                Case enumSolidSubstance.Ice_Minus_4oF
                    Return ResourcesUtil.GetString(STR_ICE, LanguageSelection.Default) & " -4°F"
                Case enumSolidSubstance.Ice_32oF
                    Return ResourcesUtil.GetString(STR_ICE, LanguageSelection.Default) & " 32°F (0°C)"
                Case enumSolidSubstance.India_rubber_min
                    Return ResourcesUtil.GetString(STR_INDIA_RUBBER_MIN, LanguageSelection.Default)
                Case enumSolidSubstance.India_rubber_max
                    Return ResourcesUtil.GetString(STR_INDIA_RUBBER_MAX, LanguageSelection.Default)
                Case enumSolidSubstance.Iridium
                    Return ResourcesUtil.GetString(STR_IRIDIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Iron_20oC
                    ' Only the suffix marks this as the 20°C value. The lookup itself is the plain
                    ' iron string.
                    Return ResourcesUtil.GetString(STR_IRON, LanguageSelection.Default) & ", 20°C"
                Case enumSolidSubstance.Labradorite
                    Return ResourcesUtil.GetString(STR_LABRADORITE, LanguageSelection.Default)
                Case enumSolidSubstance.Limestone
                    Return ResourcesUtil.GetString(STR_LIMESTONE, LanguageSelection.Default)
                Case enumSolidSubstance.Lead
                    Return ResourcesUtil.GetString(STR_LEAD, LanguageSelection.Default)
                Case enumSolidSubstance.Leather_dry
                    Return ResourcesUtil.GetString(STR_LEATHER_DRY, LanguageSelection.Default)
                Case enumSolidSubstance.Lithium
                    Return ResourcesUtil.GetString(STR_LITHIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Magnetite
                    Return ResourcesUtil.GetString(STR_MAGNETITE, LanguageSelection.Default)
                Case enumSolidSubstance.Malachite
                    Return ResourcesUtil.GetString(STR_MALACHITE, LanguageSelection.Default)
                Case enumSolidSubstance.Manganese
                    Return ResourcesUtil.GetString(STR_MANGANESE, LanguageSelection.Default)
                Case enumSolidSubstance.Magnesia_85pourc
                    ' The percentage is fixed text added after the localized magnesia name.
                    Return ResourcesUtil.GetString(STR_MAGNESIA, LanguageSelection.Default) & " (85%)"
                Case enumSolidSubstance.Marble
                    Return ResourcesUtil.GetString(STR_MARBLE, LanguageSelection.Default)
                Case enumSolidSubstance.Mercury
                    Return ResourcesUtil.GetString(STR_MERCURY, LanguageSelection.Default)
                Case enumSolidSubstance.Mica
                    Return ResourcesUtil.GetString(STR_MICA, LanguageSelection.Default)
                Case enumSolidSubstance.Mineral_wool_blanket
                    Return ResourcesUtil.GetString(STR_MINERAL_WOOL_BLANCKET, LanguageSelection.Default)
                Case enumSolidSubstance.Oliglocose
                    Return ResourcesUtil.GetString(STR_OLIGLOCOSE, LanguageSelection.Default)
                Case enumSolidSubstance.Orthoclase
                    Return ResourcesUtil.GetString(STR_ORTHOCLASE, LanguageSelection.Default)
                Case enumSolidSubstance.Paper
                    Return ResourcesUtil.GetString(STR_PAPER, LanguageSelection.Default)
                Case enumSolidSubstance.Paraffin_wax
                    Return ResourcesUtil.GetString(STR_PARAFFIN_WAX, LanguageSelection.Default)
                Case enumSolidSubstance.Peat
                    Return ResourcesUtil.GetString(STR_PEAT, LanguageSelection.Default)
                Case enumSolidSubstance.Plaster_light
                    Return ResourcesUtil.GetString(STR_PLASTER_LIGHT, LanguageSelection.Default)
                Case enumSolidSubstance.Plaster_sand
                    Return ResourcesUtil.GetString(STR_PLASTER_SAND, LanguageSelection.Default)
                Case enumSolidSubstance.Plastics_foam
                    Return ResourcesUtil.GetString(STR_PLASTICS_FOAM, LanguageSelection.Default)
                Case enumSolidSubstance.Plastics_solid
                    Return ResourcesUtil.GetString(STR_PLASTICS_SOLID, LanguageSelection.Default)
                Case enumSolidSubstance.Platinum_0oC
                    Return ResourcesUtil.GetString(STR_PLATINUM, LanguageSelection.Default) & ", 0°C"
                Case enumSolidSubstance.Porcelain
                    Return ResourcesUtil.GetString(STR_PORCELAIN, LanguageSelection.Default)
                Case enumSolidSubstance.Potassium
                    Return ResourcesUtil.GetString(STR_POTASSIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Pyrex_glass
                    Return ResourcesUtil.GetString(STR_PYREX_GLASS, LanguageSelection.Default)
                Case enumSolidSubstance.Pyrolusite
                    Return ResourcesUtil.GetString(STR_PYROLUSITE, LanguageSelection.Default)
                Case enumSolidSubstance.Pyroxylin_plastics
                    Return ResourcesUtil.GetString(STR_PYROXYLIN_PLASTICS, LanguageSelection.Default)
                Case enumSolidSubstance.Quartz_mineral_55_to_212oF
                    ' Both quartz cases use STR_QUARTZ_MINERAL; the appended temperature text
                    ' separates them.
                    Return ResourcesUtil.GetString(STR_QUARTZ_MINERAL, LanguageSelection.Default) & " 55 - 212°F"
                Case enumSolidSubstance.Quartz_mineral_32oF
                    Return ResourcesUtil.GetString(STR_QUARTZ_MINERAL, LanguageSelection.Default) & " 32°F (0°C)"
                Case enumSolidSubstance.Rock_salt
                    Return ResourcesUtil.GetString(STR_ROCK_SALT, LanguageSelection.Default)
                Case enumSolidSubstance.Rubber
                    Return ResourcesUtil.GetString(STR_RUBBER, LanguageSelection.Default)
                Case enumSolidSubstance.Salt
                    Return ResourcesUtil.GetString(STR_SALT, LanguageSelection.Default)
                Case enumSolidSubstance.Sand
                    Return ResourcesUtil.GetString(STR_SAND, LanguageSelection.Default)
                Case enumSolidSubstance.Sandstone
                    Return ResourcesUtil.GetString(STR_SANDSTONE, LanguageSelection.Default)
                Case enumSolidSubstance.Sawdust
                    Return ResourcesUtil.GetString(STR_SAWDUST, LanguageSelection.Default)
                Case enumSolidSubstance.Serpentine
                    Return ResourcesUtil.GetString(STR_SERPENTINE, LanguageSelection.Default)
                Case enumSolidSubstance.Silica_aerogel
                    Return ResourcesUtil.GetString(STR_SILICA_AEROGEL, LanguageSelection.Default)
                Case enumSolidSubstance.Silk
                    Return ResourcesUtil.GetString(STR_SILK, LanguageSelection.Default)
                Case enumSolidSubstance.Silver_20oC
                    ' Silver, like iron, gets ", 20°C" appended after the localized name.
                    Return ResourcesUtil.GetString(STR_SILVER, LanguageSelection.Default) & ", 20°C"
                Case enumSolidSubstance.Sodium
                    Return ResourcesUtil.GetString(STR_SODIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Soil_dry
                    Return ResourcesUtil.GetString(STR_SOIL_DRY, LanguageSelection.Default)
                Case enumSolidSubstance.Soil_wet
                    Return ResourcesUtil.GetString(STR_SOIL_WET, LanguageSelection.Default)
                Case enumSolidSubstance.Stone
                    Return ResourcesUtil.GetString(STR_STONE, LanguageSelection.Default)
                Case enumSolidSubstance.Sulphur
                    Return ResourcesUtil.GetString(STR_SULPHUR, LanguageSelection.Default)
                Case enumSolidSubstance.Tar
                    Return ResourcesUtil.GetString(STR_TAR, LanguageSelection.Default)
                Case enumSolidSubstance.Tellurium
                    Return ResourcesUtil.GetString(STR_TELLURIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Tile_hollow
                    Return ResourcesUtil.GetString(STR_TILE_HOLLOW, LanguageSelection.Default)
                Case enumSolidSubstance.Topaz
                    Return ResourcesUtil.GetString(STR_TOPAZ, LanguageSelection.Default)
                Case enumSolidSubstance.Tungsten
                    Return ResourcesUtil.GetString(STR_TUNGSTEN, LanguageSelection.Default)
                Case enumSolidSubstance.Vanadium
                    Return ResourcesUtil.GetString(STR_VANADIUM, LanguageSelection.Default)
                Case enumSolidSubstance.Vermiculite
                    Return ResourcesUtil.GetString(STR_VERMICULITE, LanguageSelection.Default)
                Case enumSolidSubstance.Vulcanite
                    Return ResourcesUtil.GetString(STR_VULCANITE, LanguageSelection.Default)
                Case enumSolidSubstance.Wood_balsa
                    Return ResourcesUtil.GetString(STR_WOOD_BALSA, LanguageSelection.Default)
                Case enumSolidSubstance.Wood_oak
                    Return ResourcesUtil.GetString(STR_WOOD_OAK, LanguageSelection.Default)
                Case enumSolidSubstance.Wood_white_pine
                    Return ResourcesUtil.GetString(STR_WOOD_WHITE_PINE, LanguageSelection.Default)
                Case enumSolidSubstance.Wool_loose
                    Return ResourcesUtil.GetString(STR_WOOL_LOOSE, LanguageSelection.Default)
                Case enumSolidSubstance.Wool_felt
                    Return ResourcesUtil.GetString(STR_WOOL_FELT, LanguageSelection.Default)
                Case enumSolidSubstance.Other
                    ' Other gets a name of its own here, so Name for an Other instance is that
                    ' resource text rather than the empty string.
                    Return ResourcesUtil.GetString(STR_OTHER, LanguageSelection.Default)
            End Select

            ' Reached only for enum values with no case above. The empty string tells the caller
            ' the value is not a listed material.
            Return ""
        End Function

        ''' <summary>
        ''' Inverts SubstanceToString. VB evaluates each Case expression in order, calling
        ''' SubstanceToString and comparing its result with Value until one is equal. A late match
        ''' therefore costs one resource lookup per earlier case, and the first equal case wins.
        ''' Round-tripping a listed member gives it back, provided no two members share the same
        ''' full text.
        ''' </summary>
        Public Shared Function ParseSubstance(ByVal Value As String) As enumSolidSubstance
            Select Case Value
                ' Comparison uses the string = operator under the file's Option Compare setting.
                ' Value must equal the complete display name, suffix included, to match here.
                Case SubstanceToString(enumSolidSubstance.Aluminum_0oC)
                    Return enumSolidSubstance.Aluminum_0oC
                Case SubstanceToString(enumSolidSubstance.Antimony)
                    Return enumSolidSubstance.Antimony
                Case SubstanceToString(enumSolidSubstance.Apatite)
                    Return enumSolidSubstance.Apatite
                Case SubstanceToString(enumSolidSubstance.Asbestos_cement_board)
                    Return enumSolidSubstance.Asbestos_cement_board
                Case SubstanceToString(enumSolidSubstance.Asbestos_mill_board)
                    Return enumSolidSubstance.Asbestos_mill_board
                Case SubstanceToString(enumSolidSubstance.Ashes)
                    Return enumSolidSubstance.Ashes
                Case SubstanceToString(enumSolidSubstance.Asphalt)
                    Return enumSolidSubstance.Asphalt
                Case SubstanceToString(enumSolidSubstance.Augite)
                    Return enumSolidSubstance.Augite
                Case SubstanceToString(enumSolidSubstance.Bakelite_wood_filler)
                    Return enumSolidSubstance.Bakelite_wood_filler
                Case SubstanceToString(enumSolidSubstance.Bakelite_asbestos_filler)
                    Return enumSolidSubstance.Bakelite_asbestos_filler
                Case SubstanceToString(enumSolidSubstance.Barite)
                    Return enumSolidSubstance.Barite
                Case SubstanceToString(enumSolidSubstance.Barium)
                    Return enumSolidSubstance.Barium
                Case SubstanceToString(enumSolidSubstance.Basalt_rock)
                    Return enumSolidSubstance.Basalt_rock
                Case SubstanceToString(enumSolidSubstance.Beeswax)
                    Return enumSolidSubstance.Beeswax
                Case SubstanceToString(enumSolidSubstance.Beryl)
                    Return enumSolidSubstance.Beryl
                Case SubstanceToString(enumSolidSubstance.Bismuth)
                    Return enumSolidSubstance.Bismuth
                Case SubstanceToString(enumSolidSubstance.Bone)
                    Return enumSolidSubstance.Bone
                Case SubstanceToString(enumSolidSubstance.Borax)
                    Return enumSolidSubstance.Borax
                Case SubstanceToString(enumSolidSubstance.Boron)
                    Return enumSolidSubstance.Boron
                Case SubstanceToString(enumSolidSubstance.Brass)
                    Return enumSolidSubstance.Brass
                Case SubstanceToString(enumSolidSubstance.Brick_common)
                    Return enumSolidSubstance.Brick_common
                Case SubstanceToString(enumSolidSubstance.Brick_hard)
                    Return enumSolidSubstance.Brick_hard
                Case SubstanceToString(enumSolidSubstance.Cadmium)
                    Return enumSolidSubstance.Cadmium
                ' Full calcite names differ only by range, so each of these two cases matches just
                ' its own suffixed string.
                Case SubstanceToString(enumSolidSubstance.Calcite_32_to_100F)
                    Return enumSolidSubstance.Calcite_32_to_100F
                Case SubstanceToString(enumSolidSubstance.Calcite_32_to_212F)
                    Return enumSolidSubstance.Calcite_32_to_212F
                Case SubstanceToString(enumSolidSubstance.Calcium)
                    Return enumSolidSubstance.Calcium
                Case SubstanceToString(enumSolidSubstance.Carbon_Diamond)
                    Return enumSolidSubstance.Carbon_Diamond
                Case SubstanceToString(enumSolidSubstance.Carbon_Graphite)
                    Return enumSolidSubstance.Carbon_Graphite
                Case SubstanceToString(enumSolidSubstance.Carborundum)
                    Return enumSolidSubstance.Carborundum
                Case SubstanceToString(enumSolidSubstance.Cassiterite)
                    Return enumSolidSubstance.Cassiterite
                Case SubstanceToString(enumSolidSubstance.Dried_cement)
                    Return enumSolidSubstance.Dried_cement
                Case SubstanceToString(enumSolidSubstance.Cement_powder)
                    Return enumSolidSubstance.Cement_powder
                Case SubstanceToString(enumSolidSubstance.Charcoal)
                    Return enumSolidSubstance.Charcoal
                Case SubstanceToString(enumSolidSubstance.Chalk)
                    Return enumSolidSubstance.Chalk
                Case SubstanceToString(enumSolidSubstance.Chalcopyrite)
                    Return enumSolidSubstance.Chalcopyrite
                Case SubstanceToString(enumSolidSubstance.Charcoal_wood)
                    Return enumSolidSubstance.Charcoal_wood
                Case SubstanceToString(enumSolidSubstance.Chromium)
                    Return enumSolidSubstance.Chromium
                Case SubstanceToString(enumSolidSubstance.Clay)
                    Return enumSolidSubstance.Clay
                Case SubstanceToString(enumSolidSubstance.Coal_anthracite)
                    Return enumSolidSubstance.Coal_anthracite
                Case SubstanceToString(enumSolidSubstance.Coal_bituminous)
                    Return enumSolidSubstance.Coal_bituminous
                Case SubstanceToString(enumSolidSubstance.Cobalt)
                    Return enumSolidSubstance.Cobalt
                Case SubstanceToString(enumSolidSubstance.Coke)
                    Return enumSolidSubstance.Coke
                Case SubstanceToString(enumSolidSubstance.Concrete_stone)
                    Return enumSolidSubstance.Concrete_stone
                Case SubstanceToString(enumSolidSubstance.Concrete_light)
                    Return enumSolidSubstance.Concrete_light
                Case SubstanceToString(enumSolidSubstance.Copper)
                    Return enumSolidSubstance.Copper
                Case SubstanceToString(enumSolidSubstance.Corkboard)
                    Return enumSolidSubstance.Corkboard
                Case SubstanceToString(enumSolidSubstance.Corundum)
                    Return enumSolidSubstance.Corundum
                Case SubstanceToString(enumSolidSubstance.Diamond)
                    Return enumSolidSubstance.Diamond
                Case SubstanceToString(enumSolidSubstance.Dolomite_rock)
                    Return enumSolidSubstance.Dolomite_rock
                Case SubstanceToString(enumSolidSubstance.Earth_dry)
                    Return enumSolidSubstance.Earth_dry
                Case SubstanceToString(enumSolidSubstance.Fiberboard_light)
                    Return enumSolidSubstance.Fiberboard_light
                Case SubstanceToString(enumSolidSubstance.Fiber_hardboard)
                    Return enumSolidSubstance.Fiber_hardboard
                Case SubstanceToString(enumSolidSubstance.Firebrick)
                    Return enumSolidSubstance.Firebrick
                Case SubstanceToString(enumSolidSubstance.Fluorite)
                    Return enumSolidSubstance.Fluorite
                Case SubstanceToString(enumSolidSubstance.Fluorspar)
                    Return enumSolidSubstance.Fluorspar
                Case SubstanceToString(enumSolidSubstance.Galena)
                    Return enumSolidSubstance.Galena
                Case SubstanceToString(enumSolidSubstance.Garnet)
                    Return enumSolidSubstance.Garnet
                Case SubstanceToString(enumSolidSubstance.Glass)
                    Return enumSolidSubstance.Glass
                Case SubstanceToString(enumSolidSubstance.Glass_crystal)
                    Return enumSolidSubstance.Glass_crystal
                Case SubstanceToString(enumSolidSubstance.Glass_plate)
                    Return enumSolidSubstance.Glass_plate
                ' Glass_Pyrex is tested before Pyrex_glass further down. If both resources ever
                ' produced identical text, this earlier case would always win.
                Case SubstanceToString(enumSolidSubstance.Glass_Pyrex)
                    Return enumSolidSubstance.Glass_Pyrex
                Case SubstanceToString(enumSolidSubstance.Glass_window)
                    Return enumSolidSubstance.Glass_window
                Case SubstanceToString(enumSolidSubstance.Glass_wool)
                    Return enumSolidSubstance.Glass_wool
                Case SubstanceToString(enumSolidSubstance.Gold)
                    Return enumSolidSubstance.Gold
                Case SubstanceToString(enumSolidSubstance.Granite)
                    Return enumSolidSubstance.Granite
                ' Graphite is tested after Carbon_Graphite near the top, so text shared by the two
                ' would resolve to Carbon_Graphite.
                Case SubstanceToString(enumSolidSubstance.Graphite)
                    Return enumSolidSubstance.Graphite
                Case SubstanceToString(enumSolidSubstance.Gypsum)
                    Return enumSolidSubstance.Gypsum
                Case SubstanceToString(enumSolidSubstance.Hairfelt)
                    Return enumSolidSubstance.Hairfelt
                Case SubstanceToString(enumSolidSubstance.Hermatite)
                    Return enumSolidSubstance.Hermatite
                Case SubstanceToString(enumSolidSubstance.Hornblende)
                    Return enumSolidSubstance.Hornblende
                Case SubstanceToString(enumSolidSubstance.Hypersthene)
                    Return enumSolidSubstance.Hypersthene
                ' Worked example: the ice name followed by " -40°F" fails the -112°F case and
                ' matches this next one. The bare ice name without a suffix matches none of the
                ' four and ends up as Other.
                Case SubstanceToString(enumSolidSubstance.Ice_Minus_112oF)
                    Return enumSolidSubstance.Ice_Minus_112oF
                Case SubstanceToString(enumSolidSubstance.Ice_Minus_40oF)
                    Return enumSolidSubstance.Ice_Minus_40oF
                Case SubstanceToString(enumSolidSubstance.Ice_Minus_4oF)
                    Return enumSolidSubstance.Ice_Minus_4oF
                Case SubstanceToString(enumSolidSubstance.Ice_32oF)
                    Return enumSolidSubstance.Ice_32oF
                Case SubstanceToString(enumSolidSubstance.India_rubber_min)
                    Return enumSolidSubstance.India_rubber_min
                Case SubstanceToString(enumSolidSubstance.India_rubber_max)
                    Return enumSolidSubstance.India_rubber_max
                Case SubstanceToString(enumSolidSubstance.Iridium)
                    Return enumSolidSubstance.Iridium
                ' Because SubstanceToString appends ", 20°C", only the suffixed text matches here.
                ' The plain iron resource string falls through to the Else fallback.
                Case SubstanceToString(enumSolidSubstance.Iron_20oC)
                    Return enumSolidSubstance.Iron_20oC
                Case SubstanceToString(enumSolidSubstance.Labradorite)
                    Return enumSolidSubstance.Labradorite
                Case SubstanceToString(enumSolidSubstance.Limestone)
                    Return enumSolidSubstance.Limestone
                Case SubstanceToString(enumSolidSubstance.Lead)
                    Return enumSolidSubstance.Lead
                Case SubstanceToString(enumSolidSubstance.Leather_dry)
                    Return enumSolidSubstance.Leather_dry
                Case SubstanceToString(enumSolidSubstance.Lithium)
                    Return enumSolidSubstance.Lithium
                Case SubstanceToString(enumSolidSubstance.Magnetite)
                    Return enumSolidSubstance.Magnetite
                Case SubstanceToString(enumSolidSubstance.Malachite)
                    Return enumSolidSubstance.Malachite
                Case SubstanceToString(enumSolidSubstance.Manganese)
                    Return enumSolidSubstance.Manganese
                ' The text must include " (85%)" to match; without it the input is treated as
                ' unrecognized.
                Case SubstanceToString(enumSolidSubstance.Magnesia_85pourc)
                    Return enumSolidSubstance.Magnesia_85pourc
                Case SubstanceToString(enumSolidSubstance.Marble)
                    Return enumSolidSubstance.Marble
                Case SubstanceToString(enumSolidSubstance.Mercury)
                    Return enumSolidSubstance.Mercury
                Case SubstanceToString(enumSolidSubstance.Mica)
                    Return enumSolidSubstance.Mica
                Case SubstanceToString(enumSolidSubstance.Mineral_wool_blanket)
                    Return enumSolidSubstance.Mineral_wool_blanket
                Case SubstanceToString(enumSolidSubstance.Oliglocose)
                    Return enumSolidSubstance.Oliglocose
                Case SubstanceToString(enumSolidSubstance.Orthoclase)
                    Return enumSolidSubstance.Orthoclase
                Case SubstanceToString(enumSolidSubstance.Paper)
                    Return enumSolidSubstance.Paper
                Case SubstanceToString(enumSolidSubstance.Paraffin_wax)
                    Return enumSolidSubstance.Paraffin_wax
                Case SubstanceToString(enumSolidSubstance.Peat)
                    Return enumSolidSubstance.Peat
                Case SubstanceToString(enumSolidSubstance.Plaster_light)
                    Return enumSolidSubstance.Plaster_light
                Case SubstanceToString(enumSolidSubstance.Plaster_sand)
                    Return enumSolidSubstance.Plaster_sand
                Case SubstanceToString(enumSolidSubstance.Plastics_foam)
                    Return enumSolidSubstance.Plastics_foam
                Case SubstanceToString(enumSolidSubstance.Plastics_solid)
                    Return enumSolidSubstance.Plastics_solid
                Case SubstanceToString(enumSolidSubstance.Platinum_0oC)
                    Return enumSolidSubstance.Platinum_0oC
                Case SubstanceToString(enumSolidSubstance.Porcelain)
                    Return enumSolidSubstance.Porcelain
                Case SubstanceToString(enumSolidSubstance.Potassium)
                    Return enumSolidSubstance.Potassium
                Case SubstanceToString(enumSolidSubstance.Pyrex_glass)
                    Return enumSolidSubstance.Pyrex_glass
                Case SubstanceToString(enumSolidSubstance.Pyrolusite)
                    Return enumSolidSubstance.Pyrolusite
                Case SubstanceToString(enumSolidSubstance.Pyroxylin_plastics)
                    Return enumSolidSubstance.Pyroxylin_plastics
                ' Quartz names are matched only with their exact appended range or temperature
                ' text.
                Case SubstanceToString(enumSolidSubstance.Quartz_mineral_55_to_212oF)
                    Return enumSolidSubstance.Quartz_mineral_55_to_212oF
                Case SubstanceToString(enumSolidSubstance.Quartz_mineral_32oF)
                    Return enumSolidSubstance.Quartz_mineral_32oF
                Case SubstanceToString(enumSolidSubstance.Rock_salt)
                    Return enumSolidSubstance.Rock_salt
                Case SubstanceToString(enumSolidSubstance.Rubber)
                    Return enumSolidSubstance.Rubber
                Case SubstanceToString(enumSolidSubstance.Salt)
                    Return enumSolidSubstance.Salt
                Case SubstanceToString(enumSolidSubstance.Sand)
                    Return enumSolidSubstance.Sand
                Case SubstanceToString(enumSolidSubstance.Sandstone)
                    Return enumSolidSubstance.Sandstone
                Case SubstanceToString(enumSolidSubstance.Sawdust)
                    Return enumSolidSubstance.Sawdust
                Case SubstanceToString(enumSolidSubstance.Serpentine)
                    Return enumSolidSubstance.Serpentine
                Case SubstanceToString(enumSolidSubstance.Silica_aerogel)
                    Return enumSolidSubstance.Silica_aerogel
                Case SubstanceToString(enumSolidSubstance.Silk)
                    Return enumSolidSubstance.Silk
                ' As with iron, the ", 20°C" suffix is part of what must be matched.
                Case SubstanceToString(enumSolidSubstance.Silver_20oC)
                    Return enumSolidSubstance.Silver_20oC
                Case SubstanceToString(enumSolidSubstance.Sodium)
                    Return enumSolidSubstance.Sodium
                Case SubstanceToString(enumSolidSubstance.Soil_dry)
                    Return enumSolidSubstance.Soil_dry
                Case SubstanceToString(enumSolidSubstance.Soil_wet)
                    Return enumSolidSubstance.Soil_wet
                Case SubstanceToString(enumSolidSubstance.Stone)
                    Return enumSolidSubstance.Stone
                Case SubstanceToString(enumSolidSubstance.Sulphur)
                    Return enumSolidSubstance.Sulphur
                Case SubstanceToString(enumSolidSubstance.Tar)
                    Return enumSolidSubstance.Tar
                Case SubstanceToString(enumSolidSubstance.Tellurium)
                    Return enumSolidSubstance.Tellurium
                Case SubstanceToString(enumSolidSubstance.Tile_hollow)
                    Return enumSolidSubstance.Tile_hollow
                Case SubstanceToString(enumSolidSubstance.Topaz)
                    Return enumSolidSubstance.Topaz
                Case SubstanceToString(enumSolidSubstance.Tungsten)
                    Return enumSolidSubstance.Tungsten
                Case SubstanceToString(enumSolidSubstance.Vanadium)
                    Return enumSolidSubstance.Vanadium
                Case SubstanceToString(enumSolidSubstance.Vermiculite)
                    Return enumSolidSubstance.Vermiculite
                Case SubstanceToString(enumSolidSubstance.Vulcanite)
                    Return enumSolidSubstance.Vulcanite
                Case SubstanceToString(enumSolidSubstance.Wood_balsa)
                    Return enumSolidSubstance.Wood_balsa
                Case SubstanceToString(enumSolidSubstance.Wood_oak)
                    Return enumSolidSubstance.Wood_oak
                Case SubstanceToString(enumSolidSubstance.Wood_white_pine)
                    Return enumSolidSubstance.Wood_white_pine
                Case SubstanceToString(enumSolidSubstance.Wool_loose)
                    Return enumSolidSubstance.Wool_loose
                Case SubstanceToString(enumSolidSubstance.Wool_felt)
                    Return enumSolidSubstance.Wool_felt
                ' Explicit match on Other's own name. The result is the same as the Else fallback,
                ' so callers cannot tell "Other" input from unrecognized input.
                Case SubstanceToString(enumSolidSubstance.Other)
                    Return enumSolidSubstance.Other
                ' Any text matching no listed name, including a name from a different language or
                ' missing its suffix, maps to Other instead of raising an error.
                Case Else
                    Return enumSolidSubstance.Other
            End Select
        End Function

#End Region 'Class Methods


    End Class

End Namespace
