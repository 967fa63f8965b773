' Rebuilds the controller's extracted streams and heat exchangers from a list of exchanger records
' and from the stream groups, and builds result-summary line trees that put base and remaining
' diagnosis results side by side. ExportExtractedExchangers works on three shared collections:
' mobjAllStreams, mobjSelectedStreams and mobjHeatExchangers. For each qualifying record it uses
' the Generate and Extract helpers to build a hot stream, a cold stream and an exchanger. A new
' item replaces any entry with the same exchanger and stream name. GenerateUnmatchedColdStream
' takes its record ByRef and writes a substituted environment cold side back into it, so the
' exchanger built afterwards from that record sees the same cold side. Each Generate...Line
' function returns a MeasureLineNode whose Base and Proposed values come from the two
' DiagnosisResults, with display units read from RESULTS_SUMMARY equipment field settings.
#Region "Imports"
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.ModuleUtil
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.ProcessModificationsModule
Imports GalviNor.Integration.Framework.HeatExchange.Stream.StreamType
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Data

Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

#End Region

Namespace HeatExchange.PinchI
    Partial Public Class AnalyseGlobaleController
        Inherits AUIController
        Implements IComparer(Of ProcessStream)

#Region " Fields "


#End Region ' Fields

        ''' <summary>
        ''' Makes two passes. The first covers ungrouped records from lstExchangers, the second
        ''' covers the exchanger of each StreamGroup in marrGroups. Both passes create a hot stream,
        ''' a cold stream and an exchanger per item and append them to the shared collections.
        ''' Afterwards the data form is refreshed and an update is published.
        ''' </summary>
        Private Sub ExportExtractedExchangers(ByVal lstExchangers As ExchangerList)
            Dim objStream As ProcessStream = Nothing
            Dim objExchanger As HeatExchanger.HeatExchanger = Nothing
            Dim intIndex As Integer = -1

            ' CleanUp is called with the extracted-item predicates on all three collections before
            ' anything new is added. The loops below still look up and replace entries by name, so
            ' matches left in the collections after this step are handled too.
            mobjAllStreams.CleanUp(AddressOf ProcessStreams.IsExtractedStream)
            mobjSelectedStreams.CleanUp(AddressOf ProcessStreams.IsExtractedStream)
            mobjHeatExchangers.CleanUp(AddressOf HeatExchanger.HeatExchangers.IsExtractedHeatExchanger)

            For Each stcExchanger As structExchanger In lstExchangers
                ' Only records with an empty GroupName are handled here, because grouped records
                ' reach the second loop through marrGroups. The duty test compares
                ' stcExchanger.Duty directly with the minimum expressed in kilowatts, so the
                ' record's duty is read as a kilowatt figure. Example: with a minimum of 10 kW, a
                ' duty of 9.5 is skipped and a duty of exactly 10 is kept.
                If stcExchanger.GroupName = "" And stcExchanger.Duty >= MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt) Then
                    ' The hot side of an ungrouped record is always built with
                    ' GenerateUnmatchedHotStream, which sets ExchangerName, even when the record
                    ' is matched.
                    objStream = GenerateUnmatchedHotStream(stcExchanger)
                    objStream.IsExtractedStream = True
                    objStream.ModuleGlobalChecked = True
                    ' Replacement rule: a stream is identified by its exchanger name plus stream
                    ' name. When the pair is found in mobjAllStreams, the old entry is removed
                    ' there, and mobjSelectedStreams is searched and cleared as well. The selected
                    ' list is searched only when the all-streams list had a match. Both branches
                    ' end by appending the new stream to both lists, so it always lands at the end
                    ' of each.
                    intIndex = mobjAllStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                    If intIndex > -1 Then
                        mobjAllStreams.RemoveAt(intIndex)
                        intIndex = mobjSelectedStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                        If intIndex > -1 Then mobjSelectedStreams.RemoveAt(intIndex)
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    Else
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    End If

                    If Not stcExchanger.IsUnmatchedStream Then
                        objStream = ExtractColdStreamInfo(stcExchanger)
                    Else
                        objStream = GenerateUnmatchedColdStream(stcExchanger)
                    End If
                    objStream.IsExtractedStream = True
                    ' Same replace-or-append rule as for the hot stream, applied to the cold
                    ' stream's exchanger and stream names.
                    intIndex = mobjAllStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                    If intIndex > -1 Then
                        mobjAllStreams.RemoveAt(intIndex)
                        intIndex = mobjSelectedStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                        If intIndex > -1 Then mobjSelectedStreams.RemoveAt(intIndex)
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    Else
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    End If

                    ' The exchanger is built after both streams so that it reads the record's cold
                    ' fields as GenerateUnmatchedColdStream left them. Exchangers are keyed by
                    ' Name alone. An existing one is removed and the new one is appended at the
                    ' end.
                    objExchanger = New HeatExchanger.HeatExchanger(stcExchanger)
                    objExchanger.IsExtractedExchanger = True
                    objExchanger.ModuleGlobalChecked = True
                    If mobjHeatExchangers.Contains(objExchanger.Name) Then
                        intIndex = mobjHeatExchangers.IndexOf(objExchanger.Name)
                        If intIndex > -1 Then mobjHeatExchangers.RemoveAt(intIndex)
                        mobjHeatExchangers.Add(objExchanger)
                    Else
                        mobjHeatExchangers.Add(objExchanger)
                    End If
                End If
            Next

            ' The group pass keeps the same threshold as the first loop: a duty equal to the
            ' minimum passes, and only a duty strictly below it is skipped.
            For Each objGroup As StreamGroup In marrGroups
                If Not (objGroup.Exchanger.Duty < MINIMUM_DUTY_ENERGY.Value(HeatLoad.Unit.KiloWatt)) Then
                    ' The hot side is built the same way as for ungrouped records, and the same
                    ' replace-or-append rule keeps each exchanger and stream name pair to a single
                    ' entry.
                    objStream = GenerateUnmatchedHotStream(objGroup.Exchanger)
                    objStream.IsExtractedStream = True
                    intIndex = mobjAllStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                    If intIndex > -1 Then
                        mobjAllStreams.RemoveAt(intIndex)
                        intIndex = mobjSelectedStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                        If intIndex > -1 Then mobjSelectedStreams.RemoveAt(intIndex)
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    Else
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    End If

                    objStream = GenerateUnmatchedColdStream(objGroup.Exchanger)
                    objStream.IsExtractedStream = True
                    intIndex = mobjAllStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                    If intIndex > -1 Then
                        mobjAllStreams.RemoveAt(intIndex)
                        intIndex = mobjSelectedStreams.IndexOfExchanger(objStream.ExchangerName, objStream.Name)
                        If intIndex > -1 Then mobjSelectedStreams.RemoveAt(intIndex)
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    Else
                        mobjAllStreams.Add(objStream)
                        mobjSelectedStreams.Add(objStream)
                    End If

                    ' Unlike the first loop, this exchanger is not flagged ModuleGlobalChecked
                    ' here. It is still replaced by Name in mobjHeatExchangers.
                    objExchanger = New HeatExchanger.HeatExchanger(objGroup.Exchanger)
                    objExchanger.IsExtractedExchanger = True
                    objStream.ExchangerName = objGroup.Exchanger.ExchangerName
                    If mobjHeatExchangers.Contains(objExchanger.Name) Then
                        intIndex = mobjHeatExchangers.IndexOf(objExchanger.Name)
                        If intIndex > -1 Then mobjHeatExchangers.RemoveAt(intIndex)
                        mobjHeatExchangers.Add(objExchanger)
                    Else
                        mobjHeatExchangers.Add(objExchanger)
                    End If
                End If
            Next

            ' The data form is redrawn only when the input list had records. PublishUpdate runs on
            ' every call, even when nothing was added.
            If lstExchangers.Count > 0 Then ShowDataForm(False)
            PublishUpdate(mstrName)
        End Sub

        ''' <summary>
        ''' When the cold side is boiler feed water, the stream copies the record's cold name and
        ''' temperatures, with the duty given explicitly in kilowatts, and the record is left
        ''' untouched. For every other cold type, a stream named "Environment" is substituted. It
        ''' spans 0 to 1 °C, and its name, type and temperatures are written back into the ByRef
        ''' record so that callers building an exchanger from the record stay consistent with the
        ''' stream.
        ''' </summary>
        Private Function GenerateUnmatchedColdStream(ByRef Exchanger As structExchanger) As ProcessStream
            Dim objStream As New ProcessStream()

            If Exchanger.ColdFluidType = enumStreamType.BoilerFeedWater Then
                objStream.Name = Exchanger.ColdStreamName
                objStream.FluidType = enumStreamType.BoilerFeedWater
                objStream.InitialTemperature = New Temperature(Exchanger.ColdInitialTemperature, Temperature.Unit.Celsius)
                objStream.FinalTemperature = New Temperature(Exchanger.ColdFinalTemperature, Temperature.Unit.Celsius)
                objStream.Duty = New HeatLoad(Exchanger.Duty, HeatLoad.Unit.KiloWatt)
                objStream.ExchangerName = Exchanger.ExchangerName
                objStream.ModuleGlobalChecked = True
            Else
                objStream.Name = "Environment"
                objStream.FluidType = enumStreamType.Environment
                objStream.InitialTemperature = New Temperature(0D, Temperature.Unit.Celsius)
                objStream.FinalTemperature = New Temperature(1D, Temperature.Unit.Celsius)
                objStream.Duty = New HeatLoad(Exchanger.Duty)
                objStream.ExchangerName = Exchanger.ExchangerName
                objStream.ModuleGlobalChecked = True

                ' A hot outlet below zero moves the environment span to end at that outlet.
                ' Example: a hot final temperature of -5 °C gives an environment stream from -6 to
                ' -5 °C. Any outlet at or above 0 keeps the fixed 0 to 1 °C span.
                If Exchanger.HotFinalTemperature < 0D Then
                    objStream.InitialTemperature = New Temperature(Exchanger.HotFinalTemperature - 1D, Temperature.Unit.Celsius)
                    objStream.FinalTemperature = New Temperature(Exchanger.HotFinalTemperature, Temperature.Unit.Celsius)
                End If

                ' These write-backs are visible to the caller only because Exchanger is ByRef. In
                ' ExportExtractedExchangers they feed the HeatExchanger constructor that runs
                ' right after.
                Exchanger.ColdStreamName = objStream.Name
                Exchanger.ColdFluidType = enumStreamType.Environment
                Exchanger.ColdInitialTemperature = objStream.InitialTemperature.Value(Temperature.Unit.Celsius)
                Exchanger.ColdFinalTemperature = objStream.FinalTemperature.Value(Temperature.Unit.Celsius)
            End If

            Return objStream
        End Function

        ''' <summary>
        ''' Copies the hot side of the record into a new stream, with temperatures read as Celsius.
        ''' It always sets ExchangerName, unlike ExtractHotStreamInfo. The record is passed ByVal
        ''' and is never changed.
        ''' </summary>
        Private Function GenerateUnmatchedHotStream(ByVal Exchanger As structExchanger) As ProcessStream
            Dim objStream As New ProcessStream()

            objStream.Name = Exchanger.HotStreamName
            objStream.FluidType = Exchanger.HotFluidType
            objStream.Duty = New HeatLoad(Exchanger.Duty)
            objStream.InitialTemperature = New Temperature(Exchanger.HotInitialTemperature, Temperature.Unit.Celsius)
            objStream.FinalTemperature = New Temperature(Exchanger.HotFinalTemperature, Temperature.Unit.Celsius)
            objStream.ExchangerName = Exchanger.ExchangerName
            objStream.ModuleGlobalChecked = True

            Return objStream
        End Function

        ''' <summary>
        ''' Cold-side counterpart of GenerateUnmatchedHotStream. It copies the record's cold name,
        ''' type and temperatures and always sets ExchangerName, whatever the state of
        ''' IsUnmatchedStream.
        ''' </summary>
        Private Function GenerateColdStream(ByVal Exchanger As structExchanger) As ProcessStream
            Dim objStream As New ProcessStream()

            objStream.Name = Exchanger.ColdStreamName
            objStream.FluidType = Exchanger.ColdFluidType
            objStream.Duty = New HeatLoad(Exchanger.Duty)
            objStream.InitialTemperature = New Temperature(Exchanger.ColdInitialTemperature, Temperature.Unit.Celsius)
            objStream.FinalTemperature = New Temperature(Exchanger.ColdFinalTemperature, Temperature.Unit.Celsius)
            objStream.ExchangerName = Exchanger.ExchangerName
            objStream.ModuleGlobalChecked = True

            Return objStream
        End Function

        ''' <summary>
        ''' Builds the same hot stream as GenerateUnmatchedHotStream, except that ExchangerName is
        ''' left at its default when the record is flagged as an unmatched stream.
        ''' </summary>
        Private Function ExtractHotStreamInfo(ByVal Exchanger As structExchanger) As ProcessStream
            Dim objStream As New ProcessStream()

            objStream.Name = Exchanger.HotStreamName
            objStream.InitialTemperature = New Temperature(Exchanger.HotInitialTemperature, Temperature.Unit.Celsius)
            objStream.FinalTemperature = New Temperature(Exchanger.HotFinalTemperature, Temperature.Unit.Celsius)
            objStream.FluidType = Exchanger.HotFluidType
            objStream.Duty = New HeatLoad(Exchanger.Duty)
            objStream.ModuleGlobalChecked = True

            If Not Exchanger.IsUnmatchedStream Then
                objStream.ExchangerName = Exchanger.ExchangerName
            End If

            Return objStream
        End Function

        ''' <summary>
        ''' Cold-side version of ExtractHotStreamInfo. In ExportExtractedExchangers it is called
        ''' only for matched records, so there the exchanger name is always filled in.
        ''' </summary>
        Private Function ExtractColdStreamInfo(ByVal Exchanger As structExchanger) As ProcessStream
            Dim objStream As New ProcessStream()

            ' Concatenating with "" turns a Nothing cold stream name into an empty string, so Name
            ' is never Nothing.
            objStream.Name = Exchanger.ColdStreamName & ""
            objStream.InitialTemperature = New Temperature(Exchanger.ColdInitialTemperature, Temperature.Unit.Celsius)
            objStream.FinalTemperature = New Temperature(Exchanger.ColdFinalTemperature, Temperature.Unit.Celsius)
            objStream.FluidType = Exchanger.ColdFluidType
            objStream.Duty = New HeatLoad(Exchanger.Duty)
            objStream.ModuleGlobalChecked = True

            If Not Exchanger.IsUnmatchedStream Then
                objStream.ExchangerName = Exchanger.ExchangerName
            End If

            Return objStream
        End Function

        ''' <summary>
        ''' Returns a parent line for the pinch temperature with five children: hot pinch, cold
        ''' pinch, minimum temperature approach, minimum temperature for hot utility use, and
        ''' maximum temperature for cold utility use. Each line takes its display unit from a
        ''' separate RESULTS_SUMMARY field index. Both result objects are only read, even though
        ''' they are passed ByRef. UseInReport affects only the wording of the approach line's
        ''' label.
        ''' </summary>
        Public Function GeneratePinchTemperatureLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults, Optional ByVal UseInReport As Boolean = False) As AbstractLineNode
            ' One unit-list instance is assigned to the five absolute-temperature lines. Only the
            ' approach line gets its own list.
            Dim lstUnits As List(Of AUnit) = CType(UnitUtil.GetUnitsList(Temperature.Unit.BaseUnit, 1), List(Of AUnit))

            Dim objLine As New MeasureLineNode("Temperature")
            objLine.Topic = ResourcesUtil.GetString(8002, LanguageSelection.Current)
            objLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 1)
            objLine.DifferenceVisible = False
            objLine.Base = New Temperature(BaseResults.PinchTemperature)
            objLine.Proposed = New Temperature(RemainingResults.PinchTemperature)
            objLine.UnitsList = lstUnits
            objLine.DecimalPrecision = 1

            Dim objSubLine As New MeasureLineNode("Temperature")
            ' Each child is added to objLine.Nodes before its properties are filled in. The same
            ' variable is then reused for the next child, so the order in which lines are added is
            ' the display order.
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(8003, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 3)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New Temperature(BaseResults.HotPinchTemperature)
            objSubLine.Proposed = New Temperature(RemainingResults.HotPinchTemperature)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            objSubLine = New MeasureLineNode("Temperature")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(8004, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 2)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New Temperature(BaseResults.ColdPinchTemperature)
            objSubLine.Proposed = New Temperature(RemainingResults.ColdPinchTemperature)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            objSubLine = New MeasureLineNode("Delta temperature")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(3508, LanguageSelection.Current)
            ' In report mode, the delta symbol in the localized label is replaced by a plain "D".
            ' Example: "∆Tmin" would become "DTmin". Screen display keeps the original symbol.
            If UseInReport Then objSubLine.Topic = objSubLine.Topic.Replace("∆", "D")
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 4)
            objSubLine.DifferenceVisible = False
            ' The approach is a temperature difference, so it is wrapped in DeltaTemperature and
            ' given a unit list built from DeltaTemperature's base unit instead of the shared
            ' absolute-temperature list.
            objSubLine.Base = New DeltaTemperature(BaseResults.MinimumTemperatureApproach)
            objSubLine.Proposed = New DeltaTemperature(RemainingResults.MinimumTemperatureApproach)
            objSubLine.UnitsList = CType(UnitUtil.GetUnitsList(DeltaTemperature.Unit.BaseUnit, 1), List(Of AUnit))
            objSubLine.DecimalPrecision = 1

            objSubLine = New MeasureLineNode("Temperature")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(8005, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 5)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New Temperature(BaseResults.MinTempForHotUtilityUsage)
            objSubLine.Proposed = New Temperature(RemainingResults.MinTempForHotUtilityUsage)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            objSubLine = New MeasureLineNode("Temperature")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(8006, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 6)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New Temperature(BaseResults.MaxTempForColdUtilityUsage)
            objSubLine.Proposed = New Temperature(RemainingResults.MaxTempForColdUtilityUsage)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            Return objLine
        End Function

        ''' <summary>
        ''' Returns a parent line for minimum utility consumption. Its children are hot utility,
        ''' penalty, cold utility, non-required effluent heat and heat recovery potential from
        ''' effluent. The field indices (7, 8, 9, 10, 19, 11) do not follow child order, because
        ''' each line names its own settings field.
        ''' </summary>
        Public Function GenerateMinimumUtilityConsumptionLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim lstUnits As List(Of AUnit) = CType(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2), List(Of AUnit))

            Dim objLine As New MeasureLineNode("Heat load")
            objLine.Topic = ResourcesUtil.GetString(8007, LanguageSelection.Current)
            objLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 7)
            objLine.DifferenceVisible = False
            objLine.Base = New HeatLoad(BaseResults.MinimumUtilityConsumption)
            objLine.Proposed = New HeatLoad(RemainingResults.MinimumUtilityConsumption)
            objLine.UnitsList = lstUnits
            objLine.DecimalPrecision = 1

            Dim objSubLine As New MeasureLineNode("Heat load")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(8009, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 8)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New HeatLoad(BaseResults.MinimumHotUtility)
            objSubLine.Proposed = New HeatLoad(RemainingResults.MinimumHotUtility)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            ' The penalty line is left out when the controller works on streams only. Leaving it
            ' out shifts no other line's unit, since each line reads its own field index.
            If Not mboolIsStreamOnly Then
                objSubLine = New MeasureLineNode("Heat load")
                objLine.Nodes.Add(objSubLine)
                objSubLine.Topic = ResourcesUtil.GetString(8010, LanguageSelection.Current)
                objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 9)
                objSubLine.DifferenceVisible = False
                objSubLine.Base = New HeatLoad(BaseResults.Penalty)
                objSubLine.Proposed = New HeatLoad(RemainingResults.Penalty)
                objSubLine.UnitsList = lstUnits
                objSubLine.DecimalPrecision = 1
            End If

            objSubLine = New MeasureLineNode("Heat load")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(7007, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 10)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New HeatLoad(BaseResults.MinimumColdUtility)
            objSubLine.Proposed = New HeatLoad(RemainingResults.MinimumColdUtility)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            objSubLine = New MeasureLineNode("Heat load")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(8020, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 19)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New HeatLoad(BaseResults.NonRequiredEffluentHeat)
            objSubLine.Proposed = New HeatLoad(RemainingResults.NonRequiredEffluentHeat)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            objSubLine = New MeasureLineNode("Heat load")
            objLine.Nodes.Add(objSubLine)
            objSubLine.Topic = ResourcesUtil.GetString(8011, LanguageSelection.Current)
            objSubLine.Unit = GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 11)
            objSubLine.DifferenceVisible = False
            objSubLine.Base = New HeatLoad(BaseResults.HeatRecoveryPotentialFromEffluent)
            objSubLine.Proposed = New HeatLoad(RemainingResults.HeatRecoveryPotentialFromEffluent)
            objSubLine.UnitsList = lstUnits
            objSubLine.DecimalPrecision = 1

            Return objLine
        End Function

        ''' <summary>
        ''' Builds a single line with no children for the scope including effluent. The field unit
        ''' is converted to HeatLoad.Unit before it is assigned. This line uses field 13, while the
        ''' excluding variant below uses field 12.
        ''' </summary>
        Public Function GenerateScopeIncludingEffluentLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim objUnit As HeatLoad.Unit = CType(GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 13), HeatLoad.Unit)
            Dim lstUnits As List(Of AUnit) = CType(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2), List(Of AUnit))

            Dim objLine As New MeasureLineNode("Heat load")
            objLine.Topic = ResourcesUtil.GetString(8014, LanguageSelection.Current)
            objLine.Unit = objUnit
            objLine.DifferenceVisible = False
            objLine.Base = New HeatLoad(BaseResults.ScopeIncludingEffluent)
            objLine.Proposed = New HeatLoad(RemainingResults.ScopeIncludingEffluent)
            objLine.UnitsList = lstUnits
            objLine.DecimalPrecision = 1

            Return objLine
        End Function

        ''' <summary>
        ''' Same structure as GenerateScopeIncludingEffluentLine, but it reads
        ''' ScopeExcludingEffluent and its unit comes from RESULTS_SUMMARY field 12.
        ''' </summary>
        Public Function GenerateScopeExcludingEffluentLine(ByRef BaseResults As DiagnosisResults, ByRef RemainingResults As DiagnosisResults) As AbstractLineNode
            Dim objUnit As HeatLoad.Unit = CType(GetEquipmentFieldUnit(BaseEquipmentType.RESULTS_SUMMARY, 12), HeatLoad.Unit)
            Dim lstUnits As List(Of AUnit) = CType(UnitUtil.GetUnitsList(HeatLoad.Unit.BaseUnit, 2), List(Of AUnit))

            Dim objLine As New MeasureLineNode("Heat load")
            objLine.Topic = ResourcesUtil.GetString(8013, LanguageSelection.Current)
            objLine.Unit = objUnit
            objLine.DifferenceVisible = False
            objLine.Base = New HeatLoad(BaseResults.ScopeExcludingEffluent)
            objLine.Proposed = New HeatLoad(RemainingResults.ScopeExcludingEffluent)
            objLine.UnitsList = lstUnits
            objLine.DecimalPrecision = 1

            Return objLine
        End Function

    End Class

End Namespace
