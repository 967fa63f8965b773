' Holds module-level Decimal constants for unit conversions and default energy and water prices,
' so any code in the GeneralInfo namespace can read them without qualifying the module.
Namespace GeneralInfo
    <CLSCompliant(True)> Public Module CostUnitModule

#Region "Units Coefficient"
        Public Const USGALON_PER_LITRE As Decimal = 3.78 'For now, only american gallon is used
        Public Const LITRE_PER_CUBIC_METER As Decimal = 1000
        ''' <summary>
        ''' 2.202 pounds per kilogram, so 10 kg converts to 22.02 lb.
        ''' </summary>
        Public Const POUNDS_PER_KILO As Decimal = 2.202
        ''' <summary>
        ''' A 2.5 ton quantity converts to 2500 kg with this factor.
        ''' </summary>
        Public Const KILO_PER_TONS As Decimal = 1000
#End Region

#Region "Default Cost"
        Public Const DEFAULT_NATURALGAS_COST As Decimal = 0.35 'CAD/m3
        Public Const DEFAULT_OIL2_COST As Decimal = 0.7   'CAD/L
        Public Const DEFAULT_OIL2_LOWSULPHUR_COST As Decimal = 0.72   'CAD/L
        Public Const DEFAULT_OIL6_COST As Decimal = 0.6  'CAD/L
        Public Const DEFAULT_OIL6_LOWSULPHUR_COST As Decimal = 0.62  'CAD/L
        Public Const DEFAULT_ELECTRICITY_COST As Decimal = 0.05 'CAD/kWh
        Public Const DEFAULT_WATER_COST As Decimal = 1

#End Region

    End Module


End Namespace
