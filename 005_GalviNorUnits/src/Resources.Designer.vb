Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class English
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalviNor.Units.English", GetType(English).Assembly)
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
    '''  Looks up a localized string similar to Thread safe method. Might force a garbage collection.
    '''</summary>
    Friend Shared ReadOnly Property STR_101() As String
        Get
            Return ResourceManager.GetString("STR_101", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The value is not parseable(null or Empty String).
    '''</summary>
    Friend Shared ReadOnly Property STR_102() As String
        Get
            Return ResourceManager.GetString("STR_102", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The value could not be parsed to Numeric Value.
    '''</summary>
    Friend Shared ReadOnly Property STR_103() As String
        Get
            Return ResourceManager.GetString("STR_103", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The value is not valid.
    '''</summary>
    Friend Shared ReadOnly Property STR_104() As String
        Get
            Return ResourceManager.GetString("STR_104", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Unable to perform operation between units. Units: {0} and {1} are not equals..
    '''</summary>
    Friend Shared ReadOnly Property STR_105() As String
        Get
            Return ResourceManager.GetString("STR_105", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Unable to perform operation between units. Units: {0} and {1} are not equals, conversion must take be done outside class..
    '''</summary>
    Friend Shared ReadOnly Property STR_106() As String
        Get
            Return ResourceManager.GetString("STR_106", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to This unitGroup: {0}, does not seem to contain {1}. Valid Unit Group contain a base unit that identify the unitGroup..
    '''</summary>
    Friend Shared ReadOnly Property STR_107() As String
        Get
            Return ResourceManager.GetString("STR_107", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mass Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_11033() As String
        Get
            Return ResourceManager.GetString("STR_11033", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Distance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11034() As String
        Get
            Return ResourceManager.GetString("STR_11034", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Enthalpy.
    '''</summary>
    Friend Shared ReadOnly Property STR_11035() As String
        Get
            Return ResourceManager.GetString("STR_11035", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Specific Volume.
    '''</summary>
    Friend Shared ReadOnly Property STR_11038() As String
        Get
            Return ResourceManager.GetString("STR_11038", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Enthalpy Temperature Difference.
    '''</summary>
    Friend Shared ReadOnly Property STR_11039() As String
        Get
            Return ResourceManager.GetString("STR_11039", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Differential Temperature.
    '''</summary>
    Friend Shared ReadOnly Property STR_11040() As String
        Get
            Return ResourceManager.GetString("STR_11040", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Differential Pressure.
    '''</summary>
    Friend Shared ReadOnly Property STR_11041() As String
        Get
            Return ResourceManager.GetString("STR_11041", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Permeance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11048() As String
        Get
            Return ResourceManager.GetString("STR_11048", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Transfer Coefficient.
    '''</summary>
    Friend Shared ReadOnly Property STR_11049() As String
        Get
            Return ResourceManager.GetString("STR_11049", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Transfer Conductance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11050() As String
        Get
            Return ResourceManager.GetString("STR_11050", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Transfer Resistance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11051() As String
        Get
            Return ResourceManager.GetString("STR_11051", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Thermal Conductivity.
    '''</summary>
    Friend Shared ReadOnly Property STR_11052() As String
        Get
            Return ResourceManager.GetString("STR_11052", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Thermal Resistance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11053() As String
        Get
            Return ResourceManager.GetString("STR_11053", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Thermal Conductance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11054() As String
        Get
            Return ResourceManager.GetString("STR_11054", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Superheat Subcooling.
    '''</summary>
    Friend Shared ReadOnly Property STR_11055() As String
        Get
            Return ResourceManager.GetString("STR_11055", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Specific Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_11056() As String
        Get
            Return ResourceManager.GetString("STR_11056", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Flux.
    '''</summary>
    Friend Shared ReadOnly Property STR_11057() As String
        Get
            Return ResourceManager.GetString("STR_11057", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Rate.
    '''</summary>
    Friend Shared ReadOnly Property STR_11058() As String
        Get
            Return ResourceManager.GetString("STR_11058", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Duct Area.
    '''</summary>
    Friend Shared ReadOnly Property STR_11059() As String
        Get
            Return ResourceManager.GetString("STR_11059", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Duct Leakage.
    '''</summary>
    Friend Shared ReadOnly Property STR_11060() As String
        Get
            Return ResourceManager.GetString("STR_11060", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Approach HDD..
    '''</summary>
    Friend Shared ReadOnly Property STR_11061() As String
        Get
            Return ResourceManager.GetString("STR_11061", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Volume Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_11062() As String
        Get
            Return ResourceManager.GetString("STR_11062", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Pollutant Flux.
    '''</summary>
    Friend Shared ReadOnly Property STR_11063() As String
        Get
            Return ResourceManager.GetString("STR_11063", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Order Of Magnitude.
    '''</summary>
    Friend Shared ReadOnly Property STR_111() As String
        Get
            Return ResourceManager.GetString("STR_111", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Unknown.
    '''</summary>
    Friend Shared ReadOnly Property STR_112() As String
        Get
            Return ResourceManager.GetString("STR_112", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Temperature.
    '''</summary>
    Friend Shared ReadOnly Property STR_113() As String
        Get
            Return ResourceManager.GetString("STR_113", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Length.
    '''</summary>
    Friend Shared ReadOnly Property STR_114() As String
        Get
            Return ResourceManager.GetString("STR_114", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Area.
    '''</summary>
    Friend Shared ReadOnly Property STR_115() As String
        Get
            Return ResourceManager.GetString("STR_115", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Volume.
    '''</summary>
    Friend Shared ReadOnly Property STR_116() As String
        Get
            Return ResourceManager.GetString("STR_116", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Density.
    '''</summary>
    Friend Shared ReadOnly Property STR_117() As String
        Get
            Return ResourceManager.GetString("STR_117", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Volume Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_118() As String
        Get
            Return ResourceManager.GetString("STR_118", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mass.
    '''</summary>
    Friend Shared ReadOnly Property STR_119() As String
        Get
            Return ResourceManager.GetString("STR_119", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mass Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_120() As String
        Get
            Return ResourceManager.GetString("STR_120", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Power.
    '''</summary>
    Friend Shared ReadOnly Property STR_148() As String
        Get
            Return ResourceManager.GetString("STR_148", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Energy.
    '''</summary>
    Friend Shared ReadOnly Property STR_149() As String
        Get
            Return ResourceManager.GetString("STR_149", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Specific Energy.
    '''</summary>
    Friend Shared ReadOnly Property STR_150() As String
        Get
            Return ResourceManager.GetString("STR_150", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Equivalence Ratio.
    '''</summary>
    Friend Shared ReadOnly Property STR_151() As String
        Get
            Return ResourceManager.GetString("STR_151", resourceCulture)
        End Get
    End Property
End Class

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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalviNor.Units.Francais", GetType(Francais).Assembly)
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
    '''  Looks up a localized string similar to Thread safe method. Might force a garbage collection.
    '''</summary>
    Friend Shared ReadOnly Property STR_101() As String
        Get
            Return ResourceManager.GetString("STR_101", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The value is not parseable(null or Empty String).
    '''</summary>
    Friend Shared ReadOnly Property STR_102() As String
        Get
            Return ResourceManager.GetString("STR_102", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The value could not be parsed to Numeric Value.
    '''</summary>
    Friend Shared ReadOnly Property STR_103() As String
        Get
            Return ResourceManager.GetString("STR_103", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The value is not valid.
    '''</summary>
    Friend Shared ReadOnly Property STR_104() As String
        Get
            Return ResourceManager.GetString("STR_104", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Unable to perform operation between units. Units: {0} and {1} are not equals..
    '''</summary>
    Friend Shared ReadOnly Property STR_105() As String
        Get
            Return ResourceManager.GetString("STR_105", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Unable to perform operation between units. Units: {0} and {1} are not equals, conversion must take be done outside class..
    '''</summary>
    Friend Shared ReadOnly Property STR_106() As String
        Get
            Return ResourceManager.GetString("STR_106", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to This unitGroup: {0}, does not seem to contain {1}. Valid Unit Group contain a base unit that identify the unitGroup..
    '''</summary>
    Friend Shared ReadOnly Property STR_107() As String
        Get
            Return ResourceManager.GetString("STR_107", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mass Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_11033() As String
        Get
            Return ResourceManager.GetString("STR_11033", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Distance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11034() As String
        Get
            Return ResourceManager.GetString("STR_11034", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Enthalpy.
    '''</summary>
    Friend Shared ReadOnly Property STR_11035() As String
        Get
            Return ResourceManager.GetString("STR_11035", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Specific Volume.
    '''</summary>
    Friend Shared ReadOnly Property STR_11038() As String
        Get
            Return ResourceManager.GetString("STR_11038", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Enthalpy Temperature Difference.
    '''</summary>
    Friend Shared ReadOnly Property STR_11039() As String
        Get
            Return ResourceManager.GetString("STR_11039", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Differential Temperature.
    '''</summary>
    Friend Shared ReadOnly Property STR_11040() As String
        Get
            Return ResourceManager.GetString("STR_11040", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Differential Pressure.
    '''</summary>
    Friend Shared ReadOnly Property STR_11041() As String
        Get
            Return ResourceManager.GetString("STR_11041", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Permeance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11048() As String
        Get
            Return ResourceManager.GetString("STR_11048", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Transfer Coefficient.
    '''</summary>
    Friend Shared ReadOnly Property STR_11049() As String
        Get
            Return ResourceManager.GetString("STR_11049", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Transfer Conductance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11050() As String
        Get
            Return ResourceManager.GetString("STR_11050", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Transfer Resistance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11051() As String
        Get
            Return ResourceManager.GetString("STR_11051", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Thermal Conductivity.
    '''</summary>
    Friend Shared ReadOnly Property STR_11052() As String
        Get
            Return ResourceManager.GetString("STR_11052", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Thermal Resistance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11053() As String
        Get
            Return ResourceManager.GetString("STR_11053", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Thermal Conductance.
    '''</summary>
    Friend Shared ReadOnly Property STR_11054() As String
        Get
            Return ResourceManager.GetString("STR_11054", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Superheat Subcooling.
    '''</summary>
    Friend Shared ReadOnly Property STR_11055() As String
        Get
            Return ResourceManager.GetString("STR_11055", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Specific Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_11056() As String
        Get
            Return ResourceManager.GetString("STR_11056", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Flux.
    '''</summary>
    Friend Shared ReadOnly Property STR_11057() As String
        Get
            Return ResourceManager.GetString("STR_11057", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Heat Rate.
    '''</summary>
    Friend Shared ReadOnly Property STR_11058() As String
        Get
            Return ResourceManager.GetString("STR_11058", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Duct Area.
    '''</summary>
    Friend Shared ReadOnly Property STR_11059() As String
        Get
            Return ResourceManager.GetString("STR_11059", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Duct Leakage.
    '''</summary>
    Friend Shared ReadOnly Property STR_11060() As String
        Get
            Return ResourceManager.GetString("STR_11060", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Approach HDD..
    '''</summary>
    Friend Shared ReadOnly Property STR_11061() As String
        Get
            Return ResourceManager.GetString("STR_11061", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Volume Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_11062() As String
        Get
            Return ResourceManager.GetString("STR_11062", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Pollutant Flux.
    '''</summary>
    Friend Shared ReadOnly Property STR_11063() As String
        Get
            Return ResourceManager.GetString("STR_11063", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Order Of Magnitude.
    '''</summary>
    Friend Shared ReadOnly Property STR_111() As String
        Get
            Return ResourceManager.GetString("STR_111", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Unknown.
    '''</summary>
    Friend Shared ReadOnly Property STR_112() As String
        Get
            Return ResourceManager.GetString("STR_112", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Temperature.
    '''</summary>
    Friend Shared ReadOnly Property STR_113() As String
        Get
            Return ResourceManager.GetString("STR_113", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Length.
    '''</summary>
    Friend Shared ReadOnly Property STR_114() As String
        Get
            Return ResourceManager.GetString("STR_114", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Area.
    '''</summary>
    Friend Shared ReadOnly Property STR_115() As String
        Get
            Return ResourceManager.GetString("STR_115", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Volume.
    '''</summary>
    Friend Shared ReadOnly Property STR_116() As String
        Get
            Return ResourceManager.GetString("STR_116", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Density.
    '''</summary>
    Friend Shared ReadOnly Property STR_117() As String
        Get
            Return ResourceManager.GetString("STR_117", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Volume Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_118() As String
        Get
            Return ResourceManager.GetString("STR_118", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mass.
    '''</summary>
    Friend Shared ReadOnly Property STR_119() As String
        Get
            Return ResourceManager.GetString("STR_119", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mass Flow.
    '''</summary>
    Friend Shared ReadOnly Property STR_120() As String
        Get
            Return ResourceManager.GetString("STR_120", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Power.
    '''</summary>
    Friend Shared ReadOnly Property STR_148() As String
        Get
            Return ResourceManager.GetString("STR_148", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Energy.
    '''</summary>
    Friend Shared ReadOnly Property STR_149() As String
        Get
            Return ResourceManager.GetString("STR_149", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Specific Energy.
    '''</summary>
    Friend Shared ReadOnly Property STR_150() As String
        Get
            Return ResourceManager.GetString("STR_150", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Equivalence Ratio.
    '''</summary>
    Friend Shared ReadOnly Property STR_151() As String
        Get
            Return ResourceManager.GetString("STR_151", resourceCulture)
        End Get
    End Property
End Class
