' Opens the pinch-analysis forms, builds super-target curves, totals scope and cross-pinch duty,
' and interpolates positions along the hot, cold and LMTD tables. LMTDPondere turns a stream's two
' temperatures into positions with TrouverX on tabhot or tabcold, then averages tabLMTD over that
' span. The form methods share mfrmAnalyseGlobale, mobjDockingManager and mboolIsStreamOnly.
' ShowDataForm checks existing tabs before it creates the form and its tab. The two super-target
' generators call the pinch calculator once per ΔT step and show progress through the main
' controller. The scope overloads hand their totals to CalculateScopeSumDuty.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.LanguageResources
Imports TD.SandBar
Imports GalviNor.Units
Imports GalviNor.Util


Namespace HeatExchange.PinchI
    Partial Public Class AnalyseGlobaleController
        Inherits Controller.AUIController
        Implements IComparer(Of Stream.ProcessStream)


#Region "Variables"

#End Region

#Region "Language constant"
#End Region


#Region "Property"

#End Region

#Region "Function"


        ''' <summary>
        ''' True only when Name is non-empty and differs from all three SOURCE_ constants. The
        ''' non-short-circuit And evaluates all four comparisons, which only costs a few string
        ''' compares here.
        ''' </summary>
        Private Function IsNameNotCrossingAboveOrBelow(ByVal Name As String) As Boolean
            Return Name <> SOURCE_CROSSING And _
                Name <> SOURCE_ABOVE And _
                Name <> SOURCE_BELOW And _
                Name <> ""
        End Function

        ''' <summary>
        ''' Returns the mean of tabLMTD column 1 over the position span a stream covers, where
        ''' columns 2 and 3 hold each segment's start and end positions. A cooling stream (initial
        ''' above final) is placed on tabhot and a heating stream on tabcold. When the two
        ''' temperatures are equal, neither branch runs, so X1 and X2 stay 0 and the span is zero.
        ''' </summary>
        Private Function LMTDPondere(ByVal ps As Stream.ProcessStream) As Decimal
            Dim X1 As Decimal
            Dim X2 As Decimal
            If ps.InitialTemperature > ps.FinalTemperature Then
                X1 = TrouverX(ps.InitialTemperature, tabhot)
                X2 = TrouverX(ps.FinalTemperature, tabhot)
            ElseIf ps.InitialTemperature < ps.FinalTemperature Then
                X1 = TrouverX(ps.InitialTemperature, tabcold)
                X2 = TrouverX(ps.FinalTemperature, tabcold)
            End If
            Dim Indice As Integer
            Dim AirSousLMTD As Decimal
            AirSousLMTD = 0
            ' Every tabLMTD row is tested. A row with no overlap with the span adds nothing, so
            ' the rows need not be sorted.
            For Indice = 0 To tabLMTD.GetLength(0) - 1
                If X1 < tabLMTD(Indice, 3) And X2 > tabLMTD(Indice, 2) Then
                    ' Each segment that overlaps the open interval (X1, X2) adds only the width of
                    ' that overlap times its column-1 value. For segments (10, 0
                    ' to 50) and (20, 50 to 100) with X1 = 0 and X2 = 100, the area is 10*50 +
                    ' 20*50 = 1500, giving 1500 / 100 = 15.
                    AirSousLMTD = AirSousLMTD + tabLMTD(Indice, 1) * (Math.Min(X2, tabLMTD(Indice, 3)) - Math.Max(X1, tabLMTD(Indice, 2)))
                End If
            Next Indice
            ' Divides only when IsValidDenominator accepts the width X2 - X1. Otherwise the method
            ' returns 0 and skips the division.
            If IsValidDenominator(X2 - X1) Then
                LMTDPondere = AirSousLMTD / (X2 - X1)
            Else
                LMTDPondere = 0
            End If
        End Function


        ''' <summary>
        ''' Linear interpolation from a temperature to the column-1 position, in a table whose
        ''' column 2 holds Celsius temperatures in ascending order. It picks the first row at or
        ''' above Y and interpolates from the row before it. Consecutive rows must differ in column
        ''' 2, because that difference is the divisor.
        ''' </summary>
        Private Function TrouverX(ByVal Y As Temperature, ByVal Tableau(,) As Decimal) As Decimal

            Dim ind As Integer

            ' When no row reaches Y, the loop runs to completion and leaves ind equal to the row
            ' count. The test below relies on that value.
            For ind = 0 To (Tableau.GetLength(0) - 1)
                If Tableau(ind, 2) >= Y.Value(Temperature.Unit.Celsius) Then
                    Exit For
                End If
            Next ind

            ' Yields 0 when Y is at or below the first row's temperature (ind = 0) or above every
            ' row. For rows (0, 20 °C) and (100, 120 °C) with Y = 70 °C, ind is 1 and the result
            ' is 0 + (70 - 20) * (100 - 0) / (120 - 20) = 50.
            If ind > 0 And ind <= (Tableau.GetLength(0) - 1) Then
                TrouverX = Tableau(ind - 1, 1) + (((Y.Value(Temperature.Unit.Celsius) - Tableau(ind - 1, 2)) * (Tableau(ind, 1) - Tableau(ind - 1, 1))) / (Tableau(ind, 2) - Tableau(ind - 1, 2)))
            Else
                TrouverX = 0
            End If

        End Function

        ''' <summary>
        ''' Reverse of TrouverX: maps a column-1 position back to the column-2 temperature. Column 1
        ''' must ascend, and the same 0 result applies below the first row or past the last.
        ''' </summary>
        Private Function TrouverY(ByVal X As Decimal, ByVal Tableau(,) As Decimal) As Decimal

            Dim ind As Integer

            For ind = 0 To (Tableau.GetLength(0) - 1)
                If Tableau(ind, 1) >= X Then
                    Exit For
                End If
            Next ind

            ' With rows (0, 20) and (100, 120) and X = 25, ind is 1 and the result is 20 + 25 *
            ' (120 - 20) / (100 - 0) = 45. An X of 0 or less, or above 100, gives 0.
            If ind > 0 And ind <= (Tableau.GetLength(0) - 1) Then
                TrouverY = Tableau(ind - 1, 2) + (((X - Tableau(ind - 1, 1)) * (Tableau(ind, 2) - Tableau(ind - 1, 2))) / (Tableau(ind, 1) - Tableau(ind - 1, 1)))
            Else
                TrouverY = 0
            End If

        End Function

#End Region

#Region "Create Form"
        ''' <summary>
        ''' Opens the stream-diagnosis form as a modal dialog. If the main controller logs errors
        ''' from the global-analysis equipment type, the user gets an OK/Cancel warning first.
        ''' Cancel returns before ResetCache, so cached results from the previous analysis are left
        ''' in place.
        ''' </summary>
        Public Sub ShowAnalysisForm()

            'DIRTY HACK TO AVOID APPLYING A PERFORMANCE OR AN UPDATE BEFORE SOLVING ANY INCONSISTENCIES
            If _MainController.IsErrorLogContainErrorFrom(BaseEquipmentType.ANALYSEGLOBALE) Then
                Dim dr As System.Windows.Forms.DialogResult = ShowInconsistantInputWarning()
                If dr = Windows.Forms.DialogResult.Cancel Then
                    Return
                End If
            End If

            'RESET THE CACHE WHEN STARTING A NEW ANALYSIS
            ResetCache()

            ' A form shown with ShowDialog is not disposed when it closes, so the method disposes
            ' it once the dialog returns.
            Dim frmAnalysisDetail As New frmStreamDiagnosis(Me)
            frmAnalysisDetail.ShowDialog()
            frmAnalysisDetail.Dispose()

        End Sub

        Private Sub ShowDataForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ShowDataForm()
        End Sub

        ''' <summary>
        ''' Shows the data form as a tab whose caption depends on mboolIsStreamOnly (resource 7801
        ''' when false, 7182 when true). OpenBeside = True opens the tab with on-screen placement
        ''' selection instead of the default Open.
        ''' </summary>
        Public Sub ShowDataForm(Optional ByVal OpenBeside As Boolean = False)

            Dim TextData As String
            If mboolIsStreamOnly = False Then
                TextData = ResourcesUtil.GetString(7801)
            Else
                TextData = ResourcesUtil.GetString(7182)
            End If

            If mobjDockingManager IsNot Nothing Then
                Dim arrDock() As TD.SandDock.DockControl
                arrDock = mobjDockingManager.GetDockControls()
                ' For the first tab whose caption is one of the two mode captions, a tab matching
                ' the current mode is reopened and the method returns. A tab for the other mode is
                ' closed and the scan stops, and the method goes on to build a new tab.
                For Each dc In arrDock
                    If TypeOf dc Is TD.SandDock.TabbedDocument Then
                        If Me.mboolIsStreamOnly = True And _
                            CType(dc, TD.SandDock.TabbedDocument).Text = ResourcesUtil.GetString(7801) Then
                            dc.Close()
                            Exit For
                        ElseIf Me.mboolIsStreamOnly = False And _
                            CType(dc, TD.SandDock.TabbedDocument).Text = ResourcesUtil.GetString(7801) Then
                            dc.Open()
                            Return
                        ElseIf Me.mboolIsStreamOnly = True And _
                            CType(dc, TD.SandDock.TabbedDocument).Text = ResourcesUtil.GetString(7182) Then
                            dc.Open()
                            Return
                        ElseIf Me.mboolIsStreamOnly = False And _
                            CType(dc, TD.SandDock.TabbedDocument).Text = ResourcesUtil.GetString(7182) Then
                            dc.Close()
                            Exit For
                        End If
                    End If
                Next dc
            End If

            ' The form is rebuilt only when it is missing or already disposed. The GotFocus
            ' handler is attached only to a new instance, so one form never gets the handler
            ' twice.
            If mfrmAnalyseGlobale Is Nothing OrElse mfrmAnalyseGlobale.IsDisposed Then
                mfrmAnalyseGlobale = New frmModuleGlobal(Me)
                AddHandler mfrmAnalyseGlobale.GotFocus, AddressOf ModuleGlobalController_FormGotFocus

            End If

            ' Focus and RefreshForm run on every call, including on a reused form, and the focus
            ' then moves to txtDT.
            mfrmAnalyseGlobale.Focus()
            mfrmAnalyseGlobale.RefreshForm()

            mfrmAnalyseGlobale.txtDT.Focus()
            mfrmAnalyseGlobale.Dock = DockStyle.Fill

            ' Each call that reaches this point wraps the form in a new TabbedDocument with the
            ' analysis-data icon. Without a docking manager, no tab is created.
            If mobjDockingManager IsNot Nothing Then
                Dim tb As New TD.SandDock.TabbedDocument(mobjDockingManager, mfrmAnalyseGlobale, TextData)
                tb.TabImage = BaseFramework.BaseMainController.EquipmentTypetoImage(BaseEquipmentType.ANALYSEDATA, enumImageSize._16x16pixel)
                If OpenBeside Then
                    tb.OpenDocument(TD.SandDock.WindowOpenMethod.OnScreenSelect)
                Else
                    tb.Open()
                End If
            End If
            ' Runs whether or not a tab was created, so the pinch-analysis pane is always selected
            ' afterwards.
            _MainController.SelectNavigationPaneTab(BaseFramework.enumModuleType.PinchAnalysis)

        End Sub

        ''' <summary>
        ''' Shows the details dialog for one exchanger name, then disposes it once the modal dialog
        ''' closes.
        ''' </summary>
        Public Sub ShowExchangerDetailsForm(ByVal ExchangerName As String)
            Dim objfrmDetails As New frmDetails(Me, ExchangerName)
            objfrmDetails.ShowDialog()
            objfrmDetails.Dispose()
        End Sub

        ''' <summary>
        ''' Returns the button the user chose. ShowAnalysisForm stops only on Cancel.
        ''' </summary>
        Private Function ShowInconsistantInputWarning() As System.Windows.Forms.DialogResult
            Return MessageBox.Show(ResourcesUtil.GetString(STR_HEAT_EXCHANGERS_THAT_HAVE_INCONSISTANT_INPUT_DATA_NOT_INCLUDED_IN_ANALYSIS), ResourcesUtil.GetString(STR_INCONSISTANT_INPUT_DATA_TITLE), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
        End Function


        ''' <summary>
        ''' sender.name is resolved by late binding at run time, so sender must expose a name
        ''' member. Forms named frmStreamList or frmGraphs pass True as the second argument of
        ''' FocusFormChanged, and all others use that parameter's default.
        ''' </summary>
        Public Sub ModuleGlobalController_FormGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            Console.Out.WriteLine(sender.name & " has the focus")
            Select Case sender.name
                Case "frmStreamList", "frmGraphs"
                    _MainController.FocusFormChanged(sender, True)
                Case Else
                    _MainController.FocusFormChanged(sender)
            End Select
        End Sub
        Private Sub InitializeFrmModuleGlobal()
            mfrmAnalyseGlobale = New frmModuleGlobal(Me)
        End Sub

        ''' <summary>
        ''' Creates the form only when the field is Nothing. ShowDataForm itself also replaces a
        ''' disposed instance.
        ''' </summary>
        Private Sub Data_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mfrmAnalyseGlobale Is Nothing Then
                InitializeFrmModuleGlobal()
            End If
            ShowDataForm()
        End Sub

