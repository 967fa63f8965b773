Partial Friend Class Francais

    Friend Shared ReadOnly Property STR_1143() As String
        Get
            Return ResourceManager.GetString("STR_1143", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1144() As String
        Get
            Return ResourceManager.GetString("STR_1144", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1145() As String
        Get
            Return ResourceManager.GetString("STR_1145", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1146() As String
        Get
            Return ResourceManager.GetString("STR_1146", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1147() As String
        Get
            Return ResourceManager.GetString("STR_1147", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1148() As String
        Get
            Return ResourceManager.GetString("STR_1148", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1149() As String
        Get
            Return ResourceManager.GetString("STR_1149", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_115() As String
        Get
            Return ResourceManager.GetString("STR_115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1150() As String
        Get
            Return ResourceManager.GetString("STR_1150", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1151() As String
        Get
            Return ResourceManager.GetString("STR_1151", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1152() As String
        Get
            Return ResourceManager.GetString("STR_1152", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_116() As String
        Get
            Return ResourceManager.GetString("STR_116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_117() As String
        Get
            Return ResourceManager.GetString("STR_117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_118() As String
        Get
            Return ResourceManager.GetString("STR_118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_119() As String
        Get
            Return ResourceManager.GetString("STR_119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_120() As String
        Get
            Return ResourceManager.GetString("STR_120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1200() As String
        Get
            Return ResourceManager.GetString("STR_1200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12000() As String
        Get
            Return ResourceManager.GetString("STR_12000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12001() As String
        Get
            Return ResourceManager.GetString("STR_12001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12002() As String
        Get
            Return ResourceManager.GetString("STR_12002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12003() As String
        Get
            Return ResourceManager.GetString("STR_12003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12004() As String
        Get
            Return ResourceManager.GetString("STR_12004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12005() As String
        Get
            Return ResourceManager.GetString("STR_12005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12006() As String
        Get
            Return ResourceManager.GetString("STR_12006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12007() As String
        Get
            Return ResourceManager.GetString("STR_12007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12008() As String
        Get
            Return ResourceManager.GetString("STR_12008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12009() As String
        Get
            Return ResourceManager.GetString("STR_12009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1201() As String
        Get
            Return ResourceManager.GetString("STR_1201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12010() As String
        Get
            Return ResourceManager.GetString("STR_12010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12011() As String
        Get
            Return ResourceManager.GetString("STR_12011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12012() As String
        Get
            Return ResourceManager.GetString("STR_12012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12013() As String
        Get
            Return ResourceManager.GetString("STR_12013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12014() As String
        Get
            Return ResourceManager.GetString("STR_12014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12015() As String
        Get
            Return ResourceManager.GetString("STR_12015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12016() As String
        Get
            Return ResourceManager.GetString("STR_12016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12017() As String
        Get
            Return ResourceManager.GetString("STR_12017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12018() As String
        Get
            Return ResourceManager.GetString("STR_12018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12019() As String
        Get
            Return ResourceManager.GetString("STR_12019", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1202() As String
        Get
            Return ResourceManager.GetString("STR_1202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12020() As String
        Get
            Return ResourceManager.GetString("STR_12020", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12021() As String
        Get
            Return ResourceManager.GetString("STR_12021", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12022() As String
        Get
            Return ResourceManager.GetString("STR_12022", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12023() As String
        Get
            Return ResourceManager.GetString("STR_12023", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12024() As String
        Get
            Return ResourceManager.GetString("STR_12024", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12025() As String
        Get
            Return ResourceManager.GetString("STR_12025", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12026() As String
        Get
            Return ResourceManager.GetString("STR_12026", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12027() As String
        Get
            Return ResourceManager.GetString("STR_12027", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12028() As String
        Get
            Return ResourceManager.GetString("STR_12028", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12029() As String
        Get
            Return ResourceManager.GetString("STR_12029", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1203() As String
        Get
            Return ResourceManager.GetString("STR_1203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12030() As String
        Get
            Return ResourceManager.GetString("STR_12030", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12031() As String
        Get
            Return ResourceManager.GetString("STR_12031", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12032() As String
        Get
            Return ResourceManager.GetString("STR_12032", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12033() As String
        Get
            Return ResourceManager.GetString("STR_12033", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12034() As String
        Get
            Return ResourceManager.GetString("STR_12034", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12035() As String
        Get
            Return ResourceManager.GetString("STR_12035", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12036() As String
        Get
            Return ResourceManager.GetString("STR_12036", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12037() As String
        Get
            Return ResourceManager.GetString("STR_12037", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12038() As String
        Get
            Return ResourceManager.GetString("STR_12038", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12039() As String
        Get
            Return ResourceManager.GetString("STR_12039", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1204() As String
        Get
            Return ResourceManager.GetString("STR_1204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12040() As String
        Get
            Return ResourceManager.GetString("STR_12040", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12041() As String
        Get
            Return ResourceManager.GetString("STR_12041", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12042() As String
        Get
            Return ResourceManager.GetString("STR_12042", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12043() As String
        Get
            Return ResourceManager.GetString("STR_12043", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12044() As String
        Get
            Return ResourceManager.GetString("STR_12044", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12045() As String
        Get
            Return ResourceManager.GetString("STR_12045", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12046() As String
        Get
            Return ResourceManager.GetString("STR_12046", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12047() As String
        Get
            Return ResourceManager.GetString("STR_12047", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12048() As String
        Get
            Return ResourceManager.GetString("STR_12048", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12049() As String
        Get
            Return ResourceManager.GetString("STR_12049", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1205() As String
        Get
            Return ResourceManager.GetString("STR_1205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12050() As String
        Get
            Return ResourceManager.GetString("STR_12050", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12051() As String
        Get
            Return ResourceManager.GetString("STR_12051", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12052() As String
        Get
            Return ResourceManager.GetString("STR_12052", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12053() As String
        Get
            Return ResourceManager.GetString("STR_12053", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12054() As String
        Get
            Return ResourceManager.GetString("STR_12054", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12055() As String
        Get
            Return ResourceManager.GetString("STR_12055", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12056() As String
        Get
            Return ResourceManager.GetString("STR_12056", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12057() As String
        Get
            Return ResourceManager.GetString("STR_12057", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12058() As String
        Get
            Return ResourceManager.GetString("STR_12058", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_12059() As String
        Get
            Return ResourceManager.GetString("STR_12059", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1206() As String
        Get
            Return ResourceManager.GetString("STR_1206", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1207() As String
        Get
            Return ResourceManager.GetString("STR_1207", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1208() As String
        Get
            Return ResourceManager.GetString("STR_1208", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1209() As String
        Get
            Return ResourceManager.GetString("STR_1209", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_121() As String
        Get
            Return ResourceManager.GetString("STR_121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1210() As String
        Get
            Return ResourceManager.GetString("STR_1210", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1211() As String
        Get
            Return ResourceManager.GetString("STR_1211", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1212() As String
        Get
            Return ResourceManager.GetString("STR_1212", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1213() As String
        Get
            Return ResourceManager.GetString("STR_1213", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1214() As String
        Get
            Return ResourceManager.GetString("STR_1214", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1215() As String
        Get
            Return ResourceManager.GetString("STR_1215", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1216() As String
        Get
            Return ResourceManager.GetString("STR_1216", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1217() As String
        Get
            Return ResourceManager.GetString("STR_1217", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1218() As String
        Get
            Return ResourceManager.GetString("STR_1218", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1219() As String
        Get
            Return ResourceManager.GetString("STR_1219", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_122() As String
        Get
            Return ResourceManager.GetString("STR_122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1220() As String
        Get
            Return ResourceManager.GetString("STR_1220", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1221() As String
        Get
            Return ResourceManager.GetString("STR_1221", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1222() As String
        Get
            Return ResourceManager.GetString("STR_1222", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1223() As String
        Get
            Return ResourceManager.GetString("STR_1223", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1224() As String
        Get
            Return ResourceManager.GetString("STR_1224", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1225() As String
        Get
            Return ResourceManager.GetString("STR_1225", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1226() As String
        Get
            Return ResourceManager.GetString("STR_1226", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1227() As String
        Get
            Return ResourceManager.GetString("STR_1227", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1228() As String
        Get
            Return ResourceManager.GetString("STR_1228", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1229() As String
        Get
            Return ResourceManager.GetString("STR_1229", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_123() As String
        Get
            Return ResourceManager.GetString("STR_123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1230() As String
        Get
            Return ResourceManager.GetString("STR_1230", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1231() As String
        Get
            Return ResourceManager.GetString("STR_1231", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1232() As String
        Get
            Return ResourceManager.GetString("STR_1232", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1233() As String
        Get
            Return ResourceManager.GetString("STR_1233", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1234() As String
        Get
            Return ResourceManager.GetString("STR_1234", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1235() As String
        Get
            Return ResourceManager.GetString("STR_1235", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1236() As String
        Get
            Return ResourceManager.GetString("STR_1236", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1237() As String
        Get
            Return ResourceManager.GetString("STR_1237", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1238() As String
        Get
            Return ResourceManager.GetString("STR_1238", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1239() As String
        Get
            Return ResourceManager.GetString("STR_1239", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_124() As String
        Get
            Return ResourceManager.GetString("STR_124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1240() As String
        Get
            Return ResourceManager.GetString("STR_1240", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1241() As String
        Get
            Return ResourceManager.GetString("STR_1241", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1242() As String
        Get
            Return ResourceManager.GetString("STR_1242", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1243() As String
        Get
            Return ResourceManager.GetString("STR_1243", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1244() As String
        Get
            Return ResourceManager.GetString("STR_1244", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1245() As String
        Get
            Return ResourceManager.GetString("STR_1245", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1246() As String
        Get
            Return ResourceManager.GetString("STR_1246", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1247() As String
        Get
            Return ResourceManager.GetString("STR_1247", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1248() As String
        Get
            Return ResourceManager.GetString("STR_1248", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1249() As String
        Get
            Return ResourceManager.GetString("STR_1249", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_125() As String
        Get
            Return ResourceManager.GetString("STR_125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1250() As String
        Get
            Return ResourceManager.GetString("STR_1250", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1251() As String
        Get
            Return ResourceManager.GetString("STR_1251", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1252() As String
        Get
            Return ResourceManager.GetString("STR_1252", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1253() As String
        Get
            Return ResourceManager.GetString("STR_1253", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1254() As String
        Get
            Return ResourceManager.GetString("STR_1254", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1255() As String
        Get
            Return ResourceManager.GetString("STR_1255", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1256() As String
        Get
            Return ResourceManager.GetString("STR_1256", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1257() As String
        Get
            Return ResourceManager.GetString("STR_1257", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1258() As String
        Get
            Return ResourceManager.GetString("STR_1258", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1259() As String
        Get
            Return ResourceManager.GetString("STR_1259", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_126() As String
        Get
            Return ResourceManager.GetString("STR_126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1260() As String
        Get
            Return ResourceManager.GetString("STR_1260", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1261() As String
        Get
            Return ResourceManager.GetString("STR_1261", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1262() As String
        Get
            Return ResourceManager.GetString("STR_1262", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1263() As String
        Get
            Return ResourceManager.GetString("STR_1263", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1264() As String
        Get
            Return ResourceManager.GetString("STR_1264", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1265() As String
        Get
            Return ResourceManager.GetString("STR_1265", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1266() As String
        Get
            Return ResourceManager.GetString("STR_1266", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1267() As String
        Get
            Return ResourceManager.GetString("STR_1267", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1268() As String
        Get
            Return ResourceManager.GetString("STR_1268", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1269() As String
        Get
            Return ResourceManager.GetString("STR_1269", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_127() As String
        Get
            Return ResourceManager.GetString("STR_127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1270() As String
        Get
            Return ResourceManager.GetString("STR_1270", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1271() As String
        Get
            Return ResourceManager.GetString("STR_1271", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1272() As String
        Get
            Return ResourceManager.GetString("STR_1272", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1273() As String
        Get
            Return ResourceManager.GetString("STR_1273", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1274() As String
        Get
            Return ResourceManager.GetString("STR_1274", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1275() As String
        Get
            Return ResourceManager.GetString("STR_1275", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1276() As String
        Get
            Return ResourceManager.GetString("STR_1276", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1277() As String
        Get
            Return ResourceManager.GetString("STR_1277", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1278() As String
        Get
            Return ResourceManager.GetString("STR_1278", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1279() As String
        Get
            Return ResourceManager.GetString("STR_1279", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_128() As String
        Get
            Return ResourceManager.GetString("STR_128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1280() As String
        Get
            Return ResourceManager.GetString("STR_1280", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1281() As String
        Get
            Return ResourceManager.GetString("STR_1281", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1282() As String
        Get
            Return ResourceManager.GetString("STR_1282", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1283() As String
        Get
            Return ResourceManager.GetString("STR_1283", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1284() As String
        Get
            Return ResourceManager.GetString("STR_1284", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1285() As String
        Get
            Return ResourceManager.GetString("STR_1285", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1286() As String
        Get
            Return ResourceManager.GetString("STR_1286", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1287() As String
        Get
            Return ResourceManager.GetString("STR_1287", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1288() As String
        Get
            Return ResourceManager.GetString("STR_1288", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1289() As String
        Get
            Return ResourceManager.GetString("STR_1289", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_129() As String
        Get
            Return ResourceManager.GetString("STR_129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1290() As String
        Get
            Return ResourceManager.GetString("STR_1290", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1291() As String
        Get
            Return ResourceManager.GetString("STR_1291", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1292() As String
        Get
            Return ResourceManager.GetString("STR_1292", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1293() As String
        Get
            Return ResourceManager.GetString("STR_1293", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1294() As String
        Get
            Return ResourceManager.GetString("STR_1294", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1295() As String
        Get
            Return ResourceManager.GetString("STR_1295", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1296() As String
        Get
            Return ResourceManager.GetString("STR_1296", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1297() As String
        Get
            Return ResourceManager.GetString("STR_1297", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1298() As String
        Get
            Return ResourceManager.GetString("STR_1298", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1299() As String
        Get
            Return ResourceManager.GetString("STR_1299", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_130() As String
        Get
            Return ResourceManager.GetString("STR_130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1300() As String
        Get
            Return ResourceManager.GetString("STR_1300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13000() As String
        Get
            Return ResourceManager.GetString("STR_13000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13001() As String
        Get
            Return ResourceManager.GetString("STR_13001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13002() As String
        Get
            Return ResourceManager.GetString("STR_13002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13003() As String
        Get
            Return ResourceManager.GetString("STR_13003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13004() As String
        Get
            Return ResourceManager.GetString("STR_13004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13005() As String
        Get
            Return ResourceManager.GetString("STR_13005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13006() As String
        Get
            Return ResourceManager.GetString("STR_13006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13007() As String
        Get
            Return ResourceManager.GetString("STR_13007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13008() As String
        Get
            Return ResourceManager.GetString("STR_13008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13009() As String
        Get
            Return ResourceManager.GetString("STR_13009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1301() As String
        Get
            Return ResourceManager.GetString("STR_1301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13010() As String
        Get
            Return ResourceManager.GetString("STR_13010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13011() As String
        Get
            Return ResourceManager.GetString("STR_13011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13012() As String
        Get
            Return ResourceManager.GetString("STR_13012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13013() As String
        Get
            Return ResourceManager.GetString("STR_13013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13014() As String
        Get
            Return ResourceManager.GetString("STR_13014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13015() As String
        Get
            Return ResourceManager.GetString("STR_13015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13016() As String
        Get
            Return ResourceManager.GetString("STR_13016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13017() As String
        Get
            Return ResourceManager.GetString("STR_13017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13018() As String
        Get
            Return ResourceManager.GetString("STR_13018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13019() As String
        Get
            Return ResourceManager.GetString("STR_13019", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1302() As String
        Get
            Return ResourceManager.GetString("STR_1302", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13020() As String
        Get
            Return ResourceManager.GetString("STR_13020", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13021() As String
        Get
            Return ResourceManager.GetString("STR_13021", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13022() As String
        Get
            Return ResourceManager.GetString("STR_13022", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13023() As String
        Get
            Return ResourceManager.GetString("STR_13023", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13024() As String
        Get
            Return ResourceManager.GetString("STR_13024", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13025() As String
        Get
            Return ResourceManager.GetString("STR_13025", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13026() As String
        Get
            Return ResourceManager.GetString("STR_13026", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13027() As String
        Get
            Return ResourceManager.GetString("STR_13027", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13028() As String
        Get
            Return ResourceManager.GetString("STR_13028", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13029() As String
        Get
            Return ResourceManager.GetString("STR_13029", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1303() As String
        Get
            Return ResourceManager.GetString("STR_1303", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13030() As String
        Get
            Return ResourceManager.GetString("STR_13030", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13031() As String
        Get
            Return ResourceManager.GetString("STR_13031", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13032() As String
        Get
            Return ResourceManager.GetString("STR_13032", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13033() As String
        Get
            Return ResourceManager.GetString("STR_13033", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13034() As String
        Get
            Return ResourceManager.GetString("STR_13034", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13035() As String
        Get
            Return ResourceManager.GetString("STR_13035", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13036() As String
        Get
            Return ResourceManager.GetString("STR_13036", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13037() As String
        Get
            Return ResourceManager.GetString("STR_13037", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13038() As String
        Get
            Return ResourceManager.GetString("STR_13038", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13039() As String
        Get
            Return ResourceManager.GetString("STR_13039", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1304() As String
        Get
            Return ResourceManager.GetString("STR_1304", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13040() As String
        Get
            Return ResourceManager.GetString("STR_13040", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13041() As String
        Get
            Return ResourceManager.GetString("STR_13041", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13042() As String
        Get
            Return ResourceManager.GetString("STR_13042", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13043() As String
        Get
            Return ResourceManager.GetString("STR_13043", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13044() As String
        Get
            Return ResourceManager.GetString("STR_13044", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13045() As String
        Get
            Return ResourceManager.GetString("STR_13045", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13046() As String
        Get
            Return ResourceManager.GetString("STR_13046", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13047() As String
        Get
            Return ResourceManager.GetString("STR_13047", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13048() As String
        Get
            Return ResourceManager.GetString("STR_13048", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13049() As String
        Get
            Return ResourceManager.GetString("STR_13049", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1305() As String
        Get
            Return ResourceManager.GetString("STR_1305", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13050() As String
        Get
            Return ResourceManager.GetString("STR_13050", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13051() As String
        Get
            Return ResourceManager.GetString("STR_13051", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13052() As String
        Get
            Return ResourceManager.GetString("STR_13052", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13053() As String
        Get
            Return ResourceManager.GetString("STR_13053", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13054() As String
        Get
            Return ResourceManager.GetString("STR_13054", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13055() As String
        Get
            Return ResourceManager.GetString("STR_13055", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13056() As String
        Get
            Return ResourceManager.GetString("STR_13056", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13057() As String
        Get
            Return ResourceManager.GetString("STR_13057", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13058() As String
        Get
            Return ResourceManager.GetString("STR_13058", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13059() As String
        Get
            Return ResourceManager.GetString("STR_13059", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_1306() As String
        Get
            Return ResourceManager.GetString("STR_1306", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13060() As String
        Get
            Return ResourceManager.GetString("STR_13060", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13061() As String
        Get
            Return ResourceManager.GetString("STR_13061", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13062() As String
        Get
            Return ResourceManager.GetString("STR_13062", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13063() As String
        Get
            Return ResourceManager.GetString("STR_13063", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13064() As String
        Get
            Return ResourceManager.GetString("STR_13064", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13065() As String
        Get
            Return ResourceManager.GetString("STR_13065", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13066() As String
        Get
            Return ResourceManager.GetString("STR_13066", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13067() As String
        Get
            Return ResourceManager.GetString("STR_13067", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13068() As String
        Get
            Return ResourceManager.GetString("STR_13068", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_13069() As String
        Get
            Return ResourceManager.GetString("STR_13069", resourceCulture)
        End Get
    End Property
End Class
