' Builds a fixed catalogue of thirteen utility streams and hands the same catalogue to every
' caller. The private constructor fills the list once. Each entry gets a name looked up in the
' language resources by an integer key, plus temperatures, a minimum approach, a cost per
' gigajoule and a heat transfer coefficient. The first seven entries end 0.1 below their initial
' temperature and the last six end 0.1 above it. GetList creates the single instance on its first
' call and returns that same list afterwards.
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model


    Public Class DefaultUtilityList
        ''' <summary>
        ''' Holds the one shared instance. It stays Nothing until GetList first runs, and within
        ''' this class only GetList assigns it.
        ''' </summary>
        Private Shared _DefaultUtilityList As DefaultUtilityList


#Region "constants"
        ''' <summary>
        ''' Integer keys passed to ResourcesUtil.GetString to fetch each utility's display name.
        ''' Changing a value changes which resource string becomes the name, not any numeric
        ''' property of the stream.
        ''' </summary>
        Private Const STR_LP_STEAM As Integer = 13082
        Private Const STR_MP_STEAM As Integer = 13083
        Private Const STR_HP_STEAM As Integer = 13084
        Private Const STR_FIRED_HEAT_LEVEL_1 As Integer = 13085
        Private Const STR_FIRED_HEAT_LEVEL_2 As Integer = 13086
        Private Const STR_FIRED_HEAT_LEVEL_3 As Integer = 13087
        Private Const STR_HOT_OIL As Integer = 13088
        Private Const STR_AIR As Integer = 13090
        Private Const STR_COOLING_WATER As Integer = 13091
        Private Const STR_GLYCOL As Integer = 13092
        Private Const STR_REFRIGERANT_LEVEL_1 As Integer = 13093
        Private Const STR_REFRIGERANT_LEVEL_2 As Integer = 13094
        Private Const STR_REFRIGERANT_LEVEL_3 As Integer = 13095

#End Region


        ''' <summary>
        ''' Auto-implemented, so the constructor writes straight to its generated backing field
        ''' _UtilityList. Being private, outside code reaches the list only through GetList.
        ''' </summary>
        Private Property UtilityList As List(Of UtilityStream)


        ''' <summary>
        ''' Private, so GetList is the only way to obtain an instance. Names are resolved here with
        ''' the default language selection and stored as plain strings, so each entry keeps the text
        ''' it got at construction.
        ''' </summary>
        Private Sub New()
            ' The list must exist before the Add calls below. Entry order is the order of these
            ' Add calls, and callers enumerating the list see it in that order.
            _UtilityList = New List(Of UtilityStream)

            ' Each hot entry spans only 0.1 in temperature. For example, this stream goes from 150
            ' to 149.9, a drop of 0.1, so it behaves as nearly constant-temperature. Its cost is 2
            ' dollars per gigajoule and its coefficient is 6 kW per square metre per degree.
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_LP_STEAM, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(150),
                .FinalTemperature = New Temperature(149.9),
                .DTMin = New DeltaTemperature(10),
                .CostIndex = New EnergyCost(2, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(6, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_MP_STEAM, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(200),
                .FinalTemperature = New Temperature(199.9),
                .DTMin = New DeltaTemperature(10),
                .CostIndex = New EnergyCost(2.3, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(6, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_HP_STEAM, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(300),
                .FinalTemperature = New Temperature(299.9),
                .DTMin = New DeltaTemperature(15),
                .CostIndex = New EnergyCost(2.7, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(6, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            ' The three entries starting here share a DTMin of 50 and a coefficient of 0.1, and
            ' differ only in temperature (1000, 1500, 2000) and cost (5, 6, 7). They are the
            ' widest approach and lowest coefficient among the hot entries.
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_FIRED_HEAT_LEVEL_1, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(1000),
                .FinalTemperature = New Temperature(999.9),
                .DTMin = New DeltaTemperature(50),
                .CostIndex = New EnergyCost(5, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(0.1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_FIRED_HEAT_LEVEL_2, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(1500),
                .FinalTemperature = New Temperature(1499.9),
                .DTMin = New DeltaTemperature(50),
                .CostIndex = New EnergyCost(6, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(0.1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_FIRED_HEAT_LEVEL_3, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(2000),
                .FinalTemperature = New Temperature(1999.9),
                .DTMin = New DeltaTemperature(50),
                .CostIndex = New EnergyCost(7, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(0.1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            ' Last hot entry. It comes after the 2000-degree entry although it starts at 400, so
            ' the list is not sorted by temperature.
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_HOT_OIL, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(400),
                .FinalTemperature = New Temperature(399.9),
                .DTMin = New DeltaTemperature(25),
                .CostIndex = New EnergyCost(4, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(0.2, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })

            ' First of the six entries whose final temperature is above the initial, here 20
            ' rising to 20.1. Its cost index is 0, the only zero-cost entry in the list.
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_AIR, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(20),
                .FinalTemperature = New Temperature(20.1),
                .DTMin = New DeltaTemperature(15),
                .CostIndex = New EnergyCost(0, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(0.1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            ' Has a DTMin of 5, like every entry after it. Only the earlier entries use larger
            ' approaches (10, 15, 25 or 50).
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_COOLING_WATER, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(15),
                .FinalTemperature = New Temperature(15.1),
                .DTMin = New DeltaTemperature(5),
                .CostIndex = New EnergyCost(2, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(3, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_GLYCOL, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(-5),
                .FinalTemperature = New Temperature(-4.9),
                .DTMin = New DeltaTemperature(5),
                .CostIndex = New EnergyCost(3, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(1, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            ' From here the three entries step down 20 degrees each (-20, -40, -60) while cost
            ' rises by 1 each (4, 5, 6). All three share a coefficient of 1.2.
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_REFRIGERANT_LEVEL_1, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(-20),
                .FinalTemperature = New Temperature(-19.9),
                .DTMin = New DeltaTemperature(5),
                .CostIndex = New EnergyCost(4, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(1.2, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_REFRIGERANT_LEVEL_2, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(-40),
                .FinalTemperature = New Temperature(-39.9),
                .DTMin = New DeltaTemperature(5),
                .CostIndex = New EnergyCost(5, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(1.2, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })
            _UtilityList.Add(New Model.UtilityStream With {
                .Name = GalviNor.Integration.LanguageResources.ResourcesUtil.GetString(STR_REFRIGERANT_LEVEL_3, GalviNor.Integration.LanguageResources.LanguageSelection.Default),
                .InitialTemperature = New Temperature(-60),
                .FinalTemperature = New Temperature(-59.9),
                .DTMin = New DeltaTemperature(5),
                .CostIndex = New EnergyCost(6, EnergyCost.EnergyUnit.DollarPerGigaJoule),
                .Htc = New HeatTransferCoefficient(1.2, HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius)
            })


        End Sub


        ''' <summary>
        ''' Lazily creates the single instance, then returns its list typed as IEnumerable. Every
        ''' call returns the same List object, so all callers share one set of UtilityStream
        ''' instances rather than getting copies.
        ''' </summary>
        Public Shared Function GetList() As IEnumerable(Of UtilityStream)

            ' Only the first call reaches the constructor. That call pays for the thirteen
            ' resource lookups, and later calls skip straight to the return.
            If _DefaultUtilityList Is Nothing Then
                _DefaultUtilityList = New DefaultUtilityList()
            End If

            ' Returns the list held by the shared instance, not a new collection built per call.
            Return _DefaultUtilityList.UtilityList
        End Function

    End Class


End Namespace
