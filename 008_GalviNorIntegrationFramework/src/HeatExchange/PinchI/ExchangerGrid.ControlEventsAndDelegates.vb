Namespace HeatExchange.PinchI
Partial Public Class ExchangerGrid
    Inherits System.Windows.Forms.UserControl
    Implements Util.Form.IRenderControl

#Region " Windows Form Designer generated code "

#End Region

#Region " Variables "

#End Region

    ''' <summary>
    ''' Saves the text before editing so CellValidating can compare the edited name with it, and
    ''' stops the mouse wheel from scrolling while a cell is open.
    ''' </summary>
    Private Sub CellBeginEditing(ByVal sender As Object, ByVal e As XPTable.Events.CellEditEventArgs) Handles HxGrid.BeginEditing
        Console.WriteLine("Commence a éditer")
        HxGrid.BlockMouseWheel = True
        mstrNameBeforeEdition = e.Cell.Text
    End Sub
    ''' <summary>
    ''' Runs on both stop and cancel, so CellValidating always receives the text from before
    ''' editing. The wheel is unblocked only after validation.
    ''' </summary>
    Private Sub CellEditingStopped(ByVal sender As Object, ByVal e As XPTable.Events.CellEditEventArgs) Handles HxGrid.EditingStopped, HxGrid.EditingCancelled
        Console.WriteLine("Fini d'éditer")
        CellValidating(e.Row, e.Column, e.Cell.Text, mstrNameBeforeEdition)
        HxGrid.BlockMouseWheel = False
    End Sub

    ''' <summary>
    ''' Filter of exchangers to be displayed has changed and grid is reloaded.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Filter_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Re-entry guard: Key_Pressed also sets mboolIsLoading while it moves focus, so change
        ' events fired during that move are ignored here.
        If mboolIsLoading Then Exit Sub
        ' Only Analysis mode reacts to the filter; in other modes a change to the combo raises
        ' nothing.
        If menumExchangerGridMode <> enumExchangerGridMode.Analysis Then Exit Sub
        mboolIsLoading = True

        menumFilterMode = BaseFramework.Parser.ParseStreamDiagnosisFilter(cboFilter.SelectedItem)
        RaiseEvent FilterChanged(menumFilterMode)

        mboolIsLoading = False
    End Sub

    ''' <summary>
    ''' If filter DT min has changed then raise an event to other components. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tbDTMinChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If mboolIsLoading Then Exit Sub

        ' With no unit selected, the value is read as Celsius. DeltaTHXUnitChanged falls back to
        ' BaseUnit instead.
        Dim enumUnit As Units.AUnit = Me.UcCoolDTMin.ComboBox1.SelectedItem
        If enumUnit Is Nothing Then enumUnit = Units.DeltaTemperature.Unit.Celsius
        Dim decTest As Decimal
        ' Empty or unparseable text still raises DTminChanged, carrying Decimal.MaxValue in the
        ' constructor's default unit, not the selected unit.
        If Decimal.TryParse(tbDTMin.Text, decTest) Then
            RaiseEvent DTminChanged(New Units.DeltaTemperature(decTest, enumUnit))
        Else
            RaiseEvent DTminChanged(New Units.DeltaTemperature(Decimal.MaxValue))
        End If
    End Sub

    Private Sub GridHeaderClick(ByVal sender As Object, ByVal e As XPTable.Events.HeaderMouseEventArgs)
        ' Ends any open edit first, so CellEditingStopped validates the pending value before the
        ' header click is handled.
        If HxGrid.IsEditing Then HxGrid.StopEditing()
    End Sub

    ''' <summary>
    ''' User pushes the Import Heat Exchangers Button. Pinch application displays a dialog box to allow user to select Heat Exchanger in HTFS database.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ImportHeatExchanger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent ImportHeatExchanger()
    End Sub
    ''' <summary>
    ''' User selects Extract Heat Exchangers from Utility System. Pinch application calculates utility heat exchangers based on Utility System design.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Extract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent ExtractFromUtilitySystem()
    End Sub

    Private Sub Key_Pressed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter commits the DTmin text, then moves focus to the next control. mboolIsLoading is
        ' held during the move so guarded handlers do not raise DTminChanged a second time.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            tbDTMinChanged(Nothing, EventArgs.Empty)

            mboolIsLoading = True

            If TypeOf sender Is System.Windows.Forms.Control Then
                Dim cSender As System.Windows.Forms.Control = CType(sender, System.Windows.Forms.Control)
                Me.SelectNextControl(cSender, True, True, True, True)
            End If

            mboolIsLoading = False
        Else
            ' Any other key is discarded unless Util.UtilModule.IsValidDigit accepts it.
            If Not Util.UtilModule.IsValidDigit(e.KeyChar) Then e.Handled = True
        End If
    End Sub

    Private Sub DeltaTHXUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mboolIsLoading Then Exit Sub
        Dim unit As Units.DeltaTemperature.Unit = Me.UcCoolDTMin.ComboBox1.SelectedItem
        If unit Is Nothing Then unit = Units.DeltaTemperature.Unit.BaseUnit

        ' Re-expresses the stored difference in the newly chosen unit and raises the event before
        ' RefreshDTMin redisplays it. The amount stays the same; only the unit it is expressed in
        ' changes.
        mdecDTMin = New Units.DeltaTemperature(mdecDTMin.Value(unit), unit)
        RaiseEvent DTminChanged(mdecDTMin)

        RefreshDTMin()
    End Sub

