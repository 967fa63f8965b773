Option Strict On
Option Explicit On


Partial Friend Class Francais
    
    Friend Shared ReadOnly Property STR_1047() As String
        Get
            Return ResourceManager.GetString("STR_1047", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1048() As String
        Get
            Return ResourceManager.GetString("STR_1048", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1049() As String
        Get
            Return ResourceManager.GetString("STR_1049", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_105() As String
        Get
            Return ResourceManager.GetString("STR_105", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1050() As String
        Get
            Return ResourceManager.GetString("STR_1050", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10500() As String
        Get
            Return ResourceManager.GetString("STR_10500", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10501() As String
        Get
            Return ResourceManager.GetString("STR_10501", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10502() As String
        Get
            Return ResourceManager.GetString("STR_10502", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10503() As String
        Get
            Return ResourceManager.GetString("STR_10503", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10504() As String
        Get
            Return ResourceManager.GetString("STR_10504", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10505() As String
        Get
            Return ResourceManager.GetString("STR_10505", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10506() As String
        Get
            Return ResourceManager.GetString("STR_10506", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10507() As String
        Get
            Return ResourceManager.GetString("STR_10507", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10508() As String
        Get
            Return ResourceManager.GetString("STR_10508", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10509() As String
        Get
            Return ResourceManager.GetString("STR_10509", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1051() As String
        Get
            Return ResourceManager.GetString("STR_1051", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10510() As String
        Get
            Return ResourceManager.GetString("STR_10510", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10511() As String
        Get
            Return ResourceManager.GetString("STR_10511", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10512() As String
        Get
            Return ResourceManager.GetString("STR_10512", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10513() As String
        Get
            Return ResourceManager.GetString("STR_10513", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10514() As String
        Get
            Return ResourceManager.GetString("STR_10514", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10515() As String
        Get
            Return ResourceManager.GetString("STR_10515", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10516() As String
        Get
            Return ResourceManager.GetString("STR_10516", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10517() As String
        Get
            Return ResourceManager.GetString("STR_10517", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10518() As String
        Get
            Return ResourceManager.GetString("STR_10518", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10519() As String
        Get
            Return ResourceManager.GetString("STR_10519", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1052() As String
        Get
            Return ResourceManager.GetString("STR_1052", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10520() As String
        Get
            Return ResourceManager.GetString("STR_10520", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10521() As String
        Get
            Return ResourceManager.GetString("STR_10521", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10522() As String
        Get
            Return ResourceManager.GetString("STR_10522", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10523() As String
        Get
            Return ResourceManager.GetString("STR_10523", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10524() As String
        Get
            Return ResourceManager.GetString("STR_10524", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10525() As String
        Get
            Return ResourceManager.GetString("STR_10525", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10526() As String
        Get
            Return ResourceManager.GetString("STR_10526", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10527() As String
        Get
            Return ResourceManager.GetString("STR_10527", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10528() As String
        Get
            Return ResourceManager.GetString("STR_10528", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10529() As String
        Get
            Return ResourceManager.GetString("STR_10529", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1053() As String
        Get
            Return ResourceManager.GetString("STR_1053", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10530() As String
        Get
            Return ResourceManager.GetString("STR_10530", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10531() As String
        Get
            Return ResourceManager.GetString("STR_10531", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10532() As String
        Get
            Return ResourceManager.GetString("STR_10532", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10533() As String
        Get
            Return ResourceManager.GetString("STR_10533", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10534() As String
        Get
            Return ResourceManager.GetString("STR_10534", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10535() As String
        Get
            Return ResourceManager.GetString("STR_10535", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10536() As String
        Get
            Return ResourceManager.GetString("STR_10536", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1054() As String
        Get
            Return ResourceManager.GetString("STR_1054", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1055() As String
        Get
            Return ResourceManager.GetString("STR_1055", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1056() As String
        Get
            Return ResourceManager.GetString("STR_1056", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1057() As String
        Get
            Return ResourceManager.GetString("STR_1057", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1058() As String
        Get
            Return ResourceManager.GetString("STR_1058", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1059() As String
        Get
            Return ResourceManager.GetString("STR_1059", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_106() As String
        Get
            Return ResourceManager.GetString("STR_106", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1060() As String
        Get
            Return ResourceManager.GetString("STR_1060", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10600() As String
        Get
            Return ResourceManager.GetString("STR_10600", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10601() As String
        Get
            Return ResourceManager.GetString("STR_10601", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10602() As String
        Get
            Return ResourceManager.GetString("STR_10602", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10603() As String
        Get
            Return ResourceManager.GetString("STR_10603", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10604() As String
        Get
            Return ResourceManager.GetString("STR_10604", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10605() As String
        Get
            Return ResourceManager.GetString("STR_10605", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10606() As String
        Get
            Return ResourceManager.GetString("STR_10606", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10607() As String
        Get
            Return ResourceManager.GetString("STR_10607", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10608() As String
        Get
            Return ResourceManager.GetString("STR_10608", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10609() As String
        Get
            Return ResourceManager.GetString("STR_10609", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1061() As String
        Get
            Return ResourceManager.GetString("STR_1061", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10610() As String
        Get
            Return ResourceManager.GetString("STR_10610", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10611() As String
        Get
            Return ResourceManager.GetString("STR_10611", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10612() As String
        Get
            Return ResourceManager.GetString("STR_10612", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10613() As String
        Get
            Return ResourceManager.GetString("STR_10613", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10614() As String
        Get
            Return ResourceManager.GetString("STR_10614", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10615() As String
        Get
            Return ResourceManager.GetString("STR_10615", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10616() As String
        Get
            Return ResourceManager.GetString("STR_10616", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10617() As String
        Get
            Return ResourceManager.GetString("STR_10617", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10618() As String
        Get
            Return ResourceManager.GetString("STR_10618", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10619() As String
        Get
            Return ResourceManager.GetString("STR_10619", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1062() As String
        Get
            Return ResourceManager.GetString("STR_1062", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10620() As String
        Get
            Return ResourceManager.GetString("STR_10620", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10621() As String
        Get
            Return ResourceManager.GetString("STR_10621", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10622() As String
        Get
            Return ResourceManager.GetString("STR_10622", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10623() As String
        Get
            Return ResourceManager.GetString("STR_10623", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1063() As String
        Get
            Return ResourceManager.GetString("STR_1063", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1064() As String
        Get
            Return ResourceManager.GetString("STR_1064", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1065() As String
        Get
            Return ResourceManager.GetString("STR_1065", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1066() As String
        Get
            Return ResourceManager.GetString("STR_1066", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1067() As String
        Get
            Return ResourceManager.GetString("STR_1067", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1068() As String
        Get
            Return ResourceManager.GetString("STR_1068", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1069() As String
        Get
            Return ResourceManager.GetString("STR_1069", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_107() As String
        Get
            Return ResourceManager.GetString("STR_107", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1070() As String
        Get
            Return ResourceManager.GetString("STR_1070", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10700() As String
        Get
            Return ResourceManager.GetString("STR_10700", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10701() As String
        Get
            Return ResourceManager.GetString("STR_10701", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10702() As String
        Get
            Return ResourceManager.GetString("STR_10702", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10703() As String
        Get
            Return ResourceManager.GetString("STR_10703", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10704() As String
        Get
            Return ResourceManager.GetString("STR_10704", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10705() As String
        Get
            Return ResourceManager.GetString("STR_10705", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10706() As String
        Get
            Return ResourceManager.GetString("STR_10706", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10707() As String
        Get
            Return ResourceManager.GetString("STR_10707", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10708() As String
        Get
            Return ResourceManager.GetString("STR_10708", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10709() As String
        Get
            Return ResourceManager.GetString("STR_10709", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1071() As String
        Get
            Return ResourceManager.GetString("STR_1071", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10710() As String
        Get
            Return ResourceManager.GetString("STR_10710", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1072() As String
        Get
            Return ResourceManager.GetString("STR_1072", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1073() As String
        Get
            Return ResourceManager.GetString("STR_1073", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1074() As String
        Get
            Return ResourceManager.GetString("STR_1074", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1075() As String
        Get
            Return ResourceManager.GetString("STR_1075", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1076() As String
        Get
            Return ResourceManager.GetString("STR_1076", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1077() As String
        Get
            Return ResourceManager.GetString("STR_1077", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1078() As String
        Get
            Return ResourceManager.GetString("STR_1078", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1079() As String
        Get
            Return ResourceManager.GetString("STR_1079", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_108() As String
        Get
            Return ResourceManager.GetString("STR_108", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1080() As String
        Get
            Return ResourceManager.GetString("STR_1080", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10800() As String
        Get
            Return ResourceManager.GetString("STR_10800", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10801() As String
        Get
            Return ResourceManager.GetString("STR_10801", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1081() As String
        Get
            Return ResourceManager.GetString("STR_1081", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1082() As String
        Get
            Return ResourceManager.GetString("STR_1082", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1083() As String
        Get
            Return ResourceManager.GetString("STR_1083", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1084() As String
        Get
            Return ResourceManager.GetString("STR_1084", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1085() As String
        Get
            Return ResourceManager.GetString("STR_1085", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1086() As String
        Get
            Return ResourceManager.GetString("STR_1086", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1087() As String
        Get
            Return ResourceManager.GetString("STR_1087", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1088() As String
        Get
            Return ResourceManager.GetString("STR_1088", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1089() As String
        Get
            Return ResourceManager.GetString("STR_1089", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_109() As String
        Get
            Return ResourceManager.GetString("STR_109", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1090() As String
        Get
            Return ResourceManager.GetString("STR_1090", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10900() As String
        Get
            Return ResourceManager.GetString("STR_10900", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10901() As String
        Get
            Return ResourceManager.GetString("STR_10901", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10902() As String
        Get
            Return ResourceManager.GetString("STR_10902", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10903() As String
        Get
            Return ResourceManager.GetString("STR_10903", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10904() As String
        Get
            Return ResourceManager.GetString("STR_10904", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10905() As String
        Get
            Return ResourceManager.GetString("STR_10905", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10906() As String
        Get
            Return ResourceManager.GetString("STR_10906", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10907() As String
        Get
            Return ResourceManager.GetString("STR_10907", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10908() As String
        Get
            Return ResourceManager.GetString("STR_10908", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10909() As String
        Get
            Return ResourceManager.GetString("STR_10909", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1091() As String
        Get
            Return ResourceManager.GetString("STR_1091", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10910() As String
        Get
            Return ResourceManager.GetString("STR_10910", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10911() As String
        Get
            Return ResourceManager.GetString("STR_10911", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10912() As String
        Get
            Return ResourceManager.GetString("STR_10912", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10913() As String
        Get
            Return ResourceManager.GetString("STR_10913", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10914() As String
        Get
            Return ResourceManager.GetString("STR_10914", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10915() As String
        Get
            Return ResourceManager.GetString("STR_10915", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10916() As String
        Get
            Return ResourceManager.GetString("STR_10916", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10917() As String
        Get
            Return ResourceManager.GetString("STR_10917", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10918() As String
        Get
            Return ResourceManager.GetString("STR_10918", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1092() As String
        Get
            Return ResourceManager.GetString("STR_1092", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1093() As String
        Get
            Return ResourceManager.GetString("STR_1093", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1094() As String
        Get
            Return ResourceManager.GetString("STR_1094", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1095() As String
        Get
            Return ResourceManager.GetString("STR_1095", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1096() As String
        Get
            Return ResourceManager.GetString("STR_1096", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1097() As String
        Get
            Return ResourceManager.GetString("STR_1097", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1098() As String
        Get
            Return ResourceManager.GetString("STR_1098", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1099() As String
        Get
            Return ResourceManager.GetString("STR_1099", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_110() As String
        Get
            Return ResourceManager.GetString("STR_110", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1100() As String
        Get
            Return ResourceManager.GetString("STR_1100", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11000() As String
        Get
            Return ResourceManager.GetString("STR_11000", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11001() As String
        Get
            Return ResourceManager.GetString("STR_11001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11002() As String
        Get
            Return ResourceManager.GetString("STR_11002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11003() As String
        Get
            Return ResourceManager.GetString("STR_11003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11004() As String
        Get
            Return ResourceManager.GetString("STR_11004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11005() As String
        Get
            Return ResourceManager.GetString("STR_11005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11006() As String
        Get
            Return ResourceManager.GetString("STR_11006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11007() As String
        Get
            Return ResourceManager.GetString("STR_11007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11008() As String
        Get
            Return ResourceManager.GetString("STR_11008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11009() As String
        Get
            Return ResourceManager.GetString("STR_11009", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1101() As String
        Get
            Return ResourceManager.GetString("STR_1101", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11010() As String
        Get
            Return ResourceManager.GetString("STR_11010", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11011() As String
        Get
            Return ResourceManager.GetString("STR_11011", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11012() As String
        Get
            Return ResourceManager.GetString("STR_11012", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11013() As String
        Get
            Return ResourceManager.GetString("STR_11013", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11014() As String
        Get
            Return ResourceManager.GetString("STR_11014", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11015() As String
        Get
            Return ResourceManager.GetString("STR_11015", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11016() As String
        Get
            Return ResourceManager.GetString("STR_11016", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11017() As String
        Get
            Return ResourceManager.GetString("STR_11017", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11018() As String
        Get
            Return ResourceManager.GetString("STR_11018", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11019() As String
        Get
            Return ResourceManager.GetString("STR_11019", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1102() As String
        Get
            Return ResourceManager.GetString("STR_1102", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11020() As String
        Get
            Return ResourceManager.GetString("STR_11020", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11021() As String
        Get
            Return ResourceManager.GetString("STR_11021", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11022() As String
        Get
            Return ResourceManager.GetString("STR_11022", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11023() As String
        Get
            Return ResourceManager.GetString("STR_11023", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11024() As String
        Get
            Return ResourceManager.GetString("STR_11024", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11025() As String
        Get
            Return ResourceManager.GetString("STR_11025", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11026() As String
        Get
            Return ResourceManager.GetString("STR_11026", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11027() As String
        Get
            Return ResourceManager.GetString("STR_11027", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11028() As String
        Get
            Return ResourceManager.GetString("STR_11028", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11029() As String
        Get
            Return ResourceManager.GetString("STR_11029", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1103() As String
        Get
            Return ResourceManager.GetString("STR_1103", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11030() As String
        Get
            Return ResourceManager.GetString("STR_11030", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11031() As String
        Get
            Return ResourceManager.GetString("STR_11031", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11032() As String
        Get
            Return ResourceManager.GetString("STR_11032", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11033() As String
        Get
            Return ResourceManager.GetString("STR_11033", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11034() As String
        Get
            Return ResourceManager.GetString("STR_11034", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11035() As String
        Get
            Return ResourceManager.GetString("STR_11035", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11036() As String
        Get
            Return ResourceManager.GetString("STR_11036", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11037() As String
        Get
            Return ResourceManager.GetString("STR_11037", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11038() As String
        Get
            Return ResourceManager.GetString("STR_11038", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11039() As String
        Get
            Return ResourceManager.GetString("STR_11039", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1104() As String
        Get
            Return ResourceManager.GetString("STR_1104", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11040() As String
        Get
            Return ResourceManager.GetString("STR_11040", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11041() As String
        Get
            Return ResourceManager.GetString("STR_11041", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11042() As String
        Get
            Return ResourceManager.GetString("STR_11042", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11043() As String
        Get
            Return ResourceManager.GetString("STR_11043", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11044() As String
        Get
            Return ResourceManager.GetString("STR_11044", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11045() As String
        Get
            Return ResourceManager.GetString("STR_11045", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11046() As String
        Get
            Return ResourceManager.GetString("STR_11046", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11047() As String
        Get
            Return ResourceManager.GetString("STR_11047", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11048() As String
        Get
            Return ResourceManager.GetString("STR_11048", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11049() As String
        Get
            Return ResourceManager.GetString("STR_11049", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1105() As String
        Get
            Return ResourceManager.GetString("STR_1105", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11050() As String
        Get
            Return ResourceManager.GetString("STR_11050", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11051() As String
        Get
            Return ResourceManager.GetString("STR_11051", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11052() As String
        Get
            Return ResourceManager.GetString("STR_11052", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11053() As String
        Get
            Return ResourceManager.GetString("STR_11053", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11054() As String
        Get
            Return ResourceManager.GetString("STR_11054", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11055() As String
        Get
            Return ResourceManager.GetString("STR_11055", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11056() As String
        Get
            Return ResourceManager.GetString("STR_11056", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11057() As String
        Get
            Return ResourceManager.GetString("STR_11057", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11058() As String
        Get
            Return ResourceManager.GetString("STR_11058", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11059() As String
        Get
            Return ResourceManager.GetString("STR_11059", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1106() As String
        Get
            Return ResourceManager.GetString("STR_1106", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11060() As String
        Get
            Return ResourceManager.GetString("STR_11060", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11061() As String
        Get
            Return ResourceManager.GetString("STR_11061", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11062() As String
        Get
            Return ResourceManager.GetString("STR_11062", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_11063() As String
        Get
            Return ResourceManager.GetString("STR_11063", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1107() As String
        Get
            Return ResourceManager.GetString("STR_1107", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1108() As String
        Get
            Return ResourceManager.GetString("STR_1108", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1109() As String
        Get
            Return ResourceManager.GetString("STR_1109", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_111() As String
        Get
            Return ResourceManager.GetString("STR_111", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1110() As String
        Get
            Return ResourceManager.GetString("STR_1110", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1111() As String
        Get
            Return ResourceManager.GetString("STR_1111", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1112() As String
        Get
            Return ResourceManager.GetString("STR_1112", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1113() As String
        Get
            Return ResourceManager.GetString("STR_1113", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1114() As String
        Get
            Return ResourceManager.GetString("STR_1114", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1115() As String
        Get
            Return ResourceManager.GetString("STR_1115", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1116() As String
        Get
            Return ResourceManager.GetString("STR_1116", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1117() As String
        Get
            Return ResourceManager.GetString("STR_1117", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1118() As String
        Get
            Return ResourceManager.GetString("STR_1118", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1119() As String
        Get
            Return ResourceManager.GetString("STR_1119", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_112() As String
        Get
            Return ResourceManager.GetString("STR_112", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1120() As String
        Get
            Return ResourceManager.GetString("STR_1120", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1121() As String
        Get
            Return ResourceManager.GetString("STR_1121", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1122() As String
        Get
            Return ResourceManager.GetString("STR_1122", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1123() As String
        Get
            Return ResourceManager.GetString("STR_1123", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1124() As String
        Get
            Return ResourceManager.GetString("STR_1124", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1125() As String
        Get
            Return ResourceManager.GetString("STR_1125", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1126() As String
        Get
            Return ResourceManager.GetString("STR_1126", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1127() As String
        Get
            Return ResourceManager.GetString("STR_1127", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1128() As String
        Get
            Return ResourceManager.GetString("STR_1128", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1129() As String
        Get
            Return ResourceManager.GetString("STR_1129", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_113() As String
        Get
            Return ResourceManager.GetString("STR_113", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1130() As String
        Get
            Return ResourceManager.GetString("STR_1130", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1131() As String
        Get
            Return ResourceManager.GetString("STR_1131", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1132() As String
        Get
            Return ResourceManager.GetString("STR_1132", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1133() As String
        Get
            Return ResourceManager.GetString("STR_1133", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1134() As String
        Get
            Return ResourceManager.GetString("STR_1134", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1135() As String
        Get
            Return ResourceManager.GetString("STR_1135", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1136() As String
        Get
            Return ResourceManager.GetString("STR_1136", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1137() As String
        Get
            Return ResourceManager.GetString("STR_1137", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1138() As String
        Get
            Return ResourceManager.GetString("STR_1138", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1139() As String
        Get
            Return ResourceManager.GetString("STR_1139", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_114() As String
        Get
            Return ResourceManager.GetString("STR_114", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1140() As String
        Get
            Return ResourceManager.GetString("STR_1140", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1141() As String
        Get
            Return ResourceManager.GetString("STR_1141", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1142() As String
        Get
            Return ResourceManager.GetString("STR_1142", resourceCulture)
        End Get
    End Property
End Class
