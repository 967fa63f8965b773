' Builds the single grand composite curve shown by the plotter. The base PlotterViewModel receives
' the points calculator, the streams, the unit manager and the individual-ΔT flag. This subclass
' supplies the plotter type, a localized name and the axis labels. CreateCurves hands a one-curve
' list to the calculator service to be filled, then wraps the filled curve in a CurveViewModel
' with its drawing style and adds it to Curves.
#Region "Usings"

Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.NetworkForm.ClientModel
Imports GalviNor.Integration.LanguageResources

#End Region '"Usings"

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' A class to represent the <see cref="PointsCalculatorService">Grand composite</see> for a
    ''' <see cref="HeatExchange.PinchII.Model.Network">Network</see>.
    ''' ViewModel MVVM
    ''' </summary>
    ''' <remarks></remarks>
    Public Class GrandCompositePlotterViewModel
        Inherits PlotterViewModel

#Region "States IDs"

        ' The IDs have to be suitable for ResourcesUtil.GetString();

        'Curves
        Private Const STR_GRAND_COMPOSITE As Integer = 7000002

        ''' <summary>
        ''' Resource IDs for the axis labels, read once in the constructor with the default
        ''' language.
        ''' </summary>
        Private Const STR_TEMPERATURE As Integer = 7000015
        Private Const STR_HEAT_LOAD As Integer = 7001

#End Region 'States IDs


#Region "Properties"

        Public Overrides ReadOnly Property GetPlotterType As CurvesEnum.PlotterType
            Get
                Return CurvesEnum.PlotterType.GrandComposite
            End Get
        End Property


        Public Overrides ReadOnly Property Name As String
            Get
                ' Read on each access, so the name follows the default-language resource text;
                ' LegendItemViewModel looks up the same ID and colors a legend with this name
                ' DarkViolet, matching the curve color set in CreateCurves.
                Return ResourcesUtil.GetString(STR_GRAND_COMPOSITE, LanguageSelection.Default)
            End Get
        End Property


#End Region 'Properties

#Region "Constructors"

        Public Sub New(pointsCalculatorService As ClientModel.IPointsCalculatorService, streams As List(Of PinchStreamInfo), unitManager As PinchIIUnitManager, isIndividualDT As Boolean)
            MyBase.New(pointsCalculatorService, streams, unitManager, isIndividualDT)
            _VerticalAxisText = ResourcesUtil.GetString(STR_TEMPERATURE, LanguageSelection.Default) & " "
            _HorizontalAxisText = ResourcesUtil.GetString(STR_HEAT_LOAD, LanguageSelection.Default) & " "

        End Sub

#End Region 'Constructors

#Region "Methods"

        ''' <summary>
        ''' Set the <see cref="ICurve">Curves</see> <see cref="DataTable">DataTable</see> points.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub CreateCurves()
            Dim curveList As IList(Of ICurve) = New List(Of ICurve)

            '-----------------------------------------------------------------------------
            Dim grandComposite As Curve = New Curve()
            grandComposite.Name = ResourcesUtil.GetString(STR_GRAND_COMPOSITE, LanguageSelection.Default)

            ' Add to the list
            curveList.Add(grandComposite)

            ' The calculator service fills the points of the curves in the list; the curve passed
            ' here is a plain Curve, neither an IHotCurve nor an IColdCurve.
            CalculatorService.PopulatePoints(curveList)

            Dim grandCompositeCurve As CurveViewModel = New CurveViewModel(grandComposite)
            grandCompositeCurve.CurveColor = System.Windows.Media.Colors.DarkViolet
            grandCompositeCurve.LineThickness = 2
            Curves.Add(grandCompositeCurve)

        End Sub

#End Region 'Methods

    End Class
End Namespace
