' Models a gaseous fuel whose heating values, density and CO2 ratio are all derived from a
' FuelGasProperties composition, and keeps a shared catalogue of nine built-in gas prototypes
' keyed by fixed GUIDs. The prototype dictionary is built once when the type is first used, and
' the shared lookup functions read from it. The public constructor copies a prototype's
' composition and then computes density, HHV, LHV, CO2 and cost inputs from that copy. After
' construction, the Density getter and the HasCustomDensity setter keep the stored density in step
' with the composition unless the user has fixed a custom value.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Xml.Serialization
Imports GalviNor.Units

Namespace Fuel

  ''' <summary>
  ''' A class to hold the gas fuel related values
  ''' </summary>
  <Serializable()> _
  Public NotInheritable Class GasFuel
    Inherits Fuel.AFuel
    Implements Fuel.IGasFuel

#Region "Constants"

    ''' <summary>
    ''' Price per cubic metre used only when building the natural gas prototype's EnergyCost; other
    ''' prototypes get no cost set here.
    ''' </summary>
    Private Const DEFAULT_NATURALGAS_COST As Decimal = 0.35D

#Region "Default Gas fuel name"
    'Note the digit cannot change
    Private Const STR_NATURAL_GAS As Integer = 802
    ''' <summary>
    ''' Each value below is assigned to one prototype's NameIndex; per the note above, the numbers
    ''' must stay as they are.
    ''' </summary>
    Private Const STR_METHANE As Integer = 6134
    Private Const STR_ETHANE As Integer = 6135
    Private Const STR_PROPANE As Integer = 6136
    Private Const STR_BUTANE As Integer = 6137
    Private Const STR_COKEOVENGAS As Integer = 6138
    Private Const STR_BLASTFURNACEGAS As Integer = 6139
    Private Const STR_DIGESTERGASTYPICAL As Integer = 6140
    Private Const STR_LANDFILLGASTYPICAL As Integer = 6141

#End Region

#End Region

#Region "IGasFuelMembers"
    ''' <summary>
    ''' Gas composition that every derived value (HHV, LHV, density, CO2) is calculated from.
    ''' </summary>
    Private _GasProperties As FuelGasProperties
    Public Property GasProperties() As FuelGasProperties Implements IGasFuel.GasProperties
      Get
        Return _GasProperties
      End Get
      Set(ByVal value As FuelGasProperties)
        _GasProperties = value
      End Set
    End Property

    Public Overrides Property Properties() As FuelProperties Implements IFuel.Properties
      Get
        ' Reading always rebuilds the basic properties from the gas composition, so it reflects
        ' composition edits; the setter stores into the base class instead.
        Return GasProperties.ToBasicFuelProperties()
      End Get
      Set(ByVal value As FuelProperties)
        MyBase.Properties = value
      End Set
    End Property
#End Region

