Partial Friend Class Francais

    Friend Shared ReadOnly Property STR_2114() As String
        Get
            Return ResourceManager.GetString("STR_2114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2115() As String
        Get
            Return ResourceManager.GetString("STR_2115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2116() As String
        Get
            Return ResourceManager.GetString("STR_2116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2117() As String
        Get
            Return ResourceManager.GetString("STR_2117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2118() As String
        Get
            Return ResourceManager.GetString("STR_2118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2119() As String
        Get
            Return ResourceManager.GetString("STR_2119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2120() As String
        Get
            Return ResourceManager.GetString("STR_2120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2121() As String
        Get
            Return ResourceManager.GetString("STR_2121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2122() As String
        Get
            Return ResourceManager.GetString("STR_2122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2123() As String
        Get
            Return ResourceManager.GetString("STR_2123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2124() As String
        Get
            Return ResourceManager.GetString("STR_2124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2125() As String
        Get
            Return ResourceManager.GetString("STR_2125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2126() As String
        Get
            Return ResourceManager.GetString("STR_2126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2127() As String
        Get
            Return ResourceManager.GetString("STR_2127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2128() As String
        Get
            Return ResourceManager.GetString("STR_2128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2129() As String
        Get
            Return ResourceManager.GetString("STR_2129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2130() As String
        Get
            Return ResourceManager.GetString("STR_2130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2131() As String
        Get
            Return ResourceManager.GetString("STR_2131", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2132() As String
        Get
            Return ResourceManager.GetString("STR_2132", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2133() As String
        Get
            Return ResourceManager.GetString("STR_2133", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2134() As String
        Get
            Return ResourceManager.GetString("STR_2134", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2135() As String
        Get
            Return ResourceManager.GetString("STR_2135", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2136() As String
        Get
            Return ResourceManager.GetString("STR_2136", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2137() As String
        Get
            Return ResourceManager.GetString("STR_2137", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2138() As String
        Get
            Return ResourceManager.GetString("STR_2138", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2139() As String
        Get
            Return ResourceManager.GetString("STR_2139", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2140() As String
        Get
            Return ResourceManager.GetString("STR_2140", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2141() As String
        Get
            Return ResourceManager.GetString("STR_2141", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2142() As String
        Get
            Return ResourceManager.GetString("STR_2142", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2143() As String
        Get
            Return ResourceManager.GetString("STR_2143", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2144() As String
        Get
            Return ResourceManager.GetString("STR_2144", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2145() As String
        Get
            Return ResourceManager.GetString("STR_2145", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2200() As String
        Get
            Return ResourceManager.GetString("STR_2200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2201() As String
        Get
            Return ResourceManager.GetString("STR_2201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2202() As String
        Get
            Return ResourceManager.GetString("STR_2202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2203() As String
        Get
            Return ResourceManager.GetString("STR_2203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2204() As String
        Get
            Return ResourceManager.GetString("STR_2204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2205() As String
        Get
            Return ResourceManager.GetString("STR_2205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2206() As String
        Get
            Return ResourceManager.GetString("STR_2206", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2207() As String
        Get
            Return ResourceManager.GetString("STR_2207", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2208() As String
        Get
            Return ResourceManager.GetString("STR_2208", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2209() As String
        Get
            Return ResourceManager.GetString("STR_2209", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2210() As String
        Get
            Return ResourceManager.GetString("STR_2210", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2211() As String
        Get
            Return ResourceManager.GetString("STR_2211", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2212() As String
        Get
            Return ResourceManager.GetString("STR_2212", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2213() As String
        Get
            Return ResourceManager.GetString("STR_2213", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2214() As String
        Get
            Return ResourceManager.GetString("STR_2214", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2215() As String
        Get
            Return ResourceManager.GetString("STR_2215", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2216() As String
        Get
            Return ResourceManager.GetString("STR_2216", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2217() As String
        Get
            Return ResourceManager.GetString("STR_2217", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2218() As String
        Get
            Return ResourceManager.GetString("STR_2218", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2219() As String
        Get
            Return ResourceManager.GetString("STR_2219", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2220() As String
        Get
            Return ResourceManager.GetString("STR_2220", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2221() As String
        Get
            Return ResourceManager.GetString("STR_2221", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2222() As String
        Get
            Return ResourceManager.GetString("STR_2222", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2223() As String
        Get
            Return ResourceManager.GetString("STR_2223", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2224() As String
        Get
            Return ResourceManager.GetString("STR_2224", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2225() As String
        Get
            Return ResourceManager.GetString("STR_2225", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2226() As String
        Get
            Return ResourceManager.GetString("STR_2226", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2227() As String
        Get
            Return ResourceManager.GetString("STR_2227", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2228() As String
        Get
            Return ResourceManager.GetString("STR_2228", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2229() As String
        Get
            Return ResourceManager.GetString("STR_2229", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2230() As String
        Get
            Return ResourceManager.GetString("STR_2230", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2231() As String
        Get
            Return ResourceManager.GetString("STR_2231", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2232() As String
        Get
            Return ResourceManager.GetString("STR_2232", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2233() As String
        Get
            Return ResourceManager.GetString("STR_2233", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2234() As String
        Get
            Return ResourceManager.GetString("STR_2234", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2235() As String
        Get
            Return ResourceManager.GetString("STR_2235", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2236() As String
        Get
            Return ResourceManager.GetString("STR_2236", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2237() As String
        Get
            Return ResourceManager.GetString("STR_2237", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2238() As String
        Get
            Return ResourceManager.GetString("STR_2238", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2239() As String
        Get
            Return ResourceManager.GetString("STR_2239", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2240() As String
        Get
            Return ResourceManager.GetString("STR_2240", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2241() As String
        Get
            Return ResourceManager.GetString("STR_2241", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2242() As String
        Get
            Return ResourceManager.GetString("STR_2242", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2243() As String
        Get
            Return ResourceManager.GetString("STR_2243", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2300() As String
        Get
            Return ResourceManager.GetString("STR_2300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2301() As String
        Get
            Return ResourceManager.GetString("STR_2301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2302() As String
        Get
            Return ResourceManager.GetString("STR_2302", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2303() As String
        Get
            Return ResourceManager.GetString("STR_2303", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2304() As String
        Get
            Return ResourceManager.GetString("STR_2304", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2305() As String
        Get
            Return ResourceManager.GetString("STR_2305", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2306() As String
        Get
            Return ResourceManager.GetString("STR_2306", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2307() As String
        Get
            Return ResourceManager.GetString("STR_2307", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2308() As String
        Get
            Return ResourceManager.GetString("STR_2308", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2309() As String
        Get
            Return ResourceManager.GetString("STR_2309", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2310() As String
        Get
            Return ResourceManager.GetString("STR_2310", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2311() As String
        Get
            Return ResourceManager.GetString("STR_2311", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2312() As String
        Get
            Return ResourceManager.GetString("STR_2312", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2313() As String
        Get
            Return ResourceManager.GetString("STR_2313", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2314() As String
        Get
            Return ResourceManager.GetString("STR_2314", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2315() As String
        Get
            Return ResourceManager.GetString("STR_2315", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2400() As String
        Get
            Return ResourceManager.GetString("STR_2400", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2401() As String
        Get
            Return ResourceManager.GetString("STR_2401", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2402() As String
        Get
            Return ResourceManager.GetString("STR_2402", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2403() As String
        Get
            Return ResourceManager.GetString("STR_2403", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2404() As String
        Get
            Return ResourceManager.GetString("STR_2404", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2405() As String
        Get
            Return ResourceManager.GetString("STR_2405", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2406() As String
        Get
            Return ResourceManager.GetString("STR_2406", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2407() As String
        Get
            Return ResourceManager.GetString("STR_2407", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2408() As String
        Get
            Return ResourceManager.GetString("STR_2408", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2409() As String
        Get
            Return ResourceManager.GetString("STR_2409", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2500() As String
        Get
            Return ResourceManager.GetString("STR_2500", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2501() As String
        Get
            Return ResourceManager.GetString("STR_2501", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2502() As String
        Get
            Return ResourceManager.GetString("STR_2502", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2503() As String
        Get
            Return ResourceManager.GetString("STR_2503", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2504() As String
        Get
            Return ResourceManager.GetString("STR_2504", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2505() As String
        Get
            Return ResourceManager.GetString("STR_2505", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2506() As String
        Get
            Return ResourceManager.GetString("STR_2506", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2507() As String
        Get
            Return ResourceManager.GetString("STR_2507", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2508() As String
        Get
            Return ResourceManager.GetString("STR_2508", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2509() As String
        Get
            Return ResourceManager.GetString("STR_2509", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2600() As String
        Get
            Return ResourceManager.GetString("STR_2600", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2601() As String
        Get
            Return ResourceManager.GetString("STR_2601", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2602() As String
        Get
            Return ResourceManager.GetString("STR_2602", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2603() As String
        Get
            Return ResourceManager.GetString("STR_2603", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2604() As String
        Get
            Return ResourceManager.GetString("STR_2604", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2605() As String
        Get
            Return ResourceManager.GetString("STR_2605", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2606() As String
        Get
            Return ResourceManager.GetString("STR_2606", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2607() As String
        Get
            Return ResourceManager.GetString("STR_2607", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2608() As String
        Get
            Return ResourceManager.GetString("STR_2608", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2609() As String
        Get
            Return ResourceManager.GetString("STR_2609", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2610() As String
        Get
            Return ResourceManager.GetString("STR_2610", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2611() As String
        Get
            Return ResourceManager.GetString("STR_2611", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2612() As String
        Get
            Return ResourceManager.GetString("STR_2612", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_2613() As String
        Get
            Return ResourceManager.GetString("STR_2613", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3000() As String
        Get
            Return ResourceManager.GetString("STR_3000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30000() As String
        Get
            Return ResourceManager.GetString("STR_30000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30001() As String
        Get
            Return ResourceManager.GetString("STR_30001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30002() As String
        Get
            Return ResourceManager.GetString("STR_30002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30003() As String
        Get
            Return ResourceManager.GetString("STR_30003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30004() As String
        Get
            Return ResourceManager.GetString("STR_30004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30005() As String
        Get
            Return ResourceManager.GetString("STR_30005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30006() As String
        Get
            Return ResourceManager.GetString("STR_30006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30007() As String
        Get
            Return ResourceManager.GetString("STR_30007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30008() As String
        Get
            Return ResourceManager.GetString("STR_30008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30009() As String
        Get
            Return ResourceManager.GetString("STR_30009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3001() As String
        Get
            Return ResourceManager.GetString("STR_3001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30010() As String
        Get
            Return ResourceManager.GetString("STR_30010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3002() As String
        Get
            Return ResourceManager.GetString("STR_3002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3003() As String
        Get
            Return ResourceManager.GetString("STR_3003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3004() As String
        Get
            Return ResourceManager.GetString("STR_3004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3005() As String
        Get
            Return ResourceManager.GetString("STR_3005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30050() As String
        Get
            Return ResourceManager.GetString("STR_30050", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30051() As String
        Get
            Return ResourceManager.GetString("STR_30051", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30052() As String
        Get
            Return ResourceManager.GetString("STR_30052", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30053() As String
        Get
            Return ResourceManager.GetString("STR_30053", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30054() As String
        Get
            Return ResourceManager.GetString("STR_30054", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30055() As String
        Get
            Return ResourceManager.GetString("STR_30055", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_30056() As String
        Get
            Return ResourceManager.GetString("STR_30056", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3006() As String
        Get
            Return ResourceManager.GetString("STR_3006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3007() As String
        Get
            Return ResourceManager.GetString("STR_3007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3008() As String
        Get
            Return ResourceManager.GetString("STR_3008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3009() As String
        Get
            Return ResourceManager.GetString("STR_3009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3010() As String
        Get
            Return ResourceManager.GetString("STR_3010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3011() As String
        Get
            Return ResourceManager.GetString("STR_3011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3012() As String
        Get
            Return ResourceManager.GetString("STR_3012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3013() As String
        Get
            Return ResourceManager.GetString("STR_3013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3014() As String
        Get
            Return ResourceManager.GetString("STR_3014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3015() As String
        Get
            Return ResourceManager.GetString("STR_3015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3016() As String
        Get
            Return ResourceManager.GetString("STR_3016", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3017() As String
        Get
            Return ResourceManager.GetString("STR_3017", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3018() As String
        Get
            Return ResourceManager.GetString("STR_3018", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3019() As String
        Get
            Return ResourceManager.GetString("STR_3019", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3020() As String
        Get
            Return ResourceManager.GetString("STR_3020", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3021() As String
        Get
            Return ResourceManager.GetString("STR_3021", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3022() As String
        Get
            Return ResourceManager.GetString("STR_3022", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3023() As String
        Get
            Return ResourceManager.GetString("STR_3023", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3024() As String
        Get
            Return ResourceManager.GetString("STR_3024", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3025() As String
        Get
            Return ResourceManager.GetString("STR_3025", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3026() As String
        Get
            Return ResourceManager.GetString("STR_3026", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3027() As String
        Get
            Return ResourceManager.GetString("STR_3027", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3028() As String
        Get
            Return ResourceManager.GetString("STR_3028", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3029() As String
        Get
            Return ResourceManager.GetString("STR_3029", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3030() As String
        Get
            Return ResourceManager.GetString("STR_3030", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3031() As String
        Get
            Return ResourceManager.GetString("STR_3031", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3032() As String
        Get
            Return ResourceManager.GetString("STR_3032", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3033() As String
        Get
            Return ResourceManager.GetString("STR_3033", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3034() As String
        Get
            Return ResourceManager.GetString("STR_3034", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3035() As String
        Get
            Return ResourceManager.GetString("STR_3035", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3036() As String
        Get
            Return ResourceManager.GetString("STR_3036", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3037() As String
        Get
            Return ResourceManager.GetString("STR_3037", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3038() As String
        Get
            Return ResourceManager.GetString("STR_3038", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3039() As String
        Get
            Return ResourceManager.GetString("STR_3039", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3040() As String
        Get
            Return ResourceManager.GetString("STR_3040", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3041() As String
        Get
            Return ResourceManager.GetString("STR_3041", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3042() As String
        Get
            Return ResourceManager.GetString("STR_3042", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3043() As String
        Get
            Return ResourceManager.GetString("STR_3043", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3044() As String
        Get
            Return ResourceManager.GetString("STR_3044", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3045() As String
        Get
            Return ResourceManager.GetString("STR_3045", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3046() As String
        Get
            Return ResourceManager.GetString("STR_3046", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3047() As String
        Get
            Return ResourceManager.GetString("STR_3047", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3048() As String
        Get
            Return ResourceManager.GetString("STR_3048", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3049() As String
        Get
            Return ResourceManager.GetString("STR_3049", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3050() As String
        Get
            Return ResourceManager.GetString("STR_3050", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3051() As String
        Get
            Return ResourceManager.GetString("STR_3051", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3052() As String
        Get
            Return ResourceManager.GetString("STR_3052", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3053() As String
        Get
            Return ResourceManager.GetString("STR_3053", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3054() As String
        Get
            Return ResourceManager.GetString("STR_3054", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3055() As String
        Get
            Return ResourceManager.GetString("STR_3055", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3056() As String
        Get
            Return ResourceManager.GetString("STR_3056", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3057() As String
        Get
            Return ResourceManager.GetString("STR_3057", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3058() As String
        Get
            Return ResourceManager.GetString("STR_3058", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3059() As String
        Get
            Return ResourceManager.GetString("STR_3059", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3060() As String
        Get
            Return ResourceManager.GetString("STR_3060", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3061() As String
        Get
            Return ResourceManager.GetString("STR_3061", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3062() As String
        Get
            Return ResourceManager.GetString("STR_3062", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3063() As String
        Get
            Return ResourceManager.GetString("STR_3063", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3064() As String
        Get
            Return ResourceManager.GetString("STR_3064", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3065() As String
        Get
            Return ResourceManager.GetString("STR_3065", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3066() As String
        Get
            Return ResourceManager.GetString("STR_3066", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3067() As String
        Get
            Return ResourceManager.GetString("STR_3067", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3068() As String
        Get
            Return ResourceManager.GetString("STR_3068", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3069() As String
        Get
            Return ResourceManager.GetString("STR_3069", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3070() As String
        Get
            Return ResourceManager.GetString("STR_3070", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3071() As String
        Get
            Return ResourceManager.GetString("STR_3071", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3072() As String
        Get
            Return ResourceManager.GetString("STR_3072", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3073() As String
        Get
            Return ResourceManager.GetString("STR_3073", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3074() As String
        Get
            Return ResourceManager.GetString("STR_3074", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3075() As String
        Get
            Return ResourceManager.GetString("STR_3075", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3076() As String
        Get
            Return ResourceManager.GetString("STR_3076", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3077() As String
        Get
            Return ResourceManager.GetString("STR_3077", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3078() As String
        Get
            Return ResourceManager.GetString("STR_3078", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3079() As String
        Get
            Return ResourceManager.GetString("STR_3079", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3080() As String
        Get
            Return ResourceManager.GetString("STR_3080", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3081() As String
        Get
            Return ResourceManager.GetString("STR_3081", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3082() As String
        Get
            Return ResourceManager.GetString("STR_3082", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3083() As String
        Get
            Return ResourceManager.GetString("STR_3083", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3084() As String
        Get
            Return ResourceManager.GetString("STR_3084", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3085() As String
        Get
            Return ResourceManager.GetString("STR_3085", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3086() As String
        Get
            Return ResourceManager.GetString("STR_3086", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3087() As String
        Get
            Return ResourceManager.GetString("STR_3087", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3088() As String
        Get
            Return ResourceManager.GetString("STR_3088", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3089() As String
        Get
            Return ResourceManager.GetString("STR_3089", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3090() As String
        Get
            Return ResourceManager.GetString("STR_3090", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3091() As String
        Get
            Return ResourceManager.GetString("STR_3091", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3092() As String
        Get
            Return ResourceManager.GetString("STR_3092", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3093() As String
        Get
            Return ResourceManager.GetString("STR_3093", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3094() As String
        Get
            Return ResourceManager.GetString("STR_3094", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3095() As String
        Get
            Return ResourceManager.GetString("STR_3095", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3096() As String
        Get
            Return ResourceManager.GetString("STR_3096", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3097() As String
        Get
            Return ResourceManager.GetString("STR_3097", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3098() As String
        Get
            Return ResourceManager.GetString("STR_3098", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3099() As String
        Get
            Return ResourceManager.GetString("STR_3099", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3100() As String
        Get
            Return ResourceManager.GetString("STR_3100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3101() As String
        Get
            Return ResourceManager.GetString("STR_3101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3102() As String
        Get
            Return ResourceManager.GetString("STR_3102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3103() As String
        Get
            Return ResourceManager.GetString("STR_3103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3104() As String
        Get
            Return ResourceManager.GetString("STR_3104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3105() As String
        Get
            Return ResourceManager.GetString("STR_3105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3106() As String
        Get
            Return ResourceManager.GetString("STR_3106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3107() As String
        Get
            Return ResourceManager.GetString("STR_3107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3108() As String
        Get
            Return ResourceManager.GetString("STR_3108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3109() As String
        Get
            Return ResourceManager.GetString("STR_3109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3110() As String
        Get
            Return ResourceManager.GetString("STR_3110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3111() As String
        Get
            Return ResourceManager.GetString("STR_3111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3112() As String
        Get
            Return ResourceManager.GetString("STR_3112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3113() As String
        Get
            Return ResourceManager.GetString("STR_3113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3114() As String
        Get
            Return ResourceManager.GetString("STR_3114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3115() As String
        Get
            Return ResourceManager.GetString("STR_3115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3116() As String
        Get
            Return ResourceManager.GetString("STR_3116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3117() As String
        Get
            Return ResourceManager.GetString("STR_3117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3118() As String
        Get
            Return ResourceManager.GetString("STR_3118", resourceCulture)
        End Get
    End Property
End Class
