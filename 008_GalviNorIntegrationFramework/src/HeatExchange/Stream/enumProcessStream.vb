' Process-stream fields with explicit numbers that do not follow declaration order. Every value
' from 0 to 39 is used exactly once, so a new member needs 40 or above. For example, SteamPressure
' is 37 here, not 7 as in enumAStream. Division5Duty is 38, while Division1Duty to Division4Duty
' are 23 to 26.
Namespace HeatExchange.Stream
    Public Enum enumProcessStream
        None

        InitialTemperature = 1
        FinalTemperature = 2
        FlowRate = 3
        FluidType = 4
        Fluid = 5
        SpecificHeat = 6
        NumberOfStage = 7
        SteamPressure = 37
        Duty = 34 'Duty instead of DutyStage1
        TemperatureContribution = 35
        HeatRate = 36

        'Variables used in temperature contribution unit
        Division1Name = 8
        Division1Tout = 9
        Division1TMax = 10
        Division1Duty = 23
        Division2Name = 11
        Division2Tout = 12
        Division2TMax = 13
        Division2Duty = 24

        Division3Name = 14
        Division3Tout = 15
        Division3TMax = 16
        Division3Duty = 25
        Division4Name = 17
        Division4Tout = 18
        Division4TMax = 19
        Division4Duty = 26
        Division5Name = 20
        Division5Tout = 21
        Division5TMax = 22
        Division5Duty = 38
        DivisionTout = 27
        DivisionTMax = 28
        DivisionDuty = 29

        'Heat Recovery variable
        TotalHeatRecovery = 30
        HeatRecoveryFromCondensateReturn = 31
        HotUtility = 32
        HotUtilityAnnualCost = 33

        UtilityEfficiency = 39
    End Enum
End Namespace