#End Region

        Public Sub ReloadMenu()
        End Sub

        ''' <summary>
        ''' The flag blocks re-entry: a ModuleInformationUpdated handler that calls PublishUpdate
        ''' again returns at once instead of raising the event recursively.
        ''' </summary>
        Public Sub PublishUpdate(ByVal UpdatingFormName As String)
            If mboolIsPublishingUpdate Then Return
            mboolIsPublishingUpdate = True
            RaiseEvent ModuleInformationUpdated(UpdatingFormName)
            mboolIsPublishingUpdate = False
        End Sub

        ''' <summary>
        ''' Raises the event before any list is touched, so listeners are notified even when no
        ''' exchanger has that name.
        ''' </summary>
        Public Sub UpdateExchangerComment(ByVal ExchangerName As String, ByVal Comment As String)
            RaiseEvent ExchangerCommentChanged(ExchangerName, Comment)

            ' When mobjHeatExchangers exists, the method returns after searching it, whether or
            ' not the name was found. marrDataExchangers is searched only when mobjHeatExchangers
            ' is Nothing.
            If mobjHeatExchangers IsNot Nothing Then
                Dim i As Integer = mobjHeatExchangers.IndexOf(ExchangerName)
                If i.Equals(-1) Then
                    Return
                Else
                    mobjHeatExchangers.Item(i).Comment = Comment
                    Return
                End If
            End If

            If marrDataExchangers IsNot Nothing Then
                Dim i As Integer = marrDataExchangers.IndexOf(ExchangerName)
                If i.Equals(-1) Then
                    Return
                Else
                    marrDataExchangers.Item(i).Comment = Comment
                    Return
                End If
            End If


        End Sub

        ''' <summary>
        ''' Builds a curve of minimum hot utility against ΔTmin. For each ΔT from DTMinimum to
        ''' DTMaximum in steps of DTSteps, all in Celsius, it runs the pinch calculation and stores
        ''' the hot utility in kW as X and the ΔT as Y. For 5, 20 and 5 it computes four points, at
        ''' 5, 10, 15 and 20.
        ''' </summary>
        Public Function GenerateSuperTargetHotPinchPoints(ByVal Streams As Stream.ProcessStreams, ByVal DTMinimum As DeltaTemperature, ByVal DTMaximum As DeltaTemperature, ByVal DTSteps As DeltaTemperature) As PinchPoint.PinchPointCollection

            Dim PinchPoints As New PinchPoint.PinchPointCollection
            Dim objPinchPoint As PinchPoint.PinchPoint = Nothing
            Dim chaud As Decimal = 0
            ' One calculator instance is reused across the loop, and each Calculus call gets the
            ' current ΔT along with mboolGlobalDeltaT.
            Dim pinchCalcule As New CanPinch.DllCanPinch(mboolIsStreamOnly)

            ' Loading progress bar
            Dim cpbLoadingBar As New ProgressBarItem
            Dim DecimalMin As Decimal = CType(DTMinimum, AMeasure).Value(DeltaTemperature.Unit.Celsius)
            Dim DecimalMax As Decimal = CType(DTMaximum, AMeasure).Value(DeltaTemperature.Unit.Celsius)
            Dim DecimalStep As Decimal = CType(DTSteps, AMeasure).Value(DeltaTemperature.Unit.Celsius)
            ' Convert.ToInt32 rounds the Decimal values to the nearest integer, so with fractional
            ' ΔT bounds the bar's range and position are approximate.
            cpbLoadingBar.Minimum = Convert.ToInt32(DecimalMin)
            cpbLoadingBar.Maximum = Convert.ToInt32(DecimalMax)
            _MainController.AddLoadingProgressBar(cpbLoadingBar, ResourcesUtil.GetString(STR_CALCULATING))

            ' For every DT possible calculate the new pinch point
            For deltaT As Decimal = DecimalMin To DecimalMax Step DecimalStep

                objPinchPoint = New PinchPoint.PinchPoint()
                pinchCalcule.Calculus(deltaT, mboolGlobalDeltaT, Streams)

                ' Hot pinch point
                chaud = pinchCalcule.MinimumHotUtility
                objPinchPoint.Courbe1X = New HeatLoad(chaud, HeatLoad.Unit.KiloWatt)
                objPinchPoint.Courbe1Y = New Temperature(deltaT, Temperature.Unit.Celsius)
                PinchPoints.Add(objPinchPoint)

                ' Show the progress
                cpbLoadingBar.Value = Convert.ToInt32(deltaT)
            Next deltaT
            ' The bar is added before the loop and removed only after the last point, so it stays
            ' visible for the whole sweep.
            _MainController.RemoveLoadingProgressBar(cpbLoadingBar)

            Return PinchPoints

        End Function

        ''' <summary>
        ''' Same ΔT sweep as GenerateSuperTargetHotPinchPoints, but it records the minimum cold
        ''' utility in kW as X for each ΔT.
        ''' </summary>
        Public Function GenerateSuperTargetColdPinchPoints(ByVal Streams As Stream.ProcessStreams, ByVal DTMinimum As DeltaTemperature, ByVal DTMaximum As DeltaTemperature, ByVal DTSteps As DeltaTemperature) As PinchPoint.PinchPointCollection

            Dim PinchPoints As New PinchPoint.PinchPointCollection
            Dim objPinchPoint As PinchPoint.PinchPoint = Nothing
            Dim froid As Decimal = 0
            Dim pinchCalcule As New CanPinch.DllCanPinch(mboolIsStreamOnly)

            ' Loading progress bar
            Dim cpbLoadingBar As New ProgressBarItem
            Dim DecimalMin As Decimal = CType(DTMinimum, AMeasure).Value(DeltaTemperature.Unit.Celsius)
            Dim DecimalMax As Decimal = CType(DTMaximum, AMeasure).Value(DeltaTemperature.Unit.Celsius)
            Dim DecimalStep As Decimal = CType(DTSteps, AMeasure).Value(DeltaTemperature.Unit.Celsius)
            cpbLoadingBar.Minimum = Convert.ToInt32(DecimalMin)
            cpbLoadingBar.Maximum = Convert.ToInt32(DecimalMax)
            _MainController.AddLoadingProgressBar(cpbLoadingBar, ResourcesUtil.GetString(STR_CALCULATING))
            ' For every DT possible calculate the new pinch point
            For deltaT As Decimal = DecimalMin To DecimalMax Step DecimalStep
                objPinchPoint = New PinchPoint.PinchPoint()
                pinchCalcule.Calculus(deltaT, mboolGlobalDeltaT, Streams)

                ' Cold pinch point
                froid = pinchCalcule.MinimumColdUtility
                objPinchPoint.Courbe1X = New HeatLoad(froid, HeatLoad.Unit.KiloWatt)
                objPinchPoint.Courbe1Y = New Temperature(deltaT, Temperature.Unit.Celsius)
                PinchPoints.Add(objPinchPoint)

                ' Show the progress
                cpbLoadingBar.Value = Convert.ToInt32(deltaT)
            Next deltaT
            _MainController.RemoveLoadingProgressBar(cpbLoadingBar)
            Return PinchPoints
        End Function


        ''' <summary>
        ''' Returns display names from StreamTypeToString. The list order is the order in which they
        ''' appear to callers.
        ''' </summary>
        Public Shared Function InitializeGrassRootStreamFluidType() As List(Of String)
            Dim marrFluidType As New List(Of String)
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessLiquid))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessGas))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.LiquidEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.GasEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.BoilerFeedWater))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.WasteFlashSteam))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.UtilityWasteHeat))
            Return marrFluidType
        End Function

        ''' <summary>
        ''' Unlike the grass-root list, this one includes ProcessSolid and SolidEffluent. It ends
        ''' with UtilityWasteHeat and BoilerFeedWater.
        ''' </summary>
        Public Shared Function InitializeUnmatchStreamFluidType() As List(Of String)
            Dim marrFluidType As New List(Of String)
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessLiquid))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessGas))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessSolid))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.LiquidEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.GasEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.SolidEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.UtilityWasteHeat))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.BoilerFeedWater))
            Return marrFluidType
        End Function


        ''' <summary>
        ''' The hot-side list includes HotUtility and leaves out BoilerFeedWater, WasteFlashSteam
        ''' and ColdUtility.
        ''' </summary>
        Public Shared Function InitializeHeatExchangerStreamHotFluidType() As List(Of String)
            Dim marrFluidType As New List(Of String)
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessLiquid))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessGas))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessSolid))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.LiquidEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.GasEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.SolidEffluent))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.HotUtility))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.UtilityWasteHeat))
            Return marrFluidType
        End Function

        ''' <summary>
        ''' The cold-side list contains no effluent types. It adds ColdUtility, BoilerFeedWater and
        ''' Environment to the three process types.
        ''' </summary>
        Public Shared Function InitializeHeatExchangerStreamColdFluidType() As List(Of String)
            Dim marrFluidType As New List(Of String)
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessLiquid))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessGas))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ProcessSolid))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.ColdUtility))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.BoilerFeedWater))
            marrFluidType.Add(Stream.StreamType.StreamTypeToString(Stream.StreamType.enumStreamType.Environment))
            Return marrFluidType
        End Function

        ''' <summary>
        ''' Clears the combo box before filling it, so repeated calls do not duplicate entries.
        ''' Items keep the order of InitializeUnmatchStreamFluidType.
        ''' </summary>
        Public Shared Sub InitializeCboUnmatchStream(ByVal cboBox As System.Windows.Forms.ComboBox)
            cboBox.Items.Clear()
            Dim marrFluidType As List(Of String) = InitializeUnmatchStreamFluidType()
            For Each StreamName In marrFluidType
                cboBox.Items.Add(StreamName)
            Next

        End Sub

        ''' <summary>
        ''' Same clear-then-fill pattern, using the hot-side exchanger list.
        ''' </summary>
        Public Shared Sub InitializeCboHeatExchangerStreamHot(ByVal cboBox As System.Windows.Forms.ComboBox)
            cboBox.Items.Clear()
            Dim marrFluidType As List(Of String) = InitializeHeatExchangerStreamHotFluidType()
            For Each StreamName In marrFluidType
                cboBox.Items.Add(StreamName)
            Next
        End Sub

        ''' <summary>
        ''' Same clear-then-fill pattern, using the cold-side exchanger list.
        ''' </summary>
        Public Shared Sub InitializeCboHeatExchangerStreamCold(ByVal cboBox As System.Windows.Forms.ComboBox)
            cboBox.Items.Clear()
            Dim marrFluidType As List(Of String) = InitializeHeatExchangerStreamColdFluidType()
            For Each StreamName In marrFluidType
                cboBox.Items.Add(StreamName)
            Next
        End Sub

        ''' <summary>
        ''' Acts only for the module named objProcessHeatingAndCooling. The equipment name is
        ''' compared with localized resource strings, so it must come from the same language
        ''' resources. Any other name does nothing.
        ''' </summary>
        Private Sub MenuEquipment_DoubleClick(ByVal ModuleName As String, ByVal EquipmentTypeName As String)
            If ModuleName <> "objProcessHeatingAndCooling" Then Return
            Select Case EquipmentTypeName
                Case ResourcesUtil.GetString(STR_DATA)
                    Me.ShowDataForm()
                Case ResourcesUtil.GetString(STR_ANALYSIS)
                    Me.ShowAnalysisForm()
            End Select

        End Sub

        ''' <summary>
        ''' Scope for raw process streams is the duty sum that CalculateScopeSumDuty computes.
        ''' </summary>
        Public Function CalculateScope(ByVal Streams As Stream.ProcessStreams) As HeatLoad
            Return CalculateScopeSumDuty(Streams)
        End Function

        ''' <summary>
        ''' For an exchanger collection, the result also carries the current utility load from
        ''' CalculateScopeSumDuty.
        ''' </summary>
        Public Function CalculateScope(ByVal Exchangers As HeatExchange.HeatExchanger.HeatExchangers) As AnalysisType.ScopeAndCurrentUtilityLoad
            Return CalculateScopeSumDuty(Exchangers)
        End Function


        ''' <summary>
        ''' Matches each diagnosis entry by name in mobjHeatExchangers, which must not be Nothing.
        ''' Unmatched names are skipped, and a repeated name adds one HeatExchanger per occurrence.
        ''' Each match is wrapped in a new HeatExchanger built from the found one before the duty is
        ''' summed.
        ''' </summary>
        Public Function CalculateScope(ByVal Exchangers As List(Of AnalysisType.structExchangerDiagnosis)) As AnalysisType.ScopeAndCurrentUtilityLoad
            Dim ListExchanger As New HeatExchange.HeatExchanger.HeatExchangers
            For Each Exchanger In Exchangers
                If mobjHeatExchangers.Contains(Exchanger.Name) Then
                    ListExchanger.Add(New HeatExchange.HeatExchanger.HeatExchanger(mobjHeatExchangers.Find(Exchanger.Name)))
                End If
            Next
            Return CalculateScopeSumDuty(ListExchanger)
        End Function


        ''' <summary>
        ''' Sums the CrossPinch values of the exchangers that GenerateDiagnosisExchangersRemaining
        ''' returns for the CrossPinch filter. An empty result gives 0.
        ''' </summary>
        Public Function CalculateScopeSumCrossPinch() As Decimal
            Dim Exchangers As List(Of AnalysisType.structExchangerDiagnosis) = GenerateDiagnosisExchangersRemaining(Parser.enumStreamDiagnosisFilter.CrossPinch)
            Dim SumCrossPinch As Decimal = 0
            For Each ExchangerDiag As AnalysisType.structExchangerDiagnosis In Exchangers
                SumCrossPinch += ExchangerDiag.CrossPinch
            Next
            Return SumCrossPinch
        End Function

    End Class
End Namespace
