Namespace Boiler_Room

    Partial Public Class BoilerRoomController

#Region "String IDs"
        ''' <summary>
        ''' Ids of the texts the controller shows. Where the module's forms name the same text, the
        ''' id is theirs; the others take the free ids of the block their neighbours use.
        ''' </summary>
        Public Const STR_T_PER_YR As Integer = 108
        Public Const STR_COST_PER_YR As Integer = 109
        Public Const STR_STEAM_BOILER As Integer = 523
        Public Const STR_MENU_BOILER As Integer = 606
        Public Const STR_BASE_SMALL As Integer = 900
        Public Const STR_PROPOSED_SMALL As Integer = 901
        Public Const STR_FLASH_RECOVERY As Integer = 984
        Public Const STR_MESS_BOX_ENTER_NEW_NAME As Integer = 1034
        Public Const STR_MESS_BOX_RENAMING As Integer = 1035
        Public Const STR_MESS_BOX_NEW_NAME_ALREADY_IN_USE As Integer = 1036
        Public Const STR_MENU_HEAT_RECOVERY As Integer = 1038
        Public Const STR_MESS_BOX_DELETE_BOILER_ROOM As Integer = 1039
        Public Const STR_INVALID_NAME_OR_ALREADY_USED As Integer = 1048
        Public Const STR_DIAL_BOX_NEW_STEAM_BOILER As Integer = 1049
        Public Const STR_DIAL_BOX_NEW_STEAM_BOILER_TITLE As Integer = 1050
        Public Const STR_DIAL_BOX_INVALID_NAME_RETRY As Integer = 1051
        Public Const STR_DIAL_BOX_INVALID_NAME_TITLE As Integer = 1052
        Public Const STR_DIAL_BOX_NEW_BLOWDOWN_HEAT_RECOVERY As Integer = 1053
        Public Const STR_DIAL_BOX_NEW_BLOWDOWN_HEAT_RECOVERY_TITLE As Integer = 1054
        Public Const STR_DIAL_BOX_NEW_FLASH_RECOVERY As Integer = 1055
        Public Const STR_DIAL_BOX_NEW_FLASH_RECOVERY_TITLE As Integer = 1056
        Public Const STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER As Integer = 1057
        Public Const STR_DIAL_BOX_NEW_CONDENSING_ECONOMIZER_TITLE As Integer = 1058
        Public Const STR_DIAL_BOX_NEW_DEAERATOR As Integer = 1059
        Public Const STR_DIAL_BOX_NEW_DEAERATOR_TITLE As Integer = 1060
        Public Const STR_MESS_BOX_DELETE As Integer = 1061
        Public Const STR_MESS_BOX_DELETE_TITLE As Integer = 1062
        Public Const STR_DIAL_BOX_ABORT_NEW_STEAM_BOILER As Integer = 1063
        Public Const STR_DIAL_BOX_NEW_WATER_HEATER As Integer = 1064
        Public Const STR_DIAL_BOX_NEW_WATER_HEATER_TITLE As Integer = 1065
        Public Const STR_DIAL_BOX_ABORT_NEW_WATER_HEATER As Integer = 1066
        Public Const STR_MESS_BOX_DELETE_ALL_BOILER As Integer = 1067
        Public Const STR_MESS_BOX_DELETE_ALL_BLOWDOWN As Integer = 1068
        Public Const STR_MESS_BOX_DELETE_ALL_CONDENSING_ECONOMIZER As Integer = 1069
        Public Const STR_INPUT_BOX_ENTER_NEW_NAME_EQUIPMENT As Integer = 1070
        Public Const STR_INPUT_BOX_RENAME_TITLE As Integer = 1071
        Public Const STR_RENAME_FAILED_TITLE As Integer = 1072
        Public Const STR_MESS_BOX_DELETE_ALL_DEAERATOR As Integer = 1073
        Public Const STR_MESS_BOX_DELETE_ALL_FLASH_RECOVERY As Integer = 1074
        Public Const STR_NEED_ONE_BOILER_BEFORE_ADDING_EQUIPMENT As Integer = 1075
        Public Const STR_MENU_BLOWDOWN As Integer = 1077
        Public Const STR_CONDENSING_ECONOMIZER As Integer = 1078
        Public Const STR_MENU_CONDENSING_ECONOMIZER As Integer = 1079
        Public Const STR_MENU_DEAERATOR As Integer = 1080
        Public Const STR_RESULTS_SUMMARY As Integer = 1081
        Public Const STR_MENU_FLASH_RECOVERY As Integer = 1082
        Public Const STR_NEW_BOILER_DOTS As Integer = 1083
        Public Const STR_NEW_BLOWDOWN_DOTS As Integer = 1084
        Public Const STR_NEW_CONDENSING_ECONOMIZER_DOTS As Integer = 1085
        Public Const STR_NEW_FLASH_RECOVERY_DOTS As Integer = 1086
        Public Const STR_BOILER_RESULTS_SUMMARY As Integer = 1087
        Public Const STR_RESULTS_SUMMARY_DOTS As Integer = 1089
        Public Const STR_DEAERATOR As Integer = 1090
        Public Const STR_FEEDWATER As Integer = 1091
        Public Const STR_HEAT_RECOVERY As Integer = 1093
        Public Const STR_BOILER_SYSTEM As Integer = 1094
        Public Const STR_CONDENSING_ECONOMIZERS As Integer = 1095
        Public Const STR_CONDENSING_ECONOMIZER_SMALL As Integer = 1096
        Public Const STR_BLOWDOWN_SMALL As Integer = 1097
        Public Const STR_FLASH_RECOVERY_SMALL As Integer = 1098
        Public Const STR_HEAT_RECOVERY_SMALL2 As Integer = 1099
        Public Const STR_NEW_HEAT_RECOVERY_DOTS As Integer = 1100
        Public Const STR_STEAM_PRODUCTION As Integer = 1207
        Public Const STR_CONNECTION As Integer = 1225
        Public Const STR_RESULTS As Integer = 1229
        Public Const STR_BOILER_EFFICIENCY As Integer = 1233
        Public Const STR_FUEL_USAGE As Integer = 1240
        Public Const STR_FLUE_GAS_TEMP As Integer = 1245
        Public Const STR_STEAM_COST As Integer = 1251
        Public Const STR_CO2_EMISSIONS As Integer = 1253
        Public Const STR_ANNUAL_FUEL_COST As Integer = 1254
        Public Const STR_STEAM_DELIVERED_TO_PROCESS As Integer = 1257
        Public Const STR_STEAM_USERS_TOTAL As Integer = 1258
        Public Const STR_STEAM_USERS_ATOMIZATION As Integer = 1259
        Public Const STR_STEAM_USERS_SOOTHBLOWING As Integer = 1260
        Public Const STR_STEAM_USERS_AIR_PREHEATING As Integer = 1261
        Public Const STR_STEAM_USERS_WATER_PREHEATING As Integer = 1262
        Public Const STR_STEAM_USERS_OTHER_USERS As Integer = 1263
        Public Const STR_STEAM_BOILERROOM_TOTAL As Integer = 1264
        Public Const STR_FUEL_USAGE_EFFICIENCY As Integer = 1265
        Public Const STR_FUEL_PROCESS_STREAM_EFFICIENCY As Integer = 1266
        Public Const STR_FUEL_CONSOMUPTION As Integer = 1267
        Public Const STR_STEAM_TO_PROCESS_COST_PER_TON_ON_ANNUAL_BASE As Integer = 1268
        Public Const STR_BOILERFEEDWATER As Integer = 1269
        Public Const STR_BOILERFEEDWATER_HEATING As Integer = 1270
        Public Const STR_MAKEUP_FLOW_RATE As Integer = 1271
        Public Const STR_CONDENSATE_RETURN_FLOW_RATE As Integer = 1272
        Public Const STR_TOTAL_FLOW_RATE As Integer = 1273
        Public Const STR_COMBUSTIONAIR As Integer = 1274
        Public Const STR_STEAM_PREHEATER As Integer = 1275
        Public Const STR_ECONOMISER_AIR_PREHEATING As Integer = 1276
        Public Const STR_AIR_HEATER As Integer = 1277
        Public Const STR_REMAINING_COMBUSTIONAIR_PREHEATING As Integer = 1278
        Public Const STR_BOILER_FLUE_GAS As Integer = 1295
        Public Const STR_BLOWDOWN_INFORMATION As Integer = 1302
        Public Const STR_PIPE_INSULATED As Integer = 1303
        Public Const STR_INIT_TEMP As Integer = 1304
        Public Const STR_TEMP_BEFORE_HEAT_RECOVERY As Integer = 1305
        Public Const STR_FLOW_RATE As Integer = 1306
        Public Const STR_FLASH_HEAT_RECOVERY As Integer = 1307
        Public Const STR_FLASH_STEAM_HEAT_RECOVERY As Integer = 1308
        Public Const STR_STREAM_NAME_FLASH_STEAM As Integer = 1309
        Public Const STR_LIQUID_HEAT_RECOVERY As Integer = 1312
        Public Const STR_HEAT_RECOVERY_POTENTIAL As Integer = 1315
        Public Const STR_FEEDWATER_ECONOMIZER As Integer = 1403
        Public Const STR_FLUEGAS As Integer = 1406
        Public Const STR_FLUEGAS_LOWERCASE As Integer = 1407
        Public Const STR_FLUE_GAS_COOLED_TO As Integer = 1408
        Public Const STR_FLUE_GAS_ABOVE_DEWPOINT_BRACKETS As Integer = 1409
        Public Const STR_FLUE_GAS_BELOW_DEWPOINT_BRACKETS As Integer = 1410
        Public Const STR_ABOVE_DEWPOINT As Integer = 1412
        Public Const STR_FINAL_TEMP As Integer = 1413
        Public Const STR_COMBUSTION_AIR_SMALL As Integer = 1414
        Public Const STR_BELOW_DEWPOINT As Integer = 1416
        Public Const STR_BLOWDOWN_RECOVERY As Integer = 1417
        Public Const STR_BLOWDOWN_HEAT_RECOVERY As Integer = 1418
        Public Const STR_BLOWDOWN_COOLED_TO As Integer = 1419
        Public Const STR_BLOWDOWN_REMAINING_FLASH As Integer = 1420
        Public Const STR_BLOWDOWN_REMAINING_LIQUID As Integer = 1421
        Public Const STR_BLOWDOWN_LIQUID_BRACKETS As Integer = 1422
        Public Const STR_REMAINING_FLASH_BRACKETS As Integer = 1423
        Public Const STR_REMAINING_LIQUID_BRACKETS As Integer = 1424
        Public Const STR_BLOWDOWN_FLASH_SUFFIX As Integer = 1960
        Public Const STR_BLOWDOWN_LIQUID_SUFFIX As Integer = 1961
        Public Const STR_FLASH As Integer = 1962
        Public Const STR_FLASH_STEAM As Integer = 1963
        Public Const STR_COND_RETURN As Integer = 1964
        Public Const STR_DEAERATOR_BRACKETS As Integer = 1965
        Public Const STR_MIX As Integer = 1966
        Public Const STR_CONDENSATE As Integer = 1973
        Public Const STR_REMAINING_ENERGY_AVAILABLE As Integer = 2042
        Public Const STR_HEAT_RECOVERY_SMALL As Integer = 5011
        Public Const STR_HEAT_LOAD As Integer = 7001
        Public Const STR_BLOWDOWN_FLASH As Integer = 7403
#End Region

    End Class

End Namespace
