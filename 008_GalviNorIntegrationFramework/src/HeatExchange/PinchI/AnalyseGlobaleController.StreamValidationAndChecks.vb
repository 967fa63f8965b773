' Validates the controller's pinch-analysis data and manages the checked state of exchangers and
' streams. Each Validate function takes an optional Stack(Of ValidationItem) and creates one when
' none is given. It pushes its findings and returns the same stack, so ValidateAll can pass one
' stack through exchangers, unmatched streams and the ΔT setting, in that order. Stream checks
' also clear the IsValid flag of each failing stream. AddErrorLog forwards finished stacks to the
' main controller, and the Check and Uncheck pairs share private helpers that find items by name
' and set ModuleGlobalChecked.
Imports GalviNor.Integration.Framework.BaseFramework
Imports System.Windows.Forms
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports GalviNor.Units


Namespace HeatExchange.PinchI

    Partial Public Class AnalyseGlobaleController
        Inherits BaseFramework.Controller.AUIController
        Implements System.Collections.Generic.IComparer(Of ProcessStream)

#Region "Validation"

        ''' <summary>
        ''' Runs every range and consistency check on one stream, found by name. It pushes an error
        ''' item for each failure and clears the stream's IsValid flag. Each check passes its own
        ''' fixed integer to its error items: 2 for duty, 3 for initial temperature, 4 for final
        ''' temperature, 5 for ΔTmin/2 and 6 for fluid type.
        ''' </summary>
        Public Function ValidateUnmatchedStream(ByVal StreamName As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            Dim item As ProcessStream = Me.mobjAllStreams.Find(StreamName, StreamName)
            ' With no stream of that name the stack comes back unchanged, and even the closing
            ' item at the end is not pushed.
            If item Is Nothing Then Return ErrorStack
            Dim LowerRange As AMeasure = Nothing
            Dim UpperRange As AMeasure = Nothing

            'Validate duty
            If UnitUtil.IsValidNumber(item.Duty) Then
                ' Duty must lie between -10,000,000 kW and 10,000,000 kW. The bounds are built as
                ' HeatLoad measures in kilowatts and compared directly with item.Duty.
                LowerRange = New HeatLoad(-10000000, HeatLoad.Unit.KiloWatt)
                UpperRange = New HeatLoad(10000000, HeatLoad.Unit.KiloWatt)
                If item.Duty < LowerRange Or item.Duty > UpperRange Then
                    ' The message shows the bounds in the unit matching the duty's current symbol,
                    ' rounded to whole numbers.
                    Dim Unit As HeatLoad.Unit = CType(UnitUtil.SymbolToUnit(item.Duty.CurrentUnitSymbol, HeatLoad.Unit.BaseUnit), HeatLoad.Unit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, _
                                                                     ResourcesUtil.GetString(STR_DUTY_OUTSIDE_EXPECTED_RANGE_OF_OPERATION) & UtilModule.FormatNumber(LowerRange.Value(Unit), 0) & Unit.Symbol & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(UpperRange.Value(Unit), 0) & Unit.Symbol & ").", _
                                                                     BaseFramework.enumSeverity.Errors, 2, _
                                                                     BaseEquipmentType.ANALYSEGLOBALE))
                    item.IsValid = False
                End If
            Else
                ' A duty that is not a valid number gets its own message and skips the range check
                ' entirely.
                ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, ResourcesUtil.GetString(STR_DUTY_IS_INVALID), BaseFramework.enumSeverity.Errors, 2, BaseEquipmentType.ANALYSEGLOBALE))
                item.IsValid = False
            End If

            'Validate initial supply temperature

            If UnitUtil.IsValidNumber(item.InitialTemperature) Then
                ' Initial temperature must lie between -500 °C and 5000 °C. A value of 6000 °C,
                ' for example, fails the upper bound and is reported with both bounds converted to
                ' the temperature's current unit.
                LowerRange = New Temperature(-500, Temperature.Unit.Celsius)
                UpperRange = New Temperature(5000, Temperature.Unit.Celsius)
                If item.InitialTemperature < LowerRange Or item.InitialTemperature > UpperRange Then
                    Dim Unit As Temperature.Unit = CType(UnitUtil.SymbolToUnit(item.InitialTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit), Temperature.Unit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, _
                                                                     ResourcesUtil.GetString(STR_INIT_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & UtilModule.FormatNumber(LowerRange.Value(Unit), 0) & Unit.Symbol & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(UpperRange.Value(Unit), 0) & Unit.Symbol & ").", _
                                                                     BaseFramework.enumSeverity.Errors, 3, _
                                                                     BaseEquipmentType.ANALYSEGLOBALE))
                    item.IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, ResourcesUtil.GetString(STR_INIT_TEMP_IS_INVALID), BaseFramework.enumSeverity.Errors, 3, BaseEquipmentType.ANALYSEGLOBALE))
                item.IsValid = False
            End If

            'Validate final supply temperature
            If UnitUtil.IsValidNumber(item.FinalTemperature) Then
                ' Final temperature has the same -500 °C to 5000 °C limits as the initial one,
                ' with its own messages and the integer 4.
                LowerRange = New Temperature(-500, Temperature.Unit.Celsius)
                UpperRange = New Temperature(5000, Temperature.Unit.Celsius)
                If item.FinalTemperature < LowerRange Or item.FinalTemperature > UpperRange Then
                    Dim Unit As Temperature.Unit = CType(UnitUtil.SymbolToUnit(item.FinalTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit), Temperature.Unit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, _
                                                                     ResourcesUtil.GetString(STR_FINAL_TEMP_OUTSIDE_EXPECTED_RANGE_OF_OPERATON) & UtilModule.FormatNumber(LowerRange.Value(Unit), 0) & Unit.Symbol & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(UpperRange.Value(Unit), 0) & Unit.Symbol & ").", _
                                                                     BaseFramework.enumSeverity.Errors, 4, _
                                                                     BaseEquipmentType.ANALYSEGLOBALE))
                    item.IsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, ResourcesUtil.GetString(STR_FINAL_TEMP_IS_INVALID), BaseFramework.enumSeverity.Errors, 4, BaseEquipmentType.ANALYSEGLOBALE))
                item.IsValid = False
            End If

            ' When the global ΔT flag is set, no per-stream ΔTmin/2 check runs. Otherwise the
            ' check runs for every fluid type except hot utility and environment.
            If Not mboolGlobalDeltaT Then
                If item.FluidType <> StreamType.enumStreamType.HotUtility And _
                item.FluidType <> StreamType.enumStreamType.Environment Then
                    'Validate Delta T min/2
                    If UnitUtil.IsValidNumber(item.TemperatureContribution) Then
                        ' The contribution is a DeltaTemperature bounded by -500 and 5000 degrees
                        ' Celsius. The label ΔTmin/2 is written literally in the message rather
                        ' than taken from resources.
                        LowerRange = New DeltaTemperature(-500, DeltaTemperature.Unit.Celsius)
                        UpperRange = New DeltaTemperature(5000, DeltaTemperature.Unit.Celsius)
                        If item.TemperatureContribution < LowerRange Or item.TemperatureContribution > UpperRange Then
                            Dim Unit As DeltaTemperature.Unit = CType(UnitUtil.SymbolToUnit(item.TemperatureContribution.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit), DeltaTemperature.Unit)
                            ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, _
                                                                             "ΔTmin/2" & ResourcesUtil.GetString(_IS_OUTSIDE_OF_THE_EXPECTED_RANGE) & UtilModule.FormatNumber(LowerRange.Value(Unit), 0) & Unit.Symbol & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(UpperRange.Value(Unit), 0) & Unit.Symbol & ").", _
                                                                             BaseFramework.enumSeverity.Errors, 5, _
                                                                             BaseEquipmentType.ANALYSEGLOBALE))
                            item.IsValid = False
                        End If
                    Else
                        ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, "ΔTmin/2" & ResourcesUtil.GetString(_IS_INVALID), BaseFramework.enumSeverity.Errors, 5, BaseEquipmentType.ANALYSEGLOBALE))
                        item.IsValid = False
                    End If
                End If

            End If

            ' Other counts as an undefined fluid type and always gives an error, whatever the
            ' stream's temperatures.
            If item.FluidType = StreamType.enumStreamType.Other Then
                ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, ResourcesUtil.GetString(STR_FLUID_TYPE_NOT_DEFINE), BaseFramework.enumSeverity.Errors, 6, BaseEquipmentType.ANALYSEGLOBALE))
                item.IsValid = False
            End If

            ' IsValid is only ever cleared in this method. The direction check below therefore
            ' runs only if the flag was True on entry and no check above failed in this call.
            If item.IsValid Then
                ' The temperatures decide the direction: initial 150 °C and final 40 °C means the
                ' stream cools and is treated as hot. Equal temperatures fall to the cold branch.
                If item.InitialTemperature > item.FinalTemperature Then
                    'Hot Stream
                    If IsColdStreamFluidType(item.FluidType) Then
                        ' A stream that cools must not carry a fluid type that
                        ' IsColdStreamFluidType reserves for cold streams.
                        ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, ResourcesUtil.GetString(STR_THE_FLUID_TYPE) & StreamType.StreamTypeToString(item.FluidType) & ResourcesUtil.GetString(STR_ONLY_POSSIBLE_FOR_COLD_STREAM), _
                                                                         BaseFramework.enumSeverity.Errors, 6, _
                                                                         BaseEquipmentType.ANALYSEGLOBALE))
                        item.IsValid = False
                    End If
                Else
                    'Cold Stream
                    If IsHotStreamFluidType(item.FluidType) Then
                        ' This is the mirror case: a stream that heats, or keeps a constant
                        ' temperature, must not carry a fluid type reserved for hot streams.
                        ErrorStack.Push(New BaseFramework.ValidationItem(StreamName, ResourcesUtil.GetString(STR_THE_FLUID_TYPE) & StreamType.StreamTypeToString(item.FluidType) & ResourcesUtil.GetString(STR_ONLY_POSSIBLE_FOR_HOT_STREAM), _
                                                                         BaseFramework.enumSeverity.Errors, 6, _
                                                                         BaseEquipmentType.ANALYSEGLOBALE))
                        item.IsValid = False
                    End If
                End If
            End If
            ' After all checks, an item carrying only the stream name and equipment type is
            ' pushed. Being pushed last, it sits on top of this stream's error items when the call
            ' returns.
            ErrorStack.Push(New ValidationItem(StreamName, BaseEquipmentType.ANALYSEGLOBALE))
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Validates each exchanger by name through ValidateExchanger, passing along the same stack
        ''' so that results build up in exchanger order.
        ''' </summary>
        Public Function ValidateAllExchangers(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            For Each exchanger As HeatExchanger.HeatExchanger In Me.mobjHeatExchangers
                ErrorStack = Me.ValidateExchanger(exchanger.Name, ErrorStack)
            Next
            Return ErrorStack
        End Function

        Public Function ValidateAllUnmatchedStreams(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            For Each stream As ProcessStream In Me.mobjAllStreams
                ' Streams that belong to an exchanger are skipped here; only streams not matched
                ' in any exchanger go through ValidateUnmatchedStream.
                If Not stream.IsInExchanger Then
                    ErrorStack = Me.ValidateUnmatchedStream(stream.Name, ErrorStack)
                End If
            Next
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Checks the minimum temperature approach setting: it must be a valid number whose Celsius
        ''' value lies between 0 and 5000. A value of 10 passes and -1 fails. Unlike the stream
        ''' checks, errors here are labelled with resource string 528 instead of a stream name and
        ''' use the integer 1.
        ''' </summary>
        Public Function ValidateDeltaT(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            ' These starting values are replaced before any comparison or message uses them.
            Dim LowerRange As Decimal = Decimal.MaxValue
            Dim UpperRange As Decimal = Decimal.MaxValue
            If UnitUtil.IsValidNumber(Me.mdecDeltaT) Then
                LowerRange = 0
                UpperRange = 5000
                ' Both bounds are whole Celsius values, and the message prints them without a unit
                ' symbol.
                If Me.mdecDeltaT.Value(Temperature.Unit.Celsius) < LowerRange Or Me.mdecDeltaT.Value(Temperature.Unit.Celsius) > UpperRange Then
                    ErrorStack.Push(New ValidationItem(ResourcesUtil.GetString(528), _
                                                       ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_OUTSIDE_EXPECTED_RANGE_OPERATION) & UtilModule.FormatNumber(LowerRange, 0) & ResourcesUtil.GetString(994) & UtilModule.FormatNumber(UpperRange, 0) & ").", _
                                                       enumSeverity.Errors, 1, _
                                                       BaseEquipmentType.ANALYSEGLOBALE))
                End If
            Else
                ErrorStack.Push(New ValidationItem(ResourcesUtil.GetString(528), _
                                                   ResourcesUtil.GetString(STR_MINIMUM_TEMP_APPROACH_INVALID), _
                                                   enumSeverity.Errors, 1, _
                                                   BaseEquipmentType.ANALYSEGLOBALE))
            End If
            ' This closing item is pushed whether or not an error was found, and it carries
            ' equipment type NONE rather than ANALYSEGLOBALE.
            ErrorStack.Push(New ValidationItem(ResourcesUtil.GetString(528), BaseEquipmentType.NONE))
            Return ErrorStack
        End Function

        ''' <summary>
        ''' The order matters when reading the result. A stack returns the last-pushed items first,
        ''' so ΔT items pop before unmatched-stream items, and those pop before exchanger items.
        ''' </summary>
        Public Function ValidateAll(Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
            ErrorStack = ValidateAllExchangers(ErrorStack)
            ErrorStack = ValidateAllUnmatchedStreams(ErrorStack)
            ErrorStack = ValidateDeltaT(ErrorStack)
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Raises ExchangerValidated with the stack before forwarding it, so listeners receive it
        ''' even when no main controller is set.
        ''' </summary>
        Public Sub AddExchangerToErrorLog(ByVal ErrorStack As Stack(Of ValidationItem))
            RaiseEvent ExchangerValidated(ErrorStack)
            Me.AddErrorLog(ErrorStack)
        End Sub

        ''' <summary>
        ''' Raises UnmatchedStreamValidated before forwarding, so listeners receive the stack even
        ''' when the log call does nothing.
        ''' </summary>
        Public Sub AddUnmatchedStreamToErrorLog(ByVal ErrorStack As Stack(Of ValidationItem))
            RaiseEvent UnmatchedStreamValidated(ErrorStack)
            Me.AddErrorLog(ErrorStack)
        End Sub

        ''' <summary>
        ''' Passes the stack to the main controller. A null stack or a missing main controller makes
        ''' the call do nothing.
        ''' </summary>
        Public Sub AddErrorLog(ByVal ErrorStack As Stack(Of ValidationItem))
            If ErrorStack Is Nothing Then Exit Sub
            If (Me._MainController Is Nothing) Then Exit Sub
            Me._MainController.AddErrorLog(ErrorStack)
        End Sub

        ''' <summary>
        ''' Asks the main controller to clean up log entries for the ANALYSEGLOBALE equipment type.
        ''' Nothing happens if no main controller is set.
        ''' </summary>
        Public Sub CleanUpErrorLog()
            If (Me._MainController Is Nothing) Then Exit Sub
            Me._MainController.CleanUpErrorLog(BaseEquipmentType.ANALYSEGLOBALE)
        End Sub

        ''' <summary>
        ''' Shows a fixed message box that is not localised; being Shared, it needs no controller
        ''' instance.
        ''' </summary>
        Public Shared Sub ShowFeatureNotAvailableYet()
            MessageBox.Show("This feature is not available yet.")
        End Sub

#End Region

        ''' <summary>
        ''' Combines the settings, loads, filters and collections by XOR, starting from 0, so the
        ''' order of the terms does not affect the result. Each collection field adds its own
        ''' GetHashCode, so the result depends on what those types return.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            GetHashCode = 0

            GetHashCode = GetHashCode Xor mboolIsStreamOnly.GetHashCode
            GetHashCode = GetHashCode Xor mboolGlobalDeltaT.GetHashCode
            GetHashCode = GetHashCode Xor mdecDeltaT.GetHashCode
            GetHashCode = GetHashCode Xor mdblHotPinchTemperature.GetHashCode
            GetHashCode = GetHashCode Xor mdblColdPinchTemperature.GetHashCode
            GetHashCode = GetHashCode Xor mdecScope.GetHashCode
            GetHashCode = GetHashCode Xor menumStreamDiagnosticFilter.GetHashCode
            GetHashCode = GetHashCode Xor mdecHotStreamLoad.GetHashCode
            GetHashCode = GetHashCode Xor mdecColdStreamLoad.GetHashCode

            GetHashCode = GetHashCode Xor mobjHeatExchangers.GetHashCode
            GetHashCode = GetHashCode Xor mobjSelectedStreams.GetHashCode
            GetHashCode = GetHashCode Xor mobjAllStreams.GetHashCode
            GetHashCode = GetHashCode Xor marrDiagnosticIgnoreList.GetHashCode
            GetHashCode = GetHashCode Xor marrDiagnosticExchangers.GetHashCode
            GetHashCode = GetHashCode Xor marrGroups.GetHashCode
            GetHashCode = GetHashCode Xor menumExtractionFilter.GetHashCode
        End Function

        ''' <summary>
        ''' Puts a new CachedValue instance in place of the old one, so nothing cached before this
        ''' call is read through marrCache again.
        ''' </summary>
        Public Sub ResetCache()
            Me.marrCache = New CachedValue(Of Object)
        End Sub

        ''' <summary>
        ''' Renames the tabbed document whose caption matches one resource string to the other,
        ''' depending on mboolIsStreamOnly. When it is False, a caption equal to resource 7182
        ''' becomes 7801, and when it is True the reverse happens. Only TabbedDocument controls from
        ''' the docking manager are touched, and the caption must match exactly.
        ''' </summary>
        Private Sub RefreshTabName()
            Dim strOldControlName As String
            Dim strNewControlName As String

            If Not Me.mboolIsStreamOnly Then
                strOldControlName = ResourcesUtil.GetString(7182)
                strNewControlName = ResourcesUtil.GetString(7801)
            Else
                strOldControlName = ResourcesUtil.GetString(7801)
                strNewControlName = ResourcesUtil.GetString(7182)
            End If

            For Each CDControl As TD.SandDock.DockControl In mobjDockingManager.GetDockControls
                If TypeOf CDControl Is TD.SandDock.TabbedDocument Then
                    If CDControl.Text = strOldControlName Then
                        CDControl.Text = strNewControlName
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns True only when the name equals one of the two captions that RefreshTabName
        ''' switches between.
        ''' </summary>
        Public Function IsDataFormNameValid(Name As String) As Boolean
            Dim boolResult As Boolean = False
            Select Case Name
                Case ResourcesUtil.GetString(7182)
                    boolResult = True
                Case ResourcesUtil.GetString(7801)
                    boolResult = True
                Case Else
                    boolResult = False
            End Select

            Return boolResult
        End Function

        ''' <summary>
        ''' Marks the named exchangers, along with their hot and cold streams, as checked.
        ''' </summary>
        Public Sub CheckExchangers(Exchangers As System.Collections.Generic.List(Of String))
            Me.ChangeExchangersCheckedStatus(Exchangers, True)
        End Sub

        ''' <summary>
        ''' Clears the checked mark on the named exchangers and on their hot and cold streams.
        ''' </summary>
        Public Sub UncheckExchangers(Exchangers As System.Collections.Generic.List(Of String))
            Me.ChangeExchangersCheckedStatus(Exchangers, False)
        End Sub

        ''' <summary>
        ''' For each name, finds the exchanger by IndexOf and sets ModuleGlobalChecked on it and on
        ''' its hot and cold streams, so all three stay in step. Names with no matching exchanger
        ''' (index -1) are skipped, as are streams that Find does not return.
        ''' </summary>
        Private Sub ChangeExchangersCheckedStatus(Exchangers As System.Collections.Generic.List(Of String), IsChecked As Boolean)
            If Me.mobjHeatExchangers Is Nothing Then
                Exit Sub
            End If

            Dim lngHeatExchangerIndex As Integer = -1
            Dim SomeStream As ProcessStream = Nothing

            For Each exchanger As String In Exchangers
                lngHeatExchangerIndex = Me.mobjHeatExchangers.IndexOf(exchanger)
                If lngHeatExchangerIndex <> -1 Then
                    Me.mobjHeatExchangers.Item(lngHeatExchangerIndex).ModuleGlobalChecked = IsChecked
                    ' The stream lookup passes the exchanger name together with the exchanger's
                    ' hot stream name; the cold stream lookup below works the same way.
                    SomeStream = Me.mobjAllStreams.Find(exchanger, Me.mobjHeatExchangers.Item(lngHeatExchangerIndex).HotStreamName)
                    If SomeStream IsNot Nothing Then
                        SomeStream.ModuleGlobalChecked = IsChecked
                    End If

                    SomeStream = Me.mobjAllStreams.Find(exchanger, Me.mobjHeatExchangers.Item(lngHeatExchangerIndex).ColdStreamName)
                    If SomeStream IsNot Nothing Then
                        SomeStream.ModuleGlobalChecked = IsChecked
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Marks the named streams as checked without touching any exchanger.
        ''' </summary>
        Public Sub CheckStreams(Streams As System.Collections.Generic.List(Of String))
            Me.ChangeStreamsCheckedStatus(Streams, True)
        End Sub

        Public Sub UncheckStreams(Streams As System.Collections.Generic.List(Of String))
            Me.ChangeStreamsCheckedStatus(Streams, False)
        End Sub

        ''' <summary>
        ''' Sets ModuleGlobalChecked only on each named stream. Unlike the exchanger variant, no
        ''' linked item is updated, and names that are not found (index -1) are ignored.
        ''' </summary>
        Private Sub ChangeStreamsCheckedStatus(Streams As System.Collections.Generic.List(Of String), IsChecked As Boolean)
            If Me.mobjAllStreams Is Nothing Then
                Exit Sub
            End If

            Dim lngStreamIndex As Integer = -1

            For Each stream As String In Streams
                lngStreamIndex = Me.mobjAllStreams.IndexOf(stream)
                If lngStreamIndex <> -1 Then
                    Me.mobjAllStreams.Item(lngStreamIndex).ModuleGlobalChecked = IsChecked
                End If
            Next
        End Sub
    End Class
End Namespace
