' Holds the figures of a pinch diagnosis and the settings of one chart. DiagnosisResults gathers
' the pinch temperatures, the minimum temperature approach, the utility targets, the effluent
' figures and the stream loads as unit-typed values, and Reset sets all of them back to
' Decimal.MaxValue. GraphInfo pairs a host control with a newly built Chart that already owns one
' ChartArea. It also carries the curve type, the guide-line orientation and the display flags that
' decide what the chart shows.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.GraphHelper
Imports GalviNor.Util.Collections
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Each field has its own unit type, so temperatures, temperature differences and heat loads stay
''' distinct. Until Reset runs, the fields keep their default values.
''' </summary>
Public Structure DiagnosisResults
    Public PinchTemperature As Units.Temperature
    Public HotPinchTemperature As Units.Temperature
    Public ColdPinchTemperature As Units.Temperature
    Public MinimumTemperatureApproach As Units.DeltaTemperature
    Public MinTempForHotUtilityUsage As Units.Temperature
    Public MaxTempForColdUtilityUsage As Units.Temperature
    Public MinimumUtilityConsumption As Units.HeatLoad
    Public MinimumHotUtility As Units.HeatLoad
    Public Penalty As Units.HeatLoad
    Public MinimumColdUtility As Units.HeatLoad
    Public NonRequiredEffluentHeat As Units.HeatLoad
    Public HeatRecoveryPotentialFromEffluent As Units.HeatLoad
    Public ScopeExcludingEffluent As Units.HeatLoad
    Public ScopeIncludingEffluent As Units.HeatLoad
    Public CurrentHeatRecovered As Units.HeatLoad
    Public HotUtilityLoad As Units.HeatLoad
    Public ColdUtilityLoad As Units.HeatLoad
    Public TotalHotStreamLoad As Units.HeatLoad
    Public TotalColdStreamLoad As Units.HeatLoad

    ''' <summary>
    ''' Writes Decimal.MaxValue into all nineteen fields. Any figure that a later step does not
    ''' assign stays at that value, so it can be told apart from a computed value, including zero.
    ''' </summary>
    Public Sub Reset()
        PinchTemperature = New Units.Temperature(Decimal.MaxValue)
        HotPinchTemperature = New Units.Temperature(Decimal.MaxValue)
        ColdPinchTemperature = New Units.Temperature(Decimal.MaxValue)
        MinimumTemperatureApproach = New Units.DeltaTemperature(Decimal.MaxValue)
        MinTempForHotUtilityUsage = New Units.Temperature(Decimal.MaxValue)
        MaxTempForColdUtilityUsage = New Units.Temperature(Decimal.MaxValue)
        MinimumUtilityConsumption = New Units.HeatLoad(Decimal.MaxValue)
        MinimumHotUtility = New Units.HeatLoad(Decimal.MaxValue)
        Penalty = New Units.HeatLoad(Decimal.MaxValue)
        MinimumColdUtility = New Units.HeatLoad(Decimal.MaxValue)
        NonRequiredEffluentHeat = New Units.HeatLoad(Decimal.MaxValue)
        HeatRecoveryPotentialFromEffluent = New Units.HeatLoad(Decimal.MaxValue)
        ScopeExcludingEffluent = New Units.HeatLoad(Decimal.MaxValue)
        ScopeIncludingEffluent = New Units.HeatLoad(Decimal.MaxValue)
        CurrentHeatRecovered = New Units.HeatLoad(Decimal.MaxValue)
        HotUtilityLoad = New Units.HeatLoad(Decimal.MaxValue)
        ColdUtilityLoad = New Units.HeatLoad(Decimal.MaxValue)
        TotalHotStreamLoad = New Units.HeatLoad(Decimal.MaxValue)
        TotalColdStreamLoad = New Units.HeatLoad(Decimal.MaxValue)
    End Sub
End Structure
Public Class GraphInfo

    Public Chart As Windows.Forms.DataVisualization.Charting.Chart
    Public Name As String
    Public ClientContainer As System.Windows.Forms.Control
    Public ChartArea As ChartArea
    Public ClientIndex As Int32
    Public CurveType As Parser.CurveType
    Public GuideLineOrientation As HeatExchange.PinchI.GuideLine.GuideLineOrientation
    Public IsCursorLineVisible As Boolean
    Public IsXYAnnotationVisible As Boolean
    Public IsStreamsAnnotationVisible As Boolean

    Public Sub New(ByVal Container As System.Windows.Forms.Control,
                   ByVal Name As String,
                   ByVal CurveType As Parser.CurveType)
        Me.ClientContainer = Container
        Me.Name = Name
        ' Stays -1 until a position in the container is assigned.
        ClientIndex = -1
        Me.CurveType = CurveType
        Me.Chart = New Windows.Forms.DataVisualization.Charting.Chart
        Me.ChartArea = New ChartArea
        ' The area is added at once, so Chart and ChartArea refer to the same drawing surface from
        ' construction on.
        Me.Chart.ChartAreas.Add(Me.ChartArea)
        ' The guide line, the cursor line and both kinds of annotation start switched off.
        GuideLineOrientation = HeatExchange.PinchI.GuideLine.GuideLineOrientation.Disabled
        IsCursorLineVisible = False
        IsXYAnnotationVisible = False
        IsStreamsAnnotationVisible = False
    End Sub
End Class
