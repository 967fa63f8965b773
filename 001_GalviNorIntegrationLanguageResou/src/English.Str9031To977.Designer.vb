Option Strict On
Option Explicit On


Partial Friend Class English

    Friend Shared ReadOnly Property STR_9031() As String
        Get
            Return ResourceManager.GetString("STR_9031", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9032() As String
        Get
            Return ResourceManager.GetString("STR_9032", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9033() As String
        Get
            Return ResourceManager.GetString("STR_9033", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9034() As String
        Get
            Return ResourceManager.GetString("STR_9034", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9035() As String
        Get
            Return ResourceManager.GetString("STR_9035", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9036() As String
        Get
            Return ResourceManager.GetString("STR_9036", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9037() As String
        Get
            Return ResourceManager.GetString("STR_9037", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9038() As String
        Get
            Return ResourceManager.GetString("STR_9038", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9039() As String
        Get
            Return ResourceManager.GetString("STR_9039", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_904() As String
        Get
            Return ResourceManager.GetString("STR_904", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9040() As String
        Get
            Return ResourceManager.GetString("STR_9040", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9041() As String
        Get
            Return ResourceManager.GetString("STR_9041", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9042() As String
        Get
            Return ResourceManager.GetString("STR_9042", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9043() As String
        Get
            Return ResourceManager.GetString("STR_9043", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9044() As String
        Get
            Return ResourceManager.GetString("STR_9044", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9045() As String
        Get
            Return ResourceManager.GetString("STR_9045", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9046() As String
        Get
            Return ResourceManager.GetString("STR_9046", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9047() As String
        Get
            Return ResourceManager.GetString("STR_9047", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9048() As String
        Get
            Return ResourceManager.GetString("STR_9048", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9049() As String
        Get
            Return ResourceManager.GetString("STR_9049", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_905() As String
        Get
            Return ResourceManager.GetString("STR_905", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9050() As String
        Get
            Return ResourceManager.GetString("STR_9050", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9051() As String
        Get
            Return ResourceManager.GetString("STR_9051", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9052() As String
        Get
            Return ResourceManager.GetString("STR_9052", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9053() As String
        Get
            Return ResourceManager.GetString("STR_9053", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9054() As String
        Get
            Return ResourceManager.GetString("STR_9054", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9055() As String
        Get
            Return ResourceManager.GetString("STR_9055", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9056() As String
        Get
            Return ResourceManager.GetString("STR_9056", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9057() As String
        Get
            Return ResourceManager.GetString("STR_9057", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9058() As String
        Get
            Return ResourceManager.GetString("STR_9058", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9059() As String
        Get
            Return ResourceManager.GetString("STR_9059", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_906() As String
        Get
            Return ResourceManager.GetString("STR_906", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9060() As String
        Get
            Return ResourceManager.GetString("STR_9060", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9061() As String
        Get
            Return ResourceManager.GetString("STR_9061", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9062() As String
        Get
            Return ResourceManager.GetString("STR_9062", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9063() As String
        Get
            Return ResourceManager.GetString("STR_9063", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9064() As String
        Get
            Return ResourceManager.GetString("STR_9064", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9065() As String
        Get
            Return ResourceManager.GetString("STR_9065", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9066() As String
        Get
            Return ResourceManager.GetString("STR_9066", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9067() As String
        Get
            Return ResourceManager.GetString("STR_9067", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9068() As String
        Get
            Return ResourceManager.GetString("STR_9068", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9069() As String
        Get
            Return ResourceManager.GetString("STR_9069", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_907() As String
        Get
            Return ResourceManager.GetString("STR_907", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9070() As String
        Get
            Return ResourceManager.GetString("STR_9070", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9071() As String
        Get
            Return ResourceManager.GetString("STR_9071", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9072() As String
        Get
            Return ResourceManager.GetString("STR_9072", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9073() As String
        Get
            Return ResourceManager.GetString("STR_9073", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9074() As String
        Get
            Return ResourceManager.GetString("STR_9074", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9075() As String
        Get
            Return ResourceManager.GetString("STR_9075", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9076() As String
        Get
            Return ResourceManager.GetString("STR_9076", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9077() As String
        Get
            Return ResourceManager.GetString("STR_9077", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9078() As String
        Get
            Return ResourceManager.GetString("STR_9078", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9079() As String
        Get
            Return ResourceManager.GetString("STR_9079", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_908() As String
        Get
            Return ResourceManager.GetString("STR_908", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9080() As String
        Get
            Return ResourceManager.GetString("STR_9080", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9081() As String
        Get
            Return ResourceManager.GetString("STR_9081", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9082() As String
        Get
            Return ResourceManager.GetString("STR_9082", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9083() As String
        Get
            Return ResourceManager.GetString("STR_9083", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9084() As String
        Get
            Return ResourceManager.GetString("STR_9084", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9085() As String
        Get
            Return ResourceManager.GetString("STR_9085", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9086() As String
        Get
            Return ResourceManager.GetString("STR_9086", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9087() As String
        Get
            Return ResourceManager.GetString("STR_9087", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9088() As String
        Get
            Return ResourceManager.GetString("STR_9088", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9089() As String
        Get
            Return ResourceManager.GetString("STR_9089", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_909() As String
        Get
            Return ResourceManager.GetString("STR_909", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9090() As String
        Get
            Return ResourceManager.GetString("STR_9090", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9091() As String
        Get
            Return ResourceManager.GetString("STR_9091", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9092() As String
        Get
            Return ResourceManager.GetString("STR_9092", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9093() As String
        Get
            Return ResourceManager.GetString("STR_9093", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9094() As String
        Get
            Return ResourceManager.GetString("STR_9094", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9095() As String
        Get
            Return ResourceManager.GetString("STR_9095", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9096() As String
        Get
            Return ResourceManager.GetString("STR_9096", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9097() As String
        Get
            Return ResourceManager.GetString("STR_9097", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9098() As String
        Get
            Return ResourceManager.GetString("STR_9098", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9099() As String
        Get
            Return ResourceManager.GetString("STR_9099", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_910() As String
        Get
            Return ResourceManager.GetString("STR_910", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9100() As String
        Get
            Return ResourceManager.GetString("STR_9100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9101() As String
        Get
            Return ResourceManager.GetString("STR_9101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9102() As String
        Get
            Return ResourceManager.GetString("STR_9102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9103() As String
        Get
            Return ResourceManager.GetString("STR_9103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9104() As String
        Get
            Return ResourceManager.GetString("STR_9104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9105() As String
        Get
            Return ResourceManager.GetString("STR_9105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9106() As String
        Get
            Return ResourceManager.GetString("STR_9106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9107() As String
        Get
            Return ResourceManager.GetString("STR_9107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9108() As String
        Get
            Return ResourceManager.GetString("STR_9108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9109() As String
        Get
            Return ResourceManager.GetString("STR_9109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_911() As String
        Get
            Return ResourceManager.GetString("STR_911", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9110() As String
        Get
            Return ResourceManager.GetString("STR_9110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9111() As String
        Get
            Return ResourceManager.GetString("STR_9111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9112() As String
        Get
            Return ResourceManager.GetString("STR_9112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9113() As String
        Get
            Return ResourceManager.GetString("STR_9113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9114() As String
        Get
            Return ResourceManager.GetString("STR_9114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9115() As String
        Get
            Return ResourceManager.GetString("STR_9115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9116() As String
        Get
            Return ResourceManager.GetString("STR_9116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9117() As String
        Get
            Return ResourceManager.GetString("STR_9117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9118() As String
        Get
            Return ResourceManager.GetString("STR_9118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9119() As String
        Get
            Return ResourceManager.GetString("STR_9119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_912() As String
        Get
            Return ResourceManager.GetString("STR_912", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9120() As String
        Get
            Return ResourceManager.GetString("STR_9120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9121() As String
        Get
            Return ResourceManager.GetString("STR_9121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9122() As String
        Get
            Return ResourceManager.GetString("STR_9122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9123() As String
        Get
            Return ResourceManager.GetString("STR_9123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9124() As String
        Get
            Return ResourceManager.GetString("STR_9124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9125() As String
        Get
            Return ResourceManager.GetString("STR_9125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9126() As String
        Get
            Return ResourceManager.GetString("STR_9126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9127() As String
        Get
            Return ResourceManager.GetString("STR_9127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9128() As String
        Get
            Return ResourceManager.GetString("STR_9128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9129() As String
        Get
            Return ResourceManager.GetString("STR_9129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_913() As String
        Get
            Return ResourceManager.GetString("STR_913", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9130() As String
        Get
            Return ResourceManager.GetString("STR_9130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9131() As String
        Get
            Return ResourceManager.GetString("STR_9131", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9132() As String
        Get
            Return ResourceManager.GetString("STR_9132", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9133() As String
        Get
            Return ResourceManager.GetString("STR_9133", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9134() As String
        Get
            Return ResourceManager.GetString("STR_9134", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9135() As String
        Get
            Return ResourceManager.GetString("STR_9135", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9136() As String
        Get
            Return ResourceManager.GetString("STR_9136", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9137() As String
        Get
            Return ResourceManager.GetString("STR_9137", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9138() As String
        Get
            Return ResourceManager.GetString("STR_9138", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9139() As String
        Get
            Return ResourceManager.GetString("STR_9139", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_914() As String
        Get
            Return ResourceManager.GetString("STR_914", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9140() As String
        Get
            Return ResourceManager.GetString("STR_9140", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9141() As String
        Get
            Return ResourceManager.GetString("STR_9141", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9142() As String
        Get
            Return ResourceManager.GetString("STR_9142", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9143() As String
        Get
            Return ResourceManager.GetString("STR_9143", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9144() As String
        Get
            Return ResourceManager.GetString("STR_9144", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9145() As String
        Get
            Return ResourceManager.GetString("STR_9145", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9146() As String
        Get
            Return ResourceManager.GetString("STR_9146", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9147() As String
        Get
            Return ResourceManager.GetString("STR_9147", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9148() As String
        Get
            Return ResourceManager.GetString("STR_9148", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9149() As String
        Get
            Return ResourceManager.GetString("STR_9149", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_915() As String
        Get
            Return ResourceManager.GetString("STR_915", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9150() As String
        Get
            Return ResourceManager.GetString("STR_9150", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9151() As String
        Get
            Return ResourceManager.GetString("STR_9151", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9152() As String
        Get
            Return ResourceManager.GetString("STR_9152", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9153() As String
        Get
            Return ResourceManager.GetString("STR_9153", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9154() As String
        Get
            Return ResourceManager.GetString("STR_9154", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9155() As String
        Get
            Return ResourceManager.GetString("STR_9155", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9156() As String
        Get
            Return ResourceManager.GetString("STR_9156", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9157() As String
        Get
            Return ResourceManager.GetString("STR_9157", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9158() As String
        Get
            Return ResourceManager.GetString("STR_9158", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9159() As String
        Get
            Return ResourceManager.GetString("STR_9159", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_916() As String
        Get
            Return ResourceManager.GetString("STR_916", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9160() As String
        Get
            Return ResourceManager.GetString("STR_9160", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9161() As String
        Get
            Return ResourceManager.GetString("STR_9161", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9162() As String
        Get
            Return ResourceManager.GetString("STR_9162", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9163() As String
        Get
            Return ResourceManager.GetString("STR_9163", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9164() As String
        Get
            Return ResourceManager.GetString("STR_9164", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9165() As String
        Get
            Return ResourceManager.GetString("STR_9165", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9166() As String
        Get
            Return ResourceManager.GetString("STR_9166", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9167() As String
        Get
            Return ResourceManager.GetString("STR_9167", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9168() As String
        Get
            Return ResourceManager.GetString("STR_9168", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9169() As String
        Get
            Return ResourceManager.GetString("STR_9169", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_917() As String
        Get
            Return ResourceManager.GetString("STR_917", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9170() As String
        Get
            Return ResourceManager.GetString("STR_9170", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9171() As String
        Get
            Return ResourceManager.GetString("STR_9171", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9172() As String
        Get
            Return ResourceManager.GetString("STR_9172", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9173() As String
        Get
            Return ResourceManager.GetString("STR_9173", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9174() As String
        Get
            Return ResourceManager.GetString("STR_9174", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9175() As String
        Get
            Return ResourceManager.GetString("STR_9175", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9176() As String
        Get
            Return ResourceManager.GetString("STR_9176", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9177() As String
        Get
            Return ResourceManager.GetString("STR_9177", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9178() As String
        Get
            Return ResourceManager.GetString("STR_9178", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9179() As String
        Get
            Return ResourceManager.GetString("STR_9179", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_918() As String
        Get
            Return ResourceManager.GetString("STR_918", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9180() As String
        Get
            Return ResourceManager.GetString("STR_9180", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9181() As String
        Get
            Return ResourceManager.GetString("STR_9181", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9182() As String
        Get
            Return ResourceManager.GetString("STR_9182", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9183() As String
        Get
            Return ResourceManager.GetString("STR_9183", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9184() As String
        Get
            Return ResourceManager.GetString("STR_9184", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9185() As String
        Get
            Return ResourceManager.GetString("STR_9185", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9186() As String
        Get
            Return ResourceManager.GetString("STR_9186", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9187() As String
        Get
            Return ResourceManager.GetString("STR_9187", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9188() As String
        Get
            Return ResourceManager.GetString("STR_9188", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9189() As String
        Get
            Return ResourceManager.GetString("STR_9189", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_919() As String
        Get
            Return ResourceManager.GetString("STR_919", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9190() As String
        Get
            Return ResourceManager.GetString("STR_9190", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9191() As String
        Get
            Return ResourceManager.GetString("STR_9191", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9192() As String
        Get
            Return ResourceManager.GetString("STR_9192", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9193() As String
        Get
            Return ResourceManager.GetString("STR_9193", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9194() As String
        Get
            Return ResourceManager.GetString("STR_9194", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9195() As String
        Get
            Return ResourceManager.GetString("STR_9195", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_920() As String
        Get
            Return ResourceManager.GetString("STR_920", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9200() As String
        Get
            Return ResourceManager.GetString("STR_9200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9201() As String
        Get
            Return ResourceManager.GetString("STR_9201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9202() As String
        Get
            Return ResourceManager.GetString("STR_9202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9203() As String
        Get
            Return ResourceManager.GetString("STR_9203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9204() As String
        Get
            Return ResourceManager.GetString("STR_9204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9205() As String
        Get
            Return ResourceManager.GetString("STR_9205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_921() As String
        Get
            Return ResourceManager.GetString("STR_921", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_922() As String
        Get
            Return ResourceManager.GetString("STR_922", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_923() As String
        Get
            Return ResourceManager.GetString("STR_923", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_924() As String
        Get
            Return ResourceManager.GetString("STR_924", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_925() As String
        Get
            Return ResourceManager.GetString("STR_925", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_926() As String
        Get
            Return ResourceManager.GetString("STR_926", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_927() As String
        Get
            Return ResourceManager.GetString("STR_927", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_928() As String
        Get
            Return ResourceManager.GetString("STR_928", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_929() As String
        Get
            Return ResourceManager.GetString("STR_929", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_930() As String
        Get
            Return ResourceManager.GetString("STR_930", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9300() As String
        Get
            Return ResourceManager.GetString("STR_9300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9301() As String
        Get
            Return ResourceManager.GetString("STR_9301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_931() As String
        Get
            Return ResourceManager.GetString("STR_931", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_932() As String
        Get
            Return ResourceManager.GetString("STR_932", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_933() As String
        Get
            Return ResourceManager.GetString("STR_933", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_934() As String
        Get
            Return ResourceManager.GetString("STR_934", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_935() As String
        Get
            Return ResourceManager.GetString("STR_935", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_936() As String
        Get
            Return ResourceManager.GetString("STR_936", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_937() As String
        Get
            Return ResourceManager.GetString("STR_937", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_938() As String
        Get
            Return ResourceManager.GetString("STR_938", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_939() As String
        Get
            Return ResourceManager.GetString("STR_939", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_940() As String
        Get
            Return ResourceManager.GetString("STR_940", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9400() As String
        Get
            Return ResourceManager.GetString("STR_9400", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9401() As String
        Get
            Return ResourceManager.GetString("STR_9401", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9402() As String
        Get
            Return ResourceManager.GetString("STR_9402", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9403() As String
        Get
            Return ResourceManager.GetString("STR_9403", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9404() As String
        Get
            Return ResourceManager.GetString("STR_9404", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9405() As String
        Get
            Return ResourceManager.GetString("STR_9405", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9406() As String
        Get
            Return ResourceManager.GetString("STR_9406", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9407() As String
        Get
            Return ResourceManager.GetString("STR_9407", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9408() As String
        Get
            Return ResourceManager.GetString("STR_9408", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9409() As String
        Get
            Return ResourceManager.GetString("STR_9409", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_941() As String
        Get
            Return ResourceManager.GetString("STR_941", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9410() As String
        Get
            Return ResourceManager.GetString("STR_9410", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9411() As String
        Get
            Return ResourceManager.GetString("STR_9411", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9412() As String
        Get
            Return ResourceManager.GetString("STR_9412", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9413() As String
        Get
            Return ResourceManager.GetString("STR_9413", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9414() As String
        Get
            Return ResourceManager.GetString("STR_9414", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9415() As String
        Get
            Return ResourceManager.GetString("STR_9415", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9416() As String
        Get
            Return ResourceManager.GetString("STR_9416", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9417() As String
        Get
            Return ResourceManager.GetString("STR_9417", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9418() As String
        Get
            Return ResourceManager.GetString("STR_9418", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_942() As String
        Get
            Return ResourceManager.GetString("STR_942", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_943() As String
        Get
            Return ResourceManager.GetString("STR_943", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_944() As String
        Get
            Return ResourceManager.GetString("STR_944", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_945() As String
        Get
            Return ResourceManager.GetString("STR_945", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_946() As String
        Get
            Return ResourceManager.GetString("STR_946", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_947() As String
        Get
            Return ResourceManager.GetString("STR_947", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_948() As String
        Get
            Return ResourceManager.GetString("STR_948", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_949() As String
        Get
            Return ResourceManager.GetString("STR_949", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_950() As String
        Get
            Return ResourceManager.GetString("STR_950", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_951() As String
        Get
            Return ResourceManager.GetString("STR_951", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_952() As String
        Get
            Return ResourceManager.GetString("STR_952", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_953() As String
        Get
            Return ResourceManager.GetString("STR_953", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_954() As String
        Get
            Return ResourceManager.GetString("STR_954", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_955() As String
        Get
            Return ResourceManager.GetString("STR_955", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_956() As String
        Get
            Return ResourceManager.GetString("STR_956", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_957() As String
        Get
            Return ResourceManager.GetString("STR_957", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_958() As String
        Get
            Return ResourceManager.GetString("STR_958", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_959() As String
        Get
            Return ResourceManager.GetString("STR_959", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_960() As String
        Get
            Return ResourceManager.GetString("STR_960", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_961() As String
        Get
            Return ResourceManager.GetString("STR_961", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_962() As String
        Get
            Return ResourceManager.GetString("STR_962", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_963() As String
        Get
            Return ResourceManager.GetString("STR_963", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_964() As String
        Get
            Return ResourceManager.GetString("STR_964", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_965() As String
        Get
            Return ResourceManager.GetString("STR_965", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_966() As String
        Get
            Return ResourceManager.GetString("STR_966", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_967() As String
        Get
            Return ResourceManager.GetString("STR_967", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_968() As String
        Get
            Return ResourceManager.GetString("STR_968", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_969() As String
        Get
            Return ResourceManager.GetString("STR_969", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_970() As String
        Get
            Return ResourceManager.GetString("STR_970", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_971() As String
        Get
            Return ResourceManager.GetString("STR_971", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_972() As String
        Get
            Return ResourceManager.GetString("STR_972", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_973() As String
        Get
            Return ResourceManager.GetString("STR_973", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_974() As String
        Get
            Return ResourceManager.GetString("STR_974", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_975() As String
        Get
            Return ResourceManager.GetString("STR_975", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_976() As String
        Get
            Return ResourceManager.GetString("STR_976", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_977() As String
        Get
            Return ResourceManager.GetString("STR_977", resourceCulture)
        End Get
    End Property

End Class
