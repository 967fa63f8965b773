' Computes pinch-analysis targets from a list of process streams. Calculus turns each usable
' stream into rows of an interval table, sorts the endpoint temperatures and cascades interval
' heat balances to get minimum hot and cold utilities. It then builds composite-curve and cascade
' points and returns them as PinchPoint rows. Two private Decimal grids carry the whole
' computation: CourbesComposites works on temperatures shifted by half the approach,
' GrandeComposite on unshifted temperatures, and each is sorted by its own recursive partition
' sort before any other column is filled. Results also go into fields behind the read-only
' properties, so those properties reflect only the latest Calculus call.
Option Explicit On
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model

    Public Class DllCanPinch
        ''' <summary>
        ''' For n streams, rows 1 to 2n hold the sorted shifted endpoint temperatures in column 0.
        ''' Later columns hold interval widths, one heat-rate column per stream, net rate, interval
        ''' deficit, plain cascade and feasible cascade. Row 2n+1 receives the top of the feasible
        ''' cascade.
        ''' </summary>
        Private CourbesComposites(,) As Decimal
        ''' <summary>
        ''' Same row layout on unshifted temperatures. After the per-stream columns it holds summed
        ''' hot and cold rates, then the cumulative hot and cold enthalpies that trace the composite
        ''' curves.
        ''' </summary>
        Private GrandeComposite(,) As Decimal
        Private StreamInfos As IList(Of IMinimumStreamInfo)
        Private HotLoad As Decimal, ColdLoad As Decimal
        ''' <summary>
        ''' PinchPointList holds one shifted pinch temperature, or 0 when no pinch was found.
        ''' DTminimum is half the global approach, or 0 when individual approaches are used.
        ''' </summary>
        Private DTminimum As Decimal, PinchPointList As Decimal, HotPinch As Decimal, ColdPinch As Decimal
        Private MinimumHot As Decimal, MinimumCold As Decimal
        Private MinTemperatureForHotUtility As Decimal, MaxTemperatureForColdUtility As Decimal
        Private IsStreamOnly As Boolean = False ' This class has a constructor for stream only composite calculus

        ''' <summary>
        ''' 28 is the largest number of decimals Math.Round accepts for a Decimal.
        ''' </summary>
        Private Const MAX_ROUND As Integer = 28

        ''' <summary>
        ''' Starting values for the min and max searches over stream temperatures; a stream whose
        ''' temperatures lie beyond ±10000 °C never replaces them.
        ''' </summary>
        Private Const HOTEST As Decimal = 10000D
        Private Const COLDEST As Decimal = -10000D

#Region " Output Properties "

        Public ReadOnly Property PinchPoint As Decimal
            Get
                Return PinchPointList
            End Get
        End Property

        Public ReadOnly Property HotPinchTemperature As Decimal
            Get
                Return HotPinch
            End Get
        End Property

        Public ReadOnly Property ColdPinchTemperature As Decimal
            Get
                Return ColdPinch
            End Get
        End Property

        Public ReadOnly Property MinimumHotUtility As Decimal
            Get
                Return MinimumHot
            End Get
        End Property

        Public ReadOnly Property MinimumColdUtility As Decimal
            Get
                Return MinimumCold
            End Get
        End Property

        Public ReadOnly Property MinTemperatureForHotUtilityUsage As Decimal
            Get
                Return MinTemperatureForHotUtility
            End Get
        End Property

        Public ReadOnly Property MaxTemperatureForColdUtilityUsage As Decimal
            Get
                Return MaxTemperatureForColdUtility
            End Get
        End Property

        Public ReadOnly Property HotStreamLoad As Decimal
            Get
                Return HotLoad
            End Get
        End Property

        Public ReadOnly Property ColdStreamLoad As Decimal
            Get
                Return ColdLoad
            End Get
        End Property

        Public ReadOnly Property DTMin As Decimal
            Get
                ' Calculus stores Decimal.MaxValue for an invalid global DT; when IsValidNumber
                ' rejects the stored value, MaxValue is returned rather than doubling it, which
                ' would overflow Decimal.
                If Not UtilModule.IsValidNumber(DTminimum) Then
                    Return Decimal.MaxValue
                End If

                ' Doubling the stored half-approach gives back the global DT last passed to
                ' Calculus.
                Return DTminimum * 2
            End Get
        End Property

