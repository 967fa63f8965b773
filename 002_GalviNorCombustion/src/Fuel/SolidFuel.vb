' Models a fuel by its elemental composition and keeps a fixed catalogue of built-in fuels, keyed
' by GUID, in the shared Prototypes dictionary. The shared constructor runs InitializePrototypes
' once. It calls one initializer per entry, and each initializer fills a FuelProperties, may
' convert it with ConvertToWet, derives HHV, LHV and CO2 from it, and stores it in Properties.
' SearchFuel, ContainsKey, GetPrototype and the three list builders all read that same dictionary
' and hand out the shared instances or their names. The instance constructors and Clone decide
' IsDryBase, and the Calculate overrides choose between a stored custom value and a fresh
' calculation from Properties.
Imports GalviNor.Combustion.Language
Imports GalviNor.Units
Imports System.Xml.Serialization

Namespace Fuel
    ''' <summary>
    ''' Solid or liquid fuel defined by its elemental composition, plus a shared catalogue of
    ''' built-in entries. The catalogue lives in Prototypes and is filled once by the shared
    ''' constructor. Catalogue objects are handed out directly by the lookup methods, so they are
    ''' shared by all callers.
    ''' </summary>
    <Serializable>
    Public NotInheritable Class SolidFuel
        Inherits AFuel
        Implements ISolidFuel

#Region " Fields "

        ''' <summary>
        ''' Default prices for the four oil entries only, passed to EnergyCost with
        ''' EnergyUnit.DollarPerLitre. Each low-sulphur grade is 0.02 above its base grade: 0.72
        ''' against 0.7 and 0.62 against 0.6. No other initializer sets Cost.
        ''' </summary>
        Private Const DEFAULT_OIL2_COST As Decimal = 0.7D
        ''' <summary>
        ''' The D suffix makes these Decimal literals, so 0.72 and 0.62 are held exactly rather than
        ''' as binary approximations. The 0.02 step above each base grade therefore reaches
        ''' EnergyCost unchanged.
        ''' </summary>
        Private Const DEFAULT_OIL2_LOWSULPHUR_COST As Decimal = 0.72D
        Private Const DEFAULT_OIL6_COST As Decimal = 0.6D
        Private Const DEFAULT_OIL6_LOWSULPHUR_COST As Decimal = 0.62D

        ''' <summary>
        ''' Indices assigned to NameIndex for the four oil entries, which sit apart from the 12000
        ''' range used by the other entries.
        ''' </summary>
        Private Const STR_CUSTOM_FUEL_TYPE_NO As Integer = 800
        ''' <summary>
        ''' 803 to 806 map one to one onto the four oil initializers, in the order they are added to
        ''' the catalogue: No. 2, No. 2 low sulphur, No. 6, then No. 6 low sulphur.
        ''' </summary>
        Private Const STR_OIL_NO_2 As Integer = 803
        Private Const STR_OIL_NO_2_LOW_SULPHUR As Integer = 804
        Private Const STR_OIL_NO_6 As Integer = 805
        Private Const STR_OIL_NO_6_LOW_SULPHUR As Integer = 806
        Private Const STR_CUSTOM_FUELS As Integer = 807

        ''' <summary>
        ''' These category indices are passed to Language.Language.GetString. The category lists
        ''' compare fuels by the resulting display text, not by these numbers, so they must stay
        ''' valid keys in every language.
        ''' </summary>
        Public Const STR_CATEGORY_PETROLEUM_PRODUCTS As Integer = 6142
        ''' <summary>
        ''' STR_CATEGORY_FOREST_SECTOR is the largest group: 21 of the 62 initializers set it,
        ''' including cellulose and both lignins. Every initializer that calls ConvertToWet is among
        ''' those 21.
        ''' </summary>
        Public Const STR_CATEGORY_FOREST_SECTOR As Integer = 6143
        ''' <summary>
        ''' Ten initializers use this category: barley straw, almond shells, bagasse, walnut shells,
        ''' almond prunings, black walnut prunings, corn cobs, cotton stalk, rice hulls and also
        ''' peat.
        ''' </summary>
        Public Const STR_CATEGORY_AGRIFOOD_SECTOR As Integer = 6144
        ''' <summary>
        ''' Only two initializers assign STR_CATEGORY_OTHER: demolition wood and plywood.
        ''' </summary>
        Public Const STR_CATEGORY_OTHER As Integer = 6145
        ''' <summary>
        ''' Ten entries share this index: Pennsylvania anthracite, Arkansas semianthracite, Illinois
        ''' No. 6, delayed petroleum coke, both tars, charcoal, oak char, coconut shell char and
        ''' eucalyptus char.
        ''' </summary>
        Public Const STR_CATEGORY_CHARCOAL As Integer = 6146
        ''' <summary>
        ''' Only acetone, acetic acid, D-glucose and phenol use this category. Methanol and ethanol
        ''' are filed under STR_CATEGORY_PETROLEUM_PRODUCTS instead, and cellulose under the forest
        ''' sector.
        ''' </summary>
        Public Const STR_CATEGORY_ORGANIC_FUELS As Integer = 6147

        ''' <summary>
        ''' No entry uses this category. Its display text tells GenerateSolidCategoryPrototypeList
        ''' to return every entry, and GenerateSolidCategoryNames lists it first.
        ''' </summary>
        Public Const STR_CATEGORY_ALL As Integer = 6149

        Private Const WATER_PERCENTAGE As Decimal = 50D

        ''' <summary>
        ''' Name indices assigned to NameIndex by the initializers below; each entry uses its own
        ''' index.
        ''' </summary>
        Private Const STR_PENNSYLVANIAANTHRACITE As Integer = 12055
        Private Const STR_ARKANSASSEMIANTHRACITE As Integer = 12056
        Private Const STR_ILLINOISNO6 As Integer = 12057
        Private Const STR_DELAYEDPETROLEUMCOKE As Integer = 12048
        Private Const STR_DEMOLITIONWOOD As Integer = 12049
        Private Const STR_DRYOAKBARK As Integer = 12050
        Private Const STR_WOODWASTE As Integer = 12051
        Private Const STR_BARLEYSTRAW As Integer = 12052
        Private Const STR_ALMONDSHELLS As Integer = 12053
        Private Const STR_BAGASSE As Integer = 12054
        Private Const STR_DISTILLATEOIL As Integer = 12042
        Private Const STR_NO1DISTILLATE_KEROSENE As Integer = 12043
        Private Const STR_NO2DISTILLATE_DIESELORHEATINGOIL As Integer = 12044
        Private Const STR_NO4DISTILLATE_VERYLIGHTRESIDUAL As Integer = 12045
        Private Const STR_NO5LIGHTRESIDUAL As Integer = 12046
        Private Const STR_NO6RESIDUAL_HEAVYFUELOILORBUNKERC As Integer = 12047
        ''' <summary>
        ''' The 58 name indices from 12000 to 12057 are each used exactly once, although they are
        ''' declared out of numeric order. The next unused value in this range is 12058.
        ''' </summary>
        Private Const STR_BEECH As Integer = 12000
        Private Const STR_BLACKLOCUST As Integer = 12001
        Private Const STR_DOUGLASFIR As Integer = 12002
        Private Const STR_MAPLE As Integer = 12003
        Private Const STR_PONDEROSAPINE As Integer = 12004
        Private Const STR_YELLOWPINE As Integer = 12005
        Private Const STR_POPLAR As Integer = 12006
        Private Const STR_REDALDER As Integer = 12007
        Private Const STR_REDWOOD As Integer = 12008
        Private Const STR_WESTERNHEMLOCK As Integer = 12009
        Private Const STR_WHITEFIR As Integer = 12010
        Private Const STR_WHITEOAK As Integer = 12011
        Private Const STR_DOUGLASFIRBARK As Integer = 12012
        Private Const STR_LOBLOLLYPINEBARK As Integer = 12013
        Private Const STR_EUCALYPTUSCAMALDULENSIS As Integer = 12014
        Private Const STR_PLYWOOD As Integer = 12015
        Private Const STR_WALNUTSHELLS As Integer = 12016
        Private Const STR_ALMONDPRUNINGS As Integer = 12017
        Private Const STR_BLACKWALNUTPRUNINGS As Integer = 12018
        Private Const STR_CORNCOBS As Integer = 12019
        Private Const STR_COTTONSTALK As Integer = 12020
        Private Const STR_RICEHULLS As Integer = 12021
        Private Const STR_PINENEEDLES As Integer = 12022
        Private Const STR_OCTANE As Integer = 12023
        Private Const STR_BENZENE As Integer = 12024
        Private Const STR_ENGINEGASOLINE As Integer = 12025
        Private Const STR_METHANOL As Integer = 12026
        Private Const STR_ETHANOL As Integer = 12027
        Private Const STR_COKEOVENTAR As Integer = 12028
        Private Const STR_LOWTEMPTAR As Integer = 12029
        Private Const STR_PEAT As Integer = 12030
        Private Const STR_CHARCOAL As Integer = 12031
        Private Const STR_OAKCHAR As Integer = 12032
        Private Const STR_COCONUTSHELLCHAR As Integer = 12033
        Private Const STR_EUCALYPTUSCHAR As Integer = 12034
        Private Const STR_ACETONE As Integer = 12035
        Private Const STR_ACETICACID As Integer = 12036
        Private Const STR_DGLUCOSE As Integer = 12037
        Private Const STR_PHENOL As Integer = 12038
        Private Const STR_CELLULOSE As Integer = 12039
        Private Const STR_LIGNIN_SOFTWOOD As Integer = 12040
        Private Const STR_LIGNIN_HARDWOOD As Integer = 12041
