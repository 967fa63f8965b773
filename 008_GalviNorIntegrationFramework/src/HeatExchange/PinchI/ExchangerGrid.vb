' Defines the designer-side part of a user control that shows heat exchangers in a table and
' implements IRenderControl. It declares the events a host can handle, such as row changes,
' imports, extraction, filter or DTmin changes and check or uncheck requests. It fixes column
' positions for three table layouts: data without DTmin, data with DTmin, and analysis. It also
' holds numeric keys for localized text, per-unit-system decimal counts and the shared name and
' stream collections. Members that read cells must use the index set that matches the layout
' currently shown.
#Region " Imports directives "
Imports System.Collections.Generic
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports XPTable.Editors
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util.Form
Imports GalviNor.Integration.Framework.DataAccess
#End Region

Namespace HeatExchange.PinchI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ExchangerGrid
    Inherits System.Windows.Forms.UserControl
    Implements IRenderControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base class release the control's window and handles even if
        ' disposing the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' such as the container are left alone and only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This always runs last, after the owned components have been released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Delegates and Events"


    ''' <summary>
    ''' Each event has its own handler delegate type, so a subscriber must match that signature when
    ''' attaching with AddHandler or a Handles clause on a WithEvents field.
    ''' </summary>
    Public Event RowDoubleClicked As RowDoubleClickedEventHandler
    Public Event RowDeleted As RowDeletedEventHandler
    Public Event RowRenamed As RowRenamedEventHandler
    ' this event data is used to update effluent streams ignore lists.
    Public Event IgnoreListUpdated As IgnoreListUpdatedEventHandler
    ''' <summary>
    ''' Import and extraction are raised as events, so the host decides where the exchanger data
    ''' comes from.
    ''' </summary>
    Public Event ImportHeatExchanger As ImportHeatExchangerEventHandler
    Public Event ExtractFromUtilitySystem As ExtractFromUtilitySystemEventHandler
    Public Event FilterChanged As FilterChangedEventHandler
    ''' <summary>
    ''' Lets the host react when the minimum temperature approach changes, which affects whether the
    ''' layout with DTmin columns applies.
    ''' </summary>
    Public Event DTminChanged As DTminChangedEventHandler
    Public Event ShowExchangerDetails As ShowExchangerDetailsEventHandler
    Public Event ShowExchangerHxDetails As ShowExchangerHxDetailsEventHandler
    Public Event ExchangerCommentChanged As ExchangerCommentChangedEventHandler
    ''' <summary>
    ''' The check and uncheck requests are separate events, so a host that handles only one of them
    ''' ignores the other request.
    ''' </summary>
    Public Event CheckRowsEvent As CheckRowsEventEventHandler
    Public Event UncheckRowsEvent As UncheckRowsEventEventHandler

