''' <summary>
''' The constraints a retrofit run is asked to meet, one bit each (NetworkCreator.RetrofitSpecifications).
''' </summary>
<Flags()>
Public Enum RetrofitSpecifications
    None = 0
    MaximumInvestment = 1
    MaximumPaybackPeriod = 2
    MinimumHotUtilitySaving = 4
    MinimumColdUtilitySaving = 8
End Enum
