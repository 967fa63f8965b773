Option Strict On
Option Explicit On

Partial Friend Class English

    Friend Shared ReadOnly Property STR_7137() As String
        Get
            Return ResourceManager.GetString("STR_7137", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7138() As String
        Get
            Return ResourceManager.GetString("STR_7138", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7139() As String
        Get
            Return ResourceManager.GetString("STR_7139", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7140() As String
        Get
            Return ResourceManager.GetString("STR_7140", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7141() As String
        Get
            Return ResourceManager.GetString("STR_7141", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7142() As String
        Get
            Return ResourceManager.GetString("STR_7142", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7143() As String
        Get
            Return ResourceManager.GetString("STR_7143", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7144() As String
        Get
            Return ResourceManager.GetString("STR_7144", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7145() As String
        Get
            Return ResourceManager.GetString("STR_7145", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7146() As String
        Get
            Return ResourceManager.GetString("STR_7146", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7147() As String
        Get
            Return ResourceManager.GetString("STR_7147", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7148() As String
        Get
            Return ResourceManager.GetString("STR_7148", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7149() As String
        Get
            Return ResourceManager.GetString("STR_7149", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7150() As String
        Get
            Return ResourceManager.GetString("STR_7150", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7151() As String
        Get
            Return ResourceManager.GetString("STR_7151", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7152() As String
        Get
            Return ResourceManager.GetString("STR_7152", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7153() As String
        Get
            Return ResourceManager.GetString("STR_7153", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7154() As String
        Get
            Return ResourceManager.GetString("STR_7154", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7155() As String
        Get
            Return ResourceManager.GetString("STR_7155", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7156() As String
        Get
            Return ResourceManager.GetString("STR_7156", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7157() As String
        Get
            Return ResourceManager.GetString("STR_7157", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7158() As String
        Get
            Return ResourceManager.GetString("STR_7158", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7159() As String
        Get
            Return ResourceManager.GetString("STR_7159", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7160() As String
        Get
            Return ResourceManager.GetString("STR_7160", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7161() As String
        Get
            Return ResourceManager.GetString("STR_7161", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7162() As String
        Get
            Return ResourceManager.GetString("STR_7162", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7163() As String
        Get
            Return ResourceManager.GetString("STR_7163", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7164() As String
        Get
            Return ResourceManager.GetString("STR_7164", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7165() As String
        Get
            Return ResourceManager.GetString("STR_7165", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7166() As String
        Get
            Return ResourceManager.GetString("STR_7166", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7167() As String
        Get
            Return ResourceManager.GetString("STR_7167", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7168() As String
        Get
            Return ResourceManager.GetString("STR_7168", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7169() As String
        Get
            Return ResourceManager.GetString("STR_7169", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7170() As String
        Get
            Return ResourceManager.GetString("STR_7170", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7171() As String
        Get
            Return ResourceManager.GetString("STR_7171", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7172() As String
        Get
            Return ResourceManager.GetString("STR_7172", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7173() As String
        Get
            Return ResourceManager.GetString("STR_7173", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7174() As String
        Get
            Return ResourceManager.GetString("STR_7174", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7175() As String
        Get
            Return ResourceManager.GetString("STR_7175", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7176() As String
        Get
            Return ResourceManager.GetString("STR_7176", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7177() As String
        Get
            Return ResourceManager.GetString("STR_7177", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7178() As String
        Get
            Return ResourceManager.GetString("STR_7178", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7179() As String
        Get
            Return ResourceManager.GetString("STR_7179", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7180() As String
        Get
            Return ResourceManager.GetString("STR_7180", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7181() As String
        Get
            Return ResourceManager.GetString("STR_7181", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7182() As String
        Get
            Return ResourceManager.GetString("STR_7182", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7183() As String
        Get
            Return ResourceManager.GetString("STR_7183", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7184() As String
        Get
            Return ResourceManager.GetString("STR_7184", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7185() As String
        Get
            Return ResourceManager.GetString("STR_7185", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7186() As String
        Get
            Return ResourceManager.GetString("STR_7186", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7187() As String
        Get
            Return ResourceManager.GetString("STR_7187", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7188() As String
        Get
            Return ResourceManager.GetString("STR_7188", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7189() As String
        Get
            Return ResourceManager.GetString("STR_7189", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7190() As String
        Get
            Return ResourceManager.GetString("STR_7190", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7191() As String
        Get
            Return ResourceManager.GetString("STR_7191", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7192() As String
        Get
            Return ResourceManager.GetString("STR_7192", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7193() As String
        Get
            Return ResourceManager.GetString("STR_7193", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7194() As String
        Get
            Return ResourceManager.GetString("STR_7194", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7195() As String
        Get
            Return ResourceManager.GetString("STR_7195", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7196() As String
        Get
            Return ResourceManager.GetString("STR_7196", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7197() As String
        Get
            Return ResourceManager.GetString("STR_7197", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7200() As String
        Get
            Return ResourceManager.GetString("STR_7200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7201() As String
        Get
            Return ResourceManager.GetString("STR_7201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7202() As String
        Get
            Return ResourceManager.GetString("STR_7202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7203() As String
        Get
            Return ResourceManager.GetString("STR_7203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7204() As String
        Get
            Return ResourceManager.GetString("STR_7204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7205() As String
        Get
            Return ResourceManager.GetString("STR_7205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7206() As String
        Get
            Return ResourceManager.GetString("STR_7206", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7207() As String
        Get
            Return ResourceManager.GetString("STR_7207", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7208() As String
        Get
            Return ResourceManager.GetString("STR_7208", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7209() As String
        Get
            Return ResourceManager.GetString("STR_7209", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7210() As String
        Get
            Return ResourceManager.GetString("STR_7210", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7211() As String
        Get
            Return ResourceManager.GetString("STR_7211", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7212() As String
        Get
            Return ResourceManager.GetString("STR_7212", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7213() As String
        Get
            Return ResourceManager.GetString("STR_7213", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7214() As String
        Get
            Return ResourceManager.GetString("STR_7214", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7215() As String
        Get
            Return ResourceManager.GetString("STR_7215", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7216() As String
        Get
            Return ResourceManager.GetString("STR_7216", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7217() As String
        Get
            Return ResourceManager.GetString("STR_7217", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7218() As String
        Get
            Return ResourceManager.GetString("STR_7218", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7219() As String
        Get
            Return ResourceManager.GetString("STR_7219", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7220() As String
        Get
            Return ResourceManager.GetString("STR_7220", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7221() As String
        Get
            Return ResourceManager.GetString("STR_7221", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7222() As String
        Get
            Return ResourceManager.GetString("STR_7222", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7223() As String
        Get
            Return ResourceManager.GetString("STR_7223", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7224() As String
        Get
            Return ResourceManager.GetString("STR_7224", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7225() As String
        Get
            Return ResourceManager.GetString("STR_7225", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7226() As String
        Get
            Return ResourceManager.GetString("STR_7226", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7227() As String
        Get
            Return ResourceManager.GetString("STR_7227", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7228() As String
        Get
            Return ResourceManager.GetString("STR_7228", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7229() As String
        Get
            Return ResourceManager.GetString("STR_7229", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7230() As String
        Get
            Return ResourceManager.GetString("STR_7230", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7231() As String
        Get
            Return ResourceManager.GetString("STR_7231", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7232() As String
        Get
            Return ResourceManager.GetString("STR_7232", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7233() As String
        Get
            Return ResourceManager.GetString("STR_7233", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7234() As String
        Get
            Return ResourceManager.GetString("STR_7234", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7235() As String
        Get
            Return ResourceManager.GetString("STR_7235", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7236() As String
        Get
            Return ResourceManager.GetString("STR_7236", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7237() As String
        Get
            Return ResourceManager.GetString("STR_7237", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7238() As String
        Get
            Return ResourceManager.GetString("STR_7238", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7239() As String
        Get
            Return ResourceManager.GetString("STR_7239", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7240() As String
        Get
            Return ResourceManager.GetString("STR_7240", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7241() As String
        Get
            Return ResourceManager.GetString("STR_7241", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7242() As String
        Get
            Return ResourceManager.GetString("STR_7242", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7243() As String
        Get
            Return ResourceManager.GetString("STR_7243", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7244() As String
        Get
            Return ResourceManager.GetString("STR_7244", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7245() As String
        Get
            Return ResourceManager.GetString("STR_7245", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7246() As String
        Get
            Return ResourceManager.GetString("STR_7246", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7300() As String
        Get
            Return ResourceManager.GetString("STR_7300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7301() As String
        Get
            Return ResourceManager.GetString("STR_7301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7400() As String
        Get
            Return ResourceManager.GetString("STR_7400", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7401() As String
        Get
            Return ResourceManager.GetString("STR_7401", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7402() As String
        Get
            Return ResourceManager.GetString("STR_7402", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7403() As String
        Get
            Return ResourceManager.GetString("STR_7403", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7404() As String
        Get
            Return ResourceManager.GetString("STR_7404", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7405() As String
        Get
            Return ResourceManager.GetString("STR_7405", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7406() As String
        Get
            Return ResourceManager.GetString("STR_7406", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7407() As String
        Get
            Return ResourceManager.GetString("STR_7407", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7408() As String
        Get
            Return ResourceManager.GetString("STR_7408", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7409() As String
        Get
            Return ResourceManager.GetString("STR_7409", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7410() As String
        Get
            Return ResourceManager.GetString("STR_7410", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7411() As String
        Get
            Return ResourceManager.GetString("STR_7411", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_750() As String
        Get
            Return ResourceManager.GetString("STR_750", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7500() As String
        Get
            Return ResourceManager.GetString("STR_7500", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7501() As String
        Get
            Return ResourceManager.GetString("STR_7501", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7502() As String
        Get
            Return ResourceManager.GetString("STR_7502", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7503() As String
        Get
            Return ResourceManager.GetString("STR_7503", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7504() As String
        Get
            Return ResourceManager.GetString("STR_7504", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7505() As String
        Get
            Return ResourceManager.GetString("STR_7505", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_751() As String
        Get
            Return ResourceManager.GetString("STR_751", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_752() As String
        Get
            Return ResourceManager.GetString("STR_752", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_753() As String
        Get
            Return ResourceManager.GetString("STR_753", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_754() As String
        Get
            Return ResourceManager.GetString("STR_754", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_755() As String
        Get
            Return ResourceManager.GetString("STR_755", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_756() As String
        Get
            Return ResourceManager.GetString("STR_756", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_757() As String
        Get
            Return ResourceManager.GetString("STR_757", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_758() As String
        Get
            Return ResourceManager.GetString("STR_758", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7600() As String
        Get
            Return ResourceManager.GetString("STR_7600", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7601() As String
        Get
            Return ResourceManager.GetString("STR_7601", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7602() As String
        Get
            Return ResourceManager.GetString("STR_7602", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7603() As String
        Get
            Return ResourceManager.GetString("STR_7603", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7604() As String
        Get
            Return ResourceManager.GetString("STR_7604", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7605() As String
        Get
            Return ResourceManager.GetString("STR_7605", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7606() As String
        Get
            Return ResourceManager.GetString("STR_7606", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7607() As String
        Get
            Return ResourceManager.GetString("STR_7607", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7608() As String
        Get
            Return ResourceManager.GetString("STR_7608", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7700() As String
        Get
            Return ResourceManager.GetString("STR_7700", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7701() As String
        Get
            Return ResourceManager.GetString("STR_7701", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7702() As String
        Get
            Return ResourceManager.GetString("STR_7702", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7703() As String
        Get
            Return ResourceManager.GetString("STR_7703", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7704() As String
        Get
            Return ResourceManager.GetString("STR_7704", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7705() As String
        Get
            Return ResourceManager.GetString("STR_7705", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7706() As String
        Get
            Return ResourceManager.GetString("STR_7706", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7707() As String
        Get
            Return ResourceManager.GetString("STR_7707", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7708() As String
        Get
            Return ResourceManager.GetString("STR_7708", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7709() As String
        Get
            Return ResourceManager.GetString("STR_7709", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7800() As String
        Get
            Return ResourceManager.GetString("STR_7800", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7801() As String
        Get
            Return ResourceManager.GetString("STR_7801", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7802() As String
        Get
            Return ResourceManager.GetString("STR_7802", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7803() As String
        Get
            Return ResourceManager.GetString("STR_7803", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7804() As String
        Get
            Return ResourceManager.GetString("STR_7804", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7805() As String
        Get
            Return ResourceManager.GetString("STR_7805", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7806() As String
        Get
            Return ResourceManager.GetString("STR_7806", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7807() As String
        Get
            Return ResourceManager.GetString("STR_7807", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7808() As String
        Get
            Return ResourceManager.GetString("STR_7808", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7809() As String
        Get
            Return ResourceManager.GetString("STR_7809", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7810() As String
        Get
            Return ResourceManager.GetString("STR_7810", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7900() As String
        Get
            Return ResourceManager.GetString("STR_7900", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_7901() As String
        Get
            Return ResourceManager.GetString("STR_7901", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_800() As String
        Get
            Return ResourceManager.GetString("STR_800", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8000() As String
        Get
            Return ResourceManager.GetString("STR_8000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8001() As String
        Get
            Return ResourceManager.GetString("STR_8001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8002() As String
        Get
            Return ResourceManager.GetString("STR_8002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8003() As String
        Get
            Return ResourceManager.GetString("STR_8003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8004() As String
        Get
            Return ResourceManager.GetString("STR_8004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8005() As String
        Get
            Return ResourceManager.GetString("STR_8005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8006() As String
        Get
            Return ResourceManager.GetString("STR_8006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8007() As String
        Get
            Return ResourceManager.GetString("STR_8007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8008() As String
        Get
            Return ResourceManager.GetString("STR_8008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8009() As String
        Get
            Return ResourceManager.GetString("STR_8009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_801() As String
        Get
            Return ResourceManager.GetString("STR_801", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8010() As String
        Get
            Return ResourceManager.GetString("STR_8010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8011() As String
        Get
            Return ResourceManager.GetString("STR_8011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8012() As String
        Get
            Return ResourceManager.GetString("STR_8012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8013() As String
        Get
            Return ResourceManager.GetString("STR_8013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8014() As String
        Get
            Return ResourceManager.GetString("STR_8014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8015() As String
        Get
            Return ResourceManager.GetString("STR_8015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8016() As String
        Get
            Return ResourceManager.GetString("STR_8016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8017() As String
        Get
            Return ResourceManager.GetString("STR_8017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8018() As String
        Get
            Return ResourceManager.GetString("STR_8018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8019() As String
        Get
            Return ResourceManager.GetString("STR_8019", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_802() As String
        Get
            Return ResourceManager.GetString("STR_802", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8020() As String
        Get
            Return ResourceManager.GetString("STR_8020", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_803() As String
        Get
            Return ResourceManager.GetString("STR_803", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_804() As String
        Get
            Return ResourceManager.GetString("STR_804", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_805() As String
        Get
            Return ResourceManager.GetString("STR_805", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_806() As String
        Get
            Return ResourceManager.GetString("STR_806", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_807() As String
        Get
            Return ResourceManager.GetString("STR_807", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8100() As String
        Get
            Return ResourceManager.GetString("STR_8100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8101() As String
        Get
            Return ResourceManager.GetString("STR_8101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8102() As String
        Get
            Return ResourceManager.GetString("STR_8102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8103() As String
        Get
            Return ResourceManager.GetString("STR_8103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8104() As String
        Get
            Return ResourceManager.GetString("STR_8104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8105() As String
        Get
            Return ResourceManager.GetString("STR_8105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8106() As String
        Get
            Return ResourceManager.GetString("STR_8106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8107() As String
        Get
            Return ResourceManager.GetString("STR_8107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8108() As String
        Get
            Return ResourceManager.GetString("STR_8108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8109() As String
        Get
            Return ResourceManager.GetString("STR_8109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8110() As String
        Get
            Return ResourceManager.GetString("STR_8110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8111() As String
        Get
            Return ResourceManager.GetString("STR_8111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8112() As String
        Get
            Return ResourceManager.GetString("STR_8112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8113() As String
        Get
            Return ResourceManager.GetString("STR_8113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8114() As String
        Get
            Return ResourceManager.GetString("STR_8114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8115() As String
        Get
            Return ResourceManager.GetString("STR_8115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8116() As String
        Get
            Return ResourceManager.GetString("STR_8116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8117() As String
        Get
            Return ResourceManager.GetString("STR_8117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8118() As String
        Get
            Return ResourceManager.GetString("STR_8118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8119() As String
        Get
            Return ResourceManager.GetString("STR_8119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8200() As String
        Get
            Return ResourceManager.GetString("STR_8200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8201() As String
        Get
            Return ResourceManager.GetString("STR_8201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8202() As String
        Get
            Return ResourceManager.GetString("STR_8202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8203() As String
        Get
            Return ResourceManager.GetString("STR_8203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_850() As String
        Get
            Return ResourceManager.GetString("STR_850", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_860() As String
        Get
            Return ResourceManager.GetString("STR_860", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_870() As String
        Get
            Return ResourceManager.GetString("STR_870", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_871() As String
        Get
            Return ResourceManager.GetString("STR_871", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_872() As String
        Get
            Return ResourceManager.GetString("STR_872", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_873() As String
        Get
            Return ResourceManager.GetString("STR_873", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_880() As String
        Get
            Return ResourceManager.GetString("STR_880", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_900() As String
        Get
            Return ResourceManager.GetString("STR_900", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9000() As String
        Get
            Return ResourceManager.GetString("STR_9000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9001() As String
        Get
            Return ResourceManager.GetString("STR_9001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9002() As String
        Get
            Return ResourceManager.GetString("STR_9002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9003() As String
        Get
            Return ResourceManager.GetString("STR_9003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9004() As String
        Get
            Return ResourceManager.GetString("STR_9004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9005() As String
        Get
            Return ResourceManager.GetString("STR_9005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9006() As String
        Get
            Return ResourceManager.GetString("STR_9006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9007() As String
        Get
            Return ResourceManager.GetString("STR_9007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9008() As String
        Get
            Return ResourceManager.GetString("STR_9008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9009() As String
        Get
            Return ResourceManager.GetString("STR_9009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_901() As String
        Get
            Return ResourceManager.GetString("STR_901", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9010() As String
        Get
            Return ResourceManager.GetString("STR_9010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9011() As String
        Get
            Return ResourceManager.GetString("STR_9011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9012() As String
        Get
            Return ResourceManager.GetString("STR_9012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9013() As String
        Get
            Return ResourceManager.GetString("STR_9013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9014() As String
        Get
            Return ResourceManager.GetString("STR_9014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9015() As String
        Get
            Return ResourceManager.GetString("STR_9015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9016() As String
        Get
            Return ResourceManager.GetString("STR_9016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9017() As String
        Get
            Return ResourceManager.GetString("STR_9017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9018() As String
        Get
            Return ResourceManager.GetString("STR_9018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9019() As String
        Get
            Return ResourceManager.GetString("STR_9019", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_902() As String
        Get
            Return ResourceManager.GetString("STR_902", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9020() As String
        Get
            Return ResourceManager.GetString("STR_9020", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9021() As String
        Get
            Return ResourceManager.GetString("STR_9021", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9022() As String
        Get
            Return ResourceManager.GetString("STR_9022", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9023() As String
        Get
            Return ResourceManager.GetString("STR_9023", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9024() As String
        Get
            Return ResourceManager.GetString("STR_9024", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9025() As String
        Get
            Return ResourceManager.GetString("STR_9025", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9026() As String
        Get
            Return ResourceManager.GetString("STR_9026", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9027() As String
        Get
            Return ResourceManager.GetString("STR_9027", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9028() As String
        Get
            Return ResourceManager.GetString("STR_9028", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9029() As String
        Get
            Return ResourceManager.GetString("STR_9029", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_903() As String
        Get
            Return ResourceManager.GetString("STR_903", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_9030() As String
        Get
            Return ResourceManager.GetString("STR_9030", resourceCulture)
        End Get
    End Property
End Class
