' Provides a fixed list of named default heat transfer coefficients, each given in two units.
' DefaultHtcList builds its list once, on the first GetList call, and each later call returns that
' same list. Names come from resource strings. Each DefaultHtc pairs a coefficient in kJ/(h·m²·°C)
' with one in kW/(m²·°C).
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' A named default coefficient whose two values are fixed by the constructor's units.
    ''' </summary>
    Public Class DefaultHtc
        Public Property Name As String
        Public Property Value1 As HeatTransferCoefficient
        Public Property Value2 As HeatTransferCoefficient

        ''' <summary>
        ''' Value1 is read as kilojoules per hour and Value2 as kilowatts, per square metre and
        ''' degree Celsius. In every entry below, Value1 is Value2 times 3600, because 1 kW is 3600
        ''' kJ/h: 720 = 0.2 × 3600, and 13176 = 3.66 × 3600.
        ''' </summary>
        Public Sub New(name As String, value1 As Decimal, value2 As Decimal)
            _Name = name
            _Value1 = New HeatTransferCoefficient(value1, HeatTransferCoefficient.Unit.KiloJouleHourSquareMetreCelsius)
            _Value2 = New HeatTransferCoefficient(value2, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
        End Sub
    End Class

    Public Class DefaultHtcList
        Private Const STR_DEFAULT = 13052
        Private Const STR_CONDENSING_REBOILING_STEAM = 13053
        Private Const STR_FUEL_OILS = 13054
        Private Const STR_HEAVY_OILS = 13056
        Private Const STR_HIGH_BOILING_HYDROCARBONS = 13057
        Private Const STR_JACKET_WATER = 13058
        Private Const STR_KEROSENE = 13059
        Private Const STR_LOW_BOILING_HYDROCARBON = 13060
        Private Const STR_LOW_MOLECULAR_WEIGHT_HYDROCARBON = 13061
        Private Const STR_LUBE_OIL_HIGH_VISCOSITY = 13062
        Private Const STR_LUBE_OIL_LOW_VISCOSITY = 13063
        Private Const STR_NAPHTHA = 13064
        Private Const STR_GASOLINE = 13055
        Private Const STR_WATER = 13065

        Private Shared _DefaultHtcList As DefaultHtcList

        ''' <summary>
        ''' Lazily creates the single instance. The sequence returned is the shared underlying List,
        ''' so every caller sees the same DefaultHtc objects.
        ''' </summary>
        Public Shared Function GetList() As IEnumerable(Of DefaultHtc)
            If _DefaultHtcList Is Nothing Then
                _DefaultHtcList = New DefaultHtcList()
            End If

            Return _DefaultHtcList.HtcList
        End Function

        Private Property HtcList As List(Of DefaultHtc)

        ''' <summary>
        ''' GetList yields the entries in this order, starting with the default pair of 720 and 0.2.
        ''' Each display name is looked up from resources when the instance is first built.
        ''' </summary>
        Private Sub New()
            HtcList = New List(Of DefaultHtc)()
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13052), CDec(720), 0.2)) 'STR_DEFAULT
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13053), CDec(21600), CDec(6))) ' Condensing and reboiling steam 
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13054), 427.8312, 0.118842)) ' Fuel oils
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13056), 541.08, 0.1503)) ' Heavy oils
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13057), 775.764, 0.21549)) ' High boiling hydrocarbons
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13058), 13176, 3.66)) ' jacket water
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13059), 1085.5224, 0.301534)) ' Kerosene
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13060), 4154.0976, 1.153916)) ' Low boiling hydrocarbon
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13061), 2713.1868, 0.753663)) ' Low molecular weight hydrocarbon
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13062), 1415.1312, 0.393092)) ' Lube oil high viscosity
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13063), 836.2152, 0.232282)) ' Lube oil low viscosity 
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13064), 1415.1312, 0.393092)) ' Naphta
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13055), 1988.8344, 0.552454)) ' Gasoline
            HtcList.Add(New DefaultHtc(ResourcesUtil.GetString(13065), 9198.36, 2.5551)) ' water
        End Sub

    End Class

End Namespace
