Option Strict On
Option Explicit On

Imports System

Partial Friend Class Francais

    Friend Shared ReadOnly Property STR_3119() As String
        Get
            Return ResourceManager.GetString("STR_3119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3120() As String
        Get
            Return ResourceManager.GetString("STR_3120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3121() As String
        Get
            Return ResourceManager.GetString("STR_3121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3122() As String
        Get
            Return ResourceManager.GetString("STR_3122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3200() As String
        Get
            Return ResourceManager.GetString("STR_3200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3201() As String
        Get
            Return ResourceManager.GetString("STR_3201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3202() As String
        Get
            Return ResourceManager.GetString("STR_3202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3203() As String
        Get
            Return ResourceManager.GetString("STR_3203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3204() As String
        Get
            Return ResourceManager.GetString("STR_3204", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3205() As String
        Get
            Return ResourceManager.GetString("STR_3205", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3206() As String
        Get
            Return ResourceManager.GetString("STR_3206", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3207() As String
        Get
            Return ResourceManager.GetString("STR_3207", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3208() As String
        Get
            Return ResourceManager.GetString("STR_3208", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3209() As String
        Get
            Return ResourceManager.GetString("STR_3209", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3210() As String
        Get
            Return ResourceManager.GetString("STR_3210", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3211() As String
        Get
            Return ResourceManager.GetString("STR_3211", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3212() As String
        Get
            Return ResourceManager.GetString("STR_3212", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3213() As String
        Get
            Return ResourceManager.GetString("STR_3213", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3214() As String
        Get
            Return ResourceManager.GetString("STR_3214", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3215() As String
        Get
            Return ResourceManager.GetString("STR_3215", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3216() As String
        Get
            Return ResourceManager.GetString("STR_3216", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3217() As String
        Get
            Return ResourceManager.GetString("STR_3217", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3218() As String
        Get
            Return ResourceManager.GetString("STR_3218", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3219() As String
        Get
            Return ResourceManager.GetString("STR_3219", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3220() As String
        Get
            Return ResourceManager.GetString("STR_3220", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3221() As String
        Get
            Return ResourceManager.GetString("STR_3221", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3222() As String
        Get
            Return ResourceManager.GetString("STR_3222", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3223() As String
        Get
            Return ResourceManager.GetString("STR_3223", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3224() As String
        Get
            Return ResourceManager.GetString("STR_3224", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3225() As String
        Get
            Return ResourceManager.GetString("STR_3225", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3226() As String
        Get
            Return ResourceManager.GetString("STR_3226", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3227() As String
        Get
            Return ResourceManager.GetString("STR_3227", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3228() As String
        Get
            Return ResourceManager.GetString("STR_3228", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3229() As String
        Get
            Return ResourceManager.GetString("STR_3229", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3230() As String
        Get
            Return ResourceManager.GetString("STR_3230", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3231() As String
        Get
            Return ResourceManager.GetString("STR_3231", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3232() As String
        Get
            Return ResourceManager.GetString("STR_3232", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3233() As String
        Get
            Return ResourceManager.GetString("STR_3233", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3234() As String
        Get
            Return ResourceManager.GetString("STR_3234", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3235() As String
        Get
            Return ResourceManager.GetString("STR_3235", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3236() As String
        Get
            Return ResourceManager.GetString("STR_3236", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3237() As String
        Get
            Return ResourceManager.GetString("STR_3237", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3238() As String
        Get
            Return ResourceManager.GetString("STR_3238", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3239() As String
        Get
            Return ResourceManager.GetString("STR_3239", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3240() As String
        Get
            Return ResourceManager.GetString("STR_3240", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3241() As String
        Get
            Return ResourceManager.GetString("STR_3241", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3242() As String
        Get
            Return ResourceManager.GetString("STR_3242", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3243() As String
        Get
            Return ResourceManager.GetString("STR_3243", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3244() As String
        Get
            Return ResourceManager.GetString("STR_3244", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3245() As String
        Get
            Return ResourceManager.GetString("STR_3245", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3246() As String
        Get
            Return ResourceManager.GetString("STR_3246", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3247() As String
        Get
            Return ResourceManager.GetString("STR_3247", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3248() As String
        Get
            Return ResourceManager.GetString("STR_3248", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3249() As String
        Get
            Return ResourceManager.GetString("STR_3249", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3250() As String
        Get
            Return ResourceManager.GetString("STR_3250", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3251() As String
        Get
            Return ResourceManager.GetString("STR_3251", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3252() As String
        Get
            Return ResourceManager.GetString("STR_3252", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3253() As String
        Get
            Return ResourceManager.GetString("STR_3253", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3254() As String
        Get
            Return ResourceManager.GetString("STR_3254", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3255() As String
        Get
            Return ResourceManager.GetString("STR_3255", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3256() As String
        Get
            Return ResourceManager.GetString("STR_3256", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3257() As String
        Get
            Return ResourceManager.GetString("STR_3257", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3258() As String
        Get
            Return ResourceManager.GetString("STR_3258", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3259() As String
        Get
            Return ResourceManager.GetString("STR_3259", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3260() As String
        Get
            Return ResourceManager.GetString("STR_3260", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3261() As String
        Get
            Return ResourceManager.GetString("STR_3261", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3262() As String
        Get
            Return ResourceManager.GetString("STR_3262", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3263() As String
        Get
            Return ResourceManager.GetString("STR_3263", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3264() As String
        Get
            Return ResourceManager.GetString("STR_3264", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3265() As String
        Get
            Return ResourceManager.GetString("STR_3265", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3266() As String
        Get
            Return ResourceManager.GetString("STR_3266", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3267() As String
        Get
            Return ResourceManager.GetString("STR_3267", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3268() As String
        Get
            Return ResourceManager.GetString("STR_3268", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3269() As String
        Get
            Return ResourceManager.GetString("STR_3269", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3300() As String
        Get
            Return ResourceManager.GetString("STR_3300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_33000() As String
        Get
            Return ResourceManager.GetString("STR_33000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_33001() As String
        Get
            Return ResourceManager.GetString("STR_33001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3301() As String
        Get
            Return ResourceManager.GetString("STR_3301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3302() As String
        Get
            Return ResourceManager.GetString("STR_3302", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3303() As String
        Get
            Return ResourceManager.GetString("STR_3303", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3304() As String
        Get
            Return ResourceManager.GetString("STR_3304", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3400() As String
        Get
            Return ResourceManager.GetString("STR_3400", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3401() As String
        Get
            Return ResourceManager.GetString("STR_3401", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3402() As String
        Get
            Return ResourceManager.GetString("STR_3402", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3403() As String
        Get
            Return ResourceManager.GetString("STR_3403", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3404() As String
        Get
            Return ResourceManager.GetString("STR_3404", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3405() As String
        Get
            Return ResourceManager.GetString("STR_3405", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3406() As String
        Get
            Return ResourceManager.GetString("STR_3406", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3407() As String
        Get
            Return ResourceManager.GetString("STR_3407", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3408() As String
        Get
            Return ResourceManager.GetString("STR_3408", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3409() As String
        Get
            Return ResourceManager.GetString("STR_3409", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3410() As String
        Get
            Return ResourceManager.GetString("STR_3410", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3411() As String
        Get
            Return ResourceManager.GetString("STR_3411", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3412() As String
        Get
            Return ResourceManager.GetString("STR_3412", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3413() As String
        Get
            Return ResourceManager.GetString("STR_3413", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3414() As String
        Get
            Return ResourceManager.GetString("STR_3414", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3415() As String
        Get
            Return ResourceManager.GetString("STR_3415", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3416() As String
        Get
            Return ResourceManager.GetString("STR_3416", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3417() As String
        Get
            Return ResourceManager.GetString("STR_3417", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3418() As String
        Get
            Return ResourceManager.GetString("STR_3418", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3419() As String
        Get
            Return ResourceManager.GetString("STR_3419", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3420() As String
        Get
            Return ResourceManager.GetString("STR_3420", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3421() As String
        Get
            Return ResourceManager.GetString("STR_3421", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3422() As String
        Get
            Return ResourceManager.GetString("STR_3422", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3423() As String
        Get
            Return ResourceManager.GetString("STR_3423", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3424() As String
        Get
            Return ResourceManager.GetString("STR_3424", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3425() As String
        Get
            Return ResourceManager.GetString("STR_3425", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3426() As String
        Get
            Return ResourceManager.GetString("STR_3426", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3427() As String
        Get
            Return ResourceManager.GetString("STR_3427", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3428() As String
        Get
            Return ResourceManager.GetString("STR_3428", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3429() As String
        Get
            Return ResourceManager.GetString("STR_3429", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3500() As String
        Get
            Return ResourceManager.GetString("STR_3500", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3501() As String
        Get
            Return ResourceManager.GetString("STR_3501", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3502() As String
        Get
            Return ResourceManager.GetString("STR_3502", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3503() As String
        Get
            Return ResourceManager.GetString("STR_3503", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3504() As String
        Get
            Return ResourceManager.GetString("STR_3504", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3505() As String
        Get
            Return ResourceManager.GetString("STR_3505", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3506() As String
        Get
            Return ResourceManager.GetString("STR_3506", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3507() As String
        Get
            Return ResourceManager.GetString("STR_3507", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3508() As String
        Get
            Return ResourceManager.GetString("STR_3508", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3509() As String
        Get
            Return ResourceManager.GetString("STR_3509", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3510() As String
        Get
            Return ResourceManager.GetString("STR_3510", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3511() As String
        Get
            Return ResourceManager.GetString("STR_3511", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3512() As String
        Get
            Return ResourceManager.GetString("STR_3512", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3600() As String
        Get
            Return ResourceManager.GetString("STR_3600", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3601() As String
        Get
            Return ResourceManager.GetString("STR_3601", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3602() As String
        Get
            Return ResourceManager.GetString("STR_3602", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3603() As String
        Get
            Return ResourceManager.GetString("STR_3603", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3604() As String
        Get
            Return ResourceManager.GetString("STR_3604", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3605() As String
        Get
            Return ResourceManager.GetString("STR_3605", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3700() As String
        Get
            Return ResourceManager.GetString("STR_3700", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3800() As String
        Get
            Return ResourceManager.GetString("STR_3800", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3801() As String
        Get
            Return ResourceManager.GetString("STR_3801", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3802() As String
        Get
            Return ResourceManager.GetString("STR_3802", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3803() As String
        Get
            Return ResourceManager.GetString("STR_3803", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3804() As String
        Get
            Return ResourceManager.GetString("STR_3804", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3805() As String
        Get
            Return ResourceManager.GetString("STR_3805", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3806() As String
        Get
            Return ResourceManager.GetString("STR_3806", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3807() As String
        Get
            Return ResourceManager.GetString("STR_3807", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3808() As String
        Get
            Return ResourceManager.GetString("STR_3808", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3809() As String
        Get
            Return ResourceManager.GetString("STR_3809", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3810() As String
        Get
            Return ResourceManager.GetString("STR_3810", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3811() As String
        Get
            Return ResourceManager.GetString("STR_3811", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3812() As String
        Get
            Return ResourceManager.GetString("STR_3812", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3813() As String
        Get
            Return ResourceManager.GetString("STR_3813", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_3814() As String
        Get
            Return ResourceManager.GetString("STR_3814", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4000() As String
        Get
            Return ResourceManager.GetString("STR_4000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4100() As String
        Get
            Return ResourceManager.GetString("STR_4100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4200() As String
        Get
            Return ResourceManager.GetString("STR_4200", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4201() As String
        Get
            Return ResourceManager.GetString("STR_4201", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4202() As String
        Get
            Return ResourceManager.GetString("STR_4202", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4203() As String
        Get
            Return ResourceManager.GetString("STR_4203", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4300() As String
        Get
            Return ResourceManager.GetString("STR_4300", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_4301() As String
        Get
            Return ResourceManager.GetString("STR_4301", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_500() As String
        Get
            Return ResourceManager.GetString("STR_500", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5000() As String
        Get
            Return ResourceManager.GetString("STR_5000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_50000() As String
        Get
            Return ResourceManager.GetString("STR_50000", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5001() As String
        Get
            Return ResourceManager.GetString("STR_5001", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5002() As String
        Get
            Return ResourceManager.GetString("STR_5002", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5003() As String
        Get
            Return ResourceManager.GetString("STR_5003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5004() As String
        Get
            Return ResourceManager.GetString("STR_5004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5005() As String
        Get
            Return ResourceManager.GetString("STR_5005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5006() As String
        Get
            Return ResourceManager.GetString("STR_5006", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5007() As String
        Get
            Return ResourceManager.GetString("STR_5007", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5008() As String
        Get
            Return ResourceManager.GetString("STR_5008", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5009() As String
        Get
            Return ResourceManager.GetString("STR_5009", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_501() As String
        Get
            Return ResourceManager.GetString("STR_501", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5010() As String
        Get
            Return ResourceManager.GetString("STR_5010", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5011() As String
        Get
            Return ResourceManager.GetString("STR_5011", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_502() As String
        Get
            Return ResourceManager.GetString("STR_502", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_503() As String
        Get
            Return ResourceManager.GetString("STR_503", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_504() As String
        Get
            Return ResourceManager.GetString("STR_504", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_505() As String
        Get
            Return ResourceManager.GetString("STR_505", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_506() As String
        Get
            Return ResourceManager.GetString("STR_506", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_507() As String
        Get
            Return ResourceManager.GetString("STR_507", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_508() As String
        Get
            Return ResourceManager.GetString("STR_508", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_509() As String
        Get
            Return ResourceManager.GetString("STR_509", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_510() As String
        Get
            Return ResourceManager.GetString("STR_510", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5100() As String
        Get
            Return ResourceManager.GetString("STR_5100", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5101() As String
        Get
            Return ResourceManager.GetString("STR_5101", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5102() As String
        Get
            Return ResourceManager.GetString("STR_5102", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5103() As String
        Get
            Return ResourceManager.GetString("STR_5103", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5104() As String
        Get
            Return ResourceManager.GetString("STR_5104", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5105() As String
        Get
            Return ResourceManager.GetString("STR_5105", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5106() As String
        Get
            Return ResourceManager.GetString("STR_5106", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5107() As String
        Get
            Return ResourceManager.GetString("STR_5107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5108() As String
        Get
            Return ResourceManager.GetString("STR_5108", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5109() As String
        Get
            Return ResourceManager.GetString("STR_5109", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_511() As String
        Get
            Return ResourceManager.GetString("STR_511", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5110() As String
        Get
            Return ResourceManager.GetString("STR_5110", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5111() As String
        Get
            Return ResourceManager.GetString("STR_5111", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5112() As String
        Get
            Return ResourceManager.GetString("STR_5112", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5113() As String
        Get
            Return ResourceManager.GetString("STR_5113", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5114() As String
        Get
            Return ResourceManager.GetString("STR_5114", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5115() As String
        Get
            Return ResourceManager.GetString("STR_5115", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5116() As String
        Get
            Return ResourceManager.GetString("STR_5116", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5117() As String
        Get
            Return ResourceManager.GetString("STR_5117", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5118() As String
        Get
            Return ResourceManager.GetString("STR_5118", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5119() As String
        Get
            Return ResourceManager.GetString("STR_5119", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_512() As String
        Get
            Return ResourceManager.GetString("STR_512", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5120() As String
        Get
            Return ResourceManager.GetString("STR_5120", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5121() As String
        Get
            Return ResourceManager.GetString("STR_5121", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5122() As String
        Get
            Return ResourceManager.GetString("STR_5122", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5123() As String
        Get
            Return ResourceManager.GetString("STR_5123", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5124() As String
        Get
            Return ResourceManager.GetString("STR_5124", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5125() As String
        Get
            Return ResourceManager.GetString("STR_5125", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5126() As String
        Get
            Return ResourceManager.GetString("STR_5126", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5127() As String
        Get
            Return ResourceManager.GetString("STR_5127", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5128() As String
        Get
            Return ResourceManager.GetString("STR_5128", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5129() As String
        Get
            Return ResourceManager.GetString("STR_5129", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_513() As String
        Get
            Return ResourceManager.GetString("STR_513", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_5130() As String
        Get
            Return ResourceManager.GetString("STR_5130", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_514() As String
        Get
            Return ResourceManager.GetString("STR_514", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_515() As String
        Get
            Return ResourceManager.GetString("STR_515", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_516() As String
        Get
            Return ResourceManager.GetString("STR_516", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_517() As String
        Get
            Return ResourceManager.GetString("STR_517", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_518() As String
        Get
            Return ResourceManager.GetString("STR_518", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_519() As String
        Get
            Return ResourceManager.GetString("STR_519", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_520() As String
        Get
            Return ResourceManager.GetString("STR_520", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_521() As String
        Get
            Return ResourceManager.GetString("STR_521", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_522() As String
        Get
            Return ResourceManager.GetString("STR_522", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_523() As String
        Get
            Return ResourceManager.GetString("STR_523", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_524() As String
        Get
            Return ResourceManager.GetString("STR_524", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_525() As String
        Get
            Return ResourceManager.GetString("STR_525", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_526() As String
        Get
            Return ResourceManager.GetString("STR_526", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_527() As String
        Get
            Return ResourceManager.GetString("STR_527", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_528() As String
        Get
            Return ResourceManager.GetString("STR_528", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_529() As String
        Get
            Return ResourceManager.GetString("STR_529", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_530() As String
        Get
            Return ResourceManager.GetString("STR_530", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_531() As String
        Get
            Return ResourceManager.GetString("STR_531", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_532() As String
        Get
            Return ResourceManager.GetString("STR_532", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_533() As String
        Get
            Return ResourceManager.GetString("STR_533", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_534() As String
        Get
            Return ResourceManager.GetString("STR_534", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_535() As String
        Get
            Return ResourceManager.GetString("STR_535", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_536() As String
        Get
            Return ResourceManager.GetString("STR_536", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_537() As String
        Get
            Return ResourceManager.GetString("STR_537", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_538() As String
        Get
            Return ResourceManager.GetString("STR_538", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_539() As String
        Get
            Return ResourceManager.GetString("STR_539", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_540() As String
        Get
            Return ResourceManager.GetString("STR_540", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_541() As String
        Get
            Return ResourceManager.GetString("STR_541", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_542() As String
        Get
            Return ResourceManager.GetString("STR_542", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_543() As String
        Get
            Return ResourceManager.GetString("STR_543", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_544() As String
        Get
            Return ResourceManager.GetString("STR_544", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_545() As String
        Get
            Return ResourceManager.GetString("STR_545", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_546() As String
        Get
            Return ResourceManager.GetString("STR_546", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_547() As String
        Get
            Return ResourceManager.GetString("STR_547", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_548() As String
        Get
            Return ResourceManager.GetString("STR_548", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_549() As String
        Get
            Return ResourceManager.GetString("STR_549", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_550() As String
        Get
            Return ResourceManager.GetString("STR_550", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_551() As String
        Get
            Return ResourceManager.GetString("STR_551", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_552() As String
        Get
            Return ResourceManager.GetString("STR_552", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_553() As String
        Get
            Return ResourceManager.GetString("STR_553", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_554() As String
        Get
            Return ResourceManager.GetString("STR_554", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_555() As String
        Get
            Return ResourceManager.GetString("STR_555", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_556() As String
        Get
            Return ResourceManager.GetString("STR_556", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_557() As String
        Get
            Return ResourceManager.GetString("STR_557", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_558() As String
        Get
            Return ResourceManager.GetString("STR_558", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_559() As String
        Get
            Return ResourceManager.GetString("STR_559", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_560() As String
        Get
            Return ResourceManager.GetString("STR_560", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_561() As String
        Get
            Return ResourceManager.GetString("STR_561", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_562() As String
        Get
            Return ResourceManager.GetString("STR_562", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_563() As String
        Get
            Return ResourceManager.GetString("STR_563", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_564() As String
        Get
            Return ResourceManager.GetString("STR_564", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_565() As String
        Get
            Return ResourceManager.GetString("STR_565", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_566() As String
        Get
            Return ResourceManager.GetString("STR_566", resourceCulture)
        End Get
    End Property

End Class
