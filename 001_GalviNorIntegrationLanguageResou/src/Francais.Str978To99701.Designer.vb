Option Strict On
Option Explicit On


Partial Friend Class Francais

    Friend Shared ReadOnly Property STR_978() As String
        Get
            Return ResourceManager.GetString("STR_978", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_979() As String
        Get
            Return ResourceManager.GetString("STR_979", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_980() As String
        Get
            Return ResourceManager.GetString("STR_980", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_981() As String
        Get
            Return ResourceManager.GetString("STR_981", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_982() As String
        Get
            Return ResourceManager.GetString("STR_982", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_983() As String
        Get
            Return ResourceManager.GetString("STR_983", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_984() As String
        Get
            Return ResourceManager.GetString("STR_984", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_985() As String
        Get
            Return ResourceManager.GetString("STR_985", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_986() As String
        Get
            Return ResourceManager.GetString("STR_986", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_987() As String
        Get
            Return ResourceManager.GetString("STR_987", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_988() As String
        Get
            Return ResourceManager.GetString("STR_988", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_989() As String
        Get
            Return ResourceManager.GetString("STR_989", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_990() As String
        Get
            Return ResourceManager.GetString("STR_990", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_991() As String
        Get
            Return ResourceManager.GetString("STR_991", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_992() As String
        Get
            Return ResourceManager.GetString("STR_992", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_993() As String
        Get
            Return ResourceManager.GetString("STR_993", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_994() As String
        Get
            Return ResourceManager.GetString("STR_994", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_995() As String
        Get
            Return ResourceManager.GetString("STR_995", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99601() As String
        Get
            Return ResourceManager.GetString("STR_99601", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99602() As String
        Get
            Return ResourceManager.GetString("STR_99602", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99603() As String
        Get
            Return ResourceManager.GetString("STR_99603", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99604() As String
        Get
            Return ResourceManager.GetString("STR_99604", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99605() As String
        Get
            Return ResourceManager.GetString("STR_99605", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99606() As String
        Get
            Return ResourceManager.GetString("STR_99606", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99607() As String
        Get
            Return ResourceManager.GetString("STR_99607", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99608() As String
        Get
            Return ResourceManager.GetString("STR_99608", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99609() As String
        Get
            Return ResourceManager.GetString("STR_99609", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99610() As String
        Get
            Return ResourceManager.GetString("STR_99610", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99611() As String
        Get
            Return ResourceManager.GetString("STR_99611", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99612() As String
        Get
            Return ResourceManager.GetString("STR_99612", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99613() As String
        Get
            Return ResourceManager.GetString("STR_99613", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99614() As String
        Get
            Return ResourceManager.GetString("STR_99614", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99615() As String
        Get
            Return ResourceManager.GetString("STR_99615", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99616() As String
        Get
            Return ResourceManager.GetString("STR_99616", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99617() As String
        Get
            Return ResourceManager.GetString("STR_99617", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99618() As String
        Get
            Return ResourceManager.GetString("STR_99618", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99619() As String
        Get
            Return ResourceManager.GetString("STR_99619", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99620() As String
        Get
            Return ResourceManager.GetString("STR_99620", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99621() As String
        Get
            Return ResourceManager.GetString("STR_99621", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99622() As String
        Get
            Return ResourceManager.GetString("STR_99622", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99623() As String
        Get
            Return ResourceManager.GetString("STR_99623", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99624() As String
        Get
            Return ResourceManager.GetString("STR_99624", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99625() As String
        Get
            Return ResourceManager.GetString("STR_99625", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99626() As String
        Get
            Return ResourceManager.GetString("STR_99626", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99627() As String
        Get
            Return ResourceManager.GetString("STR_99627", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99628() As String
        Get
            Return ResourceManager.GetString("STR_99628", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99629() As String
        Get
            Return ResourceManager.GetString("STR_99629", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99630() As String
        Get
            Return ResourceManager.GetString("STR_99630", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99631() As String
        Get
            Return ResourceManager.GetString("STR_99631", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99632() As String
        Get
            Return ResourceManager.GetString("STR_99632", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99633() As String
        Get
            Return ResourceManager.GetString("STR_99633", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99634() As String
        Get
            Return ResourceManager.GetString("STR_99634", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99635() As String
        Get
            Return ResourceManager.GetString("STR_99635", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99640() As String
        Get
            Return ResourceManager.GetString("STR_99640", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99641() As String
        Get
            Return ResourceManager.GetString("STR_99641", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99642() As String
        Get
            Return ResourceManager.GetString("STR_99642", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99643() As String
        Get
            Return ResourceManager.GetString("STR_99643", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99644() As String
        Get
            Return ResourceManager.GetString("STR_99644", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99645() As String
        Get
            Return ResourceManager.GetString("STR_99645", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99646() As String
        Get
            Return ResourceManager.GetString("STR_99646", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99647() As String
        Get
            Return ResourceManager.GetString("STR_99647", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99648() As String
        Get
            Return ResourceManager.GetString("STR_99648", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99649() As String
        Get
            Return ResourceManager.GetString("STR_99649", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99650() As String
        Get
            Return ResourceManager.GetString("STR_99650", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99651() As String
        Get
            Return ResourceManager.GetString("STR_99651", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99652() As String
        Get
            Return ResourceManager.GetString("STR_99652", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99653() As String
        Get
            Return ResourceManager.GetString("STR_99653", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99654() As String
        Get
            Return ResourceManager.GetString("STR_99654", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99655() As String
        Get
            Return ResourceManager.GetString("STR_99655", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99656() As String
        Get
            Return ResourceManager.GetString("STR_99656", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99657() As String
        Get
            Return ResourceManager.GetString("STR_99657", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99658() As String
        Get
            Return ResourceManager.GetString("STR_99658", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99659() As String
        Get
            Return ResourceManager.GetString("STR_99659", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99660() As String
        Get
            Return ResourceManager.GetString("STR_99660", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99661() As String
        Get
            Return ResourceManager.GetString("STR_99661", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99662() As String
        Get
            Return ResourceManager.GetString("STR_99662", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99663() As String
        Get
            Return ResourceManager.GetString("STR_99663", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99664() As String
        Get
            Return ResourceManager.GetString("STR_99664", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99665() As String
        Get
            Return ResourceManager.GetString("STR_99665", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99666() As String
        Get
            Return ResourceManager.GetString("STR_99666", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99667() As String
        Get
            Return ResourceManager.GetString("STR_99667", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99668() As String
        Get
            Return ResourceManager.GetString("STR_99668", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99669() As String
        Get
            Return ResourceManager.GetString("STR_99669", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99670() As String
        Get
            Return ResourceManager.GetString("STR_99670", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99671() As String
        Get
            Return ResourceManager.GetString("STR_99671", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99672() As String
        Get
            Return ResourceManager.GetString("STR_99672", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99673() As String
        Get
            Return ResourceManager.GetString("STR_99673", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99674() As String
        Get
            Return ResourceManager.GetString("STR_99674", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99675() As String
        Get
            Return ResourceManager.GetString("STR_99675", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99676() As String
        Get
            Return ResourceManager.GetString("STR_99676", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99677() As String
        Get
            Return ResourceManager.GetString("STR_99677", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99678() As String
        Get
            Return ResourceManager.GetString("STR_99678", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99679() As String
        Get
            Return ResourceManager.GetString("STR_99679", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99680() As String
        Get
            Return ResourceManager.GetString("STR_99680", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99681() As String
        Get
            Return ResourceManager.GetString("STR_99681", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99682() As String
        Get
            Return ResourceManager.GetString("STR_99682", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99683() As String
        Get
            Return ResourceManager.GetString("STR_99683", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99684() As String
        Get
            Return ResourceManager.GetString("STR_99684", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99690() As String
        Get
            Return ResourceManager.GetString("STR_99690", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99691() As String
        Get
            Return ResourceManager.GetString("STR_99691", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99692() As String
        Get
            Return ResourceManager.GetString("STR_99692", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99693() As String
        Get
            Return ResourceManager.GetString("STR_99693", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99694() As String
        Get
            Return ResourceManager.GetString("STR_99694", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99695() As String
        Get
            Return ResourceManager.GetString("STR_99695", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99696() As String
        Get
            Return ResourceManager.GetString("STR_99696", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99697() As String
        Get
            Return ResourceManager.GetString("STR_99697", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99698() As String
        Get
            Return ResourceManager.GetString("STR_99698", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969901() As String
        Get
            Return ResourceManager.GetString("STR_9969901", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969902() As String
        Get
            Return ResourceManager.GetString("STR_9969902", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969903() As String
        Get
            Return ResourceManager.GetString("STR_9969903", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969904() As String
        Get
            Return ResourceManager.GetString("STR_9969904", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969905() As String
        Get
            Return ResourceManager.GetString("STR_9969905", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969906() As String
        Get
            Return ResourceManager.GetString("STR_9969906", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969907() As String
        Get
            Return ResourceManager.GetString("STR_9969907", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969908() As String
        Get
            Return ResourceManager.GetString("STR_9969908", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969909() As String
        Get
            Return ResourceManager.GetString("STR_9969909", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969910() As String
        Get
            Return ResourceManager.GetString("STR_9969910", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969911() As String
        Get
            Return ResourceManager.GetString("STR_9969911", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9969912() As String
        Get
            Return ResourceManager.GetString("STR_9969912", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99700() As String
        Get
            Return ResourceManager.GetString("STR_99700", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_99701() As String
        Get
            Return ResourceManager.GetString("STR_99701", resourceCulture)
        End Get
    End Property

End Class
