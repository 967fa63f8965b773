' Two temperature decimal-precision constants, both set to 5 digits.
Namespace HeatExchange.PinchII.Model.ValidationRules
    Public Module ValidationPrecision
        Public Const TemperatureDecimalPrecision As Integer = 5
        Public Const Temperature5DecimalPrecision As Integer = 5

    End Module
End Namespace
