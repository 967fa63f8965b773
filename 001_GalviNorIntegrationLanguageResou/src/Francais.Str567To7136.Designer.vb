Option Strict On
Option Explicit On

Partial Friend Class Francais

    Friend Shared ReadOnly Property STR_567() As String
        Get
            Return ResourceManager.GetString("STR_567", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_568() As String
        Get
            Return ResourceManager.GetString("STR_568", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_569() As String
        Get
            Return ResourceManager.GetString("STR_569", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_570() As String
        Get
            Return ResourceManager.GetString("STR_570", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_571() As String
        Get
            Return ResourceManager.GetString("STR_571", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_572() As String
        Get
            Return ResourceManager.GetString("STR_572", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_573() As String
        Get
            Return ResourceManager.GetString("STR_573", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_574() As String
        Get
            Return ResourceManager.GetString("STR_574", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_575() As String
        Get
            Return ResourceManager.GetString("STR_575", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_576() As String
        Get
            Return ResourceManager.GetString("STR_576", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_577() As String
        Get
            Return ResourceManager.GetString("STR_577", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_578() As String
        Get
            Return ResourceManager.GetString("STR_578", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_579() As String
        Get
            Return ResourceManager.GetString("STR_579", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5792() As String
        Get
            Return ResourceManager.GetString("STR_5792", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_580() As String
        Get
            Return ResourceManager.GetString("STR_580", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_581() As String
        Get
            Return ResourceManager.GetString("STR_581", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_582() As String
        Get
            Return ResourceManager.GetString("STR_582", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_583() As String
        Get
            Return ResourceManager.GetString("STR_583", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_584() As String
        Get
            Return ResourceManager.GetString("STR_584", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_585() As String
        Get
            Return ResourceManager.GetString("STR_585", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_586() As String
        Get
            Return ResourceManager.GetString("STR_586", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_587() As String
        Get
            Return ResourceManager.GetString("STR_587", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_588() As String
        Get
            Return ResourceManager.GetString("STR_588", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_589() As String
        Get
            Return ResourceManager.GetString("STR_589", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_590() As String
        Get
            Return ResourceManager.GetString("STR_590", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_591() As String
        Get
            Return ResourceManager.GetString("STR_591", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_592() As String
        Get
            Return ResourceManager.GetString("STR_592", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_593() As String
        Get
            Return ResourceManager.GetString("STR_593", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_594() As String
        Get
            Return ResourceManager.GetString("STR_594", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_595() As String
        Get
            Return ResourceManager.GetString("STR_595", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_596() As String
        Get
            Return ResourceManager.GetString("STR_596", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_597() As String
        Get
            Return ResourceManager.GetString("STR_597", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_598() As String
        Get
            Return ResourceManager.GetString("STR_598", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_599() As String
        Get
            Return ResourceManager.GetString("STR_599", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_600() As String
        Get
            Return ResourceManager.GetString("STR_600", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6000() As String
        Get
            Return ResourceManager.GetString("STR_6000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6001() As String
        Get
            Return ResourceManager.GetString("STR_6001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6002() As String
        Get
            Return ResourceManager.GetString("STR_6002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6003() As String
        Get
            Return ResourceManager.GetString("STR_6003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6004() As String
        Get
            Return ResourceManager.GetString("STR_6004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6005() As String
        Get
            Return ResourceManager.GetString("STR_6005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_601() As String
        Get
            Return ResourceManager.GetString("STR_601", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_602() As String
        Get
            Return ResourceManager.GetString("STR_602", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_603() As String
        Get
            Return ResourceManager.GetString("STR_603", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_604() As String
        Get
            Return ResourceManager.GetString("STR_604", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_605() As String
        Get
            Return ResourceManager.GetString("STR_605", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_606() As String
        Get
            Return ResourceManager.GetString("STR_606", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_607() As String
        Get
            Return ResourceManager.GetString("STR_607", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_608() As String
        Get
            Return ResourceManager.GetString("STR_608", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_609() As String
        Get
            Return ResourceManager.GetString("STR_609", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_610() As String
        Get
            Return ResourceManager.GetString("STR_610", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6100() As String
        Get
            Return ResourceManager.GetString("STR_6100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6101() As String
        Get
            Return ResourceManager.GetString("STR_6101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6102() As String
        Get
            Return ResourceManager.GetString("STR_6102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6103() As String
        Get
            Return ResourceManager.GetString("STR_6103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6104() As String
        Get
            Return ResourceManager.GetString("STR_6104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6105() As String
        Get
            Return ResourceManager.GetString("STR_6105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6106() As String
        Get
            Return ResourceManager.GetString("STR_6106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6107() As String
        Get
            Return ResourceManager.GetString("STR_6107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6108() As String
        Get
            Return ResourceManager.GetString("STR_6108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6109() As String
        Get
            Return ResourceManager.GetString("STR_6109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_611() As String
        Get
            Return ResourceManager.GetString("STR_611", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6110() As String
        Get
            Return ResourceManager.GetString("STR_6110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6111() As String
        Get
            Return ResourceManager.GetString("STR_6111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6112() As String
        Get
            Return ResourceManager.GetString("STR_6112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6113() As String
        Get
            Return ResourceManager.GetString("STR_6113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6114() As String
        Get
            Return ResourceManager.GetString("STR_6114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6115() As String
        Get
            Return ResourceManager.GetString("STR_6115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6116() As String
        Get
            Return ResourceManager.GetString("STR_6116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6117() As String
        Get
            Return ResourceManager.GetString("STR_6117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6118() As String
        Get
            Return ResourceManager.GetString("STR_6118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6119() As String
        Get
            Return ResourceManager.GetString("STR_6119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_612() As String
        Get
            Return ResourceManager.GetString("STR_612", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6120() As String
        Get
            Return ResourceManager.GetString("STR_6120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6121() As String
        Get
            Return ResourceManager.GetString("STR_6121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6122() As String
        Get
            Return ResourceManager.GetString("STR_6122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6123() As String
        Get
            Return ResourceManager.GetString("STR_6123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6124() As String
        Get
            Return ResourceManager.GetString("STR_6124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6125() As String
        Get
            Return ResourceManager.GetString("STR_6125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6126() As String
        Get
            Return ResourceManager.GetString("STR_6126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6127() As String
        Get
            Return ResourceManager.GetString("STR_6127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6128() As String
        Get
            Return ResourceManager.GetString("STR_6128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6129() As String
        Get
            Return ResourceManager.GetString("STR_6129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_613() As String
        Get
            Return ResourceManager.GetString("STR_613", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6130() As String
        Get
            Return ResourceManager.GetString("STR_6130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6131() As String
        Get
            Return ResourceManager.GetString("STR_6131", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6132() As String
        Get
            Return ResourceManager.GetString("STR_6132", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6133() As String
        Get
            Return ResourceManager.GetString("STR_6133", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6134() As String
        Get
            Return ResourceManager.GetString("STR_6134", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6135() As String
        Get
            Return ResourceManager.GetString("STR_6135", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6136() As String
        Get
            Return ResourceManager.GetString("STR_6136", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6137() As String
        Get
            Return ResourceManager.GetString("STR_6137", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6138() As String
        Get
            Return ResourceManager.GetString("STR_6138", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6139() As String
        Get
            Return ResourceManager.GetString("STR_6139", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6140() As String
        Get
            Return ResourceManager.GetString("STR_6140", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6141() As String
        Get
            Return ResourceManager.GetString("STR_6141", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6142() As String
        Get
            Return ResourceManager.GetString("STR_6142", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6143() As String
        Get
            Return ResourceManager.GetString("STR_6143", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6144() As String
        Get
            Return ResourceManager.GetString("STR_6144", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6145() As String
        Get
            Return ResourceManager.GetString("STR_6145", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6146() As String
        Get
            Return ResourceManager.GetString("STR_6146", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6147() As String
        Get
            Return ResourceManager.GetString("STR_6147", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6148() As String
        Get
            Return ResourceManager.GetString("STR_6148", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6149() As String
        Get
            Return ResourceManager.GetString("STR_6149", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6200() As String
        Get
            Return ResourceManager.GetString("STR_6200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6201() As String
        Get
            Return ResourceManager.GetString("STR_6201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6202() As String
        Get
            Return ResourceManager.GetString("STR_6202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6203() As String
        Get
            Return ResourceManager.GetString("STR_6203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6204() As String
        Get
            Return ResourceManager.GetString("STR_6204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6205() As String
        Get
            Return ResourceManager.GetString("STR_6205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6300() As String
        Get
            Return ResourceManager.GetString("STR_6300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6301() As String
        Get
            Return ResourceManager.GetString("STR_6301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6302() As String
        Get
            Return ResourceManager.GetString("STR_6302", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6303() As String
        Get
            Return ResourceManager.GetString("STR_6303", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6304() As String
        Get
            Return ResourceManager.GetString("STR_6304", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6305() As String
        Get
            Return ResourceManager.GetString("STR_6305", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6306() As String
        Get
            Return ResourceManager.GetString("STR_6306", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6307() As String
        Get
            Return ResourceManager.GetString("STR_6307", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6308() As String
        Get
            Return ResourceManager.GetString("STR_6308", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6309() As String
        Get
            Return ResourceManager.GetString("STR_6309", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6310() As String
        Get
            Return ResourceManager.GetString("STR_6310", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6400() As String
        Get
            Return ResourceManager.GetString("STR_6400", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6401() As String
        Get
            Return ResourceManager.GetString("STR_6401", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6402() As String
        Get
            Return ResourceManager.GetString("STR_6402", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6403() As String
        Get
            Return ResourceManager.GetString("STR_6403", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6404() As String
        Get
            Return ResourceManager.GetString("STR_6404", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6405() As String
        Get
            Return ResourceManager.GetString("STR_6405", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6406() As String
        Get
            Return ResourceManager.GetString("STR_6406", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6407() As String
        Get
            Return ResourceManager.GetString("STR_6407", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6408() As String
        Get
            Return ResourceManager.GetString("STR_6408", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6409() As String
        Get
            Return ResourceManager.GetString("STR_6409", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6410() As String
        Get
            Return ResourceManager.GetString("STR_6410", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6411() As String
        Get
            Return ResourceManager.GetString("STR_6411", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6412() As String
        Get
            Return ResourceManager.GetString("STR_6412", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6413() As String
        Get
            Return ResourceManager.GetString("STR_6413", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6414() As String
        Get
            Return ResourceManager.GetString("STR_6414", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6415() As String
        Get
            Return ResourceManager.GetString("STR_6415", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6416() As String
        Get
            Return ResourceManager.GetString("STR_6416", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6417() As String
        Get
            Return ResourceManager.GetString("STR_6417", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6418() As String
        Get
            Return ResourceManager.GetString("STR_6418", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6419() As String
        Get
            Return ResourceManager.GetString("STR_6419", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6420() As String
        Get
            Return ResourceManager.GetString("STR_6420", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6421() As String
        Get
            Return ResourceManager.GetString("STR_6421", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6422() As String
        Get
            Return ResourceManager.GetString("STR_6422", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6423() As String
        Get
            Return ResourceManager.GetString("STR_6423", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6424() As String
        Get
            Return ResourceManager.GetString("STR_6424", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6425() As String
        Get
            Return ResourceManager.GetString("STR_6425", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6426() As String
        Get
            Return ResourceManager.GetString("STR_6426", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6500() As String
        Get
            Return ResourceManager.GetString("STR_6500", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6501() As String
        Get
            Return ResourceManager.GetString("STR_6501", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6502() As String
        Get
            Return ResourceManager.GetString("STR_6502", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6503() As String
        Get
            Return ResourceManager.GetString("STR_6503", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6504() As String
        Get
            Return ResourceManager.GetString("STR_6504", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6505() As String
        Get
            Return ResourceManager.GetString("STR_6505", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6506() As String
        Get
            Return ResourceManager.GetString("STR_6506", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6507() As String
        Get
            Return ResourceManager.GetString("STR_6507", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6508() As String
        Get
            Return ResourceManager.GetString("STR_6508", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6509() As String
        Get
            Return ResourceManager.GetString("STR_6509", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6510() As String
        Get
            Return ResourceManager.GetString("STR_6510", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6511() As String
        Get
            Return ResourceManager.GetString("STR_6511", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6512() As String
        Get
            Return ResourceManager.GetString("STR_6512", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6513() As String
        Get
            Return ResourceManager.GetString("STR_6513", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6514() As String
        Get
            Return ResourceManager.GetString("STR_6514", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6515() As String
        Get
            Return ResourceManager.GetString("STR_6515", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6516() As String
        Get
            Return ResourceManager.GetString("STR_6516", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6517() As String
        Get
            Return ResourceManager.GetString("STR_6517", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6518() As String
        Get
            Return ResourceManager.GetString("STR_6518", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6519() As String
        Get
            Return ResourceManager.GetString("STR_6519", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6520() As String
        Get
            Return ResourceManager.GetString("STR_6520", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_6521() As String
        Get
            Return ResourceManager.GetString("STR_6521", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_700() As String
        Get
            Return ResourceManager.GetString("STR_700", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000() As String
        Get
            Return ResourceManager.GetString("STR_7000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000001() As String
        Get
            Return ResourceManager.GetString("STR_7000001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000002() As String
        Get
            Return ResourceManager.GetString("STR_7000002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000003() As String
        Get
            Return ResourceManager.GetString("STR_7000003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000004() As String
        Get
            Return ResourceManager.GetString("STR_7000004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000005() As String
        Get
            Return ResourceManager.GetString("STR_7000005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000006() As String
        Get
            Return ResourceManager.GetString("STR_7000006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000007() As String
        Get
            Return ResourceManager.GetString("STR_7000007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000008() As String
        Get
            Return ResourceManager.GetString("STR_7000008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000009() As String
        Get
            Return ResourceManager.GetString("STR_7000009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000010() As String
        Get
            Return ResourceManager.GetString("STR_7000010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000011() As String
        Get
            Return ResourceManager.GetString("STR_7000011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000012() As String
        Get
            Return ResourceManager.GetString("STR_7000012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000013() As String
        Get
            Return ResourceManager.GetString("STR_7000013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000014() As String
        Get
            Return ResourceManager.GetString("STR_7000014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000015() As String
        Get
            Return ResourceManager.GetString("STR_7000015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000016() As String
        Get
            Return ResourceManager.GetString("STR_7000016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000017() As String
        Get
            Return ResourceManager.GetString("STR_7000017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7000018() As String
        Get
            Return ResourceManager.GetString("STR_7000018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7001() As String
        Get
            Return ResourceManager.GetString("STR_7001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7002() As String
        Get
            Return ResourceManager.GetString("STR_7002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7003() As String
        Get
            Return ResourceManager.GetString("STR_7003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7004() As String
        Get
            Return ResourceManager.GetString("STR_7004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7005() As String
        Get
            Return ResourceManager.GetString("STR_7005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7006() As String
        Get
            Return ResourceManager.GetString("STR_7006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7007() As String
        Get
            Return ResourceManager.GetString("STR_7007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7008() As String
        Get
            Return ResourceManager.GetString("STR_7008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7009() As String
        Get
            Return ResourceManager.GetString("STR_7009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_701() As String
        Get
            Return ResourceManager.GetString("STR_701", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7010() As String
        Get
            Return ResourceManager.GetString("STR_7010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7011() As String
        Get
            Return ResourceManager.GetString("STR_7011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7012() As String
        Get
            Return ResourceManager.GetString("STR_7012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7013() As String
        Get
            Return ResourceManager.GetString("STR_7013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7014() As String
        Get
            Return ResourceManager.GetString("STR_7014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7015() As String
        Get
            Return ResourceManager.GetString("STR_7015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7016() As String
        Get
            Return ResourceManager.GetString("STR_7016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7017() As String
        Get
            Return ResourceManager.GetString("STR_7017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7018() As String
        Get
            Return ResourceManager.GetString("STR_7018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7019() As String
        Get
            Return ResourceManager.GetString("STR_7019", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_702() As String
        Get
            Return ResourceManager.GetString("STR_702", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7020() As String
        Get
            Return ResourceManager.GetString("STR_7020", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7021() As String
        Get
            Return ResourceManager.GetString("STR_7021", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7022() As String
        Get
            Return ResourceManager.GetString("STR_7022", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7023() As String
        Get
            Return ResourceManager.GetString("STR_7023", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7024() As String
        Get
            Return ResourceManager.GetString("STR_7024", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7025() As String
        Get
            Return ResourceManager.GetString("STR_7025", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7026() As String
        Get
            Return ResourceManager.GetString("STR_7026", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7027() As String
        Get
            Return ResourceManager.GetString("STR_7027", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7028() As String
        Get
            Return ResourceManager.GetString("STR_7028", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7029() As String
        Get
            Return ResourceManager.GetString("STR_7029", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7030() As String
        Get
            Return ResourceManager.GetString("STR_7030", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7031() As String
        Get
            Return ResourceManager.GetString("STR_7031", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7032() As String
        Get
            Return ResourceManager.GetString("STR_7032", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7033() As String
        Get
            Return ResourceManager.GetString("STR_7033", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7034() As String
        Get
            Return ResourceManager.GetString("STR_7034", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7035() As String
        Get
            Return ResourceManager.GetString("STR_7035", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7100() As String
        Get
            Return ResourceManager.GetString("STR_7100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7101() As String
        Get
            Return ResourceManager.GetString("STR_7101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7102() As String
        Get
            Return ResourceManager.GetString("STR_7102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7103() As String
        Get
            Return ResourceManager.GetString("STR_7103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7104() As String
        Get
            Return ResourceManager.GetString("STR_7104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7105() As String
        Get
            Return ResourceManager.GetString("STR_7105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7106() As String
        Get
            Return ResourceManager.GetString("STR_7106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7107() As String
        Get
            Return ResourceManager.GetString("STR_7107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7108() As String
        Get
            Return ResourceManager.GetString("STR_7108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7109() As String
        Get
            Return ResourceManager.GetString("STR_7109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7110() As String
        Get
            Return ResourceManager.GetString("STR_7110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7111() As String
        Get
            Return ResourceManager.GetString("STR_7111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7112() As String
        Get
            Return ResourceManager.GetString("STR_7112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7113() As String
        Get
            Return ResourceManager.GetString("STR_7113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7114() As String
        Get
            Return ResourceManager.GetString("STR_7114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7115() As String
        Get
            Return ResourceManager.GetString("STR_7115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7116() As String
        Get
            Return ResourceManager.GetString("STR_7116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7117() As String
        Get
            Return ResourceManager.GetString("STR_7117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7118() As String
        Get
            Return ResourceManager.GetString("STR_7118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7119() As String
        Get
            Return ResourceManager.GetString("STR_7119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7120() As String
        Get
            Return ResourceManager.GetString("STR_7120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7121() As String
        Get
            Return ResourceManager.GetString("STR_7121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7122() As String
        Get
            Return ResourceManager.GetString("STR_7122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7123() As String
        Get
            Return ResourceManager.GetString("STR_7123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7124() As String
        Get
            Return ResourceManager.GetString("STR_7124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7125() As String
        Get
            Return ResourceManager.GetString("STR_7125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7126() As String
        Get
            Return ResourceManager.GetString("STR_7126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7127() As String
        Get
            Return ResourceManager.GetString("STR_7127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7128() As String
        Get
            Return ResourceManager.GetString("STR_7128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7129() As String
        Get
            Return ResourceManager.GetString("STR_7129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7130() As String
        Get
            Return ResourceManager.GetString("STR_7130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7131() As String
        Get
            Return ResourceManager.GetString("STR_7131", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7132() As String
        Get
            Return ResourceManager.GetString("STR_7132", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7133() As String
        Get
            Return ResourceManager.GetString("STR_7133", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7134() As String
        Get
            Return ResourceManager.GetString("STR_7134", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7135() As String
        Get
            Return ResourceManager.GetString("STR_7135", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7136() As String
        Get
            Return ResourceManager.GetString("STR_7136", resourceCulture)
        End Get
    End Property

End Class
