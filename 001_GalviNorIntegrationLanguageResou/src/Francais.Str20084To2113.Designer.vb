Partial Friend Class Francais

    Friend Shared ReadOnly Property STR_20084() As String
        Get
            Return ResourceManager.GetString("STR_20084", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20085() As String
        Get
            Return ResourceManager.GetString("STR_20085", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20086() As String
        Get
            Return ResourceManager.GetString("STR_20086", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20087() As String
        Get
            Return ResourceManager.GetString("STR_20087", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20088() As String
        Get
            Return ResourceManager.GetString("STR_20088", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20089() As String
        Get
            Return ResourceManager.GetString("STR_20089", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2009() As String
        Get
            Return ResourceManager.GetString("STR_2009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20090() As String
        Get
            Return ResourceManager.GetString("STR_20090", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20091() As String
        Get
            Return ResourceManager.GetString("STR_20091", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20092() As String
        Get
            Return ResourceManager.GetString("STR_20092", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20093() As String
        Get
            Return ResourceManager.GetString("STR_20093", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20094() As String
        Get
            Return ResourceManager.GetString("STR_20094", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20095() As String
        Get
            Return ResourceManager.GetString("STR_20095", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20096() As String
        Get
            Return ResourceManager.GetString("STR_20096", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20097() As String
        Get
            Return ResourceManager.GetString("STR_20097", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20098() As String
        Get
            Return ResourceManager.GetString("STR_20098", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20099() As String
        Get
            Return ResourceManager.GetString("STR_20099", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2010() As String
        Get
            Return ResourceManager.GetString("STR_2010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20100() As String
        Get
            Return ResourceManager.GetString("STR_20100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20101() As String
        Get
            Return ResourceManager.GetString("STR_20101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20102() As String
        Get
            Return ResourceManager.GetString("STR_20102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20103() As String
        Get
            Return ResourceManager.GetString("STR_20103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20104() As String
        Get
            Return ResourceManager.GetString("STR_20104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20105() As String
        Get
            Return ResourceManager.GetString("STR_20105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20106() As String
        Get
            Return ResourceManager.GetString("STR_20106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20107() As String
        Get
            Return ResourceManager.GetString("STR_20107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20108() As String
        Get
            Return ResourceManager.GetString("STR_20108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20109() As String
        Get
            Return ResourceManager.GetString("STR_20109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2011() As String
        Get
            Return ResourceManager.GetString("STR_2011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20110() As String
        Get
            Return ResourceManager.GetString("STR_20110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20111() As String
        Get
            Return ResourceManager.GetString("STR_20111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20112() As String
        Get
            Return ResourceManager.GetString("STR_20112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20113() As String
        Get
            Return ResourceManager.GetString("STR_20113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20114() As String
        Get
            Return ResourceManager.GetString("STR_20114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20115() As String
        Get
            Return ResourceManager.GetString("STR_20115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20116() As String
        Get
            Return ResourceManager.GetString("STR_20116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20117() As String
        Get
            Return ResourceManager.GetString("STR_20117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20118() As String
        Get
            Return ResourceManager.GetString("STR_20118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20119() As String
        Get
            Return ResourceManager.GetString("STR_20119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2012() As String
        Get
            Return ResourceManager.GetString("STR_2012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20120() As String
        Get
            Return ResourceManager.GetString("STR_20120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20121() As String
        Get
            Return ResourceManager.GetString("STR_20121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20122() As String
        Get
            Return ResourceManager.GetString("STR_20122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20123() As String
        Get
            Return ResourceManager.GetString("STR_20123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20124() As String
        Get
            Return ResourceManager.GetString("STR_20124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20125() As String
        Get
            Return ResourceManager.GetString("STR_20125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20126() As String
        Get
            Return ResourceManager.GetString("STR_20126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20127() As String
        Get
            Return ResourceManager.GetString("STR_20127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20128() As String
        Get
            Return ResourceManager.GetString("STR_20128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20129() As String
        Get
            Return ResourceManager.GetString("STR_20129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2013() As String
        Get
            Return ResourceManager.GetString("STR_2013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20130() As String
        Get
            Return ResourceManager.GetString("STR_20130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20131() As String
        Get
            Return ResourceManager.GetString("STR_20131", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20132() As String
        Get
            Return ResourceManager.GetString("STR_20132", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20133() As String
        Get
            Return ResourceManager.GetString("STR_20133", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20134() As String
        Get
            Return ResourceManager.GetString("STR_20134", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20135() As String
        Get
            Return ResourceManager.GetString("STR_20135", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20136() As String
        Get
            Return ResourceManager.GetString("STR_20136", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20137() As String
        Get
            Return ResourceManager.GetString("STR_20137", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20138() As String
        Get
            Return ResourceManager.GetString("STR_20138", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20139() As String
        Get
            Return ResourceManager.GetString("STR_20139", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2014() As String
        Get
            Return ResourceManager.GetString("STR_2014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20140() As String
        Get
            Return ResourceManager.GetString("STR_20140", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20141() As String
        Get
            Return ResourceManager.GetString("STR_20141", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20142() As String
        Get
            Return ResourceManager.GetString("STR_20142", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20143() As String
        Get
            Return ResourceManager.GetString("STR_20143", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20144() As String
        Get
            Return ResourceManager.GetString("STR_20144", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20145() As String
        Get
            Return ResourceManager.GetString("STR_20145", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20146() As String
        Get
            Return ResourceManager.GetString("STR_20146", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20147() As String
        Get
            Return ResourceManager.GetString("STR_20147", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20148() As String
        Get
            Return ResourceManager.GetString("STR_20148", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20149() As String
        Get
            Return ResourceManager.GetString("STR_20149", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2015() As String
        Get
            Return ResourceManager.GetString("STR_2015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20150() As String
        Get
            Return ResourceManager.GetString("STR_20150", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20151() As String
        Get
            Return ResourceManager.GetString("STR_20151", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20152() As String
        Get
            Return ResourceManager.GetString("STR_20152", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20153() As String
        Get
            Return ResourceManager.GetString("STR_20153", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20154() As String
        Get
            Return ResourceManager.GetString("STR_20154", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20155() As String
        Get
            Return ResourceManager.GetString("STR_20155", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20156() As String
        Get
            Return ResourceManager.GetString("STR_20156", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20157() As String
        Get
            Return ResourceManager.GetString("STR_20157", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20158() As String
        Get
            Return ResourceManager.GetString("STR_20158", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20159() As String
        Get
            Return ResourceManager.GetString("STR_20159", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2016() As String
        Get
            Return ResourceManager.GetString("STR_2016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20160() As String
        Get
            Return ResourceManager.GetString("STR_20160", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20161() As String
        Get
            Return ResourceManager.GetString("STR_20161", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20162() As String
        Get
            Return ResourceManager.GetString("STR_20162", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20163() As String
        Get
            Return ResourceManager.GetString("STR_20163", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20164() As String
        Get
            Return ResourceManager.GetString("STR_20164", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20165() As String
        Get
            Return ResourceManager.GetString("STR_20165", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20166() As String
        Get
            Return ResourceManager.GetString("STR_20166", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20167() As String
        Get
            Return ResourceManager.GetString("STR_20167", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20168() As String
        Get
            Return ResourceManager.GetString("STR_20168", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20169() As String
        Get
            Return ResourceManager.GetString("STR_20169", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2017() As String
        Get
            Return ResourceManager.GetString("STR_2017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20170() As String
        Get
            Return ResourceManager.GetString("STR_20170", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20171() As String
        Get
            Return ResourceManager.GetString("STR_20171", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20172() As String
        Get
            Return ResourceManager.GetString("STR_20172", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20173() As String
        Get
            Return ResourceManager.GetString("STR_20173", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20174() As String
        Get
            Return ResourceManager.GetString("STR_20174", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20175() As String
        Get
            Return ResourceManager.GetString("STR_20175", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20176() As String
        Get
            Return ResourceManager.GetString("STR_20176", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20177() As String
        Get
            Return ResourceManager.GetString("STR_20177", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20178() As String
        Get
            Return ResourceManager.GetString("STR_20178", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20179() As String
        Get
            Return ResourceManager.GetString("STR_20179", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2018() As String
        Get
            Return ResourceManager.GetString("STR_2018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20180() As String
        Get
            Return ResourceManager.GetString("STR_20180", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20181() As String
        Get
            Return ResourceManager.GetString("STR_20181", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20182() As String
        Get
            Return ResourceManager.GetString("STR_20182", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20183() As String
        Get
            Return ResourceManager.GetString("STR_20183", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20184() As String
        Get
            Return ResourceManager.GetString("STR_20184", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20185() As String
        Get
            Return ResourceManager.GetString("STR_20185", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20186() As String
        Get
            Return ResourceManager.GetString("STR_20186", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20187() As String
        Get
            Return ResourceManager.GetString("STR_20187", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20188() As String
        Get
            Return ResourceManager.GetString("STR_20188", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20189() As String
        Get
            Return ResourceManager.GetString("STR_20189", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2019() As String
        Get
            Return ResourceManager.GetString("STR_2019", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20190() As String
        Get
            Return ResourceManager.GetString("STR_20190", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20191() As String
        Get
            Return ResourceManager.GetString("STR_20191", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20192() As String
        Get
            Return ResourceManager.GetString("STR_20192", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20193() As String
        Get
            Return ResourceManager.GetString("STR_20193", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20194() As String
        Get
            Return ResourceManager.GetString("STR_20194", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20195() As String
        Get
            Return ResourceManager.GetString("STR_20195", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20196() As String
        Get
            Return ResourceManager.GetString("STR_20196", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20197() As String
        Get
            Return ResourceManager.GetString("STR_20197", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20198() As String
        Get
            Return ResourceManager.GetString("STR_20198", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20199() As String
        Get
            Return ResourceManager.GetString("STR_20199", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2020() As String
        Get
            Return ResourceManager.GetString("STR_2020", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20200() As String
        Get
            Return ResourceManager.GetString("STR_20200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20201() As String
        Get
            Return ResourceManager.GetString("STR_20201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20202() As String
        Get
            Return ResourceManager.GetString("STR_20202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20203() As String
        Get
            Return ResourceManager.GetString("STR_20203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20204() As String
        Get
            Return ResourceManager.GetString("STR_20204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20205() As String
        Get
            Return ResourceManager.GetString("STR_20205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20206() As String
        Get
            Return ResourceManager.GetString("STR_20206", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20208() As String
        Get
            Return ResourceManager.GetString("STR_20208", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20209() As String
        Get
            Return ResourceManager.GetString("STR_20209", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2021() As String
        Get
            Return ResourceManager.GetString("STR_2021", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20210() As String
        Get
            Return ResourceManager.GetString("STR_20210", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20211() As String
        Get
            Return ResourceManager.GetString("STR_20211", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20212() As String
        Get
            Return ResourceManager.GetString("STR_20212", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20213() As String
        Get
            Return ResourceManager.GetString("STR_20213", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20214() As String
        Get
            Return ResourceManager.GetString("STR_20214", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20215() As String
        Get
            Return ResourceManager.GetString("STR_20215", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20216() As String
        Get
            Return ResourceManager.GetString("STR_20216", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20217() As String
        Get
            Return ResourceManager.GetString("STR_20217", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20218() As String
        Get
            Return ResourceManager.GetString("STR_20218", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20219() As String
        Get
            Return ResourceManager.GetString("STR_20219", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2022() As String
        Get
            Return ResourceManager.GetString("STR_2022", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20220() As String
        Get
            Return ResourceManager.GetString("STR_20220", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20221() As String
        Get
            Return ResourceManager.GetString("STR_20221", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20222() As String
        Get
            Return ResourceManager.GetString("STR_20222", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20223() As String
        Get
            Return ResourceManager.GetString("STR_20223", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20224() As String
        Get
            Return ResourceManager.GetString("STR_20224", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20225() As String
        Get
            Return ResourceManager.GetString("STR_20225", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20226() As String
        Get
            Return ResourceManager.GetString("STR_20226", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2023() As String
        Get
            Return ResourceManager.GetString("STR_2023", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20230() As String
        Get
            Return ResourceManager.GetString("STR_20230", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20231() As String
        Get
            Return ResourceManager.GetString("STR_20231", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20232() As String
        Get
            Return ResourceManager.GetString("STR_20232", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2024() As String
        Get
            Return ResourceManager.GetString("STR_2024", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20240() As String
        Get
            Return ResourceManager.GetString("STR_20240", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20241() As String
        Get
            Return ResourceManager.GetString("STR_20241", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20242() As String
        Get
            Return ResourceManager.GetString("STR_20242", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20243() As String
        Get
            Return ResourceManager.GetString("STR_20243", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2025() As String
        Get
            Return ResourceManager.GetString("STR_2025", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2026() As String
        Get
            Return ResourceManager.GetString("STR_2026", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2027() As String
        Get
            Return ResourceManager.GetString("STR_2027", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2028() As String
        Get
            Return ResourceManager.GetString("STR_2028", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2029() As String
        Get
            Return ResourceManager.GetString("STR_2029", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2030() As String
        Get
            Return ResourceManager.GetString("STR_2030", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20300() As String
        Get
            Return ResourceManager.GetString("STR_20300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20301() As String
        Get
            Return ResourceManager.GetString("STR_20301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20302() As String
        Get
            Return ResourceManager.GetString("STR_20302", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20304() As String
        Get
            Return ResourceManager.GetString("STR_20304", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20305() As String
        Get
            Return ResourceManager.GetString("STR_20305", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20306() As String
        Get
            Return ResourceManager.GetString("STR_20306", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20307() As String
        Get
            Return ResourceManager.GetString("STR_20307", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20308() As String
        Get
            Return ResourceManager.GetString("STR_20308", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20309() As String
        Get
            Return ResourceManager.GetString("STR_20309", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2031() As String
        Get
            Return ResourceManager.GetString("STR_2031", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20310() As String
        Get
            Return ResourceManager.GetString("STR_20310", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20311() As String
        Get
            Return ResourceManager.GetString("STR_20311", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20312() As String
        Get
            Return ResourceManager.GetString("STR_20312", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20313() As String
        Get
            Return ResourceManager.GetString("STR_20313", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20314() As String
        Get
            Return ResourceManager.GetString("STR_20314", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20315() As String
        Get
            Return ResourceManager.GetString("STR_20315", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20316() As String
        Get
            Return ResourceManager.GetString("STR_20316", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20317() As String
        Get
            Return ResourceManager.GetString("STR_20317", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_20318() As String
        Get
            Return ResourceManager.GetString("STR_20318", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2032() As String
        Get
            Return ResourceManager.GetString("STR_2032", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2033() As String
        Get
            Return ResourceManager.GetString("STR_2033", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2034() As String
        Get
            Return ResourceManager.GetString("STR_2034", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2035() As String
        Get
            Return ResourceManager.GetString("STR_2035", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2036() As String
        Get
            Return ResourceManager.GetString("STR_2036", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2037() As String
        Get
            Return ResourceManager.GetString("STR_2037", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2038() As String
        Get
            Return ResourceManager.GetString("STR_2038", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2039() As String
        Get
            Return ResourceManager.GetString("STR_2039", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2040() As String
        Get
            Return ResourceManager.GetString("STR_2040", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2041() As String
        Get
            Return ResourceManager.GetString("STR_2041", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2042() As String
        Get
            Return ResourceManager.GetString("STR_2042", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2043() As String
        Get
            Return ResourceManager.GetString("STR_2043", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2044() As String
        Get
            Return ResourceManager.GetString("STR_2044", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2045() As String
        Get
            Return ResourceManager.GetString("STR_2045", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2046() As String
        Get
            Return ResourceManager.GetString("STR_2046", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2047() As String
        Get
            Return ResourceManager.GetString("STR_2047", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2048() As String
        Get
            Return ResourceManager.GetString("STR_2048", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2049() As String
        Get
            Return ResourceManager.GetString("STR_2049", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2050() As String
        Get
            Return ResourceManager.GetString("STR_2050", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2051() As String
        Get
            Return ResourceManager.GetString("STR_2051", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2052() As String
        Get
            Return ResourceManager.GetString("STR_2052", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2053() As String
        Get
            Return ResourceManager.GetString("STR_2053", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2054() As String
        Get
            Return ResourceManager.GetString("STR_2054", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2055() As String
        Get
            Return ResourceManager.GetString("STR_2055", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2056() As String
        Get
            Return ResourceManager.GetString("STR_2056", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2057() As String
        Get
            Return ResourceManager.GetString("STR_2057", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2058() As String
        Get
            Return ResourceManager.GetString("STR_2058", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2059() As String
        Get
            Return ResourceManager.GetString("STR_2059", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2060() As String
        Get
            Return ResourceManager.GetString("STR_2060", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2061() As String
        Get
            Return ResourceManager.GetString("STR_2061", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2062() As String
        Get
            Return ResourceManager.GetString("STR_2062", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2063() As String
        Get
            Return ResourceManager.GetString("STR_2063", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2064() As String
        Get
            Return ResourceManager.GetString("STR_2064", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2065() As String
        Get
            Return ResourceManager.GetString("STR_2065", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2066() As String
        Get
            Return ResourceManager.GetString("STR_2066", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2067() As String
        Get
            Return ResourceManager.GetString("STR_2067", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2068() As String
        Get
            Return ResourceManager.GetString("STR_2068", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2069() As String
        Get
            Return ResourceManager.GetString("STR_2069", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2070() As String
        Get
            Return ResourceManager.GetString("STR_2070", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2071() As String
        Get
            Return ResourceManager.GetString("STR_2071", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2072() As String
        Get
            Return ResourceManager.GetString("STR_2072", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2073() As String
        Get
            Return ResourceManager.GetString("STR_2073", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2074() As String
        Get
            Return ResourceManager.GetString("STR_2074", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2075() As String
        Get
            Return ResourceManager.GetString("STR_2075", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2076() As String
        Get
            Return ResourceManager.GetString("STR_2076", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2077() As String
        Get
            Return ResourceManager.GetString("STR_2077", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2078() As String
        Get
            Return ResourceManager.GetString("STR_2078", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2079() As String
        Get
            Return ResourceManager.GetString("STR_2079", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2080() As String
        Get
            Return ResourceManager.GetString("STR_2080", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2081() As String
        Get
            Return ResourceManager.GetString("STR_2081", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2082() As String
        Get
            Return ResourceManager.GetString("STR_2082", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2083() As String
        Get
            Return ResourceManager.GetString("STR_2083", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2084() As String
        Get
            Return ResourceManager.GetString("STR_2084", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2085() As String
        Get
            Return ResourceManager.GetString("STR_2085", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2086() As String
        Get
            Return ResourceManager.GetString("STR_2086", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2087() As String
        Get
            Return ResourceManager.GetString("STR_2087", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2088() As String
        Get
            Return ResourceManager.GetString("STR_2088", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2089() As String
        Get
            Return ResourceManager.GetString("STR_2089", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2090() As String
        Get
            Return ResourceManager.GetString("STR_2090", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2100() As String
        Get
            Return ResourceManager.GetString("STR_2100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2101() As String
        Get
            Return ResourceManager.GetString("STR_2101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2102() As String
        Get
            Return ResourceManager.GetString("STR_2102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2103() As String
        Get
            Return ResourceManager.GetString("STR_2103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2104() As String
        Get
            Return ResourceManager.GetString("STR_2104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2105() As String
        Get
            Return ResourceManager.GetString("STR_2105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2106() As String
        Get
            Return ResourceManager.GetString("STR_2106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2107() As String
        Get
            Return ResourceManager.GetString("STR_2107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2108() As String
        Get
            Return ResourceManager.GetString("STR_2108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2109() As String
        Get
            Return ResourceManager.GetString("STR_2109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2110() As String
        Get
            Return ResourceManager.GetString("STR_2110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2111() As String
        Get
            Return ResourceManager.GetString("STR_2111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2112() As String
        Get
            Return ResourceManager.GetString("STR_2112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2113() As String
        Get
            Return ResourceManager.GetString("STR_2113", resourceCulture)
        End Get
    End Property
End Class
