' Declares the designer-managed half of a Windows Forms user control for heat-exchange curves,
' along with the text identifiers, graph keys and state fields its other half works with. The
' controls fall into groups: temperature-difference range and step boxes, source and demand stream
' lists, an exchanger list on a tab, view-mode radio buttons, curve-type and case pickers, legend
' panels and toolbar commands. Each control field is WithEvents, so Handles clauses anywhere in
' the class can bind to it. Implementing ICloneable obliges the class to supply a Clone method.
' The trailing private fields stay Nothing or False until other code assigns them.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.TextLocalizer
Imports GalviNor.Integration.Framework.GraphLibrary.DynamicDataDisplay
Imports GalviNor.Integration.Framework.GraphLibrary.DynamicDataDisplay.DataSources
Imports GalviNor.Integration.Framework.HeatExchange.CurveGraph
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units
Imports System.ComponentModel
Imports System.Collections.Generic
Imports TD.SandBar
Imports System.Math
Imports System.Windows.Controls.Control
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.InputDataFormatUtil


Namespace HeatExchange.PinchII.NetworkForm
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ExchangerCurves
    Inherits System.Windows.Forms.UserControl
    Implements System.ICloneable

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so Handles clauses bind to these controls; assigning a different control
    ''' to one of these fields moves its handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents lblXSteps As System.Windows.Forms.Label
    ''' <summary>
    ''' These text boxes hold strings, so any numeric range or step count taken from them has to be
    ''' parsed first.
    ''' </summary>
    Friend WithEvents tbDTSteps As System.Windows.Forms.TextBox
    Friend WithEvents tbDTMaximum As System.Windows.Forms.TextBox
    Friend WithEvents tbDTMinimum As System.Windows.Forms.TextBox
    Friend WithEvents lstSource As System.Windows.Forms.ListBox
    Friend WithEvents lstDemand As System.Windows.Forms.ListBox
    Friend WithEvents lbSource As System.Windows.Forms.Label
    Friend WithEvents lbDemand As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons sharing one parent container are mutually exclusive in Windows Forms, so
    ''' checking one of these unchecks the other without extra code.
    ''' </summary>
    Friend WithEvents radioViewAll As System.Windows.Forms.RadioButton
    Friend WithEvents radioViewSelection As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTipDemand As System.Windows.Forms.ToolTip
    Friend WithEvents PanelGraph As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The curve-type and case pickers are plain ComboBoxes; the chosen entry is read from their
    ''' selection, not from a bound value.
    ''' </summary>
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
    Friend WithEvents lbCurveNotAvailable As Label
    Friend WithEvents PanelDTMin As Panel
    Friend WithEvents tbDTMin As TextBox
    Friend WithEvents lbDTMin As Label
    Friend WithEvents PanelCaseAnalysed As Panel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents PanelCurveType As Panel
    ''' <summary>
    ''' Despite its prefix this is a CheckBox, so it toggles on its own and is not grouped with the
    ''' two view radio buttons.
    ''' </summary>
    Friend WithEvents rbIncludeUnmatchedEffluent As CheckBox
    ''' <summary>
    ''' The tab control holds two pages, one listing exchangers and one for streams.
    ''' </summary>
    Friend WithEvents TabSelector As TabControl
    Friend WithEvents TabExchangers As TabPage
    Friend WithEvents TabStreams As TabPage
    Friend WithEvents lstExchangers As ListBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents SplitContainer1 As SplitContainer
    ''' <summary>
    ''' A custom combo control from the base framework, declared next to the plain tbDTMin text box
    ''' for the same kind of value.
    ''' </summary>
    Friend WithEvents UcCoolDTMin As BaseFramework.CustomControl.ucCoolCombobox
    ''' <summary>
    ''' These toolbar commands are TD.SandBar items rather than Windows Forms controls, yet
    ''' WithEvents binds their events in the same way.
    ''' </summary>
    Friend WithEvents cmdPrintPreview As TD.SandBar.ButtonItem
    Friend WithEvents cboCursorLine As TD.SandBar.ComboBoxItem
    Friend WithEvents cmdResetZoom As TD.SandBar.ButtonItem
    ''' <summary>
    ''' Full-screen commands are PictureBoxes, not Buttons, so they respond only through PictureBox
    ''' events such as Click.
    ''' </summary>
    Friend WithEvents cmdFullScreen1 As PictureBox
    Friend WithEvents cmdFullScreen2 As PictureBox
    Friend WithEvents cmdExport As Button


