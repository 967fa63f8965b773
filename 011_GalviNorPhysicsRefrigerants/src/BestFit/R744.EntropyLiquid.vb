' R744 gives no liquid entropy: it returns Decimal.MaxValue, the not-found sentinel, for every
' input.
Namespace BestFit
    Partial Public Class R744
        Inherits ARefrigerantBestFit

        Public Overrides Function EntropyLiquid(P As Decimal, T As Decimal) As Decimal
            Return Decimal.MaxValue
        End Function

    End Class
End Namespace
