''' <summary>
''' Sizes a countercurrent heat exchange between a hot source stream and a cold demand stream, with
''' all temperatures in °C and loads in kW. CalculHeatExchanger turns each stream's load and
''' temperature span into a capacity flow, then bounds the exchanged energy by both loads and by the
''' minimum approach (the sum of the two contributions). It then rebuilds both outlet temperatures
''' from that energy and derives the LMTD from the two terminal differences. Min and Max are local
''' helpers, and Max keeps a failed LMTD at no less than -1.
''' </summary>
Public Module CalculateAirHeater
    ''' <summary>
    ''' Returns -1 for no values and the single value for one; otherwise scans every value,
    ''' including the first one again, and keeps the smallest.
    ''' </summary>
    Private Function Min(ByVal ParamArray Values() As Decimal) As Decimal
        Select Case Values.GetLength(0)
            Case 0
                Return -1
            Case 1
                Return Values(0)
        End Select

        Dim v As Decimal = Values(0)
        Dim i As Integer
        For i = 0 To Values.GetLength(0) - 1
            If v > Values(i) Then v = Values(i)
        Next
        Return v
    End Function

    ''' <summary>
    ''' Mirrors Min, keeping the largest value, with -1 for no values.
    ''' </summary>
    Private Function Max(ByVal ParamArray Values() As Decimal) As Decimal
        Select Case Values.GetLength(0)
            Case 0
                Return -1
            Case 1
                Return Values(0)
        End Select

        Dim v As Decimal = Values(0)
        Dim i As Integer
        For i = 0 To Values.GetLength(0) - 1
            If v < Values(i) Then v = Values(i)
        Next
        Return v
    End Function

    Public Function CalculHeatExchanger(ByVal SupplyTempHot As Units.Temperature, _
                                     ByVal TargetTempHot As Units.Temperature, _
                                     ByVal LoadHot As Units.HeatLoad, _
                                     ByVal ContribHot As Units.DeltaTemperature, _
                                     ByVal SupplyTempCold As Units.Temperature, _
                                     ByVal TargetTempCold As Units.Temperature, _
                                     ByVal LoadCold As Units.HeatLoad, _
                                     ByVal ContribCold As Units.DeltaTemperature) As HeatExchangerCalculationResults


        Dim Results As HeatExchangerCalculationResults _
        = New HeatExchangerCalculationResults(-1.0D)


        ' Any input that is not a valid number is replaced by zero in the unit the later
        ' arithmetic reads, so the calculation never fails on missing data.
        If Not Units.UnitUtil.IsValidNumber(SupplyTempHot) Then SupplyTempHot = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
        If Not Units.UnitUtil.IsValidNumber(TargetTempHot) Then TargetTempHot = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
        If Not Units.UnitUtil.IsValidNumber(LoadHot) Then LoadHot = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
        If Not Units.UnitUtil.IsValidNumber(ContribHot) Then ContribHot = New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius)

        If Not Units.UnitUtil.IsValidNumber(SupplyTempCold) Then SupplyTempCold = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
        If Not Units.UnitUtil.IsValidNumber(TargetTempCold) Then TargetTempCold = New Units.Temperature(0, Units.Temperature.Unit.Celsius)
        If Not Units.UnitUtil.IsValidNumber(LoadCold) Then LoadCold = New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
        If Not Units.UnitUtil.IsValidNumber(ContribCold) Then ContribCold = New Units.DeltaTemperature(0, Units.DeltaTemperature.Unit.Celsius)


        'Capacity flow
        Dim FlowRateCold As Decimal
        ' Capacity flow in kW/°C is the load over the stream's temperature span. A span that is
        ' not a valid denominator leaves the flow at zero, which makes that stream's limit energy
        ' zero.
        If Units.UnitUtil.IsValidDenominator(TargetTempCold - SupplyTempCold, Units.DeltaTemperature.Unit.Celsius) Then
            FlowRateCold = LoadCold.Value(Units.HeatLoad.Unit.KiloWatt) / (TargetTempCold - SupplyTempCold).Value(Units.DeltaTemperature.Unit.Celsius)
        Else
            FlowRateCold = Nothing
        End If

        Dim FlowRateHot As Decimal
        If Units.UnitUtil.IsValidDenominator(SupplyTempHot - TargetTempHot, Units.DeltaTemperature.Unit.Celsius) Then
            FlowRateHot = LoadHot.Value(Units.HeatLoad.Unit.KiloWatt) / (SupplyTempHot - TargetTempHot).Value(Units.DeltaTemperature.Unit.Celsius)
        Else
            FlowRateHot = Nothing
        End If


        'Target without correction factor
        Dim NoCorrectionFactor As New Units.DeltaTemperature(ContribHot.Value(Units.DeltaTemperature.Unit.Celsius) + ContribCold.Value(Units.DeltaTemperature.Unit.Celsius), Units.DeltaTemperature.Unit.Celsius)

        ' Halving the minimum approach on each side means CriticalAMTD <= CriticalTargetCold
        ' exactly when the hot supply exceeds the cold supply by no more than the minimum
        ' approach. In that case no exchange is possible and the function returns Nothing.
        Dim CriticalAMTD As Decimal = SupplyTempHot.Value(Units.Temperature.Unit.Celsius) - NoCorrectionFactor.Value(Units.DeltaTemperature.Unit.Celsius) / 2

        ' The hot stream cannot be cooled below its target, nor below the cold supply plus the
        ' minimum approach.
        Dim CriticalTargetHot As Decimal = Units.UnitUtil.UnitMax(TargetTempHot, SupplyTempCold.Add(NoCorrectionFactor)).Value(Units.Temperature.Unit.Celsius)
        Dim CriticalTargetCold As Decimal = SupplyTempCold.Value(Units.Temperature.Unit.Celsius) + NoCorrectionFactor.Value(Units.DeltaTemperature.Unit.Celsius) / 2
        ' The cold stream cannot be heated above its target, nor above the hot supply less the
        ' minimum approach.
        Dim CriticalSupplyCold As Decimal = Units.UnitUtil.UnitMin(TargetTempCold, SupplyTempHot.Substract(NoCorrectionFactor)).Value(Units.Temperature.Unit.Celsius)

        If CriticalAMTD <= CriticalTargetCold Then Return Nothing

        Dim HotLimitEnergy As Decimal = (SupplyTempHot.Value(Units.Temperature.Unit.Celsius) - CriticalTargetHot) * FlowRateHot
        Dim ColdLimitEnergy As Decimal = (CriticalSupplyCold - SupplyTempCold.Value(Units.Temperature.Unit.Celsius)) * FlowRateCold

        ' Example: hot 150→60 °C at 900 kW gives a flow of 10; cold 20→100 °C at 400 kW gives 5;
        ' contributions 5+5 give an approach of 10. The limits are (150-60)·10=900 and
        ' (100-20)·5=400, so the minimum is 400.
        Dim EnergyExchanged As Decimal = Min(LoadHot.Value(Units.HeatLoad.Unit.KiloWatt), LoadCold.Value(Units.HeatLoad.Unit.KiloWatt), HotLimitEnergy, ColdLimitEnergy)

        ' The hot load is tested first, so when both loads equal the exchanged energy the source
        ' side is the one reported as fully met.
        If EnergyExchanged = LoadHot.Value(Units.HeatLoad.Unit.KiloWatt) Then
            Results.PotentialTickOff = TickOff.YesSource
        ElseIf EnergyExchanged = LoadCold.Value(Units.HeatLoad.Unit.KiloWatt) Then
            Results.PotentialTickOff = TickOff.YesDemand
        Else
            Results.PotentialTickOff = TickOff.No
        End If


        ' Select Case takes the first matching value in order, so zero energy wins over every
        ' other case. A limit equal to a load is handled as that load.
        Select Case EnergyExchanged
            Case 0.0D 'Case Workding Divisions to Zero
                Results.LMTD = 0
                Results.SupplyTemperatureHotStream = SupplyTempHot.Value(Units.Temperature.Unit.Celsius)
                Results.SupplyTemperatureColdStream = SupplyTempCold.Value(Units.Temperature.Unit.Celsius)
                Results.CalculatedTargetTemperatureHotStream = SupplyTempHot.Value(Units.Temperature.Unit.Celsius)
                Results.CalculatedTargetTemperatureColdStream = SupplyTempCold.Value(Units.Temperature.Unit.Celsius)
                Results.EnergyExchanged = New Units.HeatLoad(EnergyExchanged, Units.HeatLoad.Unit.KiloWatt)
                Return Results
            ' The hot stream reaches its own target, and the cold outlet follows from the energy
            ' balance: supply plus energy over flow.
            Case LoadHot.Value(Units.HeatLoad.Unit.KiloWatt)
                If IsValidDenominator(FlowRateCold) Then
                    CriticalTargetCold = Decimal.Divide(EnergyExchanged + (FlowRateCold * SupplyTempCold.Value(Units.Temperature.Unit.Celsius)), FlowRateCold)
                Else
                    CriticalTargetCold = Nothing
                End If
                CriticalTargetHot = TargetTempHot.Value(Units.Temperature.Unit.Celsius)
            ' Example continued: 400 matches the cold load, so the hot outlet is
            ' (10·150-400)/10=110 °C and the cold outlet is its target of 100 °C.
            Case LoadCold.Value(Units.HeatLoad.Unit.KiloWatt)
                If IsValidDenominator(FlowRateHot) Then
                    CriticalTargetHot = Decimal.Divide(FlowRateHot * SupplyTempHot.Value(Units.Temperature.Unit.Celsius) - EnergyExchanged, FlowRateHot)
                Else
                    CriticalTargetHot = Nothing
                End If
                CriticalTargetCold = TargetTempCold.Value(Units.Temperature.Unit.Celsius)
            ' When an approach limit binds, both outlets come from the energy balance.
            Case HotLimitEnergy
                If IsValidDenominator(FlowRateHot) Then
                    CriticalTargetHot = Decimal.Divide(FlowRateHot * SupplyTempHot.Value(Units.Temperature.Unit.Celsius) - EnergyExchanged, FlowRateHot)
                Else
                    CriticalTargetHot = Nothing
                End If
                If IsValidDenominator(FlowRateCold) Then
                    CriticalTargetCold = Decimal.Divide(EnergyExchanged + (FlowRateCold * SupplyTempCold.Value(Units.Temperature.Unit.Celsius)), FlowRateCold)
                Else
                    CriticalTargetCold = Nothing
                End If
            Case ColdLimitEnergy
                If IsValidDenominator(FlowRateCold) Then
                    CriticalTargetCold = Decimal.Divide(EnergyExchanged + (FlowRateCold * SupplyTempCold.Value(Units.Temperature.Unit.Celsius)), FlowRateCold)
                Else
                    CriticalTargetCold = Nothing
                End If
                If IsValidDenominator(FlowRateHot) Then
                    CriticalTargetHot = Decimal.Divide(FlowRateHot * SupplyTempHot.Value(Units.Temperature.Unit.Celsius) - EnergyExchanged, FlowRateHot)
                Else
                    CriticalTargetHot = Nothing
                End If
        End Select

        ' The hot-end difference is the hot inlet less the cold outlet. It is floored at 0.01 so
        ' the ratio inside the logarithm stays positive.
        Dim SmallestAMTD As Decimal = SupplyTempHot.Value(Units.Temperature.Unit.Celsius) - CriticalTargetCold
        If SmallestAMTD < 0.01D Then SmallestAMTD = 0.01D

        ' The cold-end difference is the hot outlet less the cold inlet. Example: 150-100=50 and
        ' 110-20=90.
        Dim LargestAMTD As Decimal = CriticalTargetHot - SupplyTempCold.Value(Units.Temperature.Unit.Celsius)

        If LargestAMTD = 0 Then
            Results.LMTD = -1
        Else
            If IsValidDenominator(LargestAMTD) Then
                ' Equal differences would give 0/ln(1), so their common value, which is the limit
                ' of the formula, is used instead.
                If Math.Round(SmallestAMTD, 5) = Math.Round(LargestAMTD, 5) Then
                    Results.LMTD = SmallestAMTD
                Else
                    ' Example: (50-90)/ln(50/90) = -40/-0.588 ≈ 68.0 °C. A negative result is
                    ' raised to -1.
                    Results.LMTD = Max(-1, CType(SmallestAMTD - LargestAMTD, Double) / Math.Log(CType(SmallestAMTD / LargestAMTD, Double)))
                End If
            Else
                Results.LMTD = Nothing
            End If
        End If


        ' The supply temperatures are echoed back in °C alongside the rebuilt outlets, so callers
        ' read all four in one unit.
        Results.SupplyTemperatureHotStream = SupplyTempHot.Value(Units.Temperature.Unit.Celsius)
        Results.SupplyTemperatureColdStream = SupplyTempCold.Value(Units.Temperature.Unit.Celsius)
        Results.CalculatedTargetTemperatureHotStream = CriticalTargetHot
        Results.CalculatedTargetTemperatureColdStream = CriticalTargetCold
        Results.EnergyExchanged = New Units.HeatLoad(EnergyExchanged, Units.HeatLoad.Unit.KiloWatt)

        Return Results
    End Function
End Module
