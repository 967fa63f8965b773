' Trunk is 0, the default, then Branch is 1 and Bypass is 2.
Namespace HeatExchange.PinchII.Model
    Public Enum TrunkBranchOrBypass
        Trunk
        Branch
        Bypass
    End Enum
End Namespace
