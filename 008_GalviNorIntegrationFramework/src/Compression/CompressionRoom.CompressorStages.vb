' Computes per-stage pressures, temperatures, powers and heat loads for a multistage gas
' compressor. UpdateCompressorStages first aligns the Compressor's stage dictionary with its stage
' count. It then adds or drops an oil-cooler entry according to compressor type, and dispatches on
' the calculation method. With a known capacity, the stages are evaluated in index order, each fed
' the previous stage's pressures, followed by the aftercooler and the oil cooler. With only a
' motor size, a Brent root search varies the full-load capacity until summed stage power meets 90%
' of the motor rating, and every stage is recomputed at each trial, so the Compressor object is
' mutated throughout the search.
Imports System.Collections.Generic

Imports System.Windows.Forms
Imports System.Drawing

Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.Exchanger
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.CustomControls
Imports GalviNor.Combustion
Imports GalviNor.Integration.LanguageResources

Namespace Compression

  Partial Public Class CompressionRoom
    Inherits BaseFramework.AEquipmentRoom

#Region "COMPRESSOR STAGE CALCULATIONS NEW METHOD"

    ''' <summary>
    ''' Brings the stage dictionary in line with NbOfStage before any calculation, because the later
    ''' loops look stages up by key and skip any key that is missing.
    ''' </summary>
    Private Sub UpdateCompressorStages(ByRef Compressor As Compressor)
      If Compressor.NbOfStage > Compressor.LastIntercoolerIndex() Then 'Ajout intercooler
        Do Until Compressor.NbOfStage = Compressor.LastIntercoolerIndex() + 1
          ' The ContainsKey check ends the loop when the next key already exists. Without it Add
          ' would throw on a duplicate key, and the loop would never end if LastIntercoolerIndex()
          ' did not advance.
          If Compressor.CompressorStage.ContainsKey(Compressor.LastIntercoolerIndex() + 1) Then
            Exit Do
          Else
            Compressor.CompressorStage.Add(Compressor.LastIntercoolerIndex() + 1, New CompressorStage())
          End If
        Loop
      ElseIf Compressor.NbOfStage <= Compressor.LastIntercoolerIndex() + 1 Then  'Retrait d'intercooler
        Do Until Compressor.NbOfStage = Compressor.LastIntercoolerIndex() + 1
          ' Each pass removes the entry at LastIntercoolerIndex() until the stage count and that
          ' index agree.
          Compressor.CompressorStage.Remove(Compressor.LastIntercoolerIndex())
        Loop
      End If


      Select Case Compressor.Type_Compressor
        Case CompressorType.ScrewOilInjected
          ' Only oil-injected screw compressors carry an oil-cooler entry, stored under key -2
          ' with water cooling. Other types have it removed, so it drops out of later
          ' calculations.
          If Not Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
            Dim stage As New CompressorStage()
            stage.CoolingSystemName = ""
            stage.Name = MyBase.Name

            stage.CoolingType = enumCoolingType.Water
            Compressor.CompressorStage.Add(-2, stage)
          End If
        Case Else
          If Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
            Compressor.CompressorStage.Remove(-2)
          End If
      End Select

      ' Any other calculation method leaves the stage results as they are.
      Select Case Compressor.CalculationMethod
        Case CalculationMethod.EstimationBasedOnMotorSize
          UpdateCompressorStagesWithMotorMethod(Compressor)

        Case CalculationMethod.BasedOnCompressorCapacity
          UpdateCompressorStagesWithCFM(Compressor)
      End Select

    End Sub

    ''' <summary>
    ''' Searches for the full-load capacity in cfm at which total stage power equals 90% of the
    ''' motor rating (see PowerFullLoadDifference). The bracket runs from just above zero to 7 cfm
    ''' per motor horsepower, e.g. up to 700 cfm for a 100 hp motor.
    ''' </summary>
    Private Sub UpdateCompressorStagesWithMotorMethod(ByRef Compressor As Compressor)
      If Not IsValid Then Exit Sub

      Dim qFullLoad As Decimal

      If UnitUtil.IsValidNumber(Compressor.MotorSize) Then
        qFullLoad = Me.zBrent(Compressor, 0.000001D, 7 * Compressor.MotorSize.Value(CoolingLoad.Unit.HorsePower))
      Else
        ' With a zero-width bracket, xm is 0 on the first convergence check, so zBrent returns 0
        ' and the capacity becomes 0.
        qFullLoad = Me.zBrent(Compressor, 0, 0)
      End If
      ' The stage results left in the dictionary come from the search's last trial, which is the
      ' returned capacity. This step stores that capacity with its air density and mole count.
      Dim densityOfAir As Density = AirDensity(Compressor.Name, Compressor.AmbientAirTemperature, Compressor.InitialPressure, Compressor.PressureDropInletFilter)
      Dim numberOfMol As Decimal = CalculateNumberOfMol(densityOfAir.Value(Density.Unit.KiloPerCubicMeter), qFullLoad, Compressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol))
      Compressor.CompressorCapacityFullLoad = New VolumeFlowGas(qFullLoad, densityOfAir, Compressor.MolarMass, numberOfMol, VolumeFlowGas.Unit.cfm)

    End Sub

    ''' <summary>
    ''' Chains the stages: Pin starts at 14.7 and Pout at zero, and each computed stage's pressures
    ''' are passed on so the next inlet follows from the previous discharge.
    ''' </summary>
    Private Sub UpdateCompressorStagesWithCFM(ByRef Compressor As Compressor)

      Dim Pin As Decimal = 14.7D
      Dim Pout As Decimal

      For i As Integer = 1 To Compressor.NbOfStage
        If Compressor.CompressorStage.ContainsKey(i) Then
          Dim CpStage As CompressorStage = Me.CompressorStageWithCFM(Compressor, i, Pout, Pin)
          ' A Nothing result (invalid efficiency or specific heat ratio) leaves the stored stage
          ' unchanged and does not advance Pin or Pout.
          If CpStage IsNot Nothing Then
            CpStage.Name = String.Concat(Compressor.Name, ResourcesUtil.GetString(STR_BRACKET_INTER), CStr(i), ")")
            Pin = CpStage.Pin
            Pout = CpStage.Pout
            Compressor.CompressorStage(i) = CpStage
          End If


        End If
      Next

      'AFTERCOOLER
      If Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
        ' The aftercooler is computed as stage -1 from the last stage's pressures. In a
        ' single-stage compressor it takes the compressor inlet conditions instead (see
        ' CompressorStageWithCFM).
        Dim CpStage As CompressorStage = CompressorStageWithCFM(Compressor, -1, Pout, Pin)
        If CpStage IsNot Nothing Then
          CpStage.Name = String.Concat(Compressor.Name, " (Aftercooler)")
          Compressor.CompressorStage(AFTERCOOLER_INDEX) = CpStage
        End If


      End If

      ' The oil cooler gets no compression calculation here; only its name and coolant flow rate
      ' are refreshed.
      If Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
        Dim cp As CompressorStage = Compressor.CompressorStage(OILCOOLER_INDEX)
        cp.Name = String.Concat(Compressor.Name, ResourcesUtil.GetString(910))
        cp.CoolingWaterAirFlowRate = New MassFlow(Me.CoolingWaterOrAirOilcoolerFlowRate(Compressor), MassFlow.Unit.KiloPerMinute)
        Compressor.CompressorStage(OILCOOLER_INDEX) = cp
      End If


    End Sub

    ''' <summary>
    ''' Builds a stage result on a copy of the stored stage, using absolute psi and Kelvin. Returns
    ''' Nothing when the polytropic efficiency or specific heat ratio is invalid. Returns an empty
    ''' CompressorStage when the index has no entry or any step throws. The ideal-compressor power
    ''' multiplies the flow by the compressor's own inlet absolute pressure (scaled by 101.325/14.7)
    ''' and by ln of the stage pressure ratio, not by the stage's Pin.
    ''' </summary>
    Private Function CompressorStageWithCFM(ByRef Compressor As Compressor, ByVal StageIndex As Decimal, ByVal Previous_Pout As Decimal, ByVal Previous_Pin As Decimal) As CompressorStage
      Try
        If Compressor.CompressorStage.ContainsKey(CInt(StageIndex)) Then
          'Retour des conditions au défaut pour bypass les anomalies ou bug de saisie...
          If Not UtilModule.IsValidNumber(Compressor.PolytropicEfficiency) Then Return Nothing

          If Not UtilModule.IsValidNumber(Compressor.SpecificHeatRatio) Then Return Nothing

          Dim Gamma As Decimal = UtilModule.TryParse(Compressor.SpecificHeatRatio)
          ' Efficiency is entered as a percent, so 80 becomes 0.8.
          Dim EfficiencyPoly As Decimal = Compressor.PolytropicEfficiency / 100

          Dim Result As New CompressorStage(Compressor.CompressorStage(CInt(StageIndex)), True)

          Dim ps As Decimal = UtilModule.TryParse(Compressor.InitialPressure.Value(Pressure.Unit.psiG))
          Dim ts As Decimal = UtilModule.TryParse(Compressor.AmbientAirTemperature.Value(Temperature.Unit.Celsius))
          Dim dp_interco As Decimal = UtilModule.TryParse(Compressor.PressureDropInIntercooler.Value(Pressure.Unit.psi))
          Dim pout2 As Decimal = UtilModule.TryParse(Compressor.DischargePressure.Value(Pressure.Unit.psiG))
          Dim tsout2 As Decimal = UtilModule.TryParse(Compressor.CompressorDischargeTemperature.Value(Temperature.Unit.Celsius))
          Dim mechLoss As Decimal = UtilModule.TryParse(Compressor.MechanicalLosses)
          Dim tintercooler As Decimal = UtilModule.TryParse(Compressor.TemperatureAfterIntercoolers.Value(Temperature.Unit.Celsius))
          Dim tempOil As Decimal = UtilModule.TryParse(Compressor.OilReturnTemperature.Value(Temperature.Unit.Celsius))

          Dim DPinletfilter As Decimal = UtilModule.TryParse(Compressor.PressureDropInletFilter.Value(Pressure.Unit.psi))

          Dim Air As New AirSteam.AirProperties()

          Dim Q As VolumeFlowGas = Me.GetCompressorCapacity(Compressor)

          'calcul du ratio par interCOOLER
          Result.P_ratio_per_stage = Me.zBrent_CalculatePout(Compressor, 0, 100)

          'pressure intake values from preceding stage, since nothing or intercooler pressure drop is insignficant we use the same value
          If (StageIndex = -1 And Compressor.NbOfStage = 1) Or (StageIndex = 1 And Compressor.NbOfStage > 1) Then
            ' This branch covers the first compressed stage: stage 1 of several, or the
            ' aftercooler of a single stage. Inlet is gauge pressure plus 14.7 minus the filter
            ' drop, e.g. 0 psig with a 0.5 psi drop gives 14.2. Negative results clamp to zero.
            Result.Pin = ps + 14.7D - DPinletfilter
            Result.Tin = ts + Zero_Celcius
            If Result.Pin < 0 Then Result.Pin = 0
          Else
            ' Later stages start at the previous discharge minus the intercooler drop, at the set
            ' after-intercooler temperature.
            Result.Pin = Previous_Pout - dp_interco
            Result.Tin = tintercooler + Zero_Celcius
          End If


          'pressure out from preceding stage and pression intake value from following stage are estimated, given P_ratio_per_stage determined previously
          Result.Pout = Result.Pin * Result.P_ratio_per_stage

          ' Guards every divisor used in the pressure ratio and in the polytropic exponent.
          If UtilModule.IsValidDenominator(Result.Pin) And UtilModule.IsValidDenominator(Gamma) And UtilModule.IsValidDenominator(Gamma * EfficiencyPoly) Then

            If Result.Tin * (Result.Pout / Result.Pin) > 0 Then
              Try
                ' Polytropic outlet temperature is T2 = T1·(P2/P1)^((γ−1)/(γ·ηp)). For example,
                ' 293.15 K, ratio 2, γ 1.4 and ηp 0.8 give an exponent of about 0.357 and about
                ' 375.5 K. The ^ is evaluated in Double, and an overflow on converting back falls
                ' to zero.
                Result.ToutFullLoad = Result.Tin * (Result.Pout / Result.Pin) ^ ((Gamma - 1) / (Gamma * EfficiencyPoly))
              Catch ex As Exception
                Result.ToutFullLoad = 0
              End Try
            Else
              Result.ToutFullLoad = 0
            End If
          Else
            Result.ToutFullLoad = 0
          End If

          ' Every zero fallback above becomes Tin, so a failed calculation shows no temperature
          ' rise rather than an outlet colder than the inlet.
          If Result.ToutFullLoad < Result.Tin Then Result.ToutFullLoad = Result.Tin

          Result.PowerFullLoad = Me.PowerFullLoad(Compressor, Result.Tin, Result.ToutFullLoad, Result.Pout / Result.Pin, CInt(StageIndex))

          Result.PowerAverageLoad = Me.PowerAverageLoad(Compressor, Average_Load(Compressor), Result.Tin, Result.ToutFullLoad, Result.Pout / Result.Pin, CInt(StageIndex))

          Result.ToutPartLoad = New Temperature(Me.ToutPartLoad(Compressor, Result.PowerAverageLoad, Result.ToutFullLoad, Result.Tin, Average_Load(Compressor), Result.Pout / Result.Pin, Result.PowerFullLoad, enumToutPartLoad.Real, CInt(StageIndex)), Temperature.Unit.Kelvin)

          Result.QOilFullLoad = Me.QOilFullLoad(Compressor, Result.Tin, Result.ToutFullLoad, Result.ToutFullLoad, Result.PowerFullLoad)

          Result.QOilAverageLoad = Me.QOilAverageLoad(Compressor, New CoolingLoad(Result.PowerAverageLoad, CoolingLoad.Unit.KiloWatt), New CoolingLoad(Result.PowerFullLoad, CoolingLoad.Unit.KiloWatt), New Temperature(Result.Tin, Temperature.Unit.Kelvin), New Temperature(Result.ToutFullLoad, Temperature.Unit.Kelvin), New Pressure(Result.Pin, Pressure.Unit.psi), New Pressure(Result.Pout, Pressure.Unit.psi), CInt(StageIndex)).Value(CoolingLoad.Unit.KiloWatt)
          Result.Oil_Masse = Me.Oil_Mass(Compressor, New CoolingLoad(Result.QOilAverageLoad, CoolingLoad.Unit.KiloWatt)).Value(MassFlow.Unit.KiloPerSecond)
          Result.Oil_Volume = Me.Oil_Volume(Compressor, New MassFlow(Result.Oil_Masse, MassFlow.Unit.KiloPerSecond)).Value(AbstractVolumeFlow.Unit.USGallonPerMinute)
          Result.QAirFullLoad = Me.QAirFullLoad(Compressor, Result.Tin, Result.ToutFullLoad, Result.QOilFullLoad, Result.PowerFullLoad)

          Dim ratio As Decimal = 0

          ' Part-load fraction of full-load power; it stays 0 when full-load power is zero or not
          ' a valid number.
          If UtilModule.IsValidDenominator(Result.PowerFullLoad) And UtilModule.IsValidNumber(Result.PowerAverageLoad) Then
            ratio = Result.PowerAverageLoad / Result.PowerFullLoad
          End If

          ' On oil-injected screws, intercooler stages get a zero air heat load; all other stages
          ' use the part-load model.
          If Compressor.Type_Compressor = CompressorType.ScrewOilInjected And IsIntercoolerIndex(CInt(StageIndex)) Then
            Result.QAirAverageLoad = New HeatLoad(0, HeatLoad.Unit.KiloWatt)
          Else
            Result.QAirAverageLoad = New HeatLoad(Me.QAirAverageLoad(Compressor, Result.Tin, Result.ToutFullLoad, Result.ToutPartLoad.Value(Temperature.Unit.Kelvin), Result.QOilFullLoad, Result.QOilAverageLoad, ratio, Result.PowerAverageLoad, Result.PowerFullLoad, Result.P_ratio_per_stage, CInt(StageIndex)), HeatLoad.Unit.KiloWatt)
          End If

          ' Mechanical losses are a percent added on top, e.g. 100 kW with 5 gives 105 kW.
          Result.PowerMechanicalLosses = Result.PowerAverageLoad * (1 + (mechLoss / 100))
          Result.PowerFullLoadMechanicalLosses = Result.PowerFullLoad * (1 + (mechLoss / 100))

          Result.CoolingWaterAirFlowRate = New MassFlow(Me.CoolingWaterOrAirFlowRate(Compressor, Result, CInt(StageIndex)), MassFlow.Unit.KiloPerMinute)

          ' Adiabatic efficiency is ((P2/P1)^((γ−1)/γ) − 1)/(T2/T1 − 1); the example above gives
          ' about 0.219/0.281 ≈ 0.78. It is skipped when Tout equals Tin, which would zero the
          ' denominator, and the copied value is then kept.
          If UtilModule.IsValidDenominator(Gamma) And UtilModule.IsValidDenominator(Result.Tin) And Result.ToutFullLoad / Result.Tin <> 1 Then
            Result.Adiabatic_efficiency = ((Result.Pout / Result.Pin) ^ ((Gamma - 1) / Gamma) - 1) / ((Result.ToutFullLoad / Result.Tin) - 1)
          End If

          'CALCUL DE LA PUISSANCE AU COMPRESSEUR IDEAL (KW)
          Result.PowerUsageIdealCompressor = 0.000278 * Q.Value(CType(AbstractVolumeFlow.Unit.cfm, GalviNor.Units.AMeasure.Unit)) / 35.287552 * 60 * (((((ps + 14.7D) - DPinletfilter) / 14.7D) * 101.325)) * Math.Log(Result.P_ratio_per_stage)

          Return Result
        Else
          Return New CompressorStage()
        End If
      Catch ex As Exception
        ' The error is logged and an empty stage is returned, which the callers store over the
        ' previous stage.
        ExceptionAppend(ex)
        Return New CompressorStage()
      End Try
    End Function

    ''' <summary>
    ''' Brent's method on PowerFullLoadDifference over capacity, in Single precision with an
    ''' absolute tolerance of 0.1. Each function value re-runs the whole stage calculation. The
    ''' endpoint signs are not compared. If 100 iterations pass without convergence, the current
    ''' best estimate b is returned. Returns -1 when the room is not valid.
    ''' </summary>
    Private Function zBrent(ByRef Compressor As Compressor, ByVal borneMin As Decimal, ByVal borneMax As Decimal) As Decimal
      If Not IsValid Then Return -1

      Dim ITMAX As Integer = 100               'Maximum allowed number of iterations.
      Dim eps As Single = 0.00000000003        'Machine floating-point precision.

      Dim d, e As Single
      Dim fc, p, q, r, s, tol1, xm As Single

      Dim a, b, c, fa, fb As Single

      Dim aDec As Decimal = borneMin
      Dim bDec As Decimal = borneMax
      Dim tolDec As Decimal = 0.1

      Dim iter As Integer

      a = aDec
      b = bDec
      fa = PowerFullLoadDifference(Compressor, a)
      fb = PowerFullLoadDifference(Compressor, b)

      fc = fb

      For iter = 1 To ITMAX
        ' When b and c lie on the same side of the root, c is reset to a so that b and c bracket
        ' it again, and the step history d and e restarts at the full width.
        If (fb * fc > 0) Then
          c = a ' Rename a, b, c and adjust bounding interval d.
          fc = fa
          d = b - a
          e = d
        End If

        ' Swaps so that b holds the smaller |f| and stays the best estimate, with c the opposite
        ' end of the bracket.
        If (Math.Abs(fc) < Math.Abs(fb)) Then
          a = b
          b = c
          c = a
          fa = fb
          fb = fc
          fc = fa
        End If

        ' tol1 combines a relative term in |b| with half the absolute tolerance. xm is half the
        ' bracket width, so the search stops once the bracket is within tolerance or f(b) is
        ' exactly zero.
        tol1 = CSng(2.0 * eps * Math.Abs(b) + 0.5 * tolDec)   ' Convergence check.
        xm = CSng(0.5 * (c - b))

        If (Math.Abs(xm) <= tol1 Or fb = 0) Then
          Return CDec(b)
        End If

        ' Interpolation is tried only if the step before was not tiny and |f| is falling. It uses
        ' the secant when a equals c, and inverse quadratic interpolation otherwise.
        If (Math.Abs(e) >= tol1 And Math.Abs(fa) > Math.Abs(fb)) Then
          ' If fa or fc is zero, s, q and r keep their previous values, which are zero before
          ' their first assignment.
          If (fa <> 0) Then
            s = fb / fa
          End If
          If (a = c) Then
            p = CSng(2.0 * xm * s)
            q = CSng(1.0 - s)
          Else
            If (fc <> 0) Then
              q = fa / fc
              r = fb / fc
            End If

            p = CSng(s * (2.0 * xm * q * (q - r) - (b - a) * (r - 1.0)))
            q = CSng((q - 1.0) * (r - 1.0) * (s - 1.0))
          End If

          If (p > 0) Then
            q = -q
          End If

          p = Math.Abs(p)

          ' The interpolated step is kept only if it stays well inside the bracket and is under
          ' half the step before last; otherwise the method falls back to bisection.
          If (2.0 * p < 3.0 * xm * q - Math.Abs(tol1 * q) And 2.0 * p < Math.Abs(e * q)) Then
            e = d
            If (Not q = 0) Then
              d = p / q
            End If
          Else
            d = xm
            e = d
          End If
        Else
          d = xm
          e = d
        End If

        a = b

        fa = fb
        ' Each step is at least tol1 toward c, so b keeps moving even when the interpolated step
        ' is tiny.
        If (Math.Abs(d) > tol1) Then
          b = b + d
        Else
          If (Not xm = 0) Then
            b = b + Math.Abs(tol1) * xm / Math.Abs(xm)
          End If
        End If

        fb = PowerFullLoadDifference(Compressor, b)
      Next iter
      Return CDec(b)
    End Function


    ''' <summary>
    ''' Full-load shaft power of one stage, which its callers treat as kW. Gas types other than
    ''' OtherGas and Air return -1, and exceptions propagate.
    ''' </summary>
    Private Function PowerFullLoad(ByRef Compressor As Compressor, ByVal Tin As Decimal, ByVal Tout As Decimal, ByVal P_Ratio_Per_Stage As Decimal, ByVal StageIndex As Integer) As Decimal
      Try
        Dim tempAir As Decimal = UtilModule.TryParse(Compressor.AmbientAirTemperature.Value(Temperature.Unit.Celsius))
        Dim gamma As Decimal = UtilModule.TryParse(Compressor.SpecificHeatRatio)
        Dim EfficiencyPoly As Decimal = UtilModule.TryParse(Compressor.PolytropicEfficiency) / 100
        Dim CompressibilityFactor As Decimal = UtilModule.TryParse(Compressor.CompressibilityFactor)

        Dim GasConstant As Decimal = 8.314D

        Dim PowerFullLoad_Result As Decimal

        Dim Beta_per_stage2 As Decimal = -1

        Dim PowerFullLoad_Result2 As Decimal = -1

        Dim Air As New AirSteam.AirProperties()

        Dim Q As VolumeFlowGas = Me.GetCompressorCapacity(Compressor)
        Select Case Compressor.GasType
          Case EnumGasType.OtherGas
            ' β is the polytropic exponent n = 1/(1 − (γ−1)/(γ·ηp)). With γ 1.4 and ηp 0.8 it is
            ' 1/(1 − 0.357) ≈ 1.556, so (β−1)/β equals the temperature exponent used for the
            ' outlet temperature.
            Beta_per_stage2 = (1 / (1 - ((gamma - 1) / gamma / EfficiencyPoly)))


            Dim PressureDrop As Decimal = -1

            If Compressor.NbOfStage.Equals(1) And StageIndex = -1 Or StageIndex.Equals(1) Then
              PressureDrop = Compressor.PressureDropInletFilter.Value(Pressure.Unit.psi)
            Else
              PressureDrop = Compressor.PressureDropInIntercooler.Value(Pressure.Unit.psi)
            End If

            ' Polytropic work: Z · mass flow (kg/s) / molar mass (g/mol) gives kmol/s. Multiplied
            ' by 8.314·Tin·n/(n−1)·(ratio^((n−1)/n) − 1)/ηp, this yields kJ/s.
            PowerFullLoad_Result2 = Compressor.CompressibilityFactor * Q.Value(CType(VolumeFlowGas.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit)) / (Compressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol)) * 8.314 * Tin * (Beta_per_stage2 / (Beta_per_stage2 - 1)) * (P_Ratio_Per_Stage ^ ((Beta_per_stage2 - 1) / Beta_per_stage2) - 1) / EfficiencyPoly

          Case EnumGasType.Air
            ' For air, power is mass flow times the dry-air enthalpy rise between the outlet and
            ' inlet temperatures, converted from Kelvin to Celsius. γ and ηp enter only through
            ' Tout.
            Dim HsortieAtm_par_kg_sec_sec As Decimal = Air.EnthalpyAbsoluteHumidity(Tout - Zero_Celcius, 0)
            Dim HEntreeAtm_par_kg_sec_sec As Decimal = Air.EnthalpyAbsoluteHumidity(Tin - Zero_Celcius, 0)
            PowerFullLoad_Result2 = Q.Value(CType(VolumeFlowGas.Unit.KiloPerSecond, GalviNor.Units.AMeasure.Unit)) * (HsortieAtm_par_kg_sec_sec - HEntreeAtm_par_kg_sec_sec)
        End Select
        Return PowerFullLoad_Result2
      Catch ex As Exception
        Console.WriteLine(ex.ToString)
        ' A failure is passed to the caller rather than reported as zero power.
        Throw
      End Try
    End Function

    ''' <summary>
    ''' Sums the full-load power of every entry except the oil cooler at key -2, so the aftercooler
    ''' entry is included. Returns -1 on error.
    ''' </summary>
    Private Function PowerFullLoadTotal(ByRef Compressor As Compressor) As Decimal
      Try
        Dim result As Decimal = 0
        For Each key As Integer In Compressor.CompressorStage.Keys
          If key = -2 Then Continue For
          result += CDec(Compressor.CompressorStage(key).PowerFullLoad)
        Next key
        Return result
      Catch ex As Exception
        ExceptionAppend(ex)
        Return -1
      End Try
    End Function

    ''' <summary>
    ''' Objective for zBrent: it sets the trial capacity in cfm, recomputes all stages, and returns
    ''' total stage power minus 90% of motor kW. The result is zero at the sought capacity, e.g. a
    ''' target of 67.5 kW for a 75 kW motor. A caught exception returns -1, which zBrent uses as an
    ''' ordinary function value.
    ''' </summary>
    Private Function PowerFullLoadDifference(ByRef Compressor As Compressor, ByVal CompressorCapacity As Decimal) As Decimal
      'REMETTRE VALEURS INITIALES
      Try
        Dim densityOfAir As Density = AirDensity(Compressor.Name, Compressor.AmbientAirTemperature, Compressor.InitialPressure, Compressor.PressureDropInletFilter)
        Dim numberOfMol As Decimal = CalculateNumberOfMol(densityOfAir.Value(Density.Unit.KiloPerCubicMeter), CompressorCapacity, Compressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol))
        Compressor.CompressorCapacityFullLoad = New VolumeFlowGas(CompressorCapacity, densityOfAir, Compressor.MolarMass, numberOfMol, VolumeFlowGas.Unit.cfm)
        UpdateCompressorStagesWithCFM(Compressor)
        Return CDec((PowerFullLoadTotal(Compressor) - (0.9 * Compressor.MotorSize.Value(CoolingLoad.Unit.KiloWatt))))
      Catch ex As Exception
        Return -1
      End Try

    End Function


#End Region


  End Class

End Namespace
