' Plotter view model for the range-target chart, which plots minimum utility against DTmin. Its
' constructor passes an empty stream list to the base and sets localized axis captions.
' CreateCurves builds an empty hot model curve and an empty cold model curve with localized names.
' It has the calculator service fill both in one call, then wraps each in a view model styled red
' or blue and appends them to the base Curves collection.
Imports System.Windows.Media
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model

Namespace HeatExchange.PinchII.NetworkForm

    Public Class RangeTargetPlotterViewModel
        Inherits PlotterViewModel


        ''' <summary>
        ''' Integer keys into the resource tables, resolved through ResourcesUtil.GetString for the
        ''' current language.
        ''' </summary>
        Private Const STR_RANGE_HOT As Integer = 7000016
        Private Const STR_RANGE_COLD As Integer = 7000017
        Private Const STR_MINIMUM_UTILITY As Integer = 7000004
        Private Const STR_DTMIN As Integer = 7014
        Private Const STR_RANGE_TARGET As Integer = 7000003

        Public Overrides ReadOnly Property GetPlotterType() As CurvesEnum.PlotterType
            Get
                Return CurvesEnum.PlotterType.RangeTarget
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return ResourcesUtil.GetString(STR_RANGE_TARGET, LanguageSelection.Current)
            End Get
        End Property

        Public Sub New(ByVal pointsCalculatorService As IPointsCalculatorService, ByVal unitManager As PinchIIUnitManager, ByVal isIndividualDT As Boolean)
            MyBase.New(pointsCalculatorService, New List(Of PinchStreamInfo)(), unitManager, isIndividualDT)
            _VerticalAxisText = ResourcesUtil.GetString(STR_MINIMUM_UTILITY, LanguageSelection.Current) + " "
            _HorizontalAxisText = ResourcesUtil.GetString(STR_DTMIN, LanguageSelection.Current) + " "
        End Sub

        ''' <summary>
        ''' Each call appends two view models, hot then cold, and this method does not clear Curves
        ''' itself.
        ''' </summary>
        Public Overrides Sub CreateCurves()
            Dim UICurves As IList(Of ICurve) = New List(Of ICurve)
            Dim rangeModelHot As HotCurve = New HotCurve()
            Dim rangeModelCold As ColdCurve = New ColdCurve()

            rangeModelHot.Name = ResourcesUtil.GetString(STR_RANGE_HOT, LanguageSelection.Current)
            rangeModelCold.Name = ResourcesUtil.GetString(STR_RANGE_COLD, LanguageSelection.Current)
            ' The hot curve goes into the list first and the cold curve second; both are populated
            ' in place by the single PopulatePoints call below.
            UICurves.Add(rangeModelHot)
            UICurves.Add(rangeModelCold)

            'points
            MyBase.CalculatorService.PopulatePoints(UICurves)


            'range hot and cold
            Dim rangeHotVM As HotCurveViewModel = New HotCurveViewModel(rangeModelHot)
            ' Red marks the hot range and blue the cold range, each drawn two units thick.
            rangeHotVM.CurveColor = Colors.Red
            rangeHotVM.LineThickness = 2
            MyBase.Curves.Add(rangeHotVM)

            Dim rangeColdVM As ColdCurveViewModel = New ColdCurveViewModel(rangeModelCold)
            rangeColdVM.CurveColor = Colors.Blue
            rangeColdVM.LineThickness = 2
            MyBase.Curves.Add(rangeColdVM)

        End Sub

    End Class
End Namespace
