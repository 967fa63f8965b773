' Declares the designer-side half of a Windows Forms user control and turns on explicit variable
' declaration for it. The control gathers text boxes, list boxes, radio buttons, a check box, a
' tab control, a graph panel and a toolbar. It also holds private state: a graph wrapper, a
' controller, stream and exchanger collections, and two lists of curve information. Integer
' constants, grouped into ranges, give fixed ids that the control's other half can use. Dispose
' releases the designer component container before handing off to the base UserControl.
Option Explicit On

Imports System.ComponentModel
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units

Namespace HeatExchange.PinchI

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class ExchangerCurves
        Inherits System.Windows.Forms.UserControl

        'UserControl overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The Try/Finally makes the base Dispose run even if disposing the component container
            ' throws, so the control's own cleanup is never skipped.
            Try
                ' Components are released only on explicit disposal; when disposing is False,
                ' other managed objects may already be gone, so they are left alone. The Nothing
                ' check covers a designer that never created the container.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                ' The base call disposes the child controls and releases the window handle,
                ' whichever branch ran above.
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Declaring these fields WithEvents lets handler methods bind to them through Handles
        ''' clauses; reassigning a field moves those handlers to the new instance.
        ''' </summary>
        Friend WithEvents lblXSteps As System.Windows.Forms.Label
        Friend WithEvents tbDTSteps As System.Windows.Forms.TextBox
        Friend WithEvents tbDTMaximum As System.Windows.Forms.TextBox
        Friend WithEvents tbDTMinimum As System.Windows.Forms.TextBox
        ''' <summary>
        ''' The source and demand list boxes are separate controls, so each keeps its own selection
        ''' independently of the other.
        ''' </summary>
        Friend WithEvents lstSource As System.Windows.Forms.ListBox
        Friend WithEvents lstDemand As System.Windows.Forms.ListBox
        Friend WithEvents lbSource As System.Windows.Forms.Label
        Friend WithEvents lbDemand As System.Windows.Forms.Label
        Friend WithEvents radioViewAll As System.Windows.Forms.RadioButton
        Friend WithEvents radioViewSelection As System.Windows.Forms.RadioButton
        Friend WithEvents ToolTipDemand As System.Windows.Forms.ToolTip
        Friend WithEvents PanelGraph As System.Windows.Forms.Panel
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents cboCurveType As System.Windows.Forms.ComboBox
        Friend WithEvents Label26 As System.Windows.Forms.Label
        Friend WithEvents panelHot As System.Windows.Forms.Panel
        Friend WithEvents Label25 As System.Windows.Forms.Label
        Friend WithEvents Panel1 As System.Windows.Forms.Panel
        Friend WithEvents panelCold As System.Windows.Forms.Panel
        Friend WithEvents Label24 As System.Windows.Forms.Label
        Friend WithEvents Panel2 As System.Windows.Forms.Panel
        Friend WithEvents PanelSourceDemand As System.Windows.Forms.Panel
        Friend WithEvents PanelDomainInterval As System.Windows.Forms.Panel
        Friend WithEvents panelLegend As System.Windows.Forms.Panel
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents cboCaseAnalysed As System.Windows.Forms.ComboBox
        Friend WithEvents lbCurveNotAvailable As System.Windows.Forms.Label
        Friend WithEvents PanelDTMin As System.Windows.Forms.Panel
        Friend WithEvents tbDTMin As System.Windows.Forms.TextBox
        Friend WithEvents lbDTMin As System.Windows.Forms.Label
        Friend WithEvents PanelCaseAnalysed As System.Windows.Forms.Panel
        Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
        Friend WithEvents PanelCurveType As System.Windows.Forms.Panel
        ''' <summary>
        ''' Despite its prefix, this is a CheckBox, so it toggles on its own and is not exclusive
        ''' with radioViewAll or radioViewSelection.
        ''' </summary>
        Friend WithEvents rbIncludeUnmatchedEffluent As System.Windows.Forms.CheckBox
        Friend WithEvents TabSelector As System.Windows.Forms.TabControl
        Friend WithEvents TabExchangers As System.Windows.Forms.TabPage
        Friend WithEvents TabStreams As System.Windows.Forms.TabPage
        Friend WithEvents lstExchangers As System.Windows.Forms.ListBox
        Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
        ''' <summary>
        ''' This combo comes from the framework's custom control library rather than Windows Forms,
        ''' so its events and properties follow that type.
        ''' </summary>
        Friend WithEvents UcCoolDTMin As GalviNor.Integration.Framework.BaseFramework.CustomControl.ucCoolCombobox
        ''' <summary>
        ''' The SandBar manager and the four dock containers (left, right, top, bottom) together
        ''' host ToolBar1. The three items declared below it are toolbar items rather than ordinary
        ''' Windows Forms controls.
        ''' </summary>
        Friend WithEvents ToolBar1 As TD.SandBar.ToolBar
        Friend WithEvents SandBarManager1 As TD.SandBar.SandBarManager
        Friend WithEvents leftSandBarDock As TD.SandBar.ToolBarContainer
        Friend WithEvents rightSandBarDock As TD.SandBar.ToolBarContainer
        Friend WithEvents bottomSandBarDock As TD.SandBar.ToolBarContainer
        Friend WithEvents topSandBarDock As TD.SandBar.ToolBarContainer
        Friend WithEvents cmdPrintPreview As TD.SandBar.ButtonItem
        Friend WithEvents cboCursorLine As TD.SandBar.ComboBoxItem
        Friend WithEvents cmdResetZoom As TD.SandBar.ButtonItem

#Region "Variables"
        ''' <summary>
        ''' Callers subscribe with AddHandler or Handles. Raising the event when no handler is
        ''' attached does nothing.
        ''' </summary>
        Public Event RenameContainerName As RenameContainerNameEventHandler

        Private mobjGraphs As XYGraphsWrapper
        ''' <summary>
        ''' The field starts False, since it has no initializer here.
        ''' </summary>
        Private mboolIsLoading As Boolean
        Private mobjController As AnalyseGlobaleController
        ''' <summary>
        ''' The two lists share one element type but are kept apart, one for the stream view and one
        ''' for the exchanger view. Both are Nothing until assigned.
        ''' </summary>
        Private marrCompositeCurveInfo_Stream As List(Of structCompositeCurveStreamInfo)
        Private marrCompositeCurveInfo_Exchanger As List(Of structCompositeCurveStreamInfo)
        Private marrStreams As ProcessStreams
        ''' <summary>
        ''' The element type is nested in AnalysisType, so exchanger entries use that structure
        ''' rather than the stream collection's type.
        ''' </summary>
        Private marrExchangers As List(Of AnalysisType.structExchangerDiagnosis)
        Private mobjCanPinch As CanPinch.DllCanPinch


        ''' <summary>
        ''' This TabPage field is separate from the designer field TabExchangers, so it can hold a
        ''' page reference independently of that one.
        ''' </summary>
        Private mtabExchanger As TabPage
        ''' <summary>
        ''' These constants are plain integer ids grouped by range: 940s, 950s and 960s, then 1304,
        ''' 1413 and 3508, then the 7000s. Code using them must pass the constant, never compute a
        ''' value.
        ''' </summary>
        Private Const STR_CROSS_PINCH As Integer = 940
        Private Const STR_MATCH_PENALTY As Integer = 941
        Private Const STR_COMPOSITE As Integer = 942
        Private Const STR_GRAND_COMPOSITE As Integer = 943
        Private Const STR_SUPER_TARGET_HOT As Integer = 944
        Private Const STR_SUPER_TARGET_COLD As Integer = 945
        Private Const STR_DUTY As Integer = 956
        Private Const STR_HOT_STREAM As Integer = 966
        Private Const STR_COLD_STREAM As Integer = 967

        Private Const STR_INIT_TEMP As Integer = 1304
        Private Const STR_FINAL_TEMP As Integer = 1413

        Private Const STR_MINIMUM_TEMP_APPROACH_TMIN As Integer = 3508
        Private Const STR_COMPOSITE_CURVES As Integer = 7000
        Private Const STR_HEAT_LOAD As Integer = 7001
        Private Const STR_COMPOSITE_CURVE As Integer = 7002
        Private Const STR_GRAND_COMPOSITE_CURVE As Integer = 7003
        Private Const STR_SUPER_TARGET_HOT_UTILITY_CURVE As Integer = 7004
        Private Const STR_MINIMUM_HOT_UTILITY As Integer = 7005
        Private Const STR_SUPER_TARGET_COLD_UTILITY_CURVE As Integer = 7006
        Private Const STR_MINIMUM_COLD_UTILITY As Integer = 7007
        Private Const STR_EXCHANGER As Integer = 7008

        Private Const STR_CASE_ANALYSED As Integer = 7009
        Private Const STR_CURVE_TYPE As Integer = 7010

        Private Const STR_HOT_COMPOSITE As Integer = 7011
        Private Const STR_COLD_COMPOSITE As Integer = 7012
        Private Const STR_PINCH_LOCATION As Integer = 7013

        Private Const STR_TMIN_RANGE As Integer = 7014
        Private Const STR_TO As Integer = 7015
        Private Const STR_STEP_INTERVAL As Integer = 7016
        Private Const STR_CURVE_NOT_AVAILABLE As Integer = 7017

        Private Const STR_VIEW_SELECTED_STREAMS As Integer = 7018
        Private Const STR_VIEW_ALL_STREAMS As Integer = 7019
        Private Const STR_COLD_STREAMS_DEMANDS As Integer = 7020
        Private Const STR_HOT_STREAMS_SOURCES As Integer = 7021
        Private Const STR_INCLUDE_UTILITY_WATSE_HEAT_EFFLUENT_STREAMS As Integer = 7022

        Private Const STR_VIEW_SELECTED_EXCHANGER As Integer = 7023
        Private Const STR_VIEW_ALL_EXCHANGERS As Integer = 7024
        Private Const STR_EXCHANGERS As Integer = 7025
        Private Const STR_STREAMS As Integer = 7026
        Private Const STR_RESET_ZOOM As Integer = 7027
        Private Const STR_CURSOR_LINE As Integer = 7028

        Private Const STR_HOT_STREAMS As Integer = 7029
        Private Const STR_COLD_STREAMS As Integer = 7030
        Private Const STR_NO_HOT_STREAM As Integer = 7031
        ''' <summary>
        ''' The ids are not contiguous: this one is 7035 while the previous is 7031. An id must
        ''' never be derived as a neighbour plus one.
        ''' </summary>
        Private Const STR_NO_COLD_STREAM As Integer = 7035
        ' Axis titles of the selected streams' composite curve and the temperature axis: the ids
        ' Pinch II's curves give the same axes (enthalpy 7170, temperature 7171).
        Private Const STR_HEAT_LOAD_STREAMS As Integer = 7170
        Private Const STR_TEMPERATURE2 As Integer = 7171
        ''' <summary>
        ''' The value "frmGraphs" is independent of the class name ExchangerCurves, so renaming the
        ''' class leaves it unchanged. Being Public, it can be read without an instance.
        ''' </summary>
        Public Const FORM_NAME As String = "frmGraphs"
#End Region

    End Class

End Namespace