#End Region
#Region "Constants "
    ''' <summary>
    ''' Layout without DTmin has 12 columns, 0 to 11, with the checkbox first and the comment last.
    ''' </summary>
    Public Const INDEX_DATA_WITHOUT_SELECTED As Integer = 0
    Public Const INDEX_DATA_WITHOUT_EXCHANGERNAME As Integer = 1
    Public Const INDEX_DATA_WITHOUT_DUTY As Integer = 2
    Public Const INDEX_DATA_WITHOUT_HOTSTREAMNAME As Integer = 3
    Public Const INDEX_DATA_WITHOUT_HOT_TIN As Integer = 4
    Public Const INDEX_DATA_WITHOUT_HOT_TOUT As Integer = 5
    Public Const INDEX_DATA_WITHOUT_HOTSTREAMTYPE As Integer = 6
    Public Const INDEX_DATA_WITHOUT_COLDSTREAMNAME As Integer = 7
    Public Const INDEX_DATA_WITHOUT_COLD_TIN As Integer = 8
    Public Const INDEX_DATA_WITHOUT_COLD_TOUT As Integer = 9
    Public Const INDEX_DATA_WITHOUT_COLDSTREAMTYPE As Integer = 10
    Public Const INDEX_DATA_WITHOUT_COMMENT As Integer = 11

    ''' <summary>
    ''' Layout with DTmin keeps columns 0 to 5 identical and inserts hot DTmin at 6 and cold DTmin
    ''' at 11. Every later column shifts: the hot stream type moves from 6 to 7, the cold stream
    ''' name from 7 to 8 and the cold type from 10 to 12. The comment moves from 11 to 13, giving 14
    ''' columns.
    ''' </summary>
    Public Const INDEX_DATA_WITH_SELECTED As Integer = 0
    Public Const INDEX_DATA_WITH_EXCHANGERNAME As Integer = 1
    Public Const INDEX_DATA_WITH_DUTY As Integer = 2
    Public Const INDEX_DATA_WITH_HOTSTREAMNAME As Integer = 3
    Public Const INDEX_DATA_WITH_HOT_TIN As Integer = 4
    Public Const INDEX_DATA_WITH_HOT_TOUT As Integer = 5
    Public Const INDEX_DATA_WITH_HOTDTMIN As Integer = 6
    Public Const INDEX_DATA_WITH_HOTSTREAMTYPE As Integer = 7
    Public Const INDEX_DATA_WITH_COLDSTREAMNAME As Integer = 8
    Public Const INDEX_DATA_WITH_COLD_TIN As Integer = 9
    Public Const INDEX_DATA_WITH_COLD_TOUT As Integer = 10
    Public Const INDEX_DATA_WITH_COLDDTMIN As Integer = 11
    Public Const INDEX_DATA_WITH_COLDSTREAMTYPE As Integer = 12
    Public Const INDEX_DATA_WITH_COMMENT As Integer = 13

    ''' <summary>
    ''' The analysis layout has 7 columns with no temperatures or duty. Only the selection,
    ''' exchanger name and comment columns share positions with the data layouts, at 0, 1 and the
    ''' last index.
    ''' </summary>
    Public Const INDEX_ANALYSIS_SELECTED As Integer = 0
    Public Const INDEX_ANALYSIS_EXCHANGERNAME As Integer = 1
    Public Const INDEX_ANALYSIS_CROSSPINCH As Integer = 2
    Public Const INDEX_ANALYSIS_HOTSTREAMNAME As Integer = 3
    Public Const INDEX_ANALYSIS_COLDSTREAMNAME As Integer = 4
    Public Const INDEX_ANALYSIS_MATCHPENALTY As Integer = 5
    Public Const INDEX_ANALYSIS_COMMENT As Integer = 6

    ''' <summary>
    ''' Each stream-type combo box is 10 units narrower than its column width below, so the editor
    ''' fits inside the cell.
    ''' </summary>
    Public Const CBO_HOTSTREAMTYPE_WIDTH As Integer = 85
    Public Const CBO_COLDSTREAMTYPE_WIDTH As Integer = 85

    ''' <summary>
    ''' Keep these column widths larger than the combo widths above, or the editor will overflow its
    ''' cell.
    ''' </summary>
    Public Const COL_HOTSTREAMTYPE_WIDTH As Integer = 95
    Public Const COL_COLDSTREAMTYPE_WIDTH As Integer = 95

    ''' <summary>
    ''' These values are keys for looking up localized captions and messages, not text, so changing
    ''' a value changes which resource string is shown.
    ''' </summary>
    Private Const STR_IMPORT As Integer = 509
    Private Const STR_EXTRACT_DATA_FROM_UTILITY_SYSTEMS As Integer = 529
    Private Const STR_COPY As Integer = 558
    Private Const STR_CROSS_PINCH As Integer = 940
    Private Const STR_MATCH_PENALITY As Integer = 941
    Private Const STR_DUTY As Integer = 956
    Private Const STR_HOT_STREAM As Integer = 966
    Private Const STR_COLD_STREAM As Integer = 967
    Private Const STR_MINIMUM_TEMP_APPROACH_TMIN As Integer = 3508
    Private Const STR_TOUT As Integer = 4100
    Private Const STR_HEAT_EXCHANGERS As Integer = 7100
    Private Const STR_EXCHANGER_NAME_MISSING_FILL_SOME_BASIC_INFORMATIONS As Integer = 7200
    Private Const STR_MESSBOX_ARE_YOU_SURE_YOU_WANT_DELETING_THIS_ROW As Integer = 7201
    Private Const STR_MESSBOX_DELETING_ROW_TITLE As Integer = 7202
    Private Const STR_COMMENT As Integer = 7203
    Private Const STR_INSERT_NAME As Integer = 7204
    Private Const STR_HOT As Integer = 7205
    Private Const STR_COLD As Integer = 7206
    Private Const STR_EXCHANGER_LIST As Integer = 7207
    Private Const STR_EXCHANGER_NAME_IS_INVALID As Integer = 7208
    Private Const STR_EXCHANGER_NAME_ALREADY_EXIST As Integer = 7209
    Private Const STR_HOT_STREAM_NAME_ALREADY_EXIST As Integer = 7210
    Private Const STR_COLD_STREAM_ALREADY_EXIST As Integer = 7211
    Private Const STR_EXCHANGER_DUTY_CANNOT_BE_NEGATIVE As Integer = 7212
    Private Const STR_EXCHANGER_DUTY_HAS_TO_BE_NUMERIC As Integer = 7213
    Private Const STR_EXCHANGER_HOT_STREAM_INIT_TEMP_HAS_TO_BE_HIGHER_THAN_FINAL_TEMP As Integer = 7214
    Private Const STR_EXCHANGER_COLD_STREAM_INIT_TEMP_HAS_TO_BE_LOWER_THAN_FINAL_TEMP As Integer = 7215
    Private Const STR_THIS_EXCHANGER_NAME_ALREADY_EXIST_SELECT_ANOTHER_NAME As Integer = 7216
    Private Const STR_EXCHANGER_NAME_SMALL As Integer = 7217
    Private Const STR_TIN As Integer = 7218
    Private Const STR_HEAT_EXCHANGER_DETAILS_DOTS As Integer = 7219
    Private Const STR_ADD As Integer = 7220
    Private Const STR_REMOVE As Integer = 7221
    Private Const STR_IMPORT_HEAT_EXCHANGERS_DOTS As Integer = 7222
    Private Const STR_MESSBOX_ARE_YOU_SURE_YOU_WANT_REMOVE_THESE_HEAT_EXCHANGERS As Integer = 7223
    Private Const STR_FLUID_TYPE As Integer = 7224
    Private Const STR_MESSBOX_ERROR_RENAMING_HEAT_EXCHANGER_TITLE As Integer = 7225
    Private Const STR_MESSBOX_HOT_STREAM_NAME_MUST_BE_DIFFERENT_OF_COLD_STREAM_FOR_SAME_EXCHANGER_SPECIFY_DIFFERENT_HOT_STREAM_NAME As Integer = 7226
    Private Const STR_MESSBOX_ERROR_RENAMING_HOT_STREAM_TITLE As Integer = 7227
    Private Const STR_MESSBOX_COLD_STREAM_NAME_MUST_BE_DIFFERENT_OF_HOT_STREAM_FOR_SAME_EXCHANGER_SPECIFY_DIFFERENT_COLD_STREAM_NAME As Integer = 7228
    Private Const STR_MESSBOX_ERROR_RENAMING_COLD_STREAM_TITLE As Integer = 7229
    Private Const STR_MESSBOX_INVALID_HEAT_EXCHANGER_NAME As Integer = 7230
    Private Const STR_MESSBOX_ERROR_NAMING_HEAT_EXCHANGER_TITLE As Integer = 7231
    Private Const STR_UNMATCHED_STREAM_EXCHANGER As Integer = 7232
    Private Const STR_EFFLUENT_STREAM As Integer = 7233
    Private Const STR_VIEW As Integer = 7234
    Private Const STR_THERE_ARE_NO_HEAT_EXCHANGER As Integer = 7235
    Private Const STR_ADD_HEAT_EXCHANGER As Integer = 7236
    Private Const STR_REMOVE_HEAT_EXCHANGER As Integer = 7237
    Private Const STR_EXTRACT_DATA_FROM_UTILITY_SYSTEMS_SMALL As Integer = 7238
    Private Const STR_IMPORT_HEAT_EXCHANGERS_FROM_EXCEL_SMALL As Integer = 7239
    Private Const STR_HEAT_EXCHANGER_DETAILS_SMALL As Integer = 7240
    Private Const STR_CHECK_ROWS As Integer = 7241
    Private Const STR_UNCHECK_ROWS As Integer = 7242

    Private Const STR_EXTRACT_DOTS As Integer = 8118
