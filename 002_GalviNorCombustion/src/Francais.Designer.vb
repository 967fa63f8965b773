Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class Francais
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalviNor.Combustion.Francais", GetType(Francais).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Progress.
    '''</summary>
    Friend Shared ReadOnly Property STR_1009() As String
        Get
            Return ResourceManager.GetString("STR_1009", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Marginal error.
    '''</summary>
    Friend Shared ReadOnly Property STR_1010() As String
        Get
            Return ResourceManager.GetString("STR_1010", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Fuel name.
    '''</summary>
    Friend Shared ReadOnly Property STR_1015() As String
        Get
            Return ResourceManager.GetString("STR_1015", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Fuel database.
    '''</summary>
    Friend Shared ReadOnly Property STR_1016() As String
        Get
            Return ResourceManager.GetString("STR_1016", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à No fuel.
    '''</summary>
    Friend Shared ReadOnly Property STR_1017() As String
        Get
            Return ResourceManager.GetString("STR_1017", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Fuel parameter.
    '''</summary>
    Friend Shared ReadOnly Property STR_1018() As String
        Get
            Return ResourceManager.GetString("STR_1018", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Ultimate analysis (% by weight).
    '''</summary>
    Friend Shared ReadOnly Property STR_1019() As String
        Get
            Return ResourceManager.GetString("STR_1019", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Proximate analysis (% by weight).
    '''</summary>
    Friend Shared ReadOnly Property STR_1024() As String
        Get
            Return ResourceManager.GetString("STR_1024", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Combustible.
    '''</summary>
    Friend Shared ReadOnly Property STR_1025() As String
        Get
            Return ResourceManager.GetString("STR_1025", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Add fuel from database.
    '''</summary>
    Friend Shared ReadOnly Property STR_1026() As String
        Get
            Return ResourceManager.GetString("STR_1026", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à (LHV).
    '''</summary>
    Friend Shared ReadOnly Property STR_1030() As String
        Get
            Return ResourceManager.GetString("STR_1030", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Density.
    '''</summary>
    Friend Shared ReadOnly Property STR_1031() As String
        Get
            Return ResourceManager.GetString("STR_1031", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Ultimate analysis.
    '''</summary>
    Friend Shared ReadOnly Property STR_1105() As String
        Get
            Return ResourceManager.GetString("STR_1105", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Proximate analysis.
    '''</summary>
    Friend Shared ReadOnly Property STR_1106() As String
        Get
            Return ResourceManager.GetString("STR_1106", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Full analysis.
    '''</summary>
    Friend Shared ReadOnly Property STR_1107() As String
        Get
            Return ResourceManager.GetString("STR_1107", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Input Composition,.
    '''</summary>
    Friend Shared ReadOnly Property STR_1108() As String
        Get
            Return ResourceManager.GetString("STR_1108", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Select Composition Type.
    '''</summary>
    Friend Shared ReadOnly Property STR_1109() As String
        Get
            Return ResourceManager.GetString("STR_1109", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Composition Type :.
    '''</summary>
    Friend Shared ReadOnly Property STR_1110() As String
        Get
            Return ResourceManager.GetString("STR_1110", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Name.
    '''</summary>
    Friend Shared ReadOnly Property STR_1111() As String
        Get
            Return ResourceManager.GetString("STR_1111", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Fuel name.
    '''</summary>
    Friend Shared ReadOnly Property STR_1145() As String
        Get
            Return ResourceManager.GetString("STR_1145", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Comments.
    '''</summary>
    Friend Shared ReadOnly Property STR_1146() As String
        Get
            Return ResourceManager.GetString("STR_1146", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Combustion air is not enough to burn the fuel..
    '''</summary>
    Friend Shared ReadOnly Property STR_12000() As String
        Get
            Return ResourceManager.GetString("STR_12000", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Combustion air and excess air have to be positive..
    '''</summary>
    Friend Shared ReadOnly Property STR_12001() As String
        Get
            Return ResourceManager.GetString("STR_12001", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Economizer air pre-heating final temperature is lower than the initial temperature..
    '''</summary>
    Friend Shared ReadOnly Property STR_12002() As String
        Get
            Return ResourceManager.GetString("STR_12002", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air has to be positive..
    '''</summary>
    Friend Shared ReadOnly Property STR_12003() As String
        Get
            Return ResourceManager.GetString("STR_12003", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à GJ.
    '''</summary>
    Friend Shared ReadOnly Property STR_12004() As String
        Get
            Return ResourceManager.GetString("STR_12004", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à kJ/kmol.
    '''</summary>
    Friend Shared ReadOnly Property STR_12005() As String
        Get
            Return ResourceManager.GetString("STR_12005", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à kJ/kg.
    '''</summary>
    Friend Shared ReadOnly Property STR_12006() As String
        Get
            Return ResourceManager.GetString("STR_12006", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à kg/kmol.
    '''</summary>
    Friend Shared ReadOnly Property STR_12007() As String
        Get
            Return ResourceManager.GetString("STR_12007", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à kg/s.
    '''</summary>
    Friend Shared ReadOnly Property STR_12008() As String
        Get
            Return ResourceManager.GetString("STR_12008", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à lb/s.
    '''</summary>
    Friend Shared ReadOnly Property STR_12009() As String
        Get
            Return ResourceManager.GetString("STR_12009", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Nm³/s.
    '''</summary>
    Friend Shared ReadOnly Property STR_12010() As String
        Get
            Return ResourceManager.GetString("STR_12010", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Sm³/s.
    '''</summary>
    Friend Shared ReadOnly Property STR_12011() As String
        Get
            Return ResourceManager.GetString("STR_12011", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à ppm.
    '''</summary>
    Friend Shared ReadOnly Property STR_12012() As String
        Get
            Return ResourceManager.GetString("STR_12012", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à dry.
    '''</summary>
    Friend Shared ReadOnly Property STR_12013() As String
        Get
            Return ResourceManager.GetString("STR_12013", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à wet.
    '''</summary>
    Friend Shared ReadOnly Property STR_12014() As String
        Get
            Return ResourceManager.GetString("STR_12014", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à CO in flue gas is higher than 1%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12015() As String
        Get
            Return ResourceManager.GetString("STR_12015", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à CO in flue gas is higher than 10000 ppm..
    '''</summary>
    Friend Shared ReadOnly Property STR_12016() As String
        Get
            Return ResourceManager.GetString("STR_12016", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à CO in flue gas is higher than 2%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12017() As String
        Get
            Return ResourceManager.GetString("STR_12017", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à CO in flue gas is higher than 20000 ppm..
    '''</summary>
    Friend Shared ReadOnly Property STR_12018() As String
        Get
            Return ResourceManager.GetString("STR_12018", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air is higher than 1000%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12019() As String
        Get
            Return ResourceManager.GetString("STR_12019", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air is higher than 10000%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12020() As String
        Get
            Return ResourceManager.GetString("STR_12020", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air is higher than 200%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12021() As String
        Get
            Return ResourceManager.GetString("STR_12021", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air is higher than 20000%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12022() As String
        Get
            Return ResourceManager.GetString("STR_12022", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air is lower than 0%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12023() As String
        Get
            Return ResourceManager.GetString("STR_12023", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Infinity to Excess air can be calculated from the dry O₂ content in flue gas is higher than 42%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12024() As String
        Get
            Return ResourceManager.GetString("STR_12024", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Infinity to Excess air can be calculated from the wet O₂ content in flue gas is higher than 42%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12025() As String
        Get
            Return ResourceManager.GetString("STR_12025", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Infinity to Excess air can be calculated from the wet CO₂ content in flue gas is higher than 0%..
    '''</summary>
    Friend Shared ReadOnly Property STR_12026() As String
        Get
            Return ResourceManager.GetString("STR_12026", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air can only be calculated from O₂ in flue gas (dry)..
    '''</summary>
    Friend Shared ReadOnly Property STR_12027() As String
        Get
            Return ResourceManager.GetString("STR_12027", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air can only be calculated from O₂ in flue gas (wet)..
    '''</summary>
    Friend Shared ReadOnly Property STR_12028() As String
        Get
            Return ResourceManager.GetString("STR_12028", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air can only be calculated from CO₂ in flue gas (dry)..
    '''</summary>
    Friend Shared ReadOnly Property STR_12029() As String
        Get
            Return ResourceManager.GetString("STR_12029", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Excess air can only be calculated from CO₂ in flue gas (wet)..
    '''</summary>
    Friend Shared ReadOnly Property STR_12030() As String
        Get
            Return ResourceManager.GetString("STR_12030", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Wall losses (%).
    '''</summary>
    Friend Shared ReadOnly Property STR_12031() As String
        Get
            Return ResourceManager.GetString("STR_12031", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air preheating.
    '''</summary>
    Friend Shared ReadOnly Property STR_12032() As String
        Get
            Return ResourceManager.GetString("STR_12032", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Combustion air.
    '''</summary>
    Friend Shared ReadOnly Property STR_12033() As String
        Get
            Return ResourceManager.GetString("STR_12033", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air temperature.
    '''</summary>
    Friend Shared ReadOnly Property STR_12034() As String
        Get
            Return ResourceManager.GetString("STR_12034", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air source..
    '''</summary>
    Friend Shared ReadOnly Property STR_12035() As String
        Get
            Return ResourceManager.GetString("STR_12035", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Boiler room ceiling.
    '''</summary>
    Friend Shared ReadOnly Property STR_12036() As String
        Get
            Return ResourceManager.GetString("STR_12036", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Boiler room floor.
    '''</summary>
    Friend Shared ReadOnly Property STR_12037() As String
        Get
            Return ResourceManager.GetString("STR_12037", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air compressor cooling.
    '''</summary>
    Friend Shared ReadOnly Property STR_12038() As String
        Get
            Return ResourceManager.GetString("STR_12038", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Exterior.
    '''</summary>
    Friend Shared ReadOnly Property STR_12039() As String
        Get
            Return ResourceManager.GetString("STR_12039", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Other.
    '''</summary>
    Friend Shared ReadOnly Property STR_12040() As String
        Get
            Return ResourceManager.GetString("STR_12040", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Initial.
    '''</summary>
    Friend Shared ReadOnly Property STR_12041() As String
        Get
            Return ResourceManager.GetString("STR_12041", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Final.
    '''</summary>
    Friend Shared ReadOnly Property STR_12042() As String
        Get
            Return ResourceManager.GetString("STR_12042", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Heat supplied by combustion air after air preheating is lower than the heat supplied by combustion air before being preheating.
    '''  Check if the final temperature is higher than the initial temperature..
    '''</summary>
    Friend Shared ReadOnly Property STR_12043() As String
        Get
            Return ResourceManager.GetString("STR_12043", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Enthalpy.
    '''</summary>
    Friend Shared ReadOnly Property STR_12044() As String
        Get
            Return ResourceManager.GetString("STR_12044", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Humidity.
    '''</summary>
    Friend Shared ReadOnly Property STR_12045() As String
        Get
            Return ResourceManager.GetString("STR_12045", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air.
    '''</summary>
    Friend Shared ReadOnly Property STR_12046() As String
        Get
            Return ResourceManager.GetString("STR_12046", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Fluegas.
    '''</summary>
    Friend Shared ReadOnly Property STR_12047() As String
        Get
            Return ResourceManager.GetString("STR_12047", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Flue gas.
    '''</summary>
    Friend Shared ReadOnly Property STR_12048() As String
        Get
            Return ResourceManager.GetString("STR_12048", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Combustion air.
    '''</summary>
    Friend Shared ReadOnly Property STR_12049() As String
        Get
            Return ResourceManager.GetString("STR_12049", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Control damper.
    '''</summary>
    Friend Shared ReadOnly Property STR_12050() As String
        Get
            Return ResourceManager.GetString("STR_12050", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Humidity.
    '''</summary>
    Friend Shared ReadOnly Property STR_12051() As String
        Get
            Return ResourceManager.GetString("STR_12051", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Boiler.
    '''</summary>
    Friend Shared ReadOnly Property STR_12052() As String
        Get
            Return ResourceManager.GetString("STR_12052", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Steam.
    '''</summary>
    Friend Shared ReadOnly Property STR_12053() As String
        Get
            Return ResourceManager.GetString("STR_12053", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Heatsource.
    '''</summary>
    Friend Shared ReadOnly Property STR_12054() As String
        Get
            Return ResourceManager.GetString("STR_12054", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Other.
    '''</summary>
    Friend Shared ReadOnly Property STR_12055() As String
        Get
            Return ResourceManager.GetString("STR_12055", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Fuel temeprature.
    '''</summary>
    Friend Shared ReadOnly Property STR_12056() As String
        Get
            Return ResourceManager.GetString("STR_12056", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Preheating.
    '''</summary>
    Friend Shared ReadOnly Property STR_12057() As String
        Get
            Return ResourceManager.GetString("STR_12057", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Preheating.
    '''</summary>
    Friend Shared ReadOnly Property STR_12058() As String
        Get
            Return ResourceManager.GetString("STR_12058", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Heat supplied by fuel after preheating is lower than fuel combustion heat supplied to the combustion chamber.
    '''  Verify if the fuel preheating is higher than the fuel combustion heat supplied.
    '''  The fuel preheating can&apos;t be higher than the fuel combustion heat supplied.
    '''</summary>
    Friend Shared ReadOnly Property STR_12059() As String
        Get
            Return ResourceManager.GetString("STR_12059", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Flue gas to combustion air heat exchager.
    '''</summary>
    Friend Shared ReadOnly Property STR_1297() As String
        Get
            Return ResourceManager.GetString("STR_1297", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à  .
    '''</summary>
    Friend Shared ReadOnly Property STR_1298() As String
        Get
            Return ResourceManager.GetString("STR_1298", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Combustion air by waste heat.
    '''</summary>
    Friend Shared ReadOnly Property STR_1299() As String
        Get
            Return ResourceManager.GetString("STR_1299", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à CO Results at Defined Excess Air.
    '''</summary>
    Friend Shared ReadOnly Property STR_1717() As String
        Get
            Return ResourceManager.GetString("STR_1717", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à CO Inputs.
    '''</summary>
    Friend Shared ReadOnly Property STR_1718() As String
        Get
            Return ResourceManager.GetString("STR_1718", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à CO unit.
    '''</summary>
    Friend Shared ReadOnly Property STR_1719() As String
        Get
            Return ResourceManager.GetString("STR_1719", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Flue gas to flue gas.
    '''</summary>
    Friend Shared ReadOnly Property STR_6134() As String
        Get
            Return ResourceManager.GetString("STR_6134", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Combustion chamber.
    '''</summary>
    Friend Shared ReadOnly Property STR_6135() As String
        Get
            Return ResourceManager.GetString("STR_6135", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Auxilliary.
    '''</summary>
    Friend Shared ReadOnly Property STR_6136() As String
        Get
            Return ResourceManager.GetString("STR_6136", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Position.
    '''</summary>
    Friend Shared ReadOnly Property STR_6137() As String
        Get
            Return ResourceManager.GetString("STR_6137", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Needle valve.
    '''</summary>
    Friend Shared ReadOnly Property STR_6138() As String
        Get
            Return ResourceManager.GetString("STR_6138", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Butterfly valve.
    '''</summary>
    Friend Shared ReadOnly Property STR_6139() As String
        Get
            Return ResourceManager.GetString("STR_6139", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Burner.
    '''</summary>
    Friend Shared ReadOnly Property STR_6140() As String
        Get
            Return ResourceManager.GetString("STR_6140", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Final temperature.
    '''</summary>
    Friend Shared ReadOnly Property STR_6141() As String
        Get
            Return ResourceManager.GetString("STR_6141", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Specify final temperature.
    '''</summary>
    Friend Shared ReadOnly Property STR_6142() As String
        Get
            Return ResourceManager.GetString("STR_6142", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Specify adiabatic.
    '''</summary>
    Friend Shared ReadOnly Property STR_6143() As String
        Get
            Return ResourceManager.GetString("STR_6143", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à With Grid.
    '''</summary>
    Friend Shared ReadOnly Property STR_6144() As String
        Get
            Return ResourceManager.GetString("STR_6144", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à With Mesh.
    '''</summary>
    Friend Shared ReadOnly Property STR_6145() As String
        Get
            Return ResourceManager.GetString("STR_6145", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Pressure drop.
    '''</summary>
    Friend Shared ReadOnly Property STR_6146() As String
        Get
            Return ResourceManager.GetString("STR_6146", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Cyclone.
    '''</summary>
    Friend Shared ReadOnly Property STR_6147() As String
        Get
            Return ResourceManager.GetString("STR_6147", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Length.
    '''</summary>
    Friend Shared ReadOnly Property STR_6148() As String
        Get
            Return ResourceManager.GetString("STR_6148", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Height.
    '''</summary>
    Friend Shared ReadOnly Property STR_6149() As String
        Get
            Return ResourceManager.GetString("STR_6149", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air preheating.
    '''</summary>
    Friend Shared ReadOnly Property STR_800() As String
        Get
            Return ResourceManager.GetString("STR_800", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air pre-heating level.
    '''</summary>
    Friend Shared ReadOnly Property STR_801() As String
        Get
            Return ResourceManager.GetString("STR_801", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air source.
    '''</summary>
    Friend Shared ReadOnly Property STR_802() As String
        Get
            Return ResourceManager.GetString("STR_802", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Boiler room ceiling.
    '''</summary>
    Friend Shared ReadOnly Property STR_803() As String
        Get
            Return ResourceManager.GetString("STR_803", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Boiler room floor.
    '''</summary>
    Friend Shared ReadOnly Property STR_804() As String
        Get
            Return ResourceManager.GetString("STR_804", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Air compressor cooling.
    '''</summary>
    Friend Shared ReadOnly Property STR_805() As String
        Get
            Return ResourceManager.GetString("STR_805", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Exterior.
    '''</summary>
    Friend Shared ReadOnly Property STR_806() As String
        Get
            Return ResourceManager.GetString("STR_806", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une chaîne localisée semblable à Other.
    '''</summary>
    Friend Shared ReadOnly Property STR_807() As String
        Get
            Return ResourceManager.GetString("STR_807", resourceCulture)
        End Get
    End Property
End Class