#End Region

#Region " Properties "

        ''' <summary>
        ''' True when the composition is on a dry basis. How it is set depends on the constructor:
        ''' True by default, copied by the copy constructor, and derived from the prototype's basis
        ''' or water content in the naming constructor.
        ''' </summary>
        Public Property IsDryBase() As Boolean Implements ISolidFuel.IsDryBase

        ''' <summary>
        ''' XmlIgnore keeps the catalogue out of XML output; it is rebuilt by the shared constructor
        ''' instead of being read back. Friend scope limits direct access to this assembly. Outside
        ''' code reaches entries through the lookup methods.
        ''' </summary>
        <XmlIgnore>
        Friend Shared Property Prototypes() As Dictionary(Of Guid, ISolidFuel)

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Runs once, before the first use of SolidFuel, and builds the whole catalogue. If any
        ''' initializer throws, for example on a duplicate ID, the type initializer fails. Every
        ''' later use of SolidFuel in the same AppDomain then throws TypeInitializationException
        ''' instead of just missing one entry.
        ''' </summary>
        Shared Sub New()
            ' Each initializer creates instances with New SolidFuel() while this type initializer
            ' is still running on the same thread. The CLR does not re-enter the shared
            ' constructor for that, so the nested construction is allowed. Prototypes is assigned
            ' only after the whole dictionary has been returned.
            Prototypes = InitializePrototypes()
        End Sub

        ''' <summary>
        ''' Parameterless construction marks the fuel as dry-based. None of the catalogue
        ''' initializers change IsDryBase, so every built-in entry reports True, including those run
        ''' through ConvertToWet.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.IsDryBase = True
        End Sub

        ''' <summary>
        ''' Copy constructor, also used by Clone. When value is Nothing, IsDryBase keeps the Boolean
        ''' default of False, unlike the parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal value As ISolidFuel)
            MyBase.New(value)
            ' In VB, Not binds more loosely than Is, so this reads as Not (value Is Nothing), a
            ' plain non-Nothing test.
            If (Not (value) Is Nothing) Then
                ' This constructor itself copies only IsDryBase. All other state is left to
                ' MyBase.New(value) on the line above.
                Me.IsDryBase = value.IsDryBase
            End If
        End Sub

        ''' <summary>
        ''' Derives a fuel from a prototype under a new name. Rules for IsDryBase: Wet gives False,
        ''' Dry gives True, None falls back to the water content, and a Nothing prototype gives
        ''' False.
        ''' </summary>
        Public Sub New(ByVal prototype As IFuel, ByVal name As String)
            ' The base constructor receives prototype even when it is Nothing. The Nothing test in
            ' this constructor comes only afterwards.
            MyBase.New(prototype, name)
            If (Not (prototype) Is Nothing) Then
                ' There is no Case Else, so a basis value other than the three listed leaves
                ' IsDryBase at whatever it held after MyBase.New.
                Select Case (prototype.Properties.IsDryBased)
                    Case WetDryOrNone.None
                        ' When the prototype records no basis, any Water above 0 sets IsDryBase to
                        ' True. Exactly 0 gives False.
                        Me.IsDryBase = (prototype.Properties.Water > 0.0D)
                        Exit Select
                    Case WetDryOrNone.Wet
                        Me.IsDryBase = False
                        Exit Select
                    Case WetDryOrNone.Dry
                        Me.IsDryBase = True
                        Exit Select
                End Select
            Else
                ' Ends the same way as the copy constructor given Nothing: both leave IsDryBase
                ' False. Only the parameterless constructor yields True.
                Me.IsDryBase = False
            End If
        End Sub

#End Region