#End Region

        Public Sub New(Optional ByVal StreamOnly As Boolean = False)
            IsStreamOnly = StreamOnly
        End Sub

        ''' <summary>
        ''' Returns one PinchPoint per sorted row, each built from five values: hot composite
        ''' enthalpy, real temperature, cold composite enthalpy, feasible cascade heat and shifted
        ''' temperature. Returns an empty list for no streams, no usable streams, an invalid global
        ''' DT or any exception. Utility, load and pinch fields are set as side effects.
        ''' </summary>
        Public Function Calculus(ByVal DT As GalviNor.Units.DeltaTemperature, ByVal Streams As IList(Of PinchStreamInfo), ByVal IsUsingIndividualDT As Boolean) As List(Of PinchPoint)
            Dim PinchPoints As New List(Of PinchPoint), PPoint As PinchPoint
            Try
                Const ek As Integer = 0
                ' hm and ht start high and fall to the lowest hot target and lowest cold supply
                ' temperature. co and cu start low and rise to the highest hot supply and highest
                ' cold target, bounding the hot and cold composite spans.
                Dim hm As New Decimal(HOTEST)
                Dim co As New Decimal(COLDEST)
                Dim ht As New Decimal(HOTEST)
                Dim cu As New Decimal(COLDEST)
                Dim dav, hmav, cou, htav As Decimal
                Dim IsDavSeen, IsDavMin, IsCouMin, lv As Boolean, info As PinchStreamInfo
                Dim DeletedStreamCount As Integer = 0
                Dim DeletedHotStreamCount As Integer = 0
                Dim DeletedColdStreamCount As Integer = 0
                If Streams Is Nothing OrElse Streams.Count.Equals(0) Then
                    Return PinchPoints
                End If

                ' With individual approaches each stream is shifted by its own DT below, so no
                ' global half-shift applies. Otherwise half the global DT moves hot temperatures
                ' down and cold ones up, e.g. DT 10 °C gives ±5 °C.
                If IsUsingIndividualDT Then
                    DTminimum = 0
                ElseIf UnitUtil.IsValidNumber(DT) Then
                    DTminimum = DT.Value(DeltaTemperature.Unit.Celsius) / 2
                Else
                    DTminimum = Decimal.MaxValue
                    Return PinchPoints
                End If

                StreamInfos = New List(Of IMinimumStreamInfo)
                For Each info In Streams
                    ' Utility streams and streams rejected by TargetingTool.ValidateStream are
                    ' left out; And evaluates ValidateStream even for utility streams.
                    If Not TypeOf info.Stream Is UtilityStream And TargetingTool.ValidateStream(info.Stream) Then
                        Dim InitialTemp As Decimal = info.Stream.InitialTemperature.Value(Temperature.Unit.Celsius)
                        Dim FinalTemp As Decimal = info.Stream.FinalTemperature.Value(Temperature.Unit.Celsius)
                        If IsUsingIndividualDT Then
                            If Not UnitUtil.IsValidNumber(info.DT) Then
                                ' An invalid individual DT is replaced by 0 °C, so the stream is
                                ' used unshifted.
                                info.DT = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
                            End If
                            ' Hot streams move down and cold streams up by the full individual DT,
                            ' e.g. hot 150→50 with DT 10 becomes 140→40.
                            If info.IsHotStream Then
                                InitialTemp -= info.DT.Value(DeltaTemperature.Unit.Celsius)
                                FinalTemp -= info.DT.Value(DeltaTemperature.Unit.Celsius)
                            Else
                                InitialTemp += info.DT.Value(DeltaTemperature.Unit.Celsius)
                                FinalTemp += info.DT.Value(DeltaTemperature.Unit.Celsius)
                            End If
                        End If
                        ' HeatRate reads the original stream temperatures; a shift leaves their
                        ' difference unchanged.
                        StreamInfos.Add(New GalviNor.Integration.Framework.HeatExchange.PinchII.Model.MinimumStreamInfo(info.Stream.Name, InitialTemp, FinalTemp, HeatRate(info), info.Duty))
                    Else
                        DeletedStreamCount += 1
                    End If
                Next

                ' Nothing usable remains, so the grids are not built and the output fields keep
                ' their previous values.
                If StreamInfos.Count.Equals(0) Then
                    Return PinchPoints
                End If

                ' Rows run 0 to 2n+1 and columns 0 to 2n+4. With n = 2 the shifted grid uses
                ' columns 2–3 for stream rates, 4 for net rate, 5 for deficit, 6 for cascade and 7
                ' for feasible cascade. The other grid uses 4–5 for summed rates and 6–7 for
                ' enthalpies.
                ReDim CourbesComposites(2 * StreamInfos.Count + 1, StreamInfos.Count * 2 + 4)
                ReDim GrandeComposite(2 * StreamInfos.Count + 1, StreamInfos.Count * 2 + 4)
                ' Flags which per-stream columns belong to hot streams; this sets the sign in the
                ' net rate and splits the hot and cold sums.
                Dim HotDelta(2 * StreamInfos.Count + 2) As Boolean

                Dim Stream As IMinimumStreamInfo
                Dim i As Integer = 0
                ' Each stream adds two rows, supply and target, so i ends at 2n. Rows stay
                ' unsorted until the Tri calls.
                For Each Stream In StreamInfos
                    If IsHotStream(Stream) Then
                        DeletedHotStreamCount += 1
                        i += 1
                        CourbesComposites(i, 0) = Stream.InitialTemperature - DTminimum
                        GrandeComposite(i, 0) = Stream.InitialTemperature
                        i += 1
                        CourbesComposites(i, 0) = Stream.FinalTemperature - DTminimum
                        GrandeComposite(i, 0) = Stream.FinalTemperature
                        If Stream.InitialTemperature > co Then
                            co = Stream.InitialTemperature
                        End If
                        If Stream.FinalTemperature < hm Then
                            hm = Stream.FinalTemperature
                        End If
                    Else 'Cold stream
                        DeletedColdStreamCount += 1
                        i += 1
                        CourbesComposites(i, 0) = Stream.InitialTemperature + DTminimum
                        GrandeComposite(i, 0) = Stream.InitialTemperature
                        i += 1
                        CourbesComposites(i, 0) = Stream.FinalTemperature + DTminimum
                        GrandeComposite(i, 0) = Stream.FinalTemperature
                        If Stream.FinalTemperature > cu Then
                            cu = Stream.FinalTemperature
                        End If
                        If Stream.InitialTemperature < ht Then
                            ht = Stream.InitialTemperature
                        End If
                    End If
                Next

                ' Only column 0 is sorted, which is enough because no other column is filled yet.
                ' The two sorts are separate because opposite shifts for hot and cold streams can
                ' order the two columns differently.
                TriCourbesComposites(1, i)
                TriGrandeComposite(1, i)

                ' Column 1 holds each row's interval width, the gap above the previous row's
                ' temperature. Equal temperatures give zero-width rows that contribute no heat.
                CourbesComposites(1, 1) = 0
                GrandeComposite(1, 1) = GrandeComposite(1, ek)
                Dim z As Integer
                For z = 1 To i
                    CourbesComposites(z + 1, 1) = CourbesComposites(z + 1, 0) - CourbesComposites(z, 0)
                    GrandeComposite(z + 1, 1) = GrandeComposite(z + 1, 0) - GrandeComposite(z, 0)
                Next z
                Dim j1 As Integer, j2 As Integer
                j1 = 2 : j2 = 2
                ' Row z stands for the interval from temperature z-1 up to temperature z. A stream
                ' contributes its rate there when its lower end is below temperature z and its
                ' upper end is at or above it, e.g. hot 150→50 shifted by 5 covers rows with
                ' temperatures in (45, 145].
                For Each Stream In StreamInfos
                    If IsHotStream(Stream) Then
                        Dim TI As Decimal = Stream.InitialTemperature - DTminimum
                        Dim TF As Decimal = Stream.FinalTemperature - DTminimum
                        HotDelta(j1) = True
                        For z = 1 To i
                            If TF < CourbesComposites(z, 0) And CourbesComposites(z, 0) <= TI Then
                                CourbesComposites(z, j1) = Stream.HeatRate
                            Else
                                CourbesComposites(z, j1) = 0
                            End If
                            If Stream.FinalTemperature < GrandeComposite(z, 0) And GrandeComposite(z, 0) <= Stream.InitialTemperature Then
                                GrandeComposite(z, j2) = Stream.HeatRate
                            Else
                                GrandeComposite(z, j2) = 0
                            End If
                        Next
                        j1 += 1
                        j2 += 1
                    Else
                        Dim TI As Decimal = Stream.InitialTemperature + DTminimum
                        Dim TF As Decimal = Stream.FinalTemperature + DTminimum
                        HotDelta(j1) = False
                        For z = 1 To i
                            If TI < CourbesComposites(z, 0) And CourbesComposites(z, 0) <= TF Then
                                CourbesComposites(z, j1) = Stream.HeatRate
                            Else
                                CourbesComposites(z, j1) = 0
                            End If
                            If Stream.InitialTemperature < GrandeComposite(z, 0) And GrandeComposite(z, 0) <= Stream.FinalTemperature Then
                                GrandeComposite(z, j2) = Stream.HeatRate
                            Else
                                GrandeComposite(z, j2) = 0
                            End If
                        Next
                        j1 += 1
                        j2 += 1
                    End If
                Next

                Dim k As Integer
                ' Net rate is cold minus hot, so a positive value times the width (stored in
                ' column j1+1) is heat the interval still needs; e.g. net 2 kW/°C over 20 °C is a
                ' 40 kW deficit.
                For z = 1 To i
                    For k = 2 To j1 - 1
                        If HotDelta(k) Then
                            CourbesComposites(z, j1) -= CourbesComposites(z, k)
                        Else
                            CourbesComposites(z, j1) += CourbesComposites(z, k)
                        End If
                    Next
                    CourbesComposites(z, j1 + 1) = CourbesComposites(z, j1) * CourbesComposites(z, 1)
                Next z

                Dim TinyDelta As Decimal = 0

                ' Cascades from the top with no hot utility. Each row's value is the heat left
                ' after subtracting every deficit from the highest interval down to it.
                j1 += 1
                For z = i To 1 Step -1
                    CourbesComposites(z, j1 + 1) = TinyDelta - CourbesComposites(z, j1)
                    TinyDelta = CourbesComposites(z, j1 + 1)
                Next z

                ' Finds the smallest cascade value; HOTEST as the start means values above 10000
                ' never lower it.
                TinyDelta = HOTEST
                For z = i To 1 Step -1
                    If CourbesComposites(z, j1 + 1) < TinyDelta Then
                        TinyDelta = CourbesComposites(z, j1 + 1)
                    End If
                Next z

                j1 += 1
                Dim negativeTinyDelta As Boolean
                ' A negative minimum is the hot utility that makes every cascade value
                ' non-negative; otherwise none is needed. Example: top-down deficits 30 and -50
                ' give cascade -30, 20, so hot utility is 30 and the feasible cascade reads 30, 0,
                ' 50.
                If TinyDelta < 0D Then
                    TinyDelta = Math.Abs(TinyDelta)
                    negativeTinyDelta = True
                Else
                    TinyDelta = 0
                    negativeTinyDelta = False
                End If
                ' Row i+1 holds the hot utility above the highest interval. The loop rebuilds the
                ' cascade from it with the deficit column j1-1, leaving in row 1, and in
                ' TinyDelta, the heat reaching the bottom: the cold utility.
                CourbesComposites(i + 1, j1 + 1) = TinyDelta
                For z = i To 1 Step -1
                    CourbesComposites(z, j1 + 1) = TinyDelta - CourbesComposites(z, (j1 - 1))
                    TinyDelta = CourbesComposites(z, j1 + 1)
                Next z

                Dim k1 As Integer, Delta As Decimal
                ' For each row, sums hot rates into column j2 and cold rates into column j2+1;
                ' column j2+1 relies on the zeros left by ReDim.
                For z = 1 To i
                    Delta = 0.0
                    GrandeComposite(z, j2) = 0.0
                    For k1 = 2 To j2
                        If HotDelta(k1) Then
                            Delta += GrandeComposite(z, k1)
                        Else
                            GrandeComposite(z, j2 + 1) += GrandeComposite(z, k1)
                        End If
                    Next
                    GrandeComposite(z, j2) = Delta
                Next

                j2 += 2
                ' Hot enthalpy starts at 0 at the lowest temperature, and cold enthalpy starts at
                ' the cold utility, offsetting the cold curve. Each row then adds rate times
                ' interval width.
                GrandeComposite(1, j2) = 0
                GrandeComposite(1, j2 + 1) = TinyDelta

                For z = 2 To i
                    GrandeComposite(z, j2) = GrandeComposite(z - 1, j2) + GrandeComposite(z, j2 - 2) * GrandeComposite(z, 1)
                    GrandeComposite(z, j2 + 1) = GrandeComposite(z - 1, j2 + 1) + GrandeComposite(z, j2 - 1) * GrandeComposite(z, 1)
                Next

                ' Per row: slot 0 is hot enthalpy inside the hot span, 1 is real temperature, 2 is
                ' cold enthalpy inside the cold span, 3 is feasible cascade heat at the row's
                ' shifted temperature, and 4 is that shifted temperature. Out-of-span slots stay
                ' 0. The first matching row sets htav and cou at the hot span ends and dav and
                ' hmav at the cold span ends.
                Dim vGrandeComposite(i, 4) As Decimal
                For z = 1 To i
                    If GrandeComposite(z, 0) >= hm And GrandeComposite(z, 0) <= co Then
                        vGrandeComposite(z, 0) = GrandeComposite(z, j2)
                        If Math.Round(GrandeComposite(z, 0), MAX_ROUND) = Math.Round(hm, MAX_ROUND) And Not IsCouMin Then
                            htav = GrandeComposite(z, j2)
                            IsCouMin = True
                        End If
                        If Math.Round(GrandeComposite(z, 0), MAX_ROUND) = Math.Round(co, MAX_ROUND) And Not lv Then
                            cou = GrandeComposite(z, j2)
                            lv = True
                        End If
                    End If
                    vGrandeComposite(z, 1) = GrandeComposite(z, 0)
                    If GrandeComposite(z, 0) >= ht And GrandeComposite(z, 0) <= cu Then
                        vGrandeComposite(z, 2) = GrandeComposite(z, j2 + 1)
                        If Math.Round(GrandeComposite(z, 0), MAX_ROUND) = Math.Round(ht, MAX_ROUND) And Not IsDavSeen Then
                            dav = GrandeComposite(z, j2 + 1)
                            IsDavSeen = True
                        End If
                        If Math.Round(GrandeComposite(z, 0), MAX_ROUND) = Math.Round(cu, MAX_ROUND) And Not IsDavMin Then
                            hmav = GrandeComposite(z, j2 + 1)
                            IsDavMin = True
                        End If
                    End If
                    vGrandeComposite(z, 3) = CourbesComposites(z + 1, j1 + 1)
                    vGrandeComposite(z, 4) = CourbesComposites(z, 0)
                Next z

                ' Hot enthalpy starts at 0, so its value at the top hot temperature is the hot
                ' load. The cold load removes the cold-utility offset read at the lowest cold
                ' temperature.
                HotLoad = cou
                ColdLoad = hmav - dav
                IsDavMin = False
                IsCouMin = False
                ' Walks adjacent rows to find where the hot curve reaches the cold curve's
                ' starting enthalpy and where the cold curve reaches the hot load. The reused
                ' flags stop each search after its first hit.
                For k1 = 1 To i - 1
                    Dim normal, normal2, hautnormal, hautnormal2, tempnormal, tempnormal2 As Decimal
                    normal = vGrandeComposite(k1, 0)
                    normal2 = vGrandeComposite(k1 + 1, 0)
                    hautnormal = vGrandeComposite(k1, 2)
                    hautnormal2 = vGrandeComposite(k1 + 1, 2)
                    tempnormal = vGrandeComposite(k1, 1)
                    tempnormal2 = vGrandeComposite(k1 + 1, 1)
                    ' Searched only when the cold curve starts at or above the hot curve's lowest
                    ' enthalpy; otherwise the field keeps its previous value.
                    If Math.Round(dav, MAX_ROUND) >= Math.Round(htav, MAX_ROUND) Then
                        If Not IsDavMin Then
                            Select Case Math.Round(normal, MAX_ROUND)
                                Case Math.Round(dav, MAX_ROUND)
                                    MaxTemperatureForColdUtility = tempnormal
                                    IsDavMin = True
                                Case Else
                                    If (normal <= dav And normal2 >= dav) Or (normal2 <= dav And normal >= dav) Then
                                        ' Linear interpolation: hot enthalpies 100 and 200 at 50
                                        ' and 70 °C with dav 150 give 50 + 20 × 0.5 = 60 °C.
                                        MaxTemperatureForColdUtility = tempnormal + (tempnormal2 - tempnormal) * ((dav - normal) / (normal2 - normal))
                                        IsDavMin = True
                                    End If
                            End Select
                        End If
                    End If
                    ' Searched only when the cold curve's top enthalpy reaches the hot load.
                    If Math.Round(hmav, MAX_ROUND) >= Math.Round(cou, MAX_ROUND) Then
                        If Not IsCouMin Then
                            Select Case Math.Round(hautnormal, MAX_ROUND)
                                Case Math.Round(cou, MAX_ROUND)
                                    MinTemperatureForHotUtility = tempnormal
                                    IsCouMin = True
                                Case Else
                                    If (hautnormal <= cou And hautnormal2 >= cou) Or (hautnormal2 <= cou And hautnormal >= cou) Then
                                        MinTemperatureForHotUtility = tempnormal + (tempnormal2 - tempnormal) * ((cou - hautnormal) / (hautnormal2 - hautnormal))
                                        IsCouMin = True
                                    End If
                            End Select
                        End If
                    End If
                    If IsDavMin And IsCouMin Then Exit For
                Next k1

                ' A row with a zero cold value and a nonzero hot value gets Decimal.MaxValue in
                ' its cold slot instead of 0.
                For k1 = 1 To i
                    If vGrandeComposite(k1, 2).Equals(0D) Then
                        If Not vGrandeComposite(k1, 0).Equals(0D) Then
                            vGrandeComposite(k1, 2) = Decimal.MaxValue
                        End If
                    End If
                    PPoint = New PinchPoint(New Decimal() {vGrandeComposite(k1, 0), vGrandeComposite(k1, 1), vGrandeComposite(k1, 2), vGrandeComposite(k1, 3), vGrandeComposite(k1, 4)})
                    PinchPoints.Add(PPoint)
                Next k1

                ' Calcul du point de pincement.
                If negativeTinyDelta Then
                    ' Le point de pincement est une intersection avec l'axe des x et d'une des courbes.
                    For k1 = 1 To i
                        ' Searching upward, the first feasible cascade value that is 0 at 5
                        ' decimals marks the pinch. It is the heat below interval k1, so the pinch
                        ' is the row beneath's temperature, or the lowest temperature for row 1.
                        If Math.Round(CourbesComposites(k1, j1 + 1), 5) = 0 Then
                            If k1 = 1 Then
                                PinchPointList = CourbesComposites(k1, 0)
                            Else
                                PinchPointList = CourbesComposites(k1 - 1, 0)
                            End If
                            Exit For
                        End If
                    Next
                Else
                    ' Le point de pincement se situe sur l'axe des x.
                    PinchPointList = 0
                End If

                ' Converts the shifted pinch back to real temperatures, e.g. 95 with DTminimum 5
                ' gives hot 100 and cold 90; a pinch of exactly 0 is treated as none.
                If Not PinchPointList.Equals(0D) Then
                    HotPinch = PinchPointList + DTminimum
                    ColdPinch = PinchPointList - DTminimum
                Else
                    HotPinch = 0
                    ColdPinch = 0
                End If

                ' Values that round to 0 at 2 decimals count as no utility: the field becomes
                ' Decimal.MinValue and both pinch temperatures are set to MinValue.
                If Math.Round(CourbesComposites(1, j1 + 1), 2) <> 0 Then
                    MinimumCold = CourbesComposites(1, j1 + 1)
                Else
                    MinimumCold = Decimal.MinValue
                    HotPinch = Decimal.MinValue
                    ColdPinch = Decimal.MinValue
                End If

                ' Row i+1 is the hot utility entering above the top interval.
                If Math.Round(CourbesComposites(i + 1, j1 + 1), 2) <> 0 Then
                    MinimumHot = CourbesComposites(i + 1, j1 + 1)
                Else
                    MinimumHot = Decimal.MinValue
                    HotPinch = Decimal.MinValue
                    ColdPinch = Decimal.MinValue
                End If
            Catch ex As Exception
                ' Fields already set during this call keep their new values while the caller gets
                ' an empty list.
                ExceptionAppend(ex)
                Return New List(Of PinchPoint)
            End Try
            Return PinchPoints
        End Function

        ''' <summary>
        ''' Heat capacity rate in kW/°C, never negative: |duty / (final - initial)|, e.g. 100 kW
        ''' over 150→50 °C gives 1. Returns 0 for a missing stream, invalid measures or a difference
        ''' that IsValidDenominator rejects.
        ''' </summary>
        Private Shared Function HeatRate(ByVal Info As PinchStreamInfo) As Decimal
            If Info.Stream Is Nothing Then
                Return 0
            End If

            If Not UnitUtil.AreValidNumbers(New AMeasure() {Info.Stream.FinalTemperature, Info.Stream.InitialTemperature, Info.Duty}) Then
                Return 0
            End If
            Dim DeltaTemp As DeltaTemperature = Info.Stream.FinalTemperature - Info.Stream.InitialTemperature
            If Not IsValidDenominator(DeltaTemp.Value(DeltaTemperature.Unit.Celsius)) Then
                Return 0
            End If

            Return Math.Abs(CDec(Info.Duty.Value(HeatLoad.Unit.KiloWatt) / DeltaTemp.Value(DeltaTemperature.Unit.Celsius)))
        End Function

        ''' <summary>
        ''' Equal initial and final temperatures count as cold.
        ''' </summary>
        Private Shared Function IsHotStream(ByVal Info As IMinimumStreamInfo) As Boolean
            Return (Info.InitialTemperature > Info.FinalTemperature)
        End Function

        ''' <summary>
        ''' Sorts column 0 ascending from Debut to Fin. The pivot starts at Debut and swaps with the
        ''' opposite pointer whenever they are out of order, while that pointer steps toward it.
        ''' When the pointers meet, smaller values lie left and larger right, and each side with two
        ''' or more rows recurses. Example: [3,1,2] becomes [2,1,3] with 3 fixed, then [1,2,3].
        ''' </summary>
        Private Sub TriCourbesComposites(ByVal Debut As Integer, ByVal Fin As Integer)

            Dim Stable As Integer  ' Variable de stabilisation. Indice Stable (N-1) à Fin correspond à la plage de valeurs déjà triée
            Dim indice As Integer, indice2 As Integer  '  Indice et indice2 sont les indices de parcours et de substitution
            Dim Intermediaire As Decimal  '  Variable intermédiaire pour la substitution de deux valeurs lors du tri
            Stable = Debut
            indice = Debut
            indice2 = Fin
            While (Not (indice.Equals(indice2)))
                If (CourbesComposites(indice, 0) >= CourbesComposites(indice2, 0)) Then
                    Intermediaire = CourbesComposites(indice, 0)
                    CourbesComposites(indice, 0) = CourbesComposites(indice2, 0)
                    CourbesComposites(indice2, 0) = Intermediaire
                    ' After a swap the pivot sits at the other pointer, so Stable flips between
                    ' indice and indice2.
                    Stable = indice + indice2 - Stable
                End If
                If (Stable.Equals(indice)) Then indice2 -= 1 Else indice += 1
            End While
            If Debut < indice - 1 Then
                TriCourbesComposites(Debut, indice - 1)
            End If
            If Fin > indice2 + 1 Then
                TriCourbesComposites(indice2 + 1, Fin)
            End If
        End Sub

        ''' <summary>
        ''' Same partition sort as TriCourbesComposites, applied to column 0 of GrandeComposite.
        ''' </summary>
        Private Sub TriGrandeComposite(ByVal Debut As Integer, ByVal Fin As Integer)

            Dim Stable As Integer  '  Variable de stabilisation. Indice Stable (N-1) à Fin correspond à la plage de valeurs déjà triée
            Dim indice As Integer, indice2 As Integer  '  Indice et indice2 sont les indices de parcours et de substitution
            Dim Intermediaire As Decimal  '  Variable intermédiaire pour la substitution de deux valeurs lors du tri
            Stable = Debut
            indice = Debut
            indice2 = Fin
            While (Not (indice.Equals(indice2)))
                If (GrandeComposite(indice, 0) >= GrandeComposite(indice2, 0)) Then
                    Intermediaire = GrandeComposite(indice, 0)
                    GrandeComposite(indice, 0) = GrandeComposite(indice2, 0)
                    GrandeComposite(indice2, 0) = Intermediaire
                    Stable = indice + indice2 - Stable
                End If
                If (Stable.Equals(indice)) Then indice2 -= 1 Else indice += 1
            End While
            If Debut < indice - 1 Then
                TriGrandeComposite(Debut, indice - 1)
            End If
            If Fin > indice2 + 1 Then
                TriGrandeComposite(indice2 + 1, Fin)
            End If
        End Sub

    End Class

End Namespace
