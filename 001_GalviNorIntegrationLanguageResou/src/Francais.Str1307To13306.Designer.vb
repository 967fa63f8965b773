Option Strict On
Option Explicit On

Partial Friend Class Francais

    Friend Shared ReadOnly Property STR_1307() As String
        Get
            Return ResourceManager.GetString("STR_1307", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13070() As String
        Get
            Return ResourceManager.GetString("STR_13070", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13071() As String
        Get
            Return ResourceManager.GetString("STR_13071", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13072() As String
        Get
            Return ResourceManager.GetString("STR_13072", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13073() As String
        Get
            Return ResourceManager.GetString("STR_13073", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13074() As String
        Get
            Return ResourceManager.GetString("STR_13074", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13075() As String
        Get
            Return ResourceManager.GetString("STR_13075", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13076() As String
        Get
            Return ResourceManager.GetString("STR_13076", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13077() As String
        Get
            Return ResourceManager.GetString("STR_13077", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13078() As String
        Get
            Return ResourceManager.GetString("STR_13078", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13079() As String
        Get
            Return ResourceManager.GetString("STR_13079", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1308() As String
        Get
            Return ResourceManager.GetString("STR_1308", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13080() As String
        Get
            Return ResourceManager.GetString("STR_13080", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13081() As String
        Get
            Return ResourceManager.GetString("STR_13081", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13082() As String
        Get
            Return ResourceManager.GetString("STR_13082", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13083() As String
        Get
            Return ResourceManager.GetString("STR_13083", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13084() As String
        Get
            Return ResourceManager.GetString("STR_13084", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13085() As String
        Get
            Return ResourceManager.GetString("STR_13085", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13086() As String
        Get
            Return ResourceManager.GetString("STR_13086", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13087() As String
        Get
            Return ResourceManager.GetString("STR_13087", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13088() As String
        Get
            Return ResourceManager.GetString("STR_13088", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13089() As String
        Get
            Return ResourceManager.GetString("STR_13089", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1309() As String
        Get
            Return ResourceManager.GetString("STR_1309", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13090() As String
        Get
            Return ResourceManager.GetString("STR_13090", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13091() As String
        Get
            Return ResourceManager.GetString("STR_13091", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13092() As String
        Get
            Return ResourceManager.GetString("STR_13092", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13093() As String
        Get
            Return ResourceManager.GetString("STR_13093", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13094() As String
        Get
            Return ResourceManager.GetString("STR_13094", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13095() As String
        Get
            Return ResourceManager.GetString("STR_13095", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13096() As String
        Get
            Return ResourceManager.GetString("STR_13096", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13097() As String
        Get
            Return ResourceManager.GetString("STR_13097", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13098() As String
        Get
            Return ResourceManager.GetString("STR_13098", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13099() As String
        Get
            Return ResourceManager.GetString("STR_13099", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_131() As String
        Get
            Return ResourceManager.GetString("STR_131", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1310() As String
        Get
            Return ResourceManager.GetString("STR_1310", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13100() As String
        Get
            Return ResourceManager.GetString("STR_13100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13101() As String
        Get
            Return ResourceManager.GetString("STR_13101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13102() As String
        Get
            Return ResourceManager.GetString("STR_13102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13103() As String
        Get
            Return ResourceManager.GetString("STR_13103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13104() As String
        Get
            Return ResourceManager.GetString("STR_13104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13105() As String
        Get
            Return ResourceManager.GetString("STR_13105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13106() As String
        Get
            Return ResourceManager.GetString("STR_13106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13107() As String
        Get
            Return ResourceManager.GetString("STR_13107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13108() As String
        Get
            Return ResourceManager.GetString("STR_13108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13109() As String
        Get
            Return ResourceManager.GetString("STR_13109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1311() As String
        Get
            Return ResourceManager.GetString("STR_1311", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13110() As String
        Get
            Return ResourceManager.GetString("STR_13110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13111() As String
        Get
            Return ResourceManager.GetString("STR_13111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13112() As String
        Get
            Return ResourceManager.GetString("STR_13112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13113() As String
        Get
            Return ResourceManager.GetString("STR_13113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13114() As String
        Get
            Return ResourceManager.GetString("STR_13114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13115() As String
        Get
            Return ResourceManager.GetString("STR_13115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13116() As String
        Get
            Return ResourceManager.GetString("STR_13116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13117() As String
        Get
            Return ResourceManager.GetString("STR_13117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13118() As String
        Get
            Return ResourceManager.GetString("STR_13118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13119() As String
        Get
            Return ResourceManager.GetString("STR_13119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1312() As String
        Get
            Return ResourceManager.GetString("STR_1312", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13120() As String
        Get
            Return ResourceManager.GetString("STR_13120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13121() As String
        Get
            Return ResourceManager.GetString("STR_13121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13122() As String
        Get
            Return ResourceManager.GetString("STR_13122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13123() As String
        Get
            Return ResourceManager.GetString("STR_13123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13124() As String
        Get
            Return ResourceManager.GetString("STR_13124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13125() As String
        Get
            Return ResourceManager.GetString("STR_13125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13126() As String
        Get
            Return ResourceManager.GetString("STR_13126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13127() As String
        Get
            Return ResourceManager.GetString("STR_13127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13128() As String
        Get
            Return ResourceManager.GetString("STR_13128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13129() As String
        Get
            Return ResourceManager.GetString("STR_13129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1313() As String
        Get
            Return ResourceManager.GetString("STR_1313", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13130() As String
        Get
            Return ResourceManager.GetString("STR_13130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13131() As String
        Get
            Return ResourceManager.GetString("STR_13131", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13132() As String
        Get
            Return ResourceManager.GetString("STR_13132", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13133() As String
        Get
            Return ResourceManager.GetString("STR_13133", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13134() As String
        Get
            Return ResourceManager.GetString("STR_13134", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13135() As String
        Get
            Return ResourceManager.GetString("STR_13135", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13136() As String
        Get
            Return ResourceManager.GetString("STR_13136", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13137() As String
        Get
            Return ResourceManager.GetString("STR_13137", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13138() As String
        Get
            Return ResourceManager.GetString("STR_13138", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13139() As String
        Get
            Return ResourceManager.GetString("STR_13139", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1314() As String
        Get
            Return ResourceManager.GetString("STR_1314", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13140() As String
        Get
            Return ResourceManager.GetString("STR_13140", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13141() As String
        Get
            Return ResourceManager.GetString("STR_13141", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13142() As String
        Get
            Return ResourceManager.GetString("STR_13142", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13143() As String
        Get
            Return ResourceManager.GetString("STR_13143", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13144() As String
        Get
            Return ResourceManager.GetString("STR_13144", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13145() As String
        Get
            Return ResourceManager.GetString("STR_13145", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13146() As String
        Get
            Return ResourceManager.GetString("STR_13146", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13147() As String
        Get
            Return ResourceManager.GetString("STR_13147", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13148() As String
        Get
            Return ResourceManager.GetString("STR_13148", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13149() As String
        Get
            Return ResourceManager.GetString("STR_13149", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1315() As String
        Get
            Return ResourceManager.GetString("STR_1315", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13150() As String
        Get
            Return ResourceManager.GetString("STR_13150", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13151() As String
        Get
            Return ResourceManager.GetString("STR_13151", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13152() As String
        Get
            Return ResourceManager.GetString("STR_13152", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13153() As String
        Get
            Return ResourceManager.GetString("STR_13153", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13154() As String
        Get
            Return ResourceManager.GetString("STR_13154", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13155() As String
        Get
            Return ResourceManager.GetString("STR_13155", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13156() As String
        Get
            Return ResourceManager.GetString("STR_13156", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13157() As String
        Get
            Return ResourceManager.GetString("STR_13157", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13158() As String
        Get
            Return ResourceManager.GetString("STR_13158", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13159() As String
        Get
            Return ResourceManager.GetString("STR_13159", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1316() As String
        Get
            Return ResourceManager.GetString("STR_1316", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13160() As String
        Get
            Return ResourceManager.GetString("STR_13160", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13161() As String
        Get
            Return ResourceManager.GetString("STR_13161", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13162() As String
        Get
            Return ResourceManager.GetString("STR_13162", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13163() As String
        Get
            Return ResourceManager.GetString("STR_13163", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13164() As String
        Get
            Return ResourceManager.GetString("STR_13164", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13165() As String
        Get
            Return ResourceManager.GetString("STR_13165", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13166() As String
        Get
            Return ResourceManager.GetString("STR_13166", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13167() As String
        Get
            Return ResourceManager.GetString("STR_13167", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13168() As String
        Get
            Return ResourceManager.GetString("STR_13168", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13169() As String
        Get
            Return ResourceManager.GetString("STR_13169", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1317() As String
        Get
            Return ResourceManager.GetString("STR_1317", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13170() As String
        Get
            Return ResourceManager.GetString("STR_13170", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13171() As String
        Get
            Return ResourceManager.GetString("STR_13171", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13172() As String
        Get
            Return ResourceManager.GetString("STR_13172", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13173() As String
        Get
            Return ResourceManager.GetString("STR_13173", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13174() As String
        Get
            Return ResourceManager.GetString("STR_13174", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13175() As String
        Get
            Return ResourceManager.GetString("STR_13175", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13176() As String
        Get
            Return ResourceManager.GetString("STR_13176", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13177() As String
        Get
            Return ResourceManager.GetString("STR_13177", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13178() As String
        Get
            Return ResourceManager.GetString("STR_13178", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13179() As String
        Get
            Return ResourceManager.GetString("STR_13179", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1318() As String
        Get
            Return ResourceManager.GetString("STR_1318", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13180() As String
        Get
            Return ResourceManager.GetString("STR_13180", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13181() As String
        Get
            Return ResourceManager.GetString("STR_13181", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13182() As String
        Get
            Return ResourceManager.GetString("STR_13182", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13183() As String
        Get
            Return ResourceManager.GetString("STR_13183", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13184() As String
        Get
            Return ResourceManager.GetString("STR_13184", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13185() As String
        Get
            Return ResourceManager.GetString("STR_13185", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13186() As String
        Get
            Return ResourceManager.GetString("STR_13186", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13187() As String
        Get
            Return ResourceManager.GetString("STR_13187", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13188() As String
        Get
            Return ResourceManager.GetString("STR_13188", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13189() As String
        Get
            Return ResourceManager.GetString("STR_13189", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1319() As String
        Get
            Return ResourceManager.GetString("STR_1319", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13190() As String
        Get
            Return ResourceManager.GetString("STR_13190", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13191() As String
        Get
            Return ResourceManager.GetString("STR_13191", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13192() As String
        Get
            Return ResourceManager.GetString("STR_13192", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13193() As String
        Get
            Return ResourceManager.GetString("STR_13193", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13194() As String
        Get
            Return ResourceManager.GetString("STR_13194", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13195() As String
        Get
            Return ResourceManager.GetString("STR_13195", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13196() As String
        Get
            Return ResourceManager.GetString("STR_13196", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13197() As String
        Get
            Return ResourceManager.GetString("STR_13197", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13198() As String
        Get
            Return ResourceManager.GetString("STR_13198", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13199() As String
        Get
            Return ResourceManager.GetString("STR_13199", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_132() As String
        Get
            Return ResourceManager.GetString("STR_132", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1320() As String
        Get
            Return ResourceManager.GetString("STR_1320", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13200() As String
        Get
            Return ResourceManager.GetString("STR_13200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13201() As String
        Get
            Return ResourceManager.GetString("STR_13201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13202() As String
        Get
            Return ResourceManager.GetString("STR_13202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13203() As String
        Get
            Return ResourceManager.GetString("STR_13203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13204() As String
        Get
            Return ResourceManager.GetString("STR_13204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13205() As String
        Get
            Return ResourceManager.GetString("STR_13205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13206() As String
        Get
            Return ResourceManager.GetString("STR_13206", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13207() As String
        Get
            Return ResourceManager.GetString("STR_13207", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13208() As String
        Get
            Return ResourceManager.GetString("STR_13208", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13209() As String
        Get
            Return ResourceManager.GetString("STR_13209", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1321() As String
        Get
            Return ResourceManager.GetString("STR_1321", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13210() As String
        Get
            Return ResourceManager.GetString("STR_13210", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13211() As String
        Get
            Return ResourceManager.GetString("STR_13211", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13212() As String
        Get
            Return ResourceManager.GetString("STR_13212", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13213() As String
        Get
            Return ResourceManager.GetString("STR_13213", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13214() As String
        Get
            Return ResourceManager.GetString("STR_13214", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13215() As String
        Get
            Return ResourceManager.GetString("STR_13215", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13216() As String
        Get
            Return ResourceManager.GetString("STR_13216", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13217() As String
        Get
            Return ResourceManager.GetString("STR_13217", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13218() As String
        Get
            Return ResourceManager.GetString("STR_13218", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13219() As String
        Get
            Return ResourceManager.GetString("STR_13219", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1322() As String
        Get
            Return ResourceManager.GetString("STR_1322", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13220() As String
        Get
            Return ResourceManager.GetString("STR_13220", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13221() As String
        Get
            Return ResourceManager.GetString("STR_13221", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13222() As String
        Get
            Return ResourceManager.GetString("STR_13222", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13223() As String
        Get
            Return ResourceManager.GetString("STR_13223", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13224() As String
        Get
            Return ResourceManager.GetString("STR_13224", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13225() As String
        Get
            Return ResourceManager.GetString("STR_13225", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13226() As String
        Get
            Return ResourceManager.GetString("STR_13226", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13227() As String
        Get
            Return ResourceManager.GetString("STR_13227", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13228() As String
        Get
            Return ResourceManager.GetString("STR_13228", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13229() As String
        Get
            Return ResourceManager.GetString("STR_13229", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1323() As String
        Get
            Return ResourceManager.GetString("STR_1323", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13230() As String
        Get
            Return ResourceManager.GetString("STR_13230", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13231() As String
        Get
            Return ResourceManager.GetString("STR_13231", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13232() As String
        Get
            Return ResourceManager.GetString("STR_13232", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13233() As String
        Get
            Return ResourceManager.GetString("STR_13233", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13234() As String
        Get
            Return ResourceManager.GetString("STR_13234", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13235() As String
        Get
            Return ResourceManager.GetString("STR_13235", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13236() As String
        Get
            Return ResourceManager.GetString("STR_13236", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13237() As String
        Get
            Return ResourceManager.GetString("STR_13237", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13238() As String
        Get
            Return ResourceManager.GetString("STR_13238", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13239() As String
        Get
            Return ResourceManager.GetString("STR_13239", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1324() As String
        Get
            Return ResourceManager.GetString("STR_1324", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13240() As String
        Get
            Return ResourceManager.GetString("STR_13240", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13241() As String
        Get
            Return ResourceManager.GetString("STR_13241", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13242() As String
        Get
            Return ResourceManager.GetString("STR_13242", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13243() As String
        Get
            Return ResourceManager.GetString("STR_13243", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13244() As String
        Get
            Return ResourceManager.GetString("STR_13244", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13245() As String
        Get
            Return ResourceManager.GetString("STR_13245", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13246() As String
        Get
            Return ResourceManager.GetString("STR_13246", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13247() As String
        Get
            Return ResourceManager.GetString("STR_13247", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13248() As String
        Get
            Return ResourceManager.GetString("STR_13248", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13249() As String
        Get
            Return ResourceManager.GetString("STR_13249", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1325() As String
        Get
            Return ResourceManager.GetString("STR_1325", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13250() As String
        Get
            Return ResourceManager.GetString("STR_13250", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13251() As String
        Get
            Return ResourceManager.GetString("STR_13251", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13252() As String
        Get
            Return ResourceManager.GetString("STR_13252", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13253() As String
        Get
            Return ResourceManager.GetString("STR_13253", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13254() As String
        Get
            Return ResourceManager.GetString("STR_13254", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13255() As String
        Get
            Return ResourceManager.GetString("STR_13255", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13256() As String
        Get
            Return ResourceManager.GetString("STR_13256", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13257() As String
        Get
            Return ResourceManager.GetString("STR_13257", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13258() As String
        Get
            Return ResourceManager.GetString("STR_13258", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13259() As String
        Get
            Return ResourceManager.GetString("STR_13259", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1326() As String
        Get
            Return ResourceManager.GetString("STR_1326", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13260() As String
        Get
            Return ResourceManager.GetString("STR_13260", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13261() As String
        Get
            Return ResourceManager.GetString("STR_13261", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13262() As String
        Get
            Return ResourceManager.GetString("STR_13262", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13263() As String
        Get
            Return ResourceManager.GetString("STR_13263", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13264() As String
        Get
            Return ResourceManager.GetString("STR_13264", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13265() As String
        Get
            Return ResourceManager.GetString("STR_13265", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13266() As String
        Get
            Return ResourceManager.GetString("STR_13266", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13267() As String
        Get
            Return ResourceManager.GetString("STR_13267", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13268() As String
        Get
            Return ResourceManager.GetString("STR_13268", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13269() As String
        Get
            Return ResourceManager.GetString("STR_13269", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1327() As String
        Get
            Return ResourceManager.GetString("STR_1327", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13270() As String
        Get
            Return ResourceManager.GetString("STR_13270", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13271() As String
        Get
            Return ResourceManager.GetString("STR_13271", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13272() As String
        Get
            Return ResourceManager.GetString("STR_13272", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13273() As String
        Get
            Return ResourceManager.GetString("STR_13273", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13274() As String
        Get
            Return ResourceManager.GetString("STR_13274", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13275() As String
        Get
            Return ResourceManager.GetString("STR_13275", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13276() As String
        Get
            Return ResourceManager.GetString("STR_13276", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13277() As String
        Get
            Return ResourceManager.GetString("STR_13277", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13278() As String
        Get
            Return ResourceManager.GetString("STR_13278", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13279() As String
        Get
            Return ResourceManager.GetString("STR_13279", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1328() As String
        Get
            Return ResourceManager.GetString("STR_1328", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13280() As String
        Get
            Return ResourceManager.GetString("STR_13280", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13281() As String
        Get
            Return ResourceManager.GetString("STR_13281", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13282() As String
        Get
            Return ResourceManager.GetString("STR_13282", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13283() As String
        Get
            Return ResourceManager.GetString("STR_13283", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13284() As String
        Get
            Return ResourceManager.GetString("STR_13284", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13285() As String
        Get
            Return ResourceManager.GetString("STR_13285", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13286() As String
        Get
            Return ResourceManager.GetString("STR_13286", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13287() As String
        Get
            Return ResourceManager.GetString("STR_13287", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13288() As String
        Get
            Return ResourceManager.GetString("STR_13288", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13289() As String
        Get
            Return ResourceManager.GetString("STR_13289", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1329() As String
        Get
            Return ResourceManager.GetString("STR_1329", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13290() As String
        Get
            Return ResourceManager.GetString("STR_13290", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13291() As String
        Get
            Return ResourceManager.GetString("STR_13291", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13292() As String
        Get
            Return ResourceManager.GetString("STR_13292", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13293() As String
        Get
            Return ResourceManager.GetString("STR_13293", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13294() As String
        Get
            Return ResourceManager.GetString("STR_13294", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13295() As String
        Get
            Return ResourceManager.GetString("STR_13295", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13296() As String
        Get
            Return ResourceManager.GetString("STR_13296", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13297() As String
        Get
            Return ResourceManager.GetString("STR_13297", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13298() As String
        Get
            Return ResourceManager.GetString("STR_13298", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13299() As String
        Get
            Return ResourceManager.GetString("STR_13299", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_133() As String
        Get
            Return ResourceManager.GetString("STR_133", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13300() As String
        Get
            Return ResourceManager.GetString("STR_13300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13301() As String
        Get
            Return ResourceManager.GetString("STR_13301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13302() As String
        Get
            Return ResourceManager.GetString("STR_13302", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13303() As String
        Get
            Return ResourceManager.GetString("STR_13303", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13304() As String
        Get
            Return ResourceManager.GetString("STR_13304", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13305() As String
        Get
            Return ResourceManager.GetString("STR_13305", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13306() As String
        Get
            Return ResourceManager.GetString("STR_13306", resourceCulture)
        End Get
    End Property
End Class
