Namespace BaseFramework

    ''' <summary>
    ''' Kind of an equipment, a collection of equipment, a room (module) or a tree item of the
    ''' project. Blowdown, boiler and flash condenser are 0, 1 and 18: the collection context menu
    ''' gives these three the feminine "new" text. Several modules name one kind under their own
    ''' word; those names stand below as aliases of the member they mean.
    ''' </summary>
    <CLSCompliant(True)> _
    Public Enum BaseEquipmentType
        'Boiler room
        BLOWDOWN = 0
        BOILER = 1
        DEAERATOR = 2
        ECONOMIZER = 3
        FEEDWATER = 4
        WATERHEATER = 5
        HEATEXCHANGER = 6
        NONE = 7
        STREAM = 8
        'Refrigeration
        COMPRESSORREFRIGERATION = 9
        DESUPERHEATER = 10
        OILCOOLERREFRIGERATION = 11
        SUBCOOLER = 12
        SUPERCHARGER = 13
        'Compression
        COMPRESSORCOMPRESSEDAIR = 14
        AFTERCOOLER = 15
        INTERCOOLER = 16
        OILCOOLERCOMPRESSEDAIR = 17
        FLASHCONDENSER = 18
        CENTRALIZEDAFTERCOOLER = 19
        COOLINGSYSTEM = 20
        COMPRESSOR_STAGE = 21
        'Rooms and modules
        BOILERROOM = 22
        REFRIGERATIONROOM = 23
        COMPRESSEDAIRROOM = 24
        REFRIGERATION = 25
        COMPRESSEDAIR = 26
        THERMAL_EQUIPMENT = 27
        'Boiler room, other kinds
        BOILERROOMRESULTS = 28
        BOILERROOMSCENARIO = 29
        COMBUSTIONAIR = 30
        HOT_WATER_BOILER = 31
        THERMAL_OIL_BOILER = 32
        STEAM_TURBINE = 33
        'Thermal equipment
        DIRECTFURNANCE = 34
        INDIRECTFURNACE = 35
        DIRECTDRYER = 36
        INDIRECTDRYER = 37
        FURNACEECONOMIZER = 38
        PROCESSHEATERS = 39
        'Heat recovery and streams
        HEATRECOVERY = 40
        HEAT_RECOVERY_STREAM = 41
        ASTREAM = 42
        FEEDWATER_STREAM = 43
        COMBUSTION_AIR_STREAM = 44
        FURNACE_LOAD_STREAM = 45
        OTHER_AIR_STREAM = 46
        STREAM_EXCHANGER = 47
        'Project, analysis and pinch
        RESULTS_SUMMARY = 48
        PLANTINFORMATION = 49
        ENERGY_DATA = 50
        ANALYSEGLOBALE = 51
        ANALYSEDATA = 52
        ANALYSIS = 53
        ANALYSISOPTIONS = 54
        ANALYSISSTREAMS = 55
        CURVES = 56
        IMPORT_HEAT_EXCHANGERS = 57
        IMPORT_STREAMS = 58
        HESIGNNETWORK = 59
        ORIGINAL_NETWORK = 60
        TARGETING_NETWORK = 61
        RETROFIT_NETWORK = 62
        'Tree items
        IHRTOOL = 63
        FOLDER_CLOSED = 64
        FOLDER_OPEN = 65
        ROOM = 66
        EQUIPMENT = 67
        'Collections
        COLLECTION_BOILER = 68
        COLLECTION_BLOWDOWN = 69
        COLLECTION_DEAERATOR = 70
        COLLECTION_ECONOMIZER = 71
        COLLECTION_FEEDWATER = 72
        COLLECTION_FLASHCONDENSER = 73
        COLLECTION_COMBUSTIONAIR = 74
        COLLECTION_COMPRESSORREFRIGERATION = 75
        COLLECTION_DESUPERHEATER = 76
        COLLECTION_OILCOOLERREFRIGERATION = 77
        COLLECTION_SUBCOOLER = 78
        COLLECTION_SUPERCHARGER = 79
        COLLECTION_COMPRESSORCOMPRESSEDAIR = 80
        COLLECTION_INTERCOOLER = 81
        COLLECTION_AFTERCOOLER = 82
        COLLECTION_OILCOOLERCOMPRESSEDAIR = 83
        COLLECTION_COOLINGSYSTEM = 84
        'Kinds the main program names that no module holds
        HeatRejection = 85
        WaterSource = 86
        Materials = 87

        'The same kinds under the names other parts give them
        STEAMBOILER = BOILER
        BoilerEquipment = BOILER
        HOTWATERBOILER = HOT_WATER_BOILER
        OilHeater = THERMAL_OIL_BOILER
        KB_Room = BOILERROOM
        BoilerSteamSystem = BOILERROOM
        RS_Room = REFRIGERATIONROOM
        RefrigerationSystem = REFRIGERATIONROOM
        RefrigerationSystemPhysicalStructure = REFRIGERATIONROOM
        Air_Room = COMPRESSEDAIRROOM
        MainRoom = COMPRESSEDAIRROOM
        CompressedAirSystem = COMPRESSEDAIRROOM
        CompressedAirPhysicalStructure = COMPRESSEDAIRROOM
        RefrigerationEquipment = REFRIGERATION
        CompressionEquipment = COMPRESSEDAIR
        ThermalEquipment = THERMAL_EQUIPMENT
        AirCompressor = COMPRESSORCOMPRESSEDAIR
        HeatRecoveryExchanger = HEATEXCHANGER
        GeneralInformations = PLANTINFORMATION
        PinchProject = ANALYSEGLOBALE
        PinchAnalysis = ANALYSIS
    End Enum

End Namespace
