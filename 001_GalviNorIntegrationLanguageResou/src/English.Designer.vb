Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Partial Friend Class English
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalviNor.Integration.LanguageResources.English", GetType(English).Assembly)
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
    
    Friend Shared ReadOnly Property STR_100() As String
        Get
            Return ResourceManager.GetString("STR_100", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10000() As String
        Get
            Return ResourceManager.GetString("STR_10000", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10001() As String
        Get
            Return ResourceManager.GetString("STR_10001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10002() As String
        Get
            Return ResourceManager.GetString("STR_10002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10003() As String
        Get
            Return ResourceManager.GetString("STR_10003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10004() As String
        Get
            Return ResourceManager.GetString("STR_10004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10005() As String
        Get
            Return ResourceManager.GetString("STR_10005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10006() As String
        Get
            Return ResourceManager.GetString("STR_10006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10007() As String
        Get
            Return ResourceManager.GetString("STR_10007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10008() As String
        Get
            Return ResourceManager.GetString("STR_10008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10009() As String
        Get
            Return ResourceManager.GetString("STR_10009", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1001() As String
        Get
            Return ResourceManager.GetString("STR_1001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10010() As String
        Get
            Return ResourceManager.GetString("STR_10010", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10011() As String
        Get
            Return ResourceManager.GetString("STR_10011", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10012() As String
        Get
            Return ResourceManager.GetString("STR_10012", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10013() As String
        Get
            Return ResourceManager.GetString("STR_10013", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10014() As String
        Get
            Return ResourceManager.GetString("STR_10014", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10015() As String
        Get
            Return ResourceManager.GetString("STR_10015", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10016() As String
        Get
            Return ResourceManager.GetString("STR_10016", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10017() As String
        Get
            Return ResourceManager.GetString("STR_10017", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10018() As String
        Get
            Return ResourceManager.GetString("STR_10018", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10019() As String
        Get
            Return ResourceManager.GetString("STR_10019", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1002() As String
        Get
            Return ResourceManager.GetString("STR_1002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10020() As String
        Get
            Return ResourceManager.GetString("STR_10020", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10021() As String
        Get
            Return ResourceManager.GetString("STR_10021", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10022() As String
        Get
            Return ResourceManager.GetString("STR_10022", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10023() As String
        Get
            Return ResourceManager.GetString("STR_10023", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10024() As String
        Get
            Return ResourceManager.GetString("STR_10024", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10025() As String
        Get
            Return ResourceManager.GetString("STR_10025", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10026() As String
        Get
            Return ResourceManager.GetString("STR_10026", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10027() As String
        Get
            Return ResourceManager.GetString("STR_10027", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10028() As String
        Get
            Return ResourceManager.GetString("STR_10028", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10029() As String
        Get
            Return ResourceManager.GetString("STR_10029", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1003() As String
        Get
            Return ResourceManager.GetString("STR_1003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10030() As String
        Get
            Return ResourceManager.GetString("STR_10030", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10031() As String
        Get
            Return ResourceManager.GetString("STR_10031", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10032() As String
        Get
            Return ResourceManager.GetString("STR_10032", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10033() As String
        Get
            Return ResourceManager.GetString("STR_10033", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10034() As String
        Get
            Return ResourceManager.GetString("STR_10034", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10035() As String
        Get
            Return ResourceManager.GetString("STR_10035", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10036() As String
        Get
            Return ResourceManager.GetString("STR_10036", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10037() As String
        Get
            Return ResourceManager.GetString("STR_10037", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10038() As String
        Get
            Return ResourceManager.GetString("STR_10038", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10039() As String
        Get
            Return ResourceManager.GetString("STR_10039", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1004() As String
        Get
            Return ResourceManager.GetString("STR_1004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10040() As String
        Get
            Return ResourceManager.GetString("STR_10040", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10041() As String
        Get
            Return ResourceManager.GetString("STR_10041", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10042() As String
        Get
            Return ResourceManager.GetString("STR_10042", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10043() As String
        Get
            Return ResourceManager.GetString("STR_10043", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10044() As String
        Get
            Return ResourceManager.GetString("STR_10044", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10045() As String
        Get
            Return ResourceManager.GetString("STR_10045", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10046() As String
        Get
            Return ResourceManager.GetString("STR_10046", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10047() As String
        Get
            Return ResourceManager.GetString("STR_10047", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10048() As String
        Get
            Return ResourceManager.GetString("STR_10048", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10049() As String
        Get
            Return ResourceManager.GetString("STR_10049", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1005() As String
        Get
            Return ResourceManager.GetString("STR_1005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10050() As String
        Get
            Return ResourceManager.GetString("STR_10050", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10051() As String
        Get
            Return ResourceManager.GetString("STR_10051", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10052() As String
        Get
            Return ResourceManager.GetString("STR_10052", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10053() As String
        Get
            Return ResourceManager.GetString("STR_10053", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10054() As String
        Get
            Return ResourceManager.GetString("STR_10054", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10055() As String
        Get
            Return ResourceManager.GetString("STR_10055", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10056() As String
        Get
            Return ResourceManager.GetString("STR_10056", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10057() As String
        Get
            Return ResourceManager.GetString("STR_10057", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10058() As String
        Get
            Return ResourceManager.GetString("STR_10058", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10059() As String
        Get
            Return ResourceManager.GetString("STR_10059", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1006() As String
        Get
            Return ResourceManager.GetString("STR_1006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10060() As String
        Get
            Return ResourceManager.GetString("STR_10060", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10061() As String
        Get
            Return ResourceManager.GetString("STR_10061", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10062() As String
        Get
            Return ResourceManager.GetString("STR_10062", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10063() As String
        Get
            Return ResourceManager.GetString("STR_10063", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10064() As String
        Get
            Return ResourceManager.GetString("STR_10064", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10065() As String
        Get
            Return ResourceManager.GetString("STR_10065", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10066() As String
        Get
            Return ResourceManager.GetString("STR_10066", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10067() As String
        Get
            Return ResourceManager.GetString("STR_10067", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10068() As String
        Get
            Return ResourceManager.GetString("STR_10068", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10069() As String
        Get
            Return ResourceManager.GetString("STR_10069", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1007() As String
        Get
            Return ResourceManager.GetString("STR_1007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10070() As String
        Get
            Return ResourceManager.GetString("STR_10070", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10071() As String
        Get
            Return ResourceManager.GetString("STR_10071", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10072() As String
        Get
            Return ResourceManager.GetString("STR_10072", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10073() As String
        Get
            Return ResourceManager.GetString("STR_10073", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10074() As String
        Get
            Return ResourceManager.GetString("STR_10074", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10075() As String
        Get
            Return ResourceManager.GetString("STR_10075", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10076() As String
        Get
            Return ResourceManager.GetString("STR_10076", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10077() As String
        Get
            Return ResourceManager.GetString("STR_10077", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10078() As String
        Get
            Return ResourceManager.GetString("STR_10078", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10079() As String
        Get
            Return ResourceManager.GetString("STR_10079", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1008() As String
        Get
            Return ResourceManager.GetString("STR_1008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10080() As String
        Get
            Return ResourceManager.GetString("STR_10080", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10081() As String
        Get
            Return ResourceManager.GetString("STR_10081", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10082() As String
        Get
            Return ResourceManager.GetString("STR_10082", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10083() As String
        Get
            Return ResourceManager.GetString("STR_10083", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10084() As String
        Get
            Return ResourceManager.GetString("STR_10084", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10085() As String
        Get
            Return ResourceManager.GetString("STR_10085", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10086() As String
        Get
            Return ResourceManager.GetString("STR_10086", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10087() As String
        Get
            Return ResourceManager.GetString("STR_10087", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10088() As String
        Get
            Return ResourceManager.GetString("STR_10088", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10089() As String
        Get
            Return ResourceManager.GetString("STR_10089", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1009() As String
        Get
            Return ResourceManager.GetString("STR_1009", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10090() As String
        Get
            Return ResourceManager.GetString("STR_10090", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10091() As String
        Get
            Return ResourceManager.GetString("STR_10091", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10092() As String
        Get
            Return ResourceManager.GetString("STR_10092", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10093() As String
        Get
            Return ResourceManager.GetString("STR_10093", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10094() As String
        Get
            Return ResourceManager.GetString("STR_10094", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10095() As String
        Get
            Return ResourceManager.GetString("STR_10095", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10096() As String
        Get
            Return ResourceManager.GetString("STR_10096", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10097() As String
        Get
            Return ResourceManager.GetString("STR_10097", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10098() As String
        Get
            Return ResourceManager.GetString("STR_10098", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10099() As String
        Get
            Return ResourceManager.GetString("STR_10099", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_101() As String
        Get
            Return ResourceManager.GetString("STR_101", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1010() As String
        Get
            Return ResourceManager.GetString("STR_1010", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10100() As String
        Get
            Return ResourceManager.GetString("STR_10100", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10101() As String
        Get
            Return ResourceManager.GetString("STR_10101", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10102() As String
        Get
            Return ResourceManager.GetString("STR_10102", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10103() As String
        Get
            Return ResourceManager.GetString("STR_10103", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10104() As String
        Get
            Return ResourceManager.GetString("STR_10104", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10105() As String
        Get
            Return ResourceManager.GetString("STR_10105", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10106() As String
        Get
            Return ResourceManager.GetString("STR_10106", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10107() As String
        Get
            Return ResourceManager.GetString("STR_10107", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10108() As String
        Get
            Return ResourceManager.GetString("STR_10108", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10109() As String
        Get
            Return ResourceManager.GetString("STR_10109", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1011() As String
        Get
            Return ResourceManager.GetString("STR_1011", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10110() As String
        Get
            Return ResourceManager.GetString("STR_10110", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10111() As String
        Get
            Return ResourceManager.GetString("STR_10111", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10112() As String
        Get
            Return ResourceManager.GetString("STR_10112", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10113() As String
        Get
            Return ResourceManager.GetString("STR_10113", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10114() As String
        Get
            Return ResourceManager.GetString("STR_10114", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10115() As String
        Get
            Return ResourceManager.GetString("STR_10115", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10116() As String
        Get
            Return ResourceManager.GetString("STR_10116", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10117() As String
        Get
            Return ResourceManager.GetString("STR_10117", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10118() As String
        Get
            Return ResourceManager.GetString("STR_10118", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10119() As String
        Get
            Return ResourceManager.GetString("STR_10119", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1012() As String
        Get
            Return ResourceManager.GetString("STR_1012", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10120() As String
        Get
            Return ResourceManager.GetString("STR_10120", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10121() As String
        Get
            Return ResourceManager.GetString("STR_10121", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10122() As String
        Get
            Return ResourceManager.GetString("STR_10122", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10123() As String
        Get
            Return ResourceManager.GetString("STR_10123", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10124() As String
        Get
            Return ResourceManager.GetString("STR_10124", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10125() As String
        Get
            Return ResourceManager.GetString("STR_10125", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10126() As String
        Get
            Return ResourceManager.GetString("STR_10126", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10127() As String
        Get
            Return ResourceManager.GetString("STR_10127", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10128() As String
        Get
            Return ResourceManager.GetString("STR_10128", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10129() As String
        Get
            Return ResourceManager.GetString("STR_10129", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1013() As String
        Get
            Return ResourceManager.GetString("STR_1013", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10130() As String
        Get
            Return ResourceManager.GetString("STR_10130", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10131() As String
        Get
            Return ResourceManager.GetString("STR_10131", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10132() As String
        Get
            Return ResourceManager.GetString("STR_10132", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10133() As String
        Get
            Return ResourceManager.GetString("STR_10133", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10134() As String
        Get
            Return ResourceManager.GetString("STR_10134", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10135() As String
        Get
            Return ResourceManager.GetString("STR_10135", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10136() As String
        Get
            Return ResourceManager.GetString("STR_10136", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10137() As String
        Get
            Return ResourceManager.GetString("STR_10137", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10138() As String
        Get
            Return ResourceManager.GetString("STR_10138", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10139() As String
        Get
            Return ResourceManager.GetString("STR_10139", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1014() As String
        Get
            Return ResourceManager.GetString("STR_1014", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10140() As String
        Get
            Return ResourceManager.GetString("STR_10140", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10141() As String
        Get
            Return ResourceManager.GetString("STR_10141", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10142() As String
        Get
            Return ResourceManager.GetString("STR_10142", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10143() As String
        Get
            Return ResourceManager.GetString("STR_10143", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10144() As String
        Get
            Return ResourceManager.GetString("STR_10144", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10145() As String
        Get
            Return ResourceManager.GetString("STR_10145", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10146() As String
        Get
            Return ResourceManager.GetString("STR_10146", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10147() As String
        Get
            Return ResourceManager.GetString("STR_10147", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10148() As String
        Get
            Return ResourceManager.GetString("STR_10148", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10149() As String
        Get
            Return ResourceManager.GetString("STR_10149", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1015() As String
        Get
            Return ResourceManager.GetString("STR_1015", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10150() As String
        Get
            Return ResourceManager.GetString("STR_10150", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10151() As String
        Get
            Return ResourceManager.GetString("STR_10151", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10152() As String
        Get
            Return ResourceManager.GetString("STR_10152", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10153() As String
        Get
            Return ResourceManager.GetString("STR_10153", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10154() As String
        Get
            Return ResourceManager.GetString("STR_10154", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10155() As String
        Get
            Return ResourceManager.GetString("STR_10155", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10156() As String
        Get
            Return ResourceManager.GetString("STR_10156", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10157() As String
        Get
            Return ResourceManager.GetString("STR_10157", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10158() As String
        Get
            Return ResourceManager.GetString("STR_10158", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10159() As String
        Get
            Return ResourceManager.GetString("STR_10159", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1016() As String
        Get
            Return ResourceManager.GetString("STR_1016", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10160() As String
        Get
            Return ResourceManager.GetString("STR_10160", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10161() As String
        Get
            Return ResourceManager.GetString("STR_10161", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10162() As String
        Get
            Return ResourceManager.GetString("STR_10162", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10163() As String
        Get
            Return ResourceManager.GetString("STR_10163", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10164() As String
        Get
            Return ResourceManager.GetString("STR_10164", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10165() As String
        Get
            Return ResourceManager.GetString("STR_10165", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10166() As String
        Get
            Return ResourceManager.GetString("STR_10166", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10167() As String
        Get
            Return ResourceManager.GetString("STR_10167", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10168() As String
        Get
            Return ResourceManager.GetString("STR_10168", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10169() As String
        Get
            Return ResourceManager.GetString("STR_10169", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1017() As String
        Get
            Return ResourceManager.GetString("STR_1017", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10170() As String
        Get
            Return ResourceManager.GetString("STR_10170", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10171() As String
        Get
            Return ResourceManager.GetString("STR_10171", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10172() As String
        Get
            Return ResourceManager.GetString("STR_10172", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10173() As String
        Get
            Return ResourceManager.GetString("STR_10173", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10174() As String
        Get
            Return ResourceManager.GetString("STR_10174", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10175() As String
        Get
            Return ResourceManager.GetString("STR_10175", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10176() As String
        Get
            Return ResourceManager.GetString("STR_10176", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10177() As String
        Get
            Return ResourceManager.GetString("STR_10177", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10178() As String
        Get
            Return ResourceManager.GetString("STR_10178", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10179() As String
        Get
            Return ResourceManager.GetString("STR_10179", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1018() As String
        Get
            Return ResourceManager.GetString("STR_1018", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10180() As String
        Get
            Return ResourceManager.GetString("STR_10180", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10181() As String
        Get
            Return ResourceManager.GetString("STR_10181", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10182() As String
        Get
            Return ResourceManager.GetString("STR_10182", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10183() As String
        Get
            Return ResourceManager.GetString("STR_10183", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10184() As String
        Get
            Return ResourceManager.GetString("STR_10184", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10185() As String
        Get
            Return ResourceManager.GetString("STR_10185", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10186() As String
        Get
            Return ResourceManager.GetString("STR_10186", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10187() As String
        Get
            Return ResourceManager.GetString("STR_10187", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10188() As String
        Get
            Return ResourceManager.GetString("STR_10188", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10189() As String
        Get
            Return ResourceManager.GetString("STR_10189", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1019() As String
        Get
            Return ResourceManager.GetString("STR_1019", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10190() As String
        Get
            Return ResourceManager.GetString("STR_10190", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10191() As String
        Get
            Return ResourceManager.GetString("STR_10191", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10192() As String
        Get
            Return ResourceManager.GetString("STR_10192", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10193() As String
        Get
            Return ResourceManager.GetString("STR_10193", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10194() As String
        Get
            Return ResourceManager.GetString("STR_10194", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10195() As String
        Get
            Return ResourceManager.GetString("STR_10195", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10196() As String
        Get
            Return ResourceManager.GetString("STR_10196", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10197() As String
        Get
            Return ResourceManager.GetString("STR_10197", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10198() As String
        Get
            Return ResourceManager.GetString("STR_10198", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10199() As String
        Get
            Return ResourceManager.GetString("STR_10199", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_102() As String
        Get
            Return ResourceManager.GetString("STR_102", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1020() As String
        Get
            Return ResourceManager.GetString("STR_1020", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10200() As String
        Get
            Return ResourceManager.GetString("STR_10200", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10201() As String
        Get
            Return ResourceManager.GetString("STR_10201", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10202() As String
        Get
            Return ResourceManager.GetString("STR_10202", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10203() As String
        Get
            Return ResourceManager.GetString("STR_10203", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10204() As String
        Get
            Return ResourceManager.GetString("STR_10204", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1021() As String
        Get
            Return ResourceManager.GetString("STR_1021", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1022() As String
        Get
            Return ResourceManager.GetString("STR_1022", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1023() As String
        Get
            Return ResourceManager.GetString("STR_1023", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1024() As String
        Get
            Return ResourceManager.GetString("STR_1024", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1025() As String
        Get
            Return ResourceManager.GetString("STR_1025", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1026() As String
        Get
            Return ResourceManager.GetString("STR_1026", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1027() As String
        Get
            Return ResourceManager.GetString("STR_1027", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1028() As String
        Get
            Return ResourceManager.GetString("STR_1028", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1029() As String
        Get
            Return ResourceManager.GetString("STR_1029", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_103() As String
        Get
            Return ResourceManager.GetString("STR_103", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1030() As String
        Get
            Return ResourceManager.GetString("STR_1030", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1031() As String
        Get
            Return ResourceManager.GetString("STR_1031", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1032() As String
        Get
            Return ResourceManager.GetString("STR_1032", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1033() As String
        Get
            Return ResourceManager.GetString("STR_1033", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1034() As String
        Get
            Return ResourceManager.GetString("STR_1034", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1035() As String
        Get
            Return ResourceManager.GetString("STR_1035", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1036() As String
        Get
            Return ResourceManager.GetString("STR_1036", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1037() As String
        Get
            Return ResourceManager.GetString("STR_1037", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1038() As String
        Get
            Return ResourceManager.GetString("STR_1038", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1039() As String
        Get
            Return ResourceManager.GetString("STR_1039", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_104() As String
        Get
            Return ResourceManager.GetString("STR_104", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1040() As String
        Get
            Return ResourceManager.GetString("STR_1040", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1041() As String
        Get
            Return ResourceManager.GetString("STR_1041", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1042() As String
        Get
            Return ResourceManager.GetString("STR_1042", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1043() As String
        Get
            Return ResourceManager.GetString("STR_1043", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1044() As String
        Get
            Return ResourceManager.GetString("STR_1044", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1045() As String
        Get
            Return ResourceManager.GetString("STR_1045", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1046() As String
        Get
            Return ResourceManager.GetString("STR_1046", resourceCulture)
        End Get
    End Property
End Class