#End Region
#Region "Private variables"
    ''' <summary>
    ''' Duty is shown with 0 decimals in SI and 2 in imperial units, so the decimal count must be
    ''' chosen from the active unit system.
    ''' </summary>
    Private Const DUTY_DECIMALES_SI As Integer = 0
    ''' <summary>
    ''' In SI, the cross-pinch and penalty values get 1 decimal, one more than a plain SI duty.
    ''' </summary>
    Private Const DUTY_DECIMALES_CROSSPINCHPENALTY_SI As Integer = 1
    Private Const DUTY_DECIMALES_IMPERIAL As Integer = 2

#Region "ExchangerGrid behaviour "


    ' Show who is in the exchanger grid . Effluent , Analysis or Input grid
    ' Flag for cheking if the user is loading data in the control 


    Private mValidationErrors As Stack(Of ValidationItem)
    ''' <summary>
    ''' In this name map a key can appear only once, so Dictionary.Add throws on a duplicate key
    ''' while indexer assignment overwrites the existing entry.
    ''' </summary>
    Private marrNames As Dictionary(Of String, String)
    ''' <summary>
    ''' A List accepts duplicates, so any uniqueness of stream names has to be checked by the code
    ''' that adds to it.
    ''' </summary>
    Private marrAllStreams As List(Of String)
    ''' <summary>
    ''' The same applies to exchanger names here, because a List does not reject repeated entries.
    ''' </summary>
    Private marrHeatExchangers As List(Of String)

    ' Keep the exchanger name before its edition(in case that we need to roll back to previward value)

    Private marrDefaultUnits As SerializableSortedList(Of enumUnitType, AUnit)
#End Region


#End Region

End Class
End Namespace