#Region "Public methods and properties"

    Public Overloads Overrides Property Density() As GalviNor.Units.Density Implements IGasFuel.Density
      Get
        ' With a custom density the stored value is returned untouched, even if the composition
        ' changes later.
        If HasCustomDensity Then
          Return MyBase.Density

        Else
          ' A stored value of 0 is treated as not yet calculated. For example, a zero density is
          ' replaced by CalculateDensity() on first read and reused on later reads.
          If MyBase.Density.Value(Density.Unit.GramsPerCubicCentimeter) = 0 Then
            MyBase.Density = CalculateDensity()

          End If

          Return MyBase.Density
        End If

      End Get
      Set(ByVal value As GalviNor.Units.Density)
        MyBase.Density = value
      End Set
    End Property

    ''' <summary>
    ''' True if the user set a custom density, False for using the calculated value
    ''' </summary>
    Private _HasCustomDensity As Boolean = False
    Public Property HasCustomDensity() As Boolean Implements IGasFuel.HasCustomDensity
      Get
        Return _HasCustomDensity
      End Get
      Set(ByVal value As Boolean)
        ' Switching back to calculated density recomputes immediately, discarding any custom
        ' value; GasProperties must already be set or this call fails.
        _HasCustomDensity = value

        If Not value Then
          MyBase.Density = CalculateDensity()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Calculated the mass of 1 cubic meter of gas at standard condition.
    ''' </summary>
    ''' <returns>mass of 1 cubic meter of gas at standard condition in kilogram</returns>
    Public Overrides Function CalculateDensity() As Units.Density Implements IGasFuel.CalculateDensity
      ' Density of one cubic metre at standard conditions, computed from the current composition.
      Return GasProperties.CalculateDensity()
    End Function

#End Region

#Region "Prototypes"

    ''' <summary>
    ''' Built once during type initialization; XmlIgnore keeps the shared catalogue out of
    ''' serialized fuels.
    ''' </summary>
    <XmlIgnore()> _
    Friend Shared Property Prototypes As Dictionary(Of Guid, IGasFuel) = InitializePrototypes()

    Private Shared Function InitializePrototypes() As Dictionary(Of Guid, Fuel.IGasFuel)
      ' Dictionary.Add throws on a duplicate key, so each prototype's hard-coded GUID must be
      ' unique.
      Dim prototypeList As New Dictionary(Of Guid, Fuel.IGasFuel)

      'natural gas
      Dim naturalGas As GasFuel = InitializeNaturalGas()
      prototypeList.Add(naturalGas.ID, naturalGas)

      Dim butane As GasFuel = InitializeButane()
      prototypeList.Add(butane.ID, butane)

      Dim ethane As GasFuel = InitializeEthane()
      prototypeList.Add(ethane.ID, ethane)

      Dim methane As GasFuel = InitializeMethane()
      prototypeList.Add(methane.ID, methane)

      Dim propane As GasFuel = InitializePropane()
      prototypeList.Add(propane.ID, propane)

      ' The last four are held as IGasFuel rather than GasFuel; both go into the same dictionary.
      Dim blastfurnacegas As Fuel.IGasFuel = InitializeBlastfurnacegas()
      prototypeList.Add(blastfurnacegas.ID, blastfurnacegas)

      Dim cokeovengas As Fuel.IGasFuel = InitializeCokeovengas()
      prototypeList.Add(cokeovengas.ID, cokeovengas)

      Dim digestergastypical As Fuel.IGasFuel = InitializeDigestergastypical()
      prototypeList.Add(digestergastypical.ID, digestergastypical)

      Dim landfillgastypical As Fuel.IGasFuel = InitializeLandfillgastypical()
      prototypeList.Add(landfillgastypical.ID, landfillgastypical)

      Return prototypeList
    End Function

    ''' <summary>
    ''' Empty constructor for xml serialization
    ''' </summary>
    Public Sub New()
      MyBase.New
    End Sub

    ''' <summary>
    ''' Initialize a new instance of the fuel class
    ''' </summary>
    Public Sub New(ByVal prototype As Fuel.IGasFuel, ByVal name As String)
      MyBase.New(prototype, name)

      ' Without a prototype the fuel starts from an empty composition and is not linked to any
      ' catalogue entry.
      If prototype Is Nothing Then
        PrototypeID = Guid.Empty
        GasProperties = New Fuel.FuelGasProperties()

      Else
        PrototypeID = PrototypeID
        ' The composition is cloned so edits to this fuel never alter the shared prototype's
        ' GasProperties.
        GasProperties = DirectCast(prototype.GasProperties.Clone(), Fuel.FuelGasProperties)

      End If

      ' Order matters: density and heating values are computed first, because the CO2 ratio uses
      ' the fresh HHV and the cost copies HHV and density.
      MyBase.Density = Me.GasProperties.CalculateDensity()
      Me.HHV = Me.GasProperties.CalculateHHV()
      Me.LHV = Me.GasProperties.CalculateLHV()
      Me.CO2 = Me.GasProperties.ToBasicFuelProperties().CalculateCO2Ratio(HHV)
      ' Cost gets its own clones so later changes to this fuel's HHV or density objects do not
      ' silently change the cost conversion.
      Me.Cost.HHV = DirectCast(Me.HHV.Clone, GalviNor.Units.LatentHeat)
      Me.Cost.Density = DirectCast(Me.Density.Clone, GalviNor.Units.Density)
    End Sub

    ''' <summary>
    ''' A private constructor for create the clone of the object
    ''' </summary>
    ''' <param name="value">The object to clone</param>
    Private Sub New(ByVal value As Fuel.IGasFuel)
      MyBase.New(value)

      If Not value Is Nothing Then
        ' GasProperties is copied before HasCustomDensity because setting that flag to False
        ' recalculates density from the composition.
        Me.GasProperties = DirectCast(value.GasProperties.Clone(), Fuel.FuelGasProperties)
        Me.HasCustomDensity = value.HasCustomDensity

      End If

    End Sub

    ''' <summary>
    ''' Initialize a new instance of the Gas fuel class as a clone of the parameter
    ''' </summary>
    Public Overloads Overrides Function Clone() As Object
      ' Uses the private copy constructor, so the clone gets its own composition instead of
      ' sharing this one.
      Return New Fuel.GasFuel(Me)
    End Function

    ''' <summary>
    ''' Calculated the higher heating value using the current gas composition
    ''' </summary>
    ''' <returns>HHV Value</returns>
    Public Overrides Function CalculateHHV() As GalviNor.Units.LatentHeat Implements IGasFuel.CalculateHHV
      Return Me.GasProperties.CalculateHHV()
    End Function

    ''' <summary>
    ''' Calculated the lower heating value using the current gas composition
    ''' </summary>
    ''' <returns>LHV Value</returns>
    Public Overrides Function CalculateLHV() As GalviNor.Units.LatentHeat Implements IGasFuel.CalculateLHV
      Return Me.GasProperties.CalculateLHV()
    End Function

    ''' <summary>
    ''' With a custom CO2 a copy of the stored ratio is returned, so callers cannot change the
    ''' fuel's own value through it.
    ''' </summary>
    Public Overrides Function CalculateCO2Emissions() As Co2Ratio Implements IFuel.CalculateCO2Emissions
      If Me.HasCustomCO2 Then
        Return DirectCast(Me.CO2.Clone(), Units.Co2Ratio)
      End If

      Dim calculatedCO2 As Units.Co2Ratio = Nothing
      ' A zero HHV in kJ/kg makes the ratio use LatentHeat.OneGigaJoulePerKilo() as its heating
      ' value instead of the stored one.
      If Me.HHV.Value(Units.LatentHeat.Unit.KiloJouleKilo) = 0 Then
        calculatedCO2 = Me.GasProperties.ToBasicFuelProperties.CalculateCO2Ratio(Units.LatentHeat.OneGigaJoulePerKilo())

      Else
        calculatedCO2 = Me.GasProperties.ToBasicFuelProperties.CalculateCO2Ratio(Me.HHV)

      End If

      Return calculatedCO2
    End Function

    ''' <summary>
    ''' Returns a hash code representing this instance.
    ''' </summary>
    ''' <returns>
    ''' A hash code that is equal for the same state of objects.
    ''' </returns>
    Public Overrides Function GetHashCode() As Integer
      ' Combines identity, composition and cost with XOR; equal states give equal hashes, though
      ' XOR lets different states collide.
      Dim hashCodeResult As Integer = Me.PrototypeID.GetHashCode()

      hashCodeResult = hashCodeResult Xor Me.Name.GetHashCode()
      hashCodeResult = hashCodeResult Xor Me.Category.GetHashCode()
      hashCodeResult = hashCodeResult Xor Me.Cost.GetHashCode()
      hashCodeResult = hashCodeResult Xor Me.Properties.GetHashCode()
      hashCodeResult = hashCodeResult Xor Me.GasProperties.GetHashCode()

      ' Values that are normally calculated are mixed in only when customized, because otherwise
      ' they follow from GasProperties already hashed above.
      If Me.HasCustomDensity Then
        hashCodeResult = hashCodeResult Xor Me.Density.GetHashCode()
      End If

      If Me.HasCustomCO2 Then
        hashCodeResult = hashCodeResult Xor Me.CO2.GetHashCode()
      End If

      If Me.HasCustomHHV Then
        hashCodeResult = hashCodeResult Xor Me.HHV.GetHashCode()
      End If

      If Me.HasCustomLHV Then
        hashCodeResult = hashCodeResult Xor Me.LHV.GetHashCode()
      End If

      ' Each flag adds a distinct offset so flags do not cancel each other under XOR;
      ' Boolean.GetHashCode gives 1 for True and 0 for False, so HasCustomCO2 = True contributes
      ' 7310 and False contributes 7309.
      hashCodeResult = hashCodeResult Xor (Me.HasCustomCO2.GetHashCode() + 7309)
      hashCodeResult = hashCodeResult Xor (Me.HasCustomHHV.GetHashCode() + 7541)
      hashCodeResult = hashCodeResult Xor (Me.HasCustomLHV.GetHashCode() + 4229)
      hashCodeResult = hashCodeResult Xor (Me.IsCustom.GetHashCode() + 6553)
      hashCodeResult = hashCodeResult Xor (Me.Selected.GetHashCode() + 8779)
      hashCodeResult = hashCodeResult Xor (Me.HasCustomDensity.GetHashCode() + 4259)

      Return hashCodeResult
    End Function

    ''' <summary>
    ''' Return the list of prototype gas fuel names
    ''' </summary>
    ''' <returns>IEnumerable of String that contains the names of the 
    ''' prototype gas fuels</returns>
    Public Shared Function GeneratePrototypeNameList() As IEnumerable(Of String)
      ' Names follow the dictionary's enumeration order over the nine prototypes.
      Dim nameList As New List(Of String)
      For Each item As Fuel.IFuel In Fuel.GasFuel.Prototypes.Values
        nameList.Add(item.Name)
      Next

      Return nameList
    End Function

    ''' <summary>
    ''' Search in the prototypes fuel list an item with the same name as the searched name
    ''' </summary>
    ''' <returns>The gas fuel if found, otherwise nothing</returns>
    Public Shared Function SearchPrototypes(ByVal name As String) As Fuel.IGasFuel
      ' Null or empty names short-circuit to Nothing instead of scanning the catalogue.
      If String.IsNullOrEmpty(name) Then
        Return Nothing

      End If

      For Each item As Fuel.IFuel In Fuel.GasFuel.Prototypes.Values
        ' Exact, case-sensitive match; the first prototype with that name wins.
        If item.Name.Equals(name) Then
          ' Returns the shared prototype itself, so callers should Clone it before changing
          ' anything.
          Return DirectCast(item, Fuel.IGasFuel)
        End If

      Next

      Return Nothing
    End Function

    ''' <summary>
    ''' Check if the gas fuel prototype identifier belongs to the internal list
    ''' </summary>
    Public Shared Function ContainsKey(ByVal prototypeId As Guid) As Boolean
      ' Guid.Empty marks a fuel built without a prototype, so it is never reported as a catalogue
      ' member.
      If prototypeId.Equals(Guid.Empty) Then
        Return False

      End If

      Return Fuel.GasFuel.Prototypes.ContainsKey(prototypeId)
    End Function

    ''' <summary>
    ''' Retrieve the gas fuel prototype based on the identification passed in parameter
    ''' </summary>
    Public Shared Function GetPrototype(ByVal prototypeId As Guid) As Fuel.IGasFuel
      ' Guid.Empty returns Nothing directly, matching ContainsKey, so fuels with no prototype
      ' resolve to no entry.
      If prototypeId.Equals(Guid.Empty) Then
        Return Nothing

      End If

      If Fuel.GasFuel.Prototypes.ContainsKey(prototypeId) Then
        ' Like SearchPrototypes, this hands back the shared catalogue instance, not a copy.
        Return Fuel.GasFuel.Prototypes(prototypeId)
      End If

      Return Nothing
    End Function

    ''' <summary>
    ''' Each initializer below follows the same steps: fixed GUID, empty PrototypeID, name index, a
    ''' percent composition, then heating values, density and CO2 derived from it.
    ''' </summary>
    Private Shared Function InitializeNaturalGas() As GasFuel

      Dim naturalGas As Fuel.IGasFuel = New Fuel.GasFuel()
      naturalGas.ID = New Guid("5CC5AA73-6A9D-4B89-8615-7F49E25F777B")
      naturalGas.PrototypeID = Guid.Empty
      naturalGas.NameIndex = GasFuel.STR_NATURAL_GAS

      Dim composition As New Fuel.FuelGasProperties
      ' The six components sum to 100.0 (95.4 + 1.8 + 0.1 + 0.1 + 1.9 + 0.7).
      composition.CH4 = 95.4D
      composition.C2H6 = 1.8D
      composition.C3H8 = 0.1D
      composition.C4H10 = 0.1D
      composition.N2 = 1.9D
      composition.CO2 = 0.7D

      ' The stored composition is a clone, so the local composition used for the calculations
      ' below stays separate from it.
      naturalGas.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      naturalGas.Properties = naturalGas.GasProperties.ToBasicFuelProperties()

      ' Natural gas is the only prototype whose HHV, LHV and density are flagged custom, so those
      ' values stay as set here rather than following later composition changes.
      naturalGas.HasCustomHHV = True
      naturalGas.HHV = composition.ToBasicFuelProperties().CalculateHHV

      naturalGas.HasCustomLHV = True
      naturalGas.LHV = composition.ToBasicFuelProperties().CalculateLHV

      ' The flag is set before the value: setting HasCustomDensity to True leaves the stored
      ' density as it is, and the next line then writes the calculated value.
      naturalGas.HasCustomDensity = True
      naturalGas.Density = composition.CalculateDensity

      naturalGas.CO2 = naturalGas.Properties.CalculateCO2Ratio()

      ' Cost is priced per cubic metre, so both HHV and density are passed to let EnergyCost
      ' convert between energy and volume.
      naturalGas.Cost = New GalviNor.Units.EnergyCost( _
          DEFAULT_NATURALGAS_COST, naturalGas.HHV, Units.EnergyCost.EnergyUnit.DollarPerCubicMetre, naturalGas.Density)

      naturalGas.IsCustom = False
      Return DirectCast(naturalGas, GasFuel)
    End Function

    Private Shared Function InitializeMethane() As GasFuel

      Dim methane As Fuel.IGasFuel = New Fuel.GasFuel()
      methane.ID = New Guid("AB393145-72F5-4FAE-B9AB-6A4CB436A121")
      methane.PrototypeID = Guid.Empty
      methane.NameIndex = GasFuel.STR_METHANE

      Dim composition As New Fuel.FuelGasProperties
      ' A single-component prototype is 100 percent of that gas; the remaining components stay at
      ' the FuelGasProperties defaults.
      composition.CH4 = 100.0D

      methane.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      methane.Properties = methane.GasProperties.ToBasicFuelProperties()

      methane.HHV = composition.ToBasicFuelProperties().CalculateHHV
      methane.LHV = composition.ToBasicFuelProperties().CalculateLHV
      ' HasCustomDensity is not set on this prototype, so its default of False is kept and the
      ' Density getter returns this stored nonzero value.
      methane.Density = composition.CalculateDensity

      methane.CO2 = methane.Properties.CalculateCO2Ratio()

      Return DirectCast(methane, GasFuel)
    End Function

    Private Shared Function InitializeEthane() As GasFuel

      Dim ethane As Fuel.IGasFuel = New Fuel.GasFuel()
      ethane.ID = New Guid("5FA66382-00DE-4363-98E3-4575677645BA")
      ethane.PrototypeID = Guid.Empty
      ethane.NameIndex = GasFuel.STR_ETHANE

      Dim composition As New Fuel.FuelGasProperties
      composition.C2H6 = 100.0D

      ethane.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      ethane.Properties = ethane.GasProperties.ToBasicFuelProperties()

      ethane.HHV = composition.ToBasicFuelProperties().CalculateHHV
      ethane.LHV = composition.ToBasicFuelProperties().CalculateLHV
      ethane.Density = composition.CalculateDensity

      ethane.CO2 = ethane.Properties.CalculateCO2Ratio()

      ' Ethane should show in the save as menu
      ethane.IsCustom = False
      Return DirectCast(ethane, GasFuel)
    End Function

    Private Shared Function InitializePropane() As GasFuel

      Dim propane As Fuel.IGasFuel = New Fuel.GasFuel()
      propane.ID = New Guid("F860ABCD-3984-4E1C-A5FD-C8DA31609149")
      propane.PrototypeID = Guid.Empty
      propane.NameIndex = GasFuel.STR_PROPANE

      Dim composition As New Fuel.FuelGasProperties
      composition.C3H8 = 100.0D

      propane.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      propane.Properties = propane.GasProperties.ToBasicFuelProperties()

      propane.HHV = composition.ToBasicFuelProperties().CalculateHHV
      propane.LHV = composition.ToBasicFuelProperties().CalculateLHV
      propane.Density = composition.CalculateDensity

      propane.CO2 = propane.Properties.CalculateCO2Ratio()


      ' Propane should show in the save as menu
      propane.IsCustom = False
      Return DirectCast(propane, GasFuel)
    End Function

    Private Shared Function InitializeButane() As GasFuel

      Dim methane As Fuel.IGasFuel = New Fuel.GasFuel()
      methane.ID = New Guid("1DDC2C8F-EFF1-41BC-A842-D2C9023ACBF0")
      methane.PrototypeID = Guid.Empty
      methane.NameIndex = GasFuel.STR_BUTANE

      Dim composition As New Fuel.FuelGasProperties
      ' Pure C4H10 composition, registered under the STR_BUTANE name index and its own GUID.
      composition.C4H10 = 100.0D

      methane.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      methane.Properties = methane.GasProperties.ToBasicFuelProperties()

      methane.HHV = composition.ToBasicFuelProperties().CalculateHHV
      methane.LHV = composition.ToBasicFuelProperties().CalculateLHV
      methane.Density = composition.CalculateDensity

      methane.CO2 = methane.Properties.CalculateCO2Ratio()


      ' Butane should show in the save as menu
      methane.IsCustom = False
      Return DirectCast(methane, GasFuel)
    End Function

    Private Shared Function InitializeCokeovengas() As GasFuel

      Dim cokeOven As Fuel.IGasFuel = New Fuel.GasFuel()
      cokeOven.ID = New Guid("D12F4851-B1F1-4AE4-A75F-3DBEE237828F")
      cokeOven.PrototypeID = Guid.Empty
      cokeOven.NameIndex = GasFuel.STR_COKEOVENGAS

      Dim composition As New Fuel.FuelGasProperties

      ' The seven components sum to 100.0 (47.9 + 0.6 + 3.7 + 6.1 + 2.6 + 33.9 + 5.2).
      composition.H2 = 47.9D
      composition.O2 = 0.6D
      composition.N2 = 3.7D
      composition.CO = 6.1D
      composition.CO2 = 2.6D
      composition.CH4 = 33.9D
      composition.C2H4 = 5.2D

      cokeOven.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      cokeOven.Properties = cokeOven.GasProperties.ToBasicFuelProperties()
      cokeOven.HHV = composition.ToBasicFuelProperties().CalculateHHV

      cokeOven.LHV = composition.ToBasicFuelProperties().CalculateLHV
      cokeOven.Density = composition.CalculateDensity

      cokeOven.CO2 = cokeOven.Properties.CalculateCO2Ratio()

      cokeOven.IsCustom = False

      Return DirectCast(cokeOven, GasFuel)
    End Function

    Private Shared Function InitializeBlastfurnacegas() As GasFuel
      Dim blastFurnace As Fuel.IGasFuel = New Fuel.GasFuel()
      blastFurnace.ID = New Guid("E132ED1E-B8FE-425E-A8AD-82D56D41246B")
      blastFurnace.PrototypeID = Guid.Empty
      blastFurnace.NameIndex = GasFuel.STR_BLASTFURNACEGAS

      Dim composition As New Fuel.FuelGasProperties

      ' Includes water vapour (H2Ov); the six values sum to 100.0 (2.4 + 3.4 + 56.4 + 23.3 + 14.4
      ' + 0.1).
      composition.H2 = 2.4D
      composition.H2Ov = 3.4D
      composition.N2 = 56.4D
      composition.CO = 23.3D
      composition.CO2 = 14.4D
      composition.CH4 = 0.1D

      blastFurnace.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      blastFurnace.Properties = blastFurnace.GasProperties.ToBasicFuelProperties()

      blastFurnace.HHV = composition.ToBasicFuelProperties().CalculateHHV
      blastFurnace.LHV = composition.ToBasicFuelProperties().CalculateLHV

      blastFurnace.Density = composition.CalculateDensity
      blastFurnace.CO2 = blastFurnace.Properties.CalculateCO2Ratio()

      blastFurnace.IsCustom = False

      Return DirectCast(blastFurnace, GasFuel)
    End Function

    Private Shared Function InitializeDigestergastypical() As GasFuel
      Dim digesterGasTypical As Fuel.IGasFuel = New Fuel.GasFuel()
      digesterGasTypical.ID = New Guid("8013110C-C201-4C94-9EE0-E30445206AFF")
      digesterGasTypical.PrototypeID = Guid.Empty
      digesterGasTypical.NameIndex = GasFuel.STR_DIGESTERGASTYPICAL

      Dim composition As New Fuel.FuelGasProperties

      ' Three components: 2.0 + 36.0 + 62.0 = 100.0.
      composition.N2 = 2.0D
      composition.CO2 = 36.0D
      composition.CH4 = 62.0D

      digesterGasTypical.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      digesterGasTypical.Properties = digesterGasTypical.GasProperties.ToBasicFuelProperties()

      digesterGasTypical.HHV = composition.ToBasicFuelProperties().CalculateHHV
      digesterGasTypical.LHV = composition.ToBasicFuelProperties().CalculateLHV

      digesterGasTypical.Density = composition.CalculateDensity
      digesterGasTypical.CO2 = digesterGasTypical.Properties.CalculateCO2Ratio()

      digesterGasTypical.IsCustom = False

      Return DirectCast(digesterGasTypical, GasFuel)
    End Function

    Private Shared Function InitializeLandfillgastypical() As GasFuel
      Dim landfillGas As Fuel.IGasFuel = New Fuel.GasFuel()
      landfillGas.ID = New Guid("EC9B5B6E-EAFA-4C41-9284-5FB71329502A")
      landfillGas.PrototypeID = Guid.Empty
      landfillGas.NameIndex = GasFuel.STR_LANDFILLGASTYPICAL

      Dim composition As New Fuel.FuelGasProperties

      ' Four components including H2S: 2.5 + 33.0 + 63.5 + 1.0 = 100.0.
      composition.H2 = 2.5D
      composition.CO2 = 33.0D
      composition.CH4 = 63.5D
      composition.H2S = 1.0D

      landfillGas.GasProperties = CType(composition.Clone(), Fuel.FuelGasProperties)
      landfillGas.Properties = landfillGas.GasProperties.ToBasicFuelProperties()
      landfillGas.HHV = composition.ToBasicFuelProperties().CalculateHHV
      landfillGas.LHV = composition.ToBasicFuelProperties().CalculateLHV
      landfillGas.Density = composition.CalculateDensity
      landfillGas.CO2 = landfillGas.Properties.CalculateCO2Ratio()
      ' IsCustom is set to False here as it is for the other catalogue gases, alongside the
      ' derived values set just above.
      landfillGas.IsCustom = False

      Return DirectCast(landfillGas, GasFuel)
    End Function

#End Region


  End Class
End Namespace