#Region " Initialization "

        ''' <summary>
        ''' Builds the catalogue keyed by each entry's ID. Dictionary.Add throws ArgumentException
        ''' on a repeated key, so every GUID in the initializers must be distinct. A collision stops
        ''' the whole build, not just one entry. The order of the Add calls means nothing to
        ''' callers: the name lists are sorted, and lookups go by key or by a full scan.
        ''' </summary>
        Private Shared Function InitializePrototypes() As Dictionary(Of Guid, ISolidFuel)
            ' record stays local until it is returned. If any Add or initializer throws part-way,
            ' Prototypes is never assigned, so no half-filled catalogue is published.
            Dim record As Dictionary(Of Guid, ISolidFuel) = New Dictionary(Of Guid, ISolidFuel)()
            ' tempFuel is only a temporary holder. Each initializer returns a freshly created
            ' SolidFuel, so reassigning tempFuel never alters an entry that is already in record.
            Dim tempFuel As ISolidFuel = InitializeOil2()
            ' The key is read from tempFuel.ID after the initializer returns, so each initializer
            ' must assign ID itself. Two entries that leave the same ID, whatever its value, make
            ' the second Add throw.
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeOil2LowSulphur()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeOil6()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeOil6LowSulphur()
            record.Add(tempFuel.ID, tempFuel)
            ' The remaining 58 initializers, like the four above, each create their own SolidFuel.
            ' Every key therefore maps to a distinct object, and no two entries share an instance.
            tempFuel = InitializePennsylvaniaAnthracite()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeArkansasSemianthracite()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeIllinoisNo6()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeDelayedPetroleumCoke()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeDemolitionWood()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeDryOakBark()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeWoodWaste()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeBarleyStraw()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeAlmondShells()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeBagasse()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeDistillateOil()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeNo1DistillateKerosene()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeNo2DistillateDieselOrHeatingOil()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeNo4DistillateVeryLightResidual()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeNo5LightResidual()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeNo6ResidualHeavyFuelOilOrBunkerC()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeBeech()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeBlackLocust()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeDouglasFir()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeMaple()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializePonderosaPine()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeYellowPine()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializePoplar()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeRedAlder()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeRedwood()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeWesternHemlock()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeWhiteFir()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeWhiteOak()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeDouglasFirBark()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeLoblollyPineBark()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeEucalyptusCamaldulensis()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializePlywood()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeWalnutShells()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeAlmondPrunings()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeBlackWalnutPrunings()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeCornCobs()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeCottonStalk()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeRiceHulls()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializePineNeedles()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeOctane()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeBenzene()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeEngineGasoline()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeMethanol()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeEthanol()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeCokeOvenTar()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeLowTempTar()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializePeat()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeCharcoal()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeOakChar()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeCoconutShellChar()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeEucalyptusChar()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeAcetone()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeAceticAcid()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeDGlucose()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializePhenol()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeCellulose()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeLignin_Softwood()
            record.Add(tempFuel.ID, tempFuel)
            tempFuel = InitializeLignin_Hardwood()
            record.Add(tempFuel.ID, tempFuel)

            ' After a complete run the dictionary holds 62 entries, one for each initializer
            ' called above. An initializer with no matching Add line here is left out of every
            ' lookup and list.
            Return record
        End Function

        ''' <summary>
        ''' Sets the pattern that the other three oil initializers follow step for step: name index,
        ''' ID, category, composition, HHV and LHV, Density, Properties, Cost, CO2, then the two
        ''' marker fields.
        ''' </summary>
        Private Shared Function InitializeOil2() As SolidFuel
            ' Held through ISolidFuel, so every assignment below goes through the interface
            ' members. The cast at the end is what lets the function return SolidFuel.
            Dim result As ISolidFuel = New SolidFuel()
            result.NameIndex = STR_OIL_NO_2
            ' This GUID is the Prototypes key, and ContainsKey and GetPrototype look entries up by
            ' it. If it is changed, any ID recorded elsewhere before the change no longer matches
            ' this entry.
            result.ID = New Guid("4DDD64AF-20BE-4E95-B001-00AC180FE9A1")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            ' Reset supplies the starting value, and all seven fractions are then assigned
            ' explicitly. No stored fraction therefore depends on what Reset leaves in them.
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' The seven fractions are on a scale of 100: 86.5 + 13.3 + 0.2 = 100.0.
            temp.Carbon = 86.5D
            temp.Hydrogen = 13.3D
            temp.Oxygen = 0.0D
            temp.Sulphur = 0.2D
            temp.Nitrogen = 0.0D
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' HHV and LHV are calculated from temp before temp is stored in Properties. Cost below
            ' needs both HHV and Density, so both must already be set when EnergyCost is created.
            result.HHV = temp.CalculateHHV()
            ' LHV is computed from the same temp as HHV, so both describe one composition.
            ' Changing a fraction after these two lines would leave them out of step with the
            ' Properties stored below.
            result.LHV = temp.CalculateLHV()
            ' 738 kg per cubic metre. Both No. 2 grades use this density, so their costs differ
            ' only through the price constant and the HHV each composition yields.
            result.Density = New Density(738, Density.Unit.KiloPerCubicMeter)
            result.Properties = temp
            ' The default price goes to EnergyCost as dollars per litre, together with this
            ' entry's HHV and Density. Moving this line above either assignment would pass values
            ' not yet set for this entry.
            result.Cost = New EnergyCost(DEFAULT_OIL2_COST, result.HHV, EnergyCost.EnergyUnit.DollarPerLitre, result.Density)
            ' Reads result.Properties rather than temp, so it must stay after the Properties
            ' assignment.
            result.CO2 = result.Properties.CalculateCO2Ratio()
            ' Guid.Empty marks a built-in entry that is not derived from another prototype.
            ' ContainsKey and GetPrototype both treat Guid.Empty as "no entry", so this value
            ' never points back into the catalogue.
            result.PrototypeID = Guid.Empty
            ' Every initializer ends with the same two marker assignments. IsCustom False marks
            ' the entry as built-in rather than user-defined.
            result.IsCustom = False

            ' result is declared as ISolidFuel but always holds the SolidFuel created above, so
            ' this DirectCast cannot fail as written. Creating another ISolidFuel type there would
            ' make it throw InvalidCastException during static initialization.
            Return DirectCast(result, SolidFuel)
        End Function

        ''' <summary>
        ''' Mirrors InitializeOil2 line for line. Only the name index, ID, composition and price
        ''' constant differ.
        ''' </summary>
        Private Shared Function InitializeOil2LowSulphur() As SolidFuel
            Dim result As ISolidFuel = New SolidFuel()
            result.NameIndex = STR_OIL_NO_2_LOW_SULPHUR
            result.ID = New Guid("41902273-6A55-4007-B6CE-7FA98E59582B")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Compared with oil No. 2, 0.15 moves from sulphur to carbon: sulphur goes from 0.2 to
            ' 0.05 and carbon from 86.5 to 86.65. The total stays at 100.0.
            temp.Carbon = 86.65D
            temp.Hydrogen = 13.3D
            temp.Oxygen = 0.0D
            temp.Sulphur = 0.05D
            temp.Nitrogen = 0.0D
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' HHV here comes from the lower-sulphur composition. With the same 738 density passed
            ' on to EnergyCost, both the price constant and this HHV set this cost apart from No.
            ' 2's.
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Density = New Density(738, Density.Unit.KiloPerCubicMeter)
            result.Properties = temp
            result.Cost = New EnergyCost(DEFAULT_OIL2_LOWSULPHUR_COST, result.HHV, EnergyCost.EnergyUnit.DollarPerLitre, result.Density)
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return DirectCast(result, SolidFuel)
        End Function

        ''' <summary>
        ''' Same structure and order of steps as InitializeOil2, with a heavier composition and its
        ''' own price constant.
        ''' </summary>
        Private Shared Function InitializeOil6() As SolidFuel
            Dim result As ISolidFuel = New SolidFuel()
            result.NameIndex = STR_OIL_NO_6
            result.ID = New Guid("419B3AF5-ED27-4D60-A966-3F787CA49BB4")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 87.4 + 10.1 + 2.0 + 0.3 + 0.1 = 99.9, a tenth short of 100. This method uses
            ' the fractions as entered, with no rescaling.
            temp.Carbon = 87.4D
            temp.Hydrogen = 10.1D
            temp.Oxygen = 0.0D
            temp.Sulphur = 2.0D
            temp.Nitrogen = 0.3D
            temp.Ash = 0.1D
            temp.Water = 0.0D
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            ' 910 kg per cubic metre, shared with the low-sulphur No. 6 entry, against 738 for
            ' both No. 2 grades.
            result.Density = New Density(910, Density.Unit.KiloPerCubicMeter)
            result.Properties = temp
            ' DEFAULT_OIL6_COST is 0.6 per litre. As in the other three oil entries, this line
            ' must follow the HHV and Density assignments it reads.
            result.Cost = New EnergyCost(DEFAULT_OIL6_COST, result.HHV, EnergyCost.EnergyUnit.DollarPerLitre, result.Density)
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return DirectCast(result, SolidFuel)
        End Function

        ''' <summary>
        ''' Same sequence as InitializeOil6, with the low-sulphur composition and
        ''' DEFAULT_OIL6_LOWSULPHUR_COST.
        ''' </summary>
        Private Shared Function InitializeOil6LowSulphur() As SolidFuel
            Dim result As ISolidFuel = New SolidFuel()
            result.NameIndex = STR_OIL_NO_6_LOW_SULPHUR
            result.ID = New Guid("8E5AAF37-887F-4CF5-938D-BA6ACC4AE6E2")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 87.0 + 10.9 + 1.1 + 0.7 + 0.3 = 100.0. Unlike No. 6, this entry has oxygen and
            ' no ash.
            temp.Carbon = 87.0D
            temp.Hydrogen = 10.9D
            temp.Oxygen = 1.1D
            temp.Sulphur = 0.7D
            temp.Nitrogen = 0.3D
            temp.Ash = 0.0D
            temp.Water = 0.0D
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            ' The density matches InitializeOil6, so EnergyCost here differs from No. 6's only
            ' through the 0.62 price and this composition's HHV.
            result.Density = New Density(910, Density.Unit.KiloPerCubicMeter)
            result.Properties = temp
            result.Cost = New EnergyCost(DEFAULT_OIL6_LOWSULPHUR_COST, result.HHV, EnergyCost.EnergyUnit.DollarPerLitre, result.Density)
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return DirectCast(result, SolidFuel)
        End Function

        ''' <summary>
        ''' From here on the initializers differ from the oil ones in three ways: result is declared
        ''' as SolidFuel, Cost is never set, and Density is assigned before HHV.
        ''' </summary>
        Private Shared Function InitializePennsylvaniaAnthracite() As SolidFuel
            ' Typed as SolidFuel, so the function can return it with no DirectCast, unlike the
            ' four oil initializers.
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_PENNSYLVANIAANTHRACITE
            result.ID = New Guid("6357801F-3C68-45D1-8303-DC634778AEF9")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Water and ash are entered directly as part of the composition, with no ConvertToWet
            ' step. The total is exactly 100.0: 9.7 + 1.8 + 82.6 + 2.399 + 1.801 + 0.9 + 0.8, with
            ' hydrogen and oxygen given to three decimals.
            temp.Ash = 9.7D
            temp.Water = 1.8D
            temp.Carbon = 82.6D
            temp.Hydrogen = 2.399D
            temp.Oxygen = 1.801D
            temp.Nitrogen = 0.9D
            temp.Sulphur = 0.8D
            ' No Cost is built for this entry, so Density and HHV may be set in either order here,
            ' unlike in the oil entries.
            result.Density = New Density(800, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Follows the same steps as InitializePennsylvaniaAnthracite, with its own composition and
        ''' ID.
        ''' </summary>
        Private Shared Function InitializeArkansasSemianthracite() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ARKANSASSEMIANTHRACITE
            result.ID = New Guid("A25A9C63-B165-4ACC-BFBE-4C5EB865BAB4")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 12.8 + 3.3 + 76.0 + 3.331 + 1.569 + 1.5 + 1.5 = 100.0, again with
            ' three-decimal hydrogen and oxygen.
            temp.Ash = 12.8D
            temp.Water = 3.3D
            temp.Carbon = 76.0D
            temp.Hydrogen = 3.331D
            temp.Oxygen = 1.569D
            temp.Nitrogen = 1.5D
            temp.Sulphur = 1.5D
            ' 800 kg per cubic metre, the same value InitializePennsylvaniaAnthracite and
            ' InitializeIllinoisNo6 use.
            result.Density = New Density(800, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Another entry with water entered directly as part of the composition and no conversion
        ''' step.
        ''' </summary>
        Private Shared Function InitializeIllinoisNo6() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ILLINOISNO6
            result.ID = New Guid("14A9B583-42A4-4D4D-ACEE-BD39270E2694")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 16.0 + 12.0 + 55.35 + 4.0 + 7.47 + 1.08 + 4.0 = 99.9. Its 12.0 water is the
            ' highest of any composition that enters water directly rather than through
            ' ConvertToWet.
            temp.Ash = 16.0D
            temp.Water = 12.0D
            temp.Carbon = 55.35D
            temp.Hydrogen = 4.0D
            temp.Oxygen = 7.47D
            temp.Nitrogen = 1.08D
            temp.Sulphur = 4.0D
            result.Density = New Density(800, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Shares STR_CATEGORY_CHARCOAL with the three entries before it, but carries no oxygen at
        ''' all.
        ''' </summary>
        Private Shared Function InitializeDelayedPetroleumCoke() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_DELAYEDPETROLEUMCOKE
            result.ID = New Guid("8C0C5D52-21D8-428A-B384-519B2580D36F")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Water is entered directly with no ConvertToWet. The total is 0.27 + 10.6 + 79.74 +
            ' 3.31 + 1.61 + 4.47 = 100.0, with oxygen at 0.
            temp.Ash = 0.27D
            temp.Water = 10.6D
            temp.Carbon = 79.74D
            temp.Hydrogen = 3.31D
            temp.Oxygen = 0.0D
            temp.Nitrogen = 1.61D
            temp.Sulphur = 4.47D
            ' 600 kg per cubic metre, below the 800 used by the three entries before it in the
            ' same category.
            result.Density = New Density(600, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Built in the same order as the other direct-water entries: composition, Density, HHV,
        ''' LHV, Properties, CO2.
        ''' </summary>
        Private Shared Function InitializeDemolitionWood() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_DEMOLITIONWOOD
            result.ID = New Guid("6D25E009-998B-4609-BFF6-6458140C6274")
            result.CategoryIndex = STR_CATEGORY_OTHER
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Water is entered directly as part of the composition, with no ConvertToWet step. The
            ' total is 11.94 + 9.01 + 42.1 + 4.9 + 31.37 + 0.52 + 0.11 = 99.95.
            temp.Ash = 11.94D
            temp.Water = 9.01D
            temp.Carbon = 42.1D
            temp.Hydrogen = 4.9D
            temp.Oxygen = 31.37D
            temp.Nitrogen = 0.52D
            temp.Sulphur = 0.11D
            ' 450 kg per cubic metre, the same density as the wood waste and redwood entries.
            result.Density = New Density(450, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' The first of the 20 initializers that set Water to 50 and call ConvertToWet. All 20 are
        ''' forest-sector entries.
        ''' </summary>
        Private Shared Function InitializeDryOakBark() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_DRYOAKBARK
            result.ID = New Guid("2C1A68EE-E665-4646-86E9-7488B6916097")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 5.3D
            temp.Water = 0.0D
            temp.Carbon = 49.7D
            temp.Hydrogen = 5.4D
            temp.Oxygen = 39.3D
            temp.Nitrogen = 0.2D
            temp.Sulphur = 0.1D
            ' The Water value of 0 set above is overwritten here, so only 50 reaches ConvertToWet.
            ' The dry fractions before it total 100.0: 5.3 + 49.7 + 5.4 + 39.3 + 0.2 + 0.1.
            temp.Water = 50D
            ' HHV, LHV and CO2 below are all calculated after ConvertToWet, so they use whatever
            ' composition it leaves in temp. Properties also stores that converted composition.
            ' Moving the conversion below the HHV line would change every stored value for this
            ' entry.
            temp.ConvertToWet()
            ' Density comes after the conversion but does not depend on it; 670 is stored exactly
            ' as given.
            result.Density = New Density(670, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' A forest-sector entry that does not use the Water-to-50 conversion used by most of its
        ''' category.
        ''' </summary>
        Private Shared Function InitializeWoodWaste() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_WOODWASTE
            result.ID = New Guid("05DF3EFF-1B55-42FF-9BD8-BF89B441472D")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Water 10.2 is entered directly, with no ConvertToWet, which makes this the only
            ' forest-sector entry of 21 that skips the conversion. Total 6.2 + 10.2 + 44.02 + 5.2
            ' + 33.51 + 0.69 + 0.07 = 99.89.
            temp.Ash = 6.2D
            temp.Water = 10.2D
            temp.Carbon = 44.02D
            temp.Hydrogen = 5.2D
            temp.Oxygen = 33.51D
            temp.Nitrogen = 0.69D
            temp.Sulphur = 0.07D
            result.Density = New Density(450, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Agrifood entry with water already part of the entered composition.
        ''' </summary>
        Private Shared Function InitializeBarleyStraw() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_BARLEYSTRAW
            result.ID = New Guid("F3991E10-1A8C-4929-9EDA-EE21B8668D71")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Water 11.5 is part of the entered composition, not a conversion input. Total 5.2 +
            ' 11.5 + 40.93 + 5.0 + 36.53 + 0.53 + 0.07 = 99.76, so CalculateHHV and CalculateLHV
            ' see fractions a little under 100.
            temp.Ash = 5.2D
            temp.Water = 11.5D
            temp.Carbon = 40.93D
            temp.Hydrogen = 5.0D
            temp.Oxygen = 36.53D
            temp.Nitrogen = 0.53D
            temp.Sulphur = 0.07D
            ' 780 kg per cubic metre, the highest density among the ten agrifood entries.
            result.Density = New Density(780, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Another agrifood entry with directly entered water and no conversion.
        ''' </summary>
        Private Shared Function InitializeAlmondShells() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ALMONDSHELLS
            result.ID = New Guid("59D67F7D-040E-485C-80EE-01954B982F81")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 3.06 + 6.93 + 45.88 + 5.55 + 37.83 + 0.71 + 0.04 = 100.0, with the water
            ' counted as entered.
            temp.Ash = 3.06D
            temp.Water = 6.93D
            temp.Carbon = 45.88D
            temp.Hydrogen = 5.55D
            temp.Oxygen = 37.83D
            temp.Nitrogen = 0.71D
            temp.Sulphur = 0.04D
            result.Density = New Density(620, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Directly entered water again; no ConvertToWet is called for any agrifood entry.
        ''' </summary>
        Private Shared Function InitializeBagasse() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_BAGASSE
            result.ID = New Guid("8523E1D6-6155-4E13-9259-AFE5C7B8A5D1")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 2.19 + 10.39 + 43.59 + 5.26 + 38.39 + 0.14 + 0.04 = 100.0.
            temp.Ash = 2.19D
            temp.Water = 10.39D
            temp.Carbon = 43.59D
            temp.Hydrogen = 5.26D
            temp.Oxygen = 38.39D
            temp.Nitrogen = 0.14D
            temp.Sulphur = 0.04D
            ' 200 kg per cubic metre, the lowest density among the agrifood entries.
            result.Density = New Density(200, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' A petroleum-category entry built like the solid entries, with no Cost, even though the
        ''' four oil initializers in the same category do build one.
        ''' </summary>
        Private Shared Function InitializeDistillateOil() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_DISTILLATEOIL
            result.ID = New Guid("A1BBE878-824B-4A53-8411-0C0B9A8D76A1")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Only carbon and hydrogen are nonzero: 85.63 + 14.37 = 100.0.
            temp.Ash = 0.0D
            temp.Water = 0.0D
            temp.Carbon = 85.63D
            temp.Hydrogen = 14.37D
            temp.Oxygen = 0.0D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 865.4 kg per cubic metre, identical to the No. 2 distillate entry.
            result.Density = New Density(865.4D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' First of the five numbered distillate and residual entries, none of which sets Cost.
        ''' </summary>
        Private Shared Function InitializeNo1DistillateKerosene() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_NO1DISTILLATE_KEROSENE
            result.ID = New Guid("25F76F5E-F9DC-4515-82BC-A86BC5ABEAE8")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 86.5 + 13.2 + 0.1 + 0.1 + 0.1 = 100.0.
            temp.Ash = 0.0D
            temp.Water = 0.0D
            temp.Carbon = 86.5D
            temp.Hydrogen = 13.2D
            temp.Oxygen = 0.1D
            temp.Nitrogen = 0.1D
            temp.Sulphur = 0.1D
            ' 825.1, the lightest of the five numbered entries. Their densities rise 825.1, 865.4,
            ' 927.9, 952.9, 986.1 from No. 1 to No. 6.
            result.Density = New Density(825.1D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' A separate entry from the oil No. 2 at the top, with its own ID, name index, composition
        ''' and density, and no Cost.
        ''' </summary>
        Private Shared Function InitializeNo2DistillateDieselOrHeatingOil() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_NO2DISTILLATE_DIESELORHEATINGOIL
            result.ID = New Guid("136A3998-A6ED-4B91-9D22-6C4CF08AA568")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 86.6 + 12.7 + 0.1 + 0.1 + 0.5 = 100.0, against 86.5 carbon and 13.3 hydrogen
            ' in the oil No. 2 entry.
            temp.Ash = 0.0D
            temp.Water = 0.0D
            temp.Carbon = 86.6D
            temp.Hydrogen = 12.7D
            temp.Oxygen = 0.1D
            temp.Nitrogen = 0.1D
            temp.Sulphur = 0.5D
            result.Density = New Density(865.4D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Next step in the numbered series, with ash appearing for the first time.
        ''' </summary>
        Private Shared Function InitializeNo4DistillateVeryLightResidual() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_NO4DISTILLATE_VERYLIGHTRESIDUAL
            result.ID = New Guid("048DABC6-7818-4567-B9F9-4960CF07B35C")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 0.05 + 86.4 + 11.9 + 0.46 + 0.24 + 0.95 = 100.0.
            temp.Ash = 0.05D
            temp.Water = 0.0D
            temp.Carbon = 86.4D
            temp.Hydrogen = 11.9D
            temp.Oxygen = 0.46D
            temp.Nitrogen = 0.24D
            temp.Sulphur = 0.95D
            result.Density = New Density(927.9D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' The numbered series continues with lower hydrogen and more sulphur.
        ''' </summary>
        Private Shared Function InitializeNo5LightResidual() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_NO5LIGHTRESIDUAL
            result.ID = New Guid("4FEC8D04-4F6C-481C-BA31-99C1502C689E")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 0.08 + 85.5 + 11.7 + 0.54 + 0.28 + 1.9 = 100.0. Hydrogen runs 11.9, 11.7, 10.5
            ' and sulphur 0.95, 1.9, 2.7 across No. 4, No. 5 and No. 6.
            temp.Ash = 0.08D
            temp.Water = 0.0D
            temp.Carbon = 85.5D
            temp.Hydrogen = 11.7D
            temp.Oxygen = 0.54D
            temp.Nitrogen = 0.28D
            temp.Sulphur = 1.9D
            result.Density = New Density(952.9D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Distinct from the oil No. 6 entry at the top: different ID, composition and density, and
        ''' no Cost.
        ''' </summary>
        Private Shared Function InitializeNo6ResidualHeavyFuelOilOrBunkerC() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_NO6RESIDUAL_HEAVYFUELOILORBUNKERC
            result.ID = New Guid("F75E6948-7DED-4AC4-930F-29C62BF957A9")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 0.1 + 85.7 + 10.5 + 0.66 + 0.34 + 2.7 = 100.0, against 87.4 carbon and 10.1
            ' hydrogen in the oil No. 6 entry.
            temp.Ash = 0.1D
            temp.Water = 0.0D
            temp.Carbon = 85.7D
            temp.Hydrogen = 10.5D
            temp.Oxygen = 0.66D
            temp.Nitrogen = 0.34D
            temp.Sulphur = 2.7D
            ' 986.1 kg per cubic metre, against 910 for the oil No. 6 entry.
            result.Density = New Density(986.1D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' First of the tree-species entries that go through the Water-to-50 conversion.
        ''' </summary>
        Private Shared Function InitializeBeech() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_BEECH
            result.ID = New Guid("D7BCB588-661D-430B-9391-9140FFCAAA13")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.65D
            temp.Water = 0.0D
            temp.Carbon = 51.64D
            temp.Hydrogen = 6.26D
            temp.Oxygen = 41.45D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' As with dry oak bark, the earlier Water of 0 is overwritten and 50 reaches
            ' ConvertToWet. The dry fractions total 0.65 + 51.64 + 6.26 + 41.45 = 100.0.
            temp.Water = 50D
            ' Must come before the HHV and LHV lines, which read the converted composition.
            temp.ConvertToWet()
            ' 721 kg per cubic metre. Poplar reuses this dry composition but not this density.
            result.Density = New Density(721, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeBlackLocust() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_BLACKLOCUST
            result.ID = New Guid("3D7C16FB-1AA0-43E2-A43D-B08712F139AE")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry fractions total 0.8 + 50.73 + 5.71 + 41.93 + 0.57 + 0.01 = 99.75 before Water is
            ' raised to 50.
            temp.Ash = 0.8D
            temp.Water = 0.0D
            temp.Carbon = 50.73D
            temp.Hydrogen = 5.71D
            temp.Oxygen = 41.93D
            temp.Nitrogen = 0.57D
            temp.Sulphur = 0.01D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(650, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeDouglasFir() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_DOUGLASFIR
            result.ID = New Guid("92E4F6B7-AC5F-4DF6-B326-A8B1EA21E1DD")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.8 + 52.3 + 6.3 + 40.5 + 0.1 = 100.0.
            temp.Ash = 0.8D
            temp.Water = 0.0D
            temp.Carbon = 52.3D
            temp.Hydrogen = 6.3D
            temp.Oxygen = 40.5D
            temp.Nitrogen = 0.1D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            ' 530 kg per cubic metre, the same density as the Douglas fir bark entry.
            result.Density = New Density(530, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeMaple() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_MAPLE
            result.ID = New Guid("4B63F9B1-CCAD-482B-9A9F-254ECAACE721")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 1.35 + 50.64 + 6.02 + 41.74 + 0.25 = 100.0.
            temp.Ash = 1.35D
            temp.Water = 0.0D
            temp.Carbon = 50.64D
            temp.Hydrogen = 6.02D
            temp.Oxygen = 41.74D
            temp.Nitrogen = 0.25D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(755, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializePonderosaPine() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_PONDEROSAPINE
            result.ID = New Guid("52088C9D-9AC6-4327-8946-54B84E3C3707")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.29 + 49.25 + 5.99 + 44.36 + 0.06 + 0.03 = 99.98.
            temp.Ash = 0.29D
            temp.Water = 0.0D
            temp.Carbon = 49.25D
            temp.Hydrogen = 5.99D
            temp.Oxygen = 44.36D
            temp.Nitrogen = 0.06D
            temp.Sulphur = 0.03D
            temp.Water = 50D
            temp.ConvertToWet()
            ' 370 kg per cubic metre.
            result.Density = New Density(370, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeYellowPine() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_YELLOWPINE
            result.ID = New Guid("597EEF68-17AB-416F-ADAB-01AE5FF0F156")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.31 + 52.6 + 7.0 + 40.1 = 100.01, a hundredth over 100. Its 7.0 hydrogen
            ' is the highest of any forest-sector entry.
            temp.Ash = 0.31D
            temp.Water = 0.0D
            temp.Carbon = 52.6D
            temp.Hydrogen = 7.0D
            temp.Oxygen = 40.1D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            ' 420 kg per cubic metre, shared with the poplar and western hemlock entries.
            result.Density = New Density(420, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Because it reuses beech's composition under its own ID and name index, HHV, LHV and CO2
        ''' match beech's. Lookups tell the two apart only by ID and name.
        ''' </summary>
        Private Shared Function InitializePoplar() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_POPLAR
            result.ID = New Guid("E6083077-2026-4369-8BE1-36A94B9BD0E9")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.65D
            temp.Water = 0.0D
            ' Same dry composition as beech, fraction for fraction. Only Density differs: 420 here
            ' against 721 for beech.
            temp.Carbon = 51.64D
            temp.Hydrogen = 6.26D
            temp.Oxygen = 41.45D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(420, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeRedAlder() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_REDALDER
            result.ID = New Guid("A6BC2F59-769F-4493-97D0-C75CEB4C624E")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.4 + 49.55 + 6.06 + 43.78 + 0.13 + 0.07 = 99.99.
            temp.Ash = 0.4D
            temp.Water = 0.0D
            temp.Carbon = 49.55D
            temp.Hydrogen = 6.06D
            temp.Oxygen = 43.78D
            temp.Nitrogen = 0.13D
            temp.Sulphur = 0.07D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(550, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeRedwood() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_REDWOOD
            result.ID = New Guid("E4EDE3BB-4D26-4644-BEC6-1F8A7C110D54")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.4 + 53.5 + 5.9 + 40.3 + 0.1 = 100.2, the largest overshoot among the
            ' entries that call ConvertToWet.
            temp.Ash = 0.4D
            temp.Water = 0.0D
            temp.Carbon = 53.5D
            temp.Hydrogen = 5.9D
            temp.Oxygen = 40.3D
            temp.Nitrogen = 0.1D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(450, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeWesternHemlock() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_WESTERNHEMLOCK
            result.ID = New Guid("EB7A8063-3804-49AA-9AC8-8E92FFC70003")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 2.2 + 50.4 + 5.8 + 41.1 + 0.1 + 0.1 = 99.7. Its 2.2 ash is second only to
            ' dry oak bark's 5.3 among the converted entries.
            temp.Ash = 2.2D
            temp.Water = 0.0D
            temp.Carbon = 50.4D
            temp.Hydrogen = 5.8D
            temp.Oxygen = 41.1D
            temp.Nitrogen = 0.1D
            temp.Sulphur = 0.1D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(420, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeWhiteFir() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_WHITEFIR
            result.ID = New Guid("7DBE7819-A249-4181-9EA0-2E438D27CE24")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.25 + 49.0 + 5.98 + 44.75 + 0.05 + 0.01 = 100.04.
            temp.Ash = 0.25D
            temp.Water = 0.0D
            temp.Carbon = 49.0D
            temp.Hydrogen = 5.98D
            temp.Oxygen = 44.75D
            temp.Nitrogen = 0.05D
            temp.Sulphur = 0.01D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(435, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeWhiteOak() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_WHITEOAK
            result.ID = New Guid("68607A0E-250A-49A7-885D-657909F02F79")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 1.52 + 49.48 + 5.38 + 43.13 + 0.35 + 0.01 = 99.87.
            temp.Ash = 1.52D
            temp.Water = 0.0D
            temp.Carbon = 49.48D
            temp.Hydrogen = 5.38D
            temp.Oxygen = 43.13D
            temp.Nitrogen = 0.35D
            temp.Sulphur = 0.01D
            temp.Water = 50D
            temp.ConvertToWet()
            ' 769 kg per cubic metre.
            result.Density = New Density(769, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Bark entry, converted exactly like the tree-species entries above.
        ''' </summary>
        Private Shared Function InitializeDouglasFirBark() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_DOUGLASFIRBARK
            result.ID = New Guid("4A41F10C-93EA-4987-BEF3-4FE51F129FDA")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 1.2 + 56.2 + 5.9 + 36.7 = 100.0, with no nitrogen or sulphur.
            temp.Ash = 1.2D
            temp.Water = 0.0D
            temp.Carbon = 56.2D
            temp.Hydrogen = 5.9D
            temp.Oxygen = 36.7D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(530, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Bark entry, converted exactly like the tree-species entries above.
        ''' </summary>
        Private Shared Function InitializeLoblollyPineBark() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_LOBLOLLYPINEBARK
            result.ID = New Guid("9086837F-1428-4B4F-B607-F52FFCBCE011")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.4 + 56.3 + 5.6 + 37.7 = 100.0.
            temp.Ash = 0.4D
            temp.Water = 0.0D
            temp.Carbon = 56.3D
            temp.Hydrogen = 5.6D
            temp.Oxygen = 37.7D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            ' 340 kg per cubic metre.
            result.Density = New Density(340, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Same conversion pattern as beech.
        ''' </summary>
        Private Shared Function InitializeEucalyptusCamaldulensis() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_EUCALYPTUSCAMALDULENSIS
            result.ID = New Guid("6C16F089-C768-494F-B8EC-A6440C785399")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 0.76 + 49.0 + 5.87 + 43.97 + 0.3 + 0.01 = 99.91.
            temp.Ash = 0.76D
            temp.Water = 0.0D
            temp.Carbon = 49.0D
            temp.Hydrogen = 5.87D
            temp.Oxygen = 43.97D
            temp.Nitrogen = 0.3D
            temp.Sulphur = 0.01D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(500, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        Private Shared Function InitializePlywood() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_PLYWOOD
            result.ID = New Guid("7A1FBE07-F1AB-4573-B114-4CFDADE3B6DA")
            result.CategoryIndex = STR_CATEGORY_OTHER
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Plywood keeps its dry composition without conversion. It totals 100.0: 2.09 + 48.13
            ' + 5.87 + 42.46 + 1.45.
            temp.Ash = 2.09D
            temp.Water = 0.0D
            temp.Carbon = 48.13D
            temp.Hydrogen = 5.87D
            temp.Oxygen = 42.46D
            temp.Nitrogen = 1.45D
            temp.Sulphur = 0.0D
            ' 545 kg per cubic metre.
            result.Density = New Density(545, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Agrifood entry entered dry, with no conversion step.
        ''' </summary>
        Private Shared Function InitializeWalnutShells() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_WALNUTSHELLS
            result.ID = New Guid("DE4C0B15-0A8C-4268-810C-ED5C36AADF6B")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Water stays 0 and no ConvertToWet is called; no agrifood entry calls it. Total 0.56
            ' + 49.98 + 5.71 + 43.35 + 0.21 + 0.01 = 99.82.
            temp.Ash = 0.56D
            temp.Water = 0.0D
            temp.Carbon = 49.98D
            temp.Hydrogen = 5.71D
            temp.Oxygen = 43.35D
            temp.Nitrogen = 0.21D
            temp.Sulphur = 0.01D
            result.Density = New Density(337, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Agrifood entry entered dry.
        ''' </summary>
        Private Shared Function InitializeAlmondPrunings() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ALMONDPRUNINGS
            result.ID = New Guid("0C008CF1-31D4-4AC6-8E42-5F20139CA48A")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 1.63 + 51.3 + 5.29 + 40.9 + 0.66 + 0.01 = 99.79, stored without conversion.
            temp.Ash = 1.63D
            temp.Water = 0.0D
            temp.Carbon = 51.3D
            temp.Hydrogen = 5.29D
            temp.Oxygen = 40.9D
            temp.Nitrogen = 0.66D
            temp.Sulphur = 0.01D
            result.Density = New Density(340, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Agrifood entry entered dry.
        ''' </summary>
        Private Shared Function InitializeBlackWalnutPrunings() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_BLACKWALNUTPRUNINGS
            result.ID = New Guid("37E06236-56E7-4AF8-9D9F-91503F27A32D")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 0.78 + 49.8 + 5.82 + 43.25 + 0.22 + 0.01 = 99.88.
            temp.Ash = 0.78D
            temp.Water = 0.0D
            temp.Carbon = 49.8D
            temp.Hydrogen = 5.82D
            temp.Oxygen = 43.25D
            temp.Nitrogen = 0.22D
            temp.Sulphur = 0.01D
            result.Density = New Density(395, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Agrifood entry entered dry.
        ''' </summary>
        Private Shared Function InitializeCornCobs() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_CORNCOBS
            result.ID = New Guid("B0FD2B8E-AF99-4059-90F7-8F11C8E3ED8F")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 1.36 + 46.58 + 5.87 + 45.46 + 0.47 + 0.01 = 99.75. Its 45.46 oxygen is the
            ' highest among the agrifood entries.
            temp.Ash = 1.36D
            temp.Water = 0.0D
            temp.Carbon = 46.58D
            temp.Hydrogen = 5.87D
            temp.Oxygen = 45.46D
            temp.Nitrogen = 0.47D
            temp.Sulphur = 0.01D
            result.Density = New Density(304, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Agrifood entry entered dry.
        ''' </summary>
        Private Shared Function InitializeCottonStalk() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_COTTONSTALK
            result.ID = New Guid("63BF2FFF-4ED1-4AC3-B8AA-75381EBDD939")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 6.68 + 43.64 + 5.81 + 43.87 = 100.0, with nitrogen and sulphur both 0.
            temp.Ash = 6.68D
            temp.Water = 0.0D
            temp.Carbon = 43.64D
            temp.Hydrogen = 5.81D
            temp.Oxygen = 43.87D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 259 kg per cubic metre.
            result.Density = New Density(259, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Agrifood entry entered dry.
        ''' </summary>
        Private Shared Function InitializeRiceHulls() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_RICEHULLS
            result.ID = New Guid("0D514EB1-03F7-41BC-BDD0-BCF2E8B24420")
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' The high ash share, 20.6, is part of the dry composition. The total is 20.6 + 38.3 +
            ' 4.36 + 35.45 + 0.83 + 0.06 = 99.6.
            temp.Ash = 20.6D
            temp.Water = 0.0D
            temp.Carbon = 38.3D
            temp.Hydrogen = 4.36D
            temp.Oxygen = 35.45D
            temp.Nitrogen = 0.83D
            temp.Sulphur = 0.06D
            ' 679 kg per cubic metre.
            result.Density = New Density(679, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Forest-sector entry converted like the tree species.
        ''' </summary>
        Private Shared Function InitializePineNeedles() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_PINENEEDLES
            result.ID = New Guid("7938BC46-33A0-4B43-80BB-68B57B04F2A8")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 1.5 + 48.21 + 6.57 + 43.72 = 100.0.
            temp.Ash = 1.5D
            temp.Water = 0.0D
            temp.Carbon = 48.21D
            temp.Hydrogen = 6.57D
            temp.Oxygen = 43.72D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' Water goes to 50 before conversion, like the other forest entries, while ash stays
            ' at its dry value of 1.5 until ConvertToWet runs.
            temp.Water = 50D
            temp.ConvertToWet()
            ' 20 kg per cubic metre, the lowest density in the catalogue.
            result.Density = New Density(20, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Pure compound entry with no ash, water, oxygen, nitrogen or sulphur.
        ''' </summary>
        Private Shared Function InitializeOctane() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_OCTANE
            result.ID = New Guid("43F5597D-C424-4CEE-B194-644330440DB4")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' The fractions match C8H18 with a molar mass of about 114: carbon 96/114 gives about
            ' 84.1 and hydrogen makes up the rest of 100.
            temp.Carbon = 84.1D
            temp.Hydrogen = 15.9D
            temp.Oxygen = 0.0D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 702.5 kg per cubic metre, the lowest density among the 15 petroleum-category
            ' entries.
            result.Density = New Density(702.5D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Pure compound entry built like octane.
        ''' </summary>
        Private Shared Function InitializeBenzene() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_BENZENE
            result.ID = New Guid("411FCE6C-B31F-4545-91A6-8BF6595E7A4F")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' The fractions match C6H6 with a molar mass of about 78: carbon 72/78 gives about
            ' 92.25 and hydrogen 7.75.
            temp.Carbon = 92.25D
            temp.Hydrogen = 7.75D
            temp.Oxygen = 0.0D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 892 kg per cubic metre.
            result.Density = New Density(892, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Petroleum-category entry without Cost.
        ''' </summary>
        Private Shared Function InitializeEngineGasoline() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ENGINEGASOLINE
            result.ID = New Guid("3025DD0B-6940-43DC-BDA4-448E1F314385")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 85.5 + 14.4 + 0.1 = 100.0. The only fraction besides carbon and hydrogen is
            ' 0.1 sulphur.
            temp.Ash = 0.0D
            temp.Water = 0.0D
            temp.Carbon = 85.5D
            temp.Hydrogen = 14.4D
            temp.Oxygen = 0.0D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.1D
            result.Density = New Density(730, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Alcohol entry filed with the petroleum products.
        ''' </summary>
        Private Shared Function InitializeMethanol() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_METHANOL
            result.ID = New Guid("C4FC2313-03C7-4C9B-B3D0-444FE2FCC9E4")
            ' Filed under petroleum products, while acetone and acetic acid, which also contain
            ' oxygen, use STR_CATEGORY_ORGANIC_FUELS.
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' The fractions match CH3OH with a molar mass of 32: 12/32 = 37.5 carbon, 4/32 = 12.5
            ' hydrogen and 16/32 = 50.0 oxygen.
            temp.Carbon = 37.5D
            temp.Hydrogen = 12.5D
            temp.Oxygen = 50.0D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 904 kg per cubic metre.
            result.Density = New Density(904, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Alcohol entry filed with the petroleum products, like methanol.
        ''' </summary>
        Private Shared Function InitializeEthanol() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ETHANOL
            result.ID = New Guid("E6B2EF0D-1F46-415C-B9FE-05D1F593426A")
            result.CategoryIndex = STR_CATEGORY_PETROLEUM_PRODUCTS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' The fractions match C2H5OH with a molar mass of about 46: 24/46 = 52.2 carbon, 6/46
            ' = 13.0 hydrogen and 16/46 = 34.8 oxygen.
            temp.Carbon = 52.2D
            temp.Hydrogen = 13.0D
            temp.Oxygen = 34.8D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 789.3 kg per cubic metre, within 0.6 of acetone's 789.9.
            result.Density = New Density(789.3D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Tar entry in STR_CATEGORY_CHARCOAL.
        ''' </summary>
        Private Shared Function InitializeCokeOvenTar() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_COKEOVENTAR
            result.ID = New Guid("D5C71E8D-0A78-4652-994D-7E665CC0C0F0")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 0.25 + 91.75 + 5.5 + 0.8 + 0.9 + 0.8 = 100.0.
            temp.Ash = 0.25D
            temp.Water = 0.0D
            temp.Carbon = 91.75D
            temp.Hydrogen = 5.5D
            temp.Oxygen = 0.8D
            temp.Nitrogen = 0.9D
            temp.Sulphur = 0.8D
            result.Density = New Density(845, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Second tar entry, also in STR_CATEGORY_CHARCOAL, with no ash.
        ''' </summary>
        Private Shared Function InitializeLowTempTar() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_LOWTEMPTAR
            result.ID = New Guid("7600B096-25B2-4F82-AFF4-62A854DE91AC")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 83.0 + 8.2 + 7.4 + 0.6 + 0.8 = 100.0.
            temp.Ash = 0.0D
            temp.Water = 0.0D
            temp.Carbon = 83.0D
            temp.Hydrogen = 8.2D
            temp.Oxygen = 7.4D
            temp.Nitrogen = 0.6D
            temp.Sulphur = 0.8D
            result.Density = New Density(860, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        Private Shared Function InitializePeat() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_PEAT
            result.ID = New Guid("C0D7CD76-64B0-4AE2-862B-9255A705AA72")
            ' Filed under the agrifood sector, not the forest sector or STR_CATEGORY_CHARCOAL.
            result.CategoryIndex = STR_CATEGORY_AGRIFOOD_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Peat is entered on a dry composition with no ConvertToWet, unlike the forest
            ' entries. Its fractions total 100.0: 3.0 + 54.81 + 5.38 + 35.81 + 0.89 + 0.11.
            temp.Ash = 3.0D
            temp.Water = 0.0D
            temp.Carbon = 54.81D
            temp.Hydrogen = 5.38D
            temp.Oxygen = 35.81D
            temp.Nitrogen = 0.89D
            temp.Sulphur = 0.11D
            ' 555 kg per cubic metre.
            result.Density = New Density(555, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        Private Shared Function InitializeCharcoal() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_CHARCOAL
            result.ID = New Guid("8933655F-32E4-407D-BD9F-BCEEC3F877D3")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 1.02 + 92.04 + 2.45 + 2.96 + 0.53 + 1.0 = 100.0, entered without water or
            ' conversion.
            temp.Ash = 1.02D
            temp.Water = 0.0D
            temp.Carbon = 92.04D
            temp.Hydrogen = 2.45D
            temp.Oxygen = 2.96D
            temp.Nitrogen = 0.53D
            temp.Sulphur = 1.0D
            ' 1300 kg per cubic metre, shared with oak char and coconut shell char; eucalyptus
            ' char uses 1200.
            result.Density = New Density(1300, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Char entry entered dry, like charcoal.
        ''' </summary>
        Private Shared Function InitializeOakChar() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_OAKCHAR
            result.ID = New Guid("10BE6200-E7EA-4D58-9A90-859AB0BA6FB3")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 17.3 + 64.6 + 2.1 + 15.5 + 0.4 + 0.1 = 100.0. Its 17.3 ash is the highest in
            ' the catalogue after rice hulls' 20.6.
            temp.Ash = 17.3D
            temp.Water = 0.0D
            temp.Carbon = 64.6D
            temp.Hydrogen = 2.1D
            temp.Oxygen = 15.5D
            temp.Nitrogen = 0.4D
            temp.Sulphur = 0.1D
            result.Density = New Density(1300, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Char entry entered dry.
        ''' </summary>
        Private Shared Function InitializeCoconutShellChar() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_COCONUTSHELLCHAR
            result.ID = New Guid("C9989EFF-5111-4421-8143-32F1794F65DC")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 2.9 + 88.95 + 0.73 + 6.04 + 1.38 = 100.0. Its 0.73 hydrogen is the lowest of
            ' any entry.
            temp.Ash = 2.9D
            temp.Water = 0.0D
            temp.Carbon = 88.95D
            temp.Hydrogen = 0.73D
            temp.Oxygen = 6.04D
            temp.Nitrogen = 1.38D
            temp.Sulphur = 0.0D
            result.Density = New Density(1300, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Char entry entered dry.
        ''' </summary>
        Private Shared Function InitializeEucalyptusChar() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_EUCALYPTUSCHAR
            result.ID = New Guid("61B54F62-29E8-4907-8A99-3ED8A2BD9861")
            result.CategoryIndex = STR_CATEGORY_CHARCOAL
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Total 10.45 + 76.1 + 1.33 + 11.1 + 1.02 = 100.0.
            temp.Ash = 10.45D
            temp.Water = 0.0D
            temp.Carbon = 76.1D
            temp.Hydrogen = 1.33D
            temp.Oxygen = 11.1D
            temp.Nitrogen = 1.02D
            temp.Sulphur = 0.0D
            result.Density = New Density(1200, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        Private Shared Function InitializeAcetone() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ACETONE
            result.ID = New Guid("6F4E9285-C19E-41C9-9FF7-831D4F6463AE")
            result.CategoryIndex = STR_CATEGORY_ORGANIC_FUELS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' The fractions match C3H6O with a molar mass of about 58: 36/58 = 62.07, 6/58 = 10.34
            ' and 16/58 = 27.59.
            temp.Carbon = 62.07D
            temp.Hydrogen = 10.34D
            temp.Oxygen = 27.59D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 789.9 kg per cubic metre.
            result.Density = New Density(789.9D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        Private Shared Function InitializeAceticAcid() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_ACETICACID
            result.ID = New Guid("F2E4B2F8-4BBA-4937-A0E8-2620E47419E2")
            result.CategoryIndex = STR_CATEGORY_ORGANIC_FUELS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' The fractions match C2H4O2 with a molar mass of 60: 24/60 = 40.0, 4/60 = 6.67 and
            ' 32/60 = 53.33.
            temp.Carbon = 40.0D
            temp.Hydrogen = 6.67D
            temp.Oxygen = 53.33D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 1049.2 kg per cubic metre.
            result.Density = New Density(1049.2D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        Private Shared Function InitializeDGlucose() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_DGLUCOSE
            result.ID = New Guid("1C962E28-7298-4C70-B356-DB0D3B4BB72E")
            result.CategoryIndex = STR_CATEGORY_ORGANIC_FUELS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' Identical fractions to acetic acid, because C6H12O6 and C2H4O2 are both multiples of
            ' CH2O: 72/180 = 40.0, 12/180 = 6.67 and 96/180 = 53.33. HHV, LHV and CO2 therefore
            ' come out the same, and only Density, 1562 against 1049.2, separates the two entries.
            temp.Carbon = 40.0D
            temp.Hydrogen = 6.67D
            temp.Oxygen = 53.33D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            result.Density = New Density(1562, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Last of the four STR_CATEGORY_ORGANIC_FUELS entries.
        ''' </summary>
        Private Shared Function InitializePhenol() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_PHENOL
            result.ID = New Guid("F1F47ABC-22E3-4922-8A0E-061D1AC1B97A")
            result.CategoryIndex = STR_CATEGORY_ORGANIC_FUELS
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Water = 0.0D
            ' The fractions match C6H6O with a molar mass of about 94: 72/94 = 76.6, 6/94 = 6.38
            ' and 16/94 = 17.02.
            temp.Carbon = 76.6D
            temp.Hydrogen = 6.38D
            temp.Oxygen = 17.02D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' 1057.6 kg per cubic metre.
            result.Density = New Density(1057.6D, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        Private Shared Function InitializeCellulose() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_CELLULOSE
            result.ID = New Guid("482E1E2D-7C0D-4AA9-83ED-B3B917A7EC15")
            ' Filed under the forest sector with the two lignins, not with the organic-fuel
            ' compounds.
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            temp.Ash = 0.0D
            temp.Carbon = 44.44D
            temp.Hydrogen = 6.17D
            temp.Oxygen = 49.38D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' Water is set only once here, to 50, and there is no earlier zero assignment. The dry
            ' fractions match C6H10O5 with a molar mass of about 162: 72/162 = 44.44, 10/162 =
            ' 6.17 and 80/162 = 49.38.
            temp.Water = 50D
            temp.ConvertToWet()
            ' 1480 kg per cubic metre.
            result.Density = New Density(1480, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Compound-like entry converted with Water 50, like the forest species.
        ''' </summary>
        Private Shared Function InitializeLignin_Softwood() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_LIGNIN_SOFTWOOD
            result.ID = New Guid("328A6A7A-C04C-4A60-9A1E-D999A1254D50")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 63.8 + 6.3 + 29.9 = 100.0.
            temp.Ash = 0.0D
            temp.Water = 0.0D
            temp.Carbon = 63.8D
            temp.Hydrogen = 6.3D
            temp.Oxygen = 29.9D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            ' Overwrites the 0 set above; 50 is the value ConvertToWet sees.
            temp.Water = 50D
            temp.ConvertToWet()
            ' 1500 kg per cubic metre, the same as the hardwood lignin entry.
            result.Density = New Density(1500, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

        ''' <summary>
        ''' Last initializer called by InitializePrototypes.
        ''' </summary>
        Private Shared Function InitializeLignin_Hardwood() As SolidFuel
            Dim result As SolidFuel = New SolidFuel()
            result.NameIndex = STR_LIGNIN_HARDWOOD
            result.ID = New Guid("A288B33F-0328-4D37-AA92-3FC678E6DD51")
            result.CategoryIndex = STR_CATEGORY_FOREST_SECTOR
            Dim temp As FuelProperties = FuelProperties.Reset()
            ' Dry total 59.8 + 6.4 + 33.7 = 99.9, against 100.0 for the softwood lignin.
            temp.Ash = 0.0D
            temp.Water = 0.0D
            temp.Carbon = 59.8D
            temp.Hydrogen = 6.4D
            temp.Oxygen = 33.7D
            temp.Nitrogen = 0.0D
            temp.Sulphur = 0.0D
            temp.Water = 50D
            temp.ConvertToWet()
            result.Density = New Density(1500, Density.Unit.KiloPerCubicMeter)
            result.HHV = temp.CalculateHHV()
            result.LHV = temp.CalculateLHV()
            result.Properties = temp
            result.CO2 = result.Properties.CalculateCO2Ratio()
            result.PrototypeID = Guid.Empty
            result.IsCustom = False

            Return result
        End Function

#End Region

#Region " Methods "

        ''' <summary>
        ''' Goes through the copy constructor, so IsDryBase is carried over along with whatever the
        ''' base copy takes. The result is always a new SolidFuel, never this instance.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New SolidFuel(Me)
        End Function

        ''' <summary>
        ''' Hands out Density.Clone rather than the stored Density reference.
        ''' </summary>
        Public Overrides Function CalculateDensity() As Density
            ' Me.Density must be set before this is called. Every catalogue initializer assigns
            ' it, so catalogue entries and their clones have one.
            Return DirectCast(Me.Density.Clone, Density)
        End Function

        ''' <summary>
        ''' Boolean.GetHashCode is 1 for True and 0 for False, so the base hash is XORed with 4260
        ''' or 4259. Two fuels equal in the base but differing in IsDryBase therefore hash
        ''' differently. The addition stays far below Integer.MaxValue and cannot overflow.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode Xor (Me.IsDryBase.GetHashCode + 4259)
        End Function

        ''' <summary>
        ''' With HasCustomHHV set, the stored HHV is returned unchanged. Otherwise the value is
        ''' recalculated from Properties on every call, and the stored HHV is neither read nor
        ''' updated.
        ''' </summary>
        Public Overrides Function CalculateHHV() As LatentHeat
            ' For a catalogue entry left unchanged, both branches give the same value: the stored
            ' HHV was calculated from the same FuelProperties that was then placed in Properties.
            If Me.HasCustomHHV Then
                Return Me.HHV
            End If

            ' Each call recalculates, so a change made to Properties shows up here at once, while
            ' the stored HHV keeps its older value.
            Return Me.Properties.CalculateHHV()
        End Function

        ''' <summary>
        ''' Same rule as CalculateHHV: a custom LHV wins; otherwise it is recalculated from
        ''' Properties on each call and the stored value is left alone.
        ''' </summary>
        Public Overrides Function CalculateLHV() As LatentHeat
            ' HasCustomLHV is checked on its own, so a fuel can have a custom LHV while its HHV is
            ' still calculated.
            If Me.HasCustomLHV Then
                Return Me.LHV
            End If

            ' Recalculated from the current Properties; the stored LHV is not updated.
            Return Me.Properties.CalculateLHV()
        End Function

        ''' <summary>
        ''' A custom CO2 value is returned unchanged. Otherwise the ratio is recalculated from
        ''' Properties against the stored HHV on every call, and the stored CO2 is neither read nor
        ''' updated.
        ''' </summary>
        Public Overrides Function CalculateCO2Emissions() As Co2Ratio
            If Me.HasCustomCO2 Then
                Return Me.CO2
            Else
                ' Result is assigned in both branches below before it is returned, so the Nothing
                ' start value is never handed out.
                Dim Result As Co2Ratio = Nothing
                ' A stored HHV of exactly 0 is never handed to CalculateCO2Ratio;
                ' LatentHeat.OneGigaJoulePerKilo is used in its place. This test reads the stored
                ' HHV, not CalculateHHV, so a zero there triggers it even when Properties would
                ' give a nonzero value.
                If Me.HHV.Value = 0 Then
                    Result = Me.Properties.CalculateCO2Ratio(LatentHeat.OneGigaJoulePerKilo)
                Else
                    ' This overload receives an HHV, while the initializers call CalculateCO2Ratio
                    ' with no argument. A catalogue entry's stored CO2 and this method's result
                    ' therefore come from different calls.
                    Result = Me.Properties.CalculateCO2Ratio(Me.HHV)
                End If
                Return Result
            End If
        End Function

        ''' <summary>
        ''' Linear scan over the shared catalogue instances. String.Equals(String) is ordinal and
        ''' case-sensitive, so names differing only in letter case or accents do not match. A
        ''' Nothing name matches nothing and gives Nothing. If two entries share a name, the first
        ''' one met in enumeration wins. As with GetPrototype, the result is the catalogue instance
        ''' itself.
        ''' </summary>
        Public Shared Function SearchFuel(ByVal name As String) As ISolidFuel
            ' Dictionary.Values gives no guaranteed enumeration order, so which of two same-named
            ' entries comes first is not defined by insertion order.
            For Each item As ISolidFuel In Prototypes.Values
                ' item.Name is the receiver, so a Nothing argument is compared rather than
                ' dereferenced and simply fails to match.
                If item.Name.Equals(name) Then
                    Return item
                End If
            Next
            ' Reached when no entry's Name matches, including when name is Nothing.
            Return Nothing
        End Function

        Public Shared Function ContainsKey(prototypeId As Guid) As Boolean
            ' Guid.Empty is rejected before the lookup, matching GetPrototype. Built-in entries
            ' carry Guid.Empty as their PrototypeID, so passing that value always gives False.
            If prototypeId.Equals(Guid.Empty) Then Return False
            ' Tests the catalogue keys, which are the entries' ID values, not their PrototypeID
            ' values.
            Return Prototypes.ContainsKey(prototypeId)
        End Function

        ''' <summary>
        ''' Returns the shared catalogue object itself, not a copy. Anything changed through the
        ''' result changes that entry for every later lookup, SearchFuel and the name lists
        ''' included. Clone it first to get an independent fuel. Guid.Empty and unknown IDs give
        ''' Nothing; a missing key never throws.
        ''' </summary>
        Public Shared Function GetPrototype(ByVal prototypeId As Guid) As AFuel
            If prototypeId.Equals(Guid.Empty) Then
                Return Nothing
            End If
            ' The ContainsKey check comes before the indexer because the Dictionary indexer throws
            ' KeyNotFoundException on a missing key. With the check, an unknown ID falls through
            ' to Nothing instead.
            If Prototypes.ContainsKey(prototypeId) Then
                ' Every catalogue value is a SolidFuel, which inherits AFuel, so this DirectCast
                ' succeeds for each entry the initializers add.
                Return DirectCast(Prototypes(prototypeId), AFuel)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Builds a new list on each call, so callers may modify the result. List.Sort with no
        ''' comparer uses the default string comparer, which is culture-sensitive, so the order can
        ''' differ between cultures. Duplicate names are kept.
        ''' </summary>
        Public Shared Function GeneratePrototypeNameList() As IEnumerable(Of String)
            ' One name per catalogue entry, so a full catalogue gives 62 names.
            Dim tempNames As List(Of String) = New List(Of String)()
            For Each item As IFuel In Prototypes.Values
                ' The name is added as returned, with no filtering of duplicates or Nothing.
                tempNames.Add(item.Name)
            Next
            ' The default string comparer places a Nothing name before every non-Nothing one, so
            ' Nothing names would sort to the front.
            tempNames.Sort()
            Return tempNames
        End Function

        ''' <summary>
        ''' Fixed display order with All first; the list is not sorted. Every call fetches the text
        ''' again from Language.Language.GetString, so the result follows the current language. It
        ''' must stay in step with the comparisons in GenerateSolidCategoryPrototypeList.
        ''' </summary>
        Public Shared Function GenerateSolidCategoryNames() As IEnumerable(Of String)
            ' Seven strings in all: the All text followed by the six categories used by the
            ' initializers, each fetched from its index on every call.
            Dim record As List(Of String) = New List(Of String)() From {
                Language.Language.GetString(STR_CATEGORY_ALL),
                Language.Language.GetString(STR_CATEGORY_PETROLEUM_PRODUCTS),
                Language.Language.GetString(STR_CATEGORY_FOREST_SECTOR),
                Language.Language.GetString(STR_CATEGORY_AGRIFOOD_SECTOR),
                Language.Language.GetString(STR_CATEGORY_OTHER),
                Language.Language.GetString(STR_CATEGORY_CHARCOAL),
                Language.Language.GetString(STR_CATEGORY_ORGANIC_FUELS)
            }
            Return record
        End Function

        ''' <summary>
        ''' category must be display text exactly as GenerateSolidCategoryNames produces it in the
        ''' current language. Nothing or an empty string gives an empty list rather than all
        ''' entries. An unrecognised category also gives an empty list. Each call returns a new
        ''' list, so callers may modify it.
        ''' </summary>
        Public Shared Function GenerateSolidCategoryPrototypeList(ByVal category As String) As IEnumerable(Of String)
            Dim result As IEnumerable(Of String)
            Dim names As List(Of String) = New List(Of String)()
            ' Checked first, so a Nothing category never reaches the Equals calls below.
            If String.IsNullOrEmpty(category) Then
                result = names
            ElseIf category.Equals(Language.Language.GetString(STR_CATEGORY_ALL)) Then
                ' Delegates to GeneratePrototypeNameList, so the All branch returns the same
                ' freshly built, sorted list of all 62 names.
                result = GeneratePrototypeNameList()
            Else
                ' A full scan of every entry; the work is the same whether or not the category
                ' matches anything.
                For Each fuel As IFuel In Prototypes.Values
                    ' fuel.Category must equal the category text exactly; String.Equals(String) is
                    ' ordinal and case-sensitive, so no trimming or case folding takes place.
                    If fuel.Category.Equals(category) Then
                        ' Names are added in dictionary order and only put in order by the Sort
                        ' call after the loop.
                        names.Add(fuel.Name)
                    End If
                Next
                ' Same default string sort as GeneratePrototypeNameList, so both branches return
                ' names in the same kind of order.
                names.Sort()
                result = names
            End If
            ' A single return covers all three branches, and each gives a separate list object.
            Return result
        End Function

#End Region

    End Class
End Namespace