#Region " Raise events "

    Public Delegate Sub CheckRowsEventEventHandler(ByVal Rows As List(Of String))
    Public Delegate Sub DTminChangedEventHandler(ByVal DTmin As Units.DeltaTemperature)
    Public Delegate Sub ExchangerCommentChangedEventHandler(ByVal ExchangerName As String, ByVal Comment As String)
    Public Delegate Sub ExtractFromUtilitySystemEventHandler()
    Public Delegate Sub FilterChangedEventHandler(ByVal Filter As BaseFramework.Parser.enumStreamDiagnosisFilter)
    Public Delegate Sub IgnoreListUpdatedEventHandler(ByVal Names As List(Of String), ByVal IsSelected As Boolean)
    Public Delegate Sub ImportHeatExchangerEventHandler()
    Public Delegate Sub RowAddedEventHandler(ByVal Exchanger As HeatExchanger.structExchanger)
    Public Delegate Sub RowDeletedEventHandler(ByVal Name As String)
    Public Delegate Sub RowDoubleClickedEventHandler(ByVal Exchanger As HeatExchanger.structExchanger)
    Public Delegate Sub RowRenamedEventHandler(ByVal OldName As String, ByVal Info As HeatExchanger.structExchanger)
    Public Delegate Sub RowUpdatedEventHandler(ByVal Exchanger As HeatExchanger.structExchanger)
    Public Delegate Sub ShowExchangerDetailsEventHandler(ByVal ExchangerName As String)
    Public Delegate Sub ShowExchangerHxDetailsEventHandler(ByVal ExchangerName As String)
    Public Delegate Sub UncheckRowsEventEventHandler(ByVal Rows As List(Of String))
    Public Delegate Sub ValidationErrorEventHandler(ByVal ValidationItems As Stack(Of BaseFramework.ValidationItem))


    ''' <summary>
    ''' Data (design) and Extraction (utility system) modes tick the selected rows in the grid, then report them.
    ''' Analysis mode leaves the grid unchanged and only reports through IgnoreListUpdated. Any
    ''' other mode does nothing.
    ''' </summary>
    Protected Sub OnCheckRows()

        ' Lets check-change handlers tell changes made by the application apart from clicks by the
        ' user.
        mboolIsModifyingCheckedStatus = True

        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Data_WithDTMin, enumExchangerGridMode.Extraction
                GridHelper.CheckSelectedRows(HxGrid)
                ' The names passed are those GridHelper.SelectedRows returns for column 1 of the
                ' selected rows.
                RaiseEvent CheckRowsEvent(GridHelper.SelectedRows(HxGrid, 1))
            Case enumExchangerGridMode.Analysis
                RaiseEvent IgnoreListUpdated(GridHelper.SelectedRows(HxGrid, 1), True)
        End Select

        mboolIsModifyingCheckedStatus = False

    End Sub

    ''' <summary>
    ''' Mirror of OnCheckRows: rows are unticked in Data and Extraction modes, and Analysis
    ''' mode reports IsSelected False.
    ''' </summary>
    Protected Sub OnUncheckRows()
        mboolIsModifyingCheckedStatus = True

        Select Case menumExchangerGridMode
            Case enumExchangerGridMode.Data_WithoutDTMin, enumExchangerGridMode.Data_WithDTMin, enumExchangerGridMode.Extraction
                GridHelper.UncheckSelectedRows(HxGrid)
                RaiseEvent UncheckRowsEvent(GridHelper.SelectedRows(HxGrid, 1))

            Case enumExchangerGridMode.Analysis
                RaiseEvent IgnoreListUpdated(GridHelper.SelectedRows(HxGrid, 1), False)
        End Select

        mboolIsModifyingCheckedStatus = False
    End Sub

#End Region

End Class
End Namespace
