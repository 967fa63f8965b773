''' <summary>
''' Groups seven public Decimal fields, set and read directly with no checks, for initial and final
''' temperatures, three enthalpies, flash steam and remaining liquid.
''' </summary>
Public Structure structFlashResults
    Public TemperatureInitiale As Decimal
    Public TemperatureFinale As Decimal
    Public EnthalpieInitialeLiquide As Decimal
    Public EnthalpieVaporisation As Decimal
    Public EnthalpieFinaleLiquide As Decimal
    Public FlashSteam As Decimal
    Public RemainingLiquid As Decimal
End Structure