#Region "Constants"
    
    ''' <summary>
    ''' Being Private, this event can only be handled from code inside this class, so no other form
    ''' or control can subscribe to it.
    ''' </summary>
    Private Event RenameContainerName As RenameContainerNameEventHandler


    ''' <summary>
    ''' Value used by the Unit Manager
    ''' </summary>
    ''' <remarks></remarks>
    Private Const _TypeCaseAnalysed As enumCaseAnalysed = enumCaseAnalysed.BaseCase

    ''' <summary>
    ''' Integer identifiers named after caption texts; the values are not contiguous (7008, 7015,
    ''' 7022 and 7026 are skipped), so a new identifier cannot be derived by counting from its
    ''' neighbours.
    ''' </summary>
    Private Const STR_COMPOSITE As Int32 = 942
    Private Const STR_GRAND_COMPOSITE As Int32 = 943
    Private Const STR_SUPER_TARGET_HOT As Int32 = 944
    Private Const STR_SUPER_TARGET_COLD As Int32 = 945
    Private Const STR_MINIMUM_TEMP_APPROACH_TMIN As Int32 = 3508
    Private Const STR_COMPOSITE_CURVES As Int32 = 7000
    Private Const STR_HEAT_LOAD As Int32 = 7001
    Private Const STR_COMPOSITE_CURVE As Int32 = 7002
    Private Const STR_GRAND_COMPOSITE_CURVE As Int32 = 7003
    Private Const STR_SUPER_TARGET_HOT_UTILITY_CURVE As Int32 = 7004
    Private Const STR_MINIMUM_HOT_UTILITY As Int32 = 7005
    Private Const STR_SUPER_TARGET_COLD_UTILITY_CURVE As Int32 = 7006
    Private Const STR_MINIMUM_COLD_UTILITY As Int32 = 7007
    Private Const STR_CASE_ANALYSED As Int32 = 7009
    Private Const STR_CURVE_TYPE As Int32 = 7010
    Private Const STR_HOT_COMPOSITE As Int32 = 7011
    Private Const STR_COLD_COMPOSITE As Int32 = 7012
    Private Const STR_PINCH_LOCATION As Int32 = 7013
    Private Const STR_TMIN_RANGE As Int32 = 7014
    Private Const STR_STEP_INTERVAL As Int32 = 7016
    Private Const STR_CURVE_NOT_AVAILABLE As Int32 = 7017
    Private Const STR_VIEW_SELECTED_STREAMS As Int32 = 7018
    Private Const STR_VIEW_ALL_STREAMS As Int32 = 7019
    Private Const STR_COLD_STREAMS_DEMANDS As Int32 = 7020
    Private Const STR_HOT_STREAMS_SOURCES As Int32 = 7021
    ''' <summary>
    ''' This identifier lies far outside the 7000 block around it.
    ''' </summary>
    Private Const STR_INCLUDE_UTILITY_WASTE_HEAT_EFFLUENT_STREAMS As Int32 = 13183
    Private Const STR_VIEW_SELECTED_EXCHANGER As Int32 = 7023
    Private Const STR_VIEW_ALL_EXCHANGERS As Int32 = 7024
    Private Const STR_EXCHANGERS As Int32 = 7025
    Private Const STR_RESET_ZOOM As Int32 = 7027
    Private Const STR_CURSOR_LINE As Int32 = 7028
    Private Const STR_HOT_STREAMS As Int32 = 7029
    Private Const STR_COLD_STREAMS As Int32 = 7030
    Private Const STR_NO_HOT_STREAM As Int32 = 7031
    Private Const STR_NO_COLD_STREAM As Int32 = 7035
    Private Const STR_CURVES As Int32 = 7138
    Private Const STR_ENTHALPY As Int32 = 7170
    Private Const STR_TEMPERATURE As Int32 = 7171

    ''' <summary>
    ''' Two characters, a carriage return followed by a line feed, which is the Windows line ending.
    ''' </summary>
    Private Const NEW_LINE As String = vbCrLf

    ''' <summary>
    ''' Class-level constants with no access modifier are Private, so these graph keys are visible
    ''' only inside this class.
    ''' </summary>
    Const GRAPH_1 As String = "Graph1"
    ''' <summary>
    ''' Four distinct string keys; a duplicate value would make two graphs resolve to the same
    ''' entry.
    ''' </summary>
    Const GRAPH_2 As String = "Graph2"
    Const GRAPH_3 As String = "Graph3"
    Const GRAPH_4 As String = "Graph4"

    ''' <summary>
    ''' Save-as and copy captions use identifiers from a lower range than the curve texts.
    ''' </summary>
    Private Const STR_SAVE_AS As Int32 = 508
    Private Const STR_COPY As Int32 = 558
#End Region

    Private _DisposedValue As Boolean 'To detect redundant calls

    ''' <summary>
    ''' Nothing until assigned, so any use before setup raises a NullReferenceException.
    ''' </summary>
    Private _GraphWrapper As XYGraphsWrapper

    Private _UnitManager As PinchIIUnitManager

    ''' <summary>
    ''' A Boolean field starts False and changes only when code in the class sets it.
    ''' </summary>
    Private _IsLoading As Boolean

    ''' <summary>
    ''' Network on which action is made
    ''' </summary>
    ''' <remarks></remarks>
    Private _Network As ANetwork

    ''' <summary>
    ''' Typed as IList interfaces, so any list implementation, including a read-only one, can be
    ''' assigned.
    ''' </summary>
    Private _CompositeCurveInfo As IList(Of CompositeCurveStreamInfo)

    Private _Streams As IList(Of PinchStreamInfo)
    Private _Exchangers As IList(Of CompositeCurveExchangerInfo)

    Private _CanPinch As DllCanPinch
    ''' <summary>
    ''' A TabPage held in a field stays alive even while it belongs to no TabControl's TabPages
    ''' collection; it is separate from the designer field TabExchangers.
    ''' </summary>
    Private _TabExchanger As TabPage

End Class
End Namespace
