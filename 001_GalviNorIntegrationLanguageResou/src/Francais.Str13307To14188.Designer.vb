Option Strict On
Option Explicit On

Imports System


Partial Friend Class Francais
    
    Friend Shared ReadOnly Property STR_13307() As String
        Get
            Return ResourceManager.GetString("STR_13307", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13308() As String
        Get
            Return ResourceManager.GetString("STR_13308", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13309() As String
        Get
            Return ResourceManager.GetString("STR_13309", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13310() As String
        Get
            Return ResourceManager.GetString("STR_13310", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13311() As String
        Get
            Return ResourceManager.GetString("STR_13311", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13312() As String
        Get
            Return ResourceManager.GetString("STR_13312", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13313() As String
        Get
            Return ResourceManager.GetString("STR_13313", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13314() As String
        Get
            Return ResourceManager.GetString("STR_13314", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13315() As String
        Get
            Return ResourceManager.GetString("STR_13315", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13316() As String
        Get
            Return ResourceManager.GetString("STR_13316", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13317() As String
        Get
            Return ResourceManager.GetString("STR_13317", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13318() As String
        Get
            Return ResourceManager.GetString("STR_13318", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13319() As String
        Get
            Return ResourceManager.GetString("STR_13319", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13320() As String
        Get
            Return ResourceManager.GetString("STR_13320", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13321() As String
        Get
            Return ResourceManager.GetString("STR_13321", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13322() As String
        Get
            Return ResourceManager.GetString("STR_13322", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13323() As String
        Get
            Return ResourceManager.GetString("STR_13323", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13324() As String
        Get
            Return ResourceManager.GetString("STR_13324", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13325() As String
        Get
            Return ResourceManager.GetString("STR_13325", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13326() As String
        Get
            Return ResourceManager.GetString("STR_13326", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13327() As String
        Get
            Return ResourceManager.GetString("STR_13327", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13328() As String
        Get
            Return ResourceManager.GetString("STR_13328", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13329() As String
        Get
            Return ResourceManager.GetString("STR_13329", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13330() As String
        Get
            Return ResourceManager.GetString("STR_13330", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13331() As String
        Get
            Return ResourceManager.GetString("STR_13331", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13332() As String
        Get
            Return ResourceManager.GetString("STR_13332", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13333() As String
        Get
            Return ResourceManager.GetString("STR_13333", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13334() As String
        Get
            Return ResourceManager.GetString("STR_13334", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13335() As String
        Get
            Return ResourceManager.GetString("STR_13335", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13336() As String
        Get
            Return ResourceManager.GetString("STR_13336", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13337() As String
        Get
            Return ResourceManager.GetString("STR_13337", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13338() As String
        Get
            Return ResourceManager.GetString("STR_13338", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13339() As String
        Get
            Return ResourceManager.GetString("STR_13339", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13340() As String
        Get
            Return ResourceManager.GetString("STR_13340", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13341() As String
        Get
            Return ResourceManager.GetString("STR_13341", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13342() As String
        Get
            Return ResourceManager.GetString("STR_13342", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13343() As String
        Get
            Return ResourceManager.GetString("STR_13343", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13344() As String
        Get
            Return ResourceManager.GetString("STR_13344", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13345() As String
        Get
            Return ResourceManager.GetString("STR_13345", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13346() As String
        Get
            Return ResourceManager.GetString("STR_13346", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13347() As String
        Get
            Return ResourceManager.GetString("STR_13347", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13348() As String
        Get
            Return ResourceManager.GetString("STR_13348", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13349() As String
        Get
            Return ResourceManager.GetString("STR_13349", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13350() As String
        Get
            Return ResourceManager.GetString("STR_13350", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13351() As String
        Get
            Return ResourceManager.GetString("STR_13351", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13352() As String
        Get
            Return ResourceManager.GetString("STR_13352", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13353() As String
        Get
            Return ResourceManager.GetString("STR_13353", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13354() As String
        Get
            Return ResourceManager.GetString("STR_13354", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13355() As String
        Get
            Return ResourceManager.GetString("STR_13355", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13356() As String
        Get
            Return ResourceManager.GetString("STR_13356", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13357() As String
        Get
            Return ResourceManager.GetString("STR_13357", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_13358() As String
        Get
            Return ResourceManager.GetString("STR_13358", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_134() As String
        Get
            Return ResourceManager.GetString("STR_134", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_136() As String
        Get
            Return ResourceManager.GetString("STR_136", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1400() As String
        Get
            Return ResourceManager.GetString("STR_1400", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14000() As String
        Get
            Return ResourceManager.GetString("STR_14000", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14001() As String
        Get
            Return ResourceManager.GetString("STR_14001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14002() As String
        Get
            Return ResourceManager.GetString("STR_14002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14003() As String
        Get
            Return ResourceManager.GetString("STR_14003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14004() As String
        Get
            Return ResourceManager.GetString("STR_14004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14005() As String
        Get
            Return ResourceManager.GetString("STR_14005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14006() As String
        Get
            Return ResourceManager.GetString("STR_14006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14007() As String
        Get
            Return ResourceManager.GetString("STR_14007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14008() As String
        Get
            Return ResourceManager.GetString("STR_14008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14009() As String
        Get
            Return ResourceManager.GetString("STR_14009", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1401() As String
        Get
            Return ResourceManager.GetString("STR_1401", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14010() As String
        Get
            Return ResourceManager.GetString("STR_14010", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14011() As String
        Get
            Return ResourceManager.GetString("STR_14011", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14012() As String
        Get
            Return ResourceManager.GetString("STR_14012", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14013() As String
        Get
            Return ResourceManager.GetString("STR_14013", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14014() As String
        Get
            Return ResourceManager.GetString("STR_14014", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14015() As String
        Get
            Return ResourceManager.GetString("STR_14015", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14016() As String
        Get
            Return ResourceManager.GetString("STR_14016", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14017() As String
        Get
            Return ResourceManager.GetString("STR_14017", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14018() As String
        Get
            Return ResourceManager.GetString("STR_14018", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14019() As String
        Get
            Return ResourceManager.GetString("STR_14019", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1402() As String
        Get
            Return ResourceManager.GetString("STR_1402", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14020() As String
        Get
            Return ResourceManager.GetString("STR_14020", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14021() As String
        Get
            Return ResourceManager.GetString("STR_14021", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14022() As String
        Get
            Return ResourceManager.GetString("STR_14022", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14023() As String
        Get
            Return ResourceManager.GetString("STR_14023", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14024() As String
        Get
            Return ResourceManager.GetString("STR_14024", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14025() As String
        Get
            Return ResourceManager.GetString("STR_14025", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14026() As String
        Get
            Return ResourceManager.GetString("STR_14026", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14027() As String
        Get
            Return ResourceManager.GetString("STR_14027", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14028() As String
        Get
            Return ResourceManager.GetString("STR_14028", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14029() As String
        Get
            Return ResourceManager.GetString("STR_14029", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1403() As String
        Get
            Return ResourceManager.GetString("STR_1403", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14030() As String
        Get
            Return ResourceManager.GetString("STR_14030", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14031() As String
        Get
            Return ResourceManager.GetString("STR_14031", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14032() As String
        Get
            Return ResourceManager.GetString("STR_14032", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14033() As String
        Get
            Return ResourceManager.GetString("STR_14033", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14034() As String
        Get
            Return ResourceManager.GetString("STR_14034", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14035() As String
        Get
            Return ResourceManager.GetString("STR_14035", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14036() As String
        Get
            Return ResourceManager.GetString("STR_14036", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14037() As String
        Get
            Return ResourceManager.GetString("STR_14037", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14038() As String
        Get
            Return ResourceManager.GetString("STR_14038", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14039() As String
        Get
            Return ResourceManager.GetString("STR_14039", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1404() As String
        Get
            Return ResourceManager.GetString("STR_1404", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14040() As String
        Get
            Return ResourceManager.GetString("STR_14040", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14041() As String
        Get
            Return ResourceManager.GetString("STR_14041", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14042() As String
        Get
            Return ResourceManager.GetString("STR_14042", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14043() As String
        Get
            Return ResourceManager.GetString("STR_14043", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14044() As String
        Get
            Return ResourceManager.GetString("STR_14044", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14045() As String
        Get
            Return ResourceManager.GetString("STR_14045", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14046() As String
        Get
            Return ResourceManager.GetString("STR_14046", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14047() As String
        Get
            Return ResourceManager.GetString("STR_14047", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14048() As String
        Get
            Return ResourceManager.GetString("STR_14048", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14049() As String
        Get
            Return ResourceManager.GetString("STR_14049", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1405() As String
        Get
            Return ResourceManager.GetString("STR_1405", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14050() As String
        Get
            Return ResourceManager.GetString("STR_14050", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14051() As String
        Get
            Return ResourceManager.GetString("STR_14051", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14052() As String
        Get
            Return ResourceManager.GetString("STR_14052", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14053() As String
        Get
            Return ResourceManager.GetString("STR_14053", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14054() As String
        Get
            Return ResourceManager.GetString("STR_14054", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14055() As String
        Get
            Return ResourceManager.GetString("STR_14055", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14056() As String
        Get
            Return ResourceManager.GetString("STR_14056", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14057() As String
        Get
            Return ResourceManager.GetString("STR_14057", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14058() As String
        Get
            Return ResourceManager.GetString("STR_14058", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14059() As String
        Get
            Return ResourceManager.GetString("STR_14059", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1406() As String
        Get
            Return ResourceManager.GetString("STR_1406", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14060() As String
        Get
            Return ResourceManager.GetString("STR_14060", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14061() As String
        Get
            Return ResourceManager.GetString("STR_14061", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14062() As String
        Get
            Return ResourceManager.GetString("STR_14062", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14063() As String
        Get
            Return ResourceManager.GetString("STR_14063", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14064() As String
        Get
            Return ResourceManager.GetString("STR_14064", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14065() As String
        Get
            Return ResourceManager.GetString("STR_14065", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14066() As String
        Get
            Return ResourceManager.GetString("STR_14066", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14067() As String
        Get
            Return ResourceManager.GetString("STR_14067", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14068() As String
        Get
            Return ResourceManager.GetString("STR_14068", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14069() As String
        Get
            Return ResourceManager.GetString("STR_14069", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1407() As String
        Get
            Return ResourceManager.GetString("STR_1407", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14070() As String
        Get
            Return ResourceManager.GetString("STR_14070", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14071() As String
        Get
            Return ResourceManager.GetString("STR_14071", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14072() As String
        Get
            Return ResourceManager.GetString("STR_14072", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14073() As String
        Get
            Return ResourceManager.GetString("STR_14073", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14074() As String
        Get
            Return ResourceManager.GetString("STR_14074", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14075() As String
        Get
            Return ResourceManager.GetString("STR_14075", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14076() As String
        Get
            Return ResourceManager.GetString("STR_14076", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14077() As String
        Get
            Return ResourceManager.GetString("STR_14077", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14078() As String
        Get
            Return ResourceManager.GetString("STR_14078", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14079() As String
        Get
            Return ResourceManager.GetString("STR_14079", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1408() As String
        Get
            Return ResourceManager.GetString("STR_1408", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14080() As String
        Get
            Return ResourceManager.GetString("STR_14080", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14081() As String
        Get
            Return ResourceManager.GetString("STR_14081", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14082() As String
        Get
            Return ResourceManager.GetString("STR_14082", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14083() As String
        Get
            Return ResourceManager.GetString("STR_14083", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14084() As String
        Get
            Return ResourceManager.GetString("STR_14084", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14085() As String
        Get
            Return ResourceManager.GetString("STR_14085", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14086() As String
        Get
            Return ResourceManager.GetString("STR_14086", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14087() As String
        Get
            Return ResourceManager.GetString("STR_14087", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14088() As String
        Get
            Return ResourceManager.GetString("STR_14088", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14089() As String
        Get
            Return ResourceManager.GetString("STR_14089", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1409() As String
        Get
            Return ResourceManager.GetString("STR_1409", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14090() As String
        Get
            Return ResourceManager.GetString("STR_14090", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14091() As String
        Get
            Return ResourceManager.GetString("STR_14091", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14092() As String
        Get
            Return ResourceManager.GetString("STR_14092", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14093() As String
        Get
            Return ResourceManager.GetString("STR_14093", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14094() As String
        Get
            Return ResourceManager.GetString("STR_14094", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14095() As String
        Get
            Return ResourceManager.GetString("STR_14095", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14096() As String
        Get
            Return ResourceManager.GetString("STR_14096", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14097() As String
        Get
            Return ResourceManager.GetString("STR_14097", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14098() As String
        Get
            Return ResourceManager.GetString("STR_14098", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14099() As String
        Get
            Return ResourceManager.GetString("STR_14099", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_141() As String
        Get
            Return ResourceManager.GetString("STR_141", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1410() As String
        Get
            Return ResourceManager.GetString("STR_1410", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14100() As String
        Get
            Return ResourceManager.GetString("STR_14100", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14101() As String
        Get
            Return ResourceManager.GetString("STR_14101", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14102() As String
        Get
            Return ResourceManager.GetString("STR_14102", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14103() As String
        Get
            Return ResourceManager.GetString("STR_14103", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14104() As String
        Get
            Return ResourceManager.GetString("STR_14104", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14105() As String
        Get
            Return ResourceManager.GetString("STR_14105", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14106() As String
        Get
            Return ResourceManager.GetString("STR_14106", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14107() As String
        Get
            Return ResourceManager.GetString("STR_14107", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14108() As String
        Get
            Return ResourceManager.GetString("STR_14108", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14109() As String
        Get
            Return ResourceManager.GetString("STR_14109", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1411() As String
        Get
            Return ResourceManager.GetString("STR_1411", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14110() As String
        Get
            Return ResourceManager.GetString("STR_14110", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14111() As String
        Get
            Return ResourceManager.GetString("STR_14111", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14112() As String
        Get
            Return ResourceManager.GetString("STR_14112", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14113() As String
        Get
            Return ResourceManager.GetString("STR_14113", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14114() As String
        Get
            Return ResourceManager.GetString("STR_14114", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14115() As String
        Get
            Return ResourceManager.GetString("STR_14115", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14116() As String
        Get
            Return ResourceManager.GetString("STR_14116", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14117() As String
        Get
            Return ResourceManager.GetString("STR_14117", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14118() As String
        Get
            Return ResourceManager.GetString("STR_14118", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14119() As String
        Get
            Return ResourceManager.GetString("STR_14119", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1412() As String
        Get
            Return ResourceManager.GetString("STR_1412", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14120() As String
        Get
            Return ResourceManager.GetString("STR_14120", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14121() As String
        Get
            Return ResourceManager.GetString("STR_14121", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14122() As String
        Get
            Return ResourceManager.GetString("STR_14122", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14123() As String
        Get
            Return ResourceManager.GetString("STR_14123", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14124() As String
        Get
            Return ResourceManager.GetString("STR_14124", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14125() As String
        Get
            Return ResourceManager.GetString("STR_14125", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14126() As String
        Get
            Return ResourceManager.GetString("STR_14126", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14127() As String
        Get
            Return ResourceManager.GetString("STR_14127", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14128() As String
        Get
            Return ResourceManager.GetString("STR_14128", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14129() As String
        Get
            Return ResourceManager.GetString("STR_14129", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1413() As String
        Get
            Return ResourceManager.GetString("STR_1413", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14130() As String
        Get
            Return ResourceManager.GetString("STR_14130", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14131() As String
        Get
            Return ResourceManager.GetString("STR_14131", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14132() As String
        Get
            Return ResourceManager.GetString("STR_14132", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14133() As String
        Get
            Return ResourceManager.GetString("STR_14133", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14134() As String
        Get
            Return ResourceManager.GetString("STR_14134", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14135() As String
        Get
            Return ResourceManager.GetString("STR_14135", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14136() As String
        Get
            Return ResourceManager.GetString("STR_14136", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14137() As String
        Get
            Return ResourceManager.GetString("STR_14137", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14138() As String
        Get
            Return ResourceManager.GetString("STR_14138", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14139() As String
        Get
            Return ResourceManager.GetString("STR_14139", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1414() As String
        Get
            Return ResourceManager.GetString("STR_1414", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14140() As String
        Get
            Return ResourceManager.GetString("STR_14140", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14141() As String
        Get
            Return ResourceManager.GetString("STR_14141", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14142() As String
        Get
            Return ResourceManager.GetString("STR_14142", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14143() As String
        Get
            Return ResourceManager.GetString("STR_14143", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14144() As String
        Get
            Return ResourceManager.GetString("STR_14144", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14145() As String
        Get
            Return ResourceManager.GetString("STR_14145", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14146() As String
        Get
            Return ResourceManager.GetString("STR_14146", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14147() As String
        Get
            Return ResourceManager.GetString("STR_14147", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14148() As String
        Get
            Return ResourceManager.GetString("STR_14148", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14149() As String
        Get
            Return ResourceManager.GetString("STR_14149", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1415() As String
        Get
            Return ResourceManager.GetString("STR_1415", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14150() As String
        Get
            Return ResourceManager.GetString("STR_14150", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14151() As String
        Get
            Return ResourceManager.GetString("STR_14151", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14152() As String
        Get
            Return ResourceManager.GetString("STR_14152", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14153() As String
        Get
            Return ResourceManager.GetString("STR_14153", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14154() As String
        Get
            Return ResourceManager.GetString("STR_14154", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14155() As String
        Get
            Return ResourceManager.GetString("STR_14155", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14156() As String
        Get
            Return ResourceManager.GetString("STR_14156", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14157() As String
        Get
            Return ResourceManager.GetString("STR_14157", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14158() As String
        Get
            Return ResourceManager.GetString("STR_14158", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14159() As String
        Get
            Return ResourceManager.GetString("STR_14159", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1416() As String
        Get
            Return ResourceManager.GetString("STR_1416", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14160() As String
        Get
            Return ResourceManager.GetString("STR_14160", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14161() As String
        Get
            Return ResourceManager.GetString("STR_14161", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14162() As String
        Get
            Return ResourceManager.GetString("STR_14162", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14163() As String
        Get
            Return ResourceManager.GetString("STR_14163", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14164() As String
        Get
            Return ResourceManager.GetString("STR_14164", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14165() As String
        Get
            Return ResourceManager.GetString("STR_14165", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14166() As String
        Get
            Return ResourceManager.GetString("STR_14166", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14167() As String
        Get
            Return ResourceManager.GetString("STR_14167", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14168() As String
        Get
            Return ResourceManager.GetString("STR_14168", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14169() As String
        Get
            Return ResourceManager.GetString("STR_14169", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1417() As String
        Get
            Return ResourceManager.GetString("STR_1417", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14170() As String
        Get
            Return ResourceManager.GetString("STR_14170", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14171() As String
        Get
            Return ResourceManager.GetString("STR_14171", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14172() As String
        Get
            Return ResourceManager.GetString("STR_14172", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14173() As String
        Get
            Return ResourceManager.GetString("STR_14173", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14174() As String
        Get
            Return ResourceManager.GetString("STR_14174", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14175() As String
        Get
            Return ResourceManager.GetString("STR_14175", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14176() As String
        Get
            Return ResourceManager.GetString("STR_14176", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14177() As String
        Get
            Return ResourceManager.GetString("STR_14177", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14178() As String
        Get
            Return ResourceManager.GetString("STR_14178", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14179() As String
        Get
            Return ResourceManager.GetString("STR_14179", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1418() As String
        Get
            Return ResourceManager.GetString("STR_1418", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14180() As String
        Get
            Return ResourceManager.GetString("STR_14180", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14181() As String
        Get
            Return ResourceManager.GetString("STR_14181", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14182() As String
        Get
            Return ResourceManager.GetString("STR_14182", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14183() As String
        Get
            Return ResourceManager.GetString("STR_14183", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14184() As String
        Get
            Return ResourceManager.GetString("STR_14184", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14185() As String
        Get
            Return ResourceManager.GetString("STR_14185", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14186() As String
        Get
            Return ResourceManager.GetString("STR_14186", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14187() As String
        Get
            Return ResourceManager.GetString("STR_14187", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_14188() As String
        Get
            Return ResourceManager.GetString("STR_14188", resourceCulture)
        End Get
    End Property
End Class
