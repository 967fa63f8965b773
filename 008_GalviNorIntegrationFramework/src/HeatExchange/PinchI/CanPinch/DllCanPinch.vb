' Runs a pinch analysis over a set of process streams and keeps the results for later reading
' through properties. Calculus first filters out utility and environment streams. It applies each
' remaining stream's temperature contribution unless told not to, and builds two tables from the
' stream temperatures. marrCourbesComposites holds the interval heat cascade on temperatures
' shifted by half of DT. marrGrandeComposite holds the cumulative hot and cold enthalpy curves on
' unshifted temperatures. From these it returns one PinchPoint per temperature boundary and fills
' the pinch, utility and load fields. Every call overwrites that shared state, so the properties
' reflect only the most recent Calculus run.
Imports System.Runtime.InteropServices

Imports GalviNor.Integration.Framework.HeatExchange.PinchI.PinchPoint
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Util
Namespace HeatExchange.PinchI.CanPinch
    ''' <summary>
    ''' Results are valid only after Calculus has run; before that, every numeric field reads 0.
    ''' </summary>
    Public Class DllCanPinch
        ''' <summary>
        ''' Starting values for running minimum and maximum searches, so that the first real
        ''' temperature or cascade value replaces them.
        ''' </summary>
        Private Const HOTEST As Decimal = 10000
        Private Const COLDEST As Decimal = -10000
        ''' <summary>
        ''' Decimal carries at most 28 decimal places, so rounding to this many leaves values as
        ''' they are and the comparisons that use it stay exact.
        ''' </summary>
        Private Const MAX_ROUND As Integer = 28

        ''' <summary>
        ''' Problem table on shifted temperatures. Column 0 holds sorted boundaries and column 1
        ''' holds interval widths. Then come one column per stream with its heat rate, net heat
        ''' rate, interval enthalpy, the raw cascade and the cascade lifted by the hot utility.
        ''' </summary>
        Private marrCourbesComposites(,) As Decimal
        ''' <summary>
        ''' Curves on raw temperatures. Column 0 holds sorted boundaries and column 1 holds widths.
        ''' Then come per-stream heat rates, summed hot and cold rates, and cumulative hot and cold
        ''' enthalpies.
        ''' </summary>
        Private marrGrandeComposite(,) As Decimal
        Private arrStreamInfos As List(Of structMinStreamInfo)
        ''' <summary>
        ''' Total enthalpy read off the hot curve at the hottest hot supply temperature.
        ''' </summary>
        Private mdblHotStreamLoad As Decimal
        Private mdblColdStreamLoad As Decimal

        ''' <summary>
        ''' Stores half of DT, because each side of the temperature shift uses half; DTMin doubles
        ''' it back.
        ''' </summary>
        Private mdblDTmin As Decimal
        Private mdblPinchPoint As Decimal
        Private mdblHotPinchTemperature As Decimal
        Private mdblColdPinchTemperature As Decimal
        ''' <summary>
        ''' Decimal.MinValue here means the rounded utility came out as zero.
        ''' </summary>
        Private mdblMinimumHotUtility As Decimal
        Private mdblMinimumColdUtility As Decimal

        Private mdblMinTemperatureForHotUtilityUsage As Decimal
        Private mdblMaxTemperatureForColdUtilityUsage As Decimal

        ''' <summary>
        ''' When True, streams that report being in an exchanger are left out of the analysis.
        ''' </summary>
        Private mboolIsStreamOnly As Boolean

        Public ReadOnly Property PinchPoint() As Decimal
            Get
                Return mdblPinchPoint
            End Get
        End Property

        Public ReadOnly Property HotPinchTemperature() As Decimal
            Get
                HotPinchTemperature = mdblHotPinchTemperature
            End Get
        End Property

        Public ReadOnly Property ColdPinchTemperature() As Decimal
            Get
                ColdPinchTemperature = mdblColdPinchTemperature
            End Get
        End Property

        Public ReadOnly Property MinimumHotUtility() As Decimal
            Get
                MinimumHotUtility = mdblMinimumHotUtility
            End Get
        End Property

        Public ReadOnly Property MinimumColdUtility() As Decimal
            Get
                MinimumColdUtility = mdblMinimumColdUtility
            End Get
        End Property

        Public ReadOnly Property MinTemperatureForHotUtilityUsage() As Decimal
            Get
                MinTemperatureForHotUtilityUsage = mdblMinTemperatureForHotUtilityUsage
            End Get
        End Property

        Public ReadOnly Property MaxTemperatureForColdUtilityUsage() As Decimal
            Get
                MaxTemperatureForColdUtilityUsage = mdblMaxTemperatureForColdUtilityUsage
            End Get
        End Property
        Public ReadOnly Property HotStreamLoad() As Decimal
            Get
                HotStreamLoad = mdblHotStreamLoad
            End Get
        End Property

        Public ReadOnly Property ColdStreamLoad() As Decimal
            Get
                ColdStreamLoad = mdblColdStreamLoad
            End Get
        End Property

        ''' <summary>
        ''' Pinch point or heat exchange equipment temperature difference for the Pinch analysis
        ''' </summary>
        ''' <returns>HPT-CPT</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property DTMin As Decimal
            Get
                ' Returns Decimal.MaxValue when the stored half-DT fails the validity check;
                ' otherwise it returns the full DT that was passed to Calculus.
                If Not (IsValidNumber(mdblDTmin)) Then
                    Return Decimal.MaxValue
                Else
                    Return mdblDTmin * 2
                End If
            End Get
        End Property

        Public Sub New(IsStreamOnly As Boolean)
            mboolIsStreamOnly = IsStreamOnly
        End Sub
        ''' <summary>
        ''' Calculus the pinch analysis
        ''' </summary>
        ''' <param name="DT">temperature difference between two streams or equipments </param>
        ''' <param name="Streams">Collection stream </param>
        ''' <param name="boolUtiliserDT">if True, the temperature contributions of the streams are not applied</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Calculus(DT As Decimal, boolUtiliserDT As Boolean, Streams As ProcessStreams) _
        As PinchPointCollection
            Dim intIndex As Integer = 0
            Dim intRow As Integer
            Dim intColumn As Integer
            Dim intIndexColdColumn As Integer
            Dim intIndexHotColumn As Integer
            ' These four track, across hot streams, the highest supply and lowest target
            ' temperature. Across cold streams, they track the lowest supply and highest target
            ' temperature.
            Dim dblHotParameter As Decimal = HOTEST
            Dim dblColdParameter As Decimal = COLDEST
            Dim dblColdHotParameter As Decimal = HOTEST
            Dim dblColdColdParameter As Decimal = COLDEST
            Dim dblDoubleHotPinch As Decimal
            Dim dblDoubleColdPinch As Decimal
            Dim dblDoubleHotHotUtility As Decimal
            Dim dblDoubleHotColdUtility As Decimal
            Dim boolHotHotUtility As Boolean = False
            Dim boolHotColdUtility As Boolean = False
            Dim sdblTi As Decimal
            Dim sdblTf As Decimal
            Dim dblDoubleHotEnthalpies As Decimal
            Dim dblDoubleColdEnthalpies As Decimal
            Dim dblHotSum As Decimal
            Dim dblDoubleInitialTemperature As Decimal
            Dim dblDoubleFinalTemperature As Decimal
            Dim dblStreamEnthalpie As Decimal

            ' Set when the raw cascade dips below zero, which is the only case where a pinch
            ' temperature is searched for.
            Dim IsMinDcpNegative As Boolean
            Dim ps As ProcessStream

            Dim result As New PinchPointCollection
            Dim pointItem As PinchPoint.PinchPoint
            Dim nbut As Integer = 0
            Dim intNHot As Integer = 0
            Dim intNCold As Integer = 0

            ' Any exception, including a null Streams argument, is handled by the Catch, which
            ' returns an empty collection.
            Try
                If Streams.Count.Equals(0) Then Return result
                ' Special case for one stream when contributions are to be applied.
                If Streams.Count.Equals(1) And boolUtiliserDT = False Then
                    ' Decimal.MinValue marks an unset contribution; a zero contribution is written
                    ' back onto the stream before it is compared.
                    If Streams(0).TemperatureContribution.Value(DeltaTemperature.Unit.Celsius) = Decimal.MinValue Then
                        Streams(0).TemperatureContribution = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
                    End If
                    ' When the contribution equals the mean of the stream's supply and target
                    ' temperatures in Celsius, no analysis is run and the empty collection is
                    ' returned.
                    If Streams(0).TemperatureContribution.Value(DeltaTemperature.Unit.Celsius).Equals((Streams(0).InitialTemperature.Value(Temperature.Unit.Celsius) + Streams(0).FinalTemperature.Value(Temperature.Unit.Celsius)) / 2) Then
                        Return result
                    End If
                End If

                If IsValidNumber(DT) Then
                    mdblDTmin = DT / 2
                Else
                    mdblDTmin = Decimal.MaxValue
                End If
                ' Shift used for the problem table, falling back to 0 when the half-DT is not
                ' valid.
                Dim dblHalfDT As Decimal = If(IsValidNumber(mdblDTmin), mdblDTmin, 0)

                arrStreamInfos = New List(Of structMinStreamInfo)
                For Each ps In Streams
                    ' Only streams that pass IsNotUtility enter the tables. The others are counted
                    ' and then ignored.
                    If IsNotUtility(ps) Then
                        Dim dblSITemp As Decimal = ps.InitialTemperature.Value(Temperature.Unit.Celsius)
                        Dim dblSFTemp As Decimal = ps.FinalTemperature.Value(Temperature.Unit.Celsius)
                        If boolUtiliserDT = False Then
                            If ps.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius) = Decimal.MinValue Then
                                ps.TemperatureContribution = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
                            End If
                            ' Contributions move hot streams down and cold streams up. Both ends
                            ' of a stream move by the same amount, so its direction, which
                            ' IsHotStream relies on later, is preserved.
                            If ps.IsHotStream Then
                                dblSITemp -= ps.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius)
                                dblSFTemp -= ps.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius)
                            Else
                                dblSITemp += ps.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius)
                                dblSFTemp += ps.TemperatureContribution.Value(DeltaTemperature.Unit.Celsius)
                            End If
                        End If
                        arrStreamInfos.Add(
                                        New structMinStreamInfo(ps.Name,
                                        dblSITemp,
                                        dblSFTemp,
                                        ps.HeatRate, ps.Duty))
                    Else
                        nbut += 1
                    End If

                Next
                ' Returns an empty result when every stream was a utility, environment, null or
                ' excluded exchanger stream.
                If arrStreamInfos.Count.Equals(0) Then
                    Return result
                End If

                'Init variables
                ReDim marrCourbesComposites(arrStreamInfos.Count * 2 + 1, arrStreamInfos.Count * 2 + 4)
                ' Each stream adds two boundary rows, so n streams fill rows 1 to 2n. Row 2n+1 is
                ' kept for the top of the cascade. The columns cover column 0, column 1, n stream
                ' columns and the derived columns after them.
                ReDim marrGrandeComposite(arrStreamInfos.Count * 2 + 1, arrStreamInfos.Count * 2 + 4)

                ' Marks per stream column whether it belongs to a hot stream (True) or a cold
                ' stream (False). Unset entries stay False.
                Dim marrCorrections(arrStreamInfos.Count * 2 + 2) As Boolean

                For Each sinf As structMinStreamInfo In arrStreamInfos
                    If IsHotStream(sinf) Then
                        intNHot += 1 'cpthot Courbes Composites
                        intIndex += 1
                        ' Hot boundaries move down and cold boundaries move up by half-DT. For
                        ' example, with DT 10 a hot stream from 150 to 60 gives 145 and 55, and a
                        ' cold stream from 50 to 120 gives 55 and 125.
                        marrCourbesComposites(intIndex, 0) = sinf.InitialTemperature - dblHalfDT
                        marrGrandeComposite(intIndex, 0) = sinf.InitialTemperature
                        intIndex += 1
                        marrCourbesComposites(intIndex, 0) = sinf.FinalTemperature - dblHalfDT
                        marrGrandeComposite(intIndex, 0) = sinf.FinalTemperature

                        ' These track the hot temperature span used later to read the hot curve.
                        ' Despite their names, dblColdParameter ends up as the highest hot supply
                        ' and dblHotParameter as the lowest hot target.
                        If sinf.InitialTemperature > dblColdParameter Then _
                            dblColdParameter = sinf.InitialTemperature
                        If sinf.FinalTemperature < dblHotParameter Then _
                            dblHotParameter = sinf.FinalTemperature
                    Else
                        intNCold += 1 'cpt cold
                        intIndex += 1
                        marrCourbesComposites(intIndex, 0) = sinf.InitialTemperature + dblHalfDT
                        marrGrandeComposite(intIndex, 0) = sinf.InitialTemperature
                        intIndex += 1
                        marrCourbesComposites(intIndex, 0) = sinf.FinalTemperature + dblHalfDT
                        marrGrandeComposite(intIndex, 0) = sinf.FinalTemperature

                        ' Likewise, dblColdColdParameter ends as the highest cold target and
                        ' dblColdHotParameter as the lowest cold supply.
                        If sinf.FinalTemperature > dblColdColdParameter Then _
                            dblColdColdParameter = sinf.FinalTemperature

                        If sinf.InitialTemperature < dblColdHotParameter Then _
                            dblColdHotParameter = sinf.InitialTemperature
                    End If
                Next

                'Tri
                '--------------
                TriCourbesComposites(1, intIndex)

                ' Only column 0 is sorted. This is fine because no other column holds data yet.
                TriGrandeComposite(1, intIndex)

                ' The problem table's first row has zero width. The curve table uses the first
                ' temperature itself as its width, but the cumulative sums later start at row 2,
                ' so that value is never read there.
                marrCourbesComposites(1, 1) = 0
                marrGrandeComposite(1, 1) = marrGrandeComposite(1, 0)
                ' Width of the interval whose upper bound is the row's temperature. Row intIndex+1
                ' has no temperature, so its width comes out as the negative of the top boundary
                ' and is not read later.
                For intRow = 1 To intIndex
                    'III. Enthalpie spécifique
                    '-------------------------------------------
                    marrCourbesComposites(intRow + 1, 1) = _
                    marrCourbesComposites(intRow + 1, 0) - marrCourbesComposites(intRow, 0)

                    marrGrandeComposite(intRow + 1, 1) = _
                    marrGrandeComposite(intRow + 1, 0) - marrGrandeComposite(intRow, 0)
                Next

                ' Both tables give stream k column 2+k, so the same marrCorrections index
                ' describes both.
                intIndexColdColumn = 2
                intIndexHotColumn = 2
                For Each sinf As structMinStreamInfo In arrStreamInfos
                    If IsHotStream(sinf) Then
                        dblDoubleHotPinch = sinf.InitialTemperature - dblHalfDT
                        dblDoubleColdPinch = sinf.FinalTemperature - dblHalfDT
                        marrCorrections(intIndexColdColumn) = True
                        For intRow = 1 To intIndex
                            ' A stream contributes its heat rate to every row whose temperature
                            ' lies above its lower shifted end and at or below its upper one. In
                            ' the 55, 55, 125, 145 example, the hot stream covers rows 125 and 145
                            ' and the cold stream covers row 125.
                            If dblDoubleColdPinch < marrCourbesComposites(intRow, 0) And _
                            marrCourbesComposites(intRow, 0) <= dblDoubleHotPinch Then
                                marrCourbesComposites(intRow, intIndexColdColumn) = sinf.HeatRate
                            Else
                                marrCourbesComposites(intRow, intIndexColdColumn) = 0
                            End If

                            ' Same interval test on unshifted temperatures for the curve table.
                            If sinf.FinalTemperature < marrGrandeComposite(intRow, 0) And marrGrandeComposite(intRow, 0) <= sinf.InitialTemperature Then
                                marrGrandeComposite(intRow, intIndexHotColumn) = sinf.HeatRate 'Enthalpie totale de la courbe composite totale
                            Else
                                marrGrandeComposite(intRow, intIndexHotColumn) = 0
                            End If

                        Next

                        intIndexColdColumn = intIndexColdColumn + 1
                        intIndexHotColumn = intIndexHotColumn + 1
                    Else
                        dblDoubleHotPinch = sinf.InitialTemperature + dblHalfDT
                        dblDoubleColdPinch = sinf.FinalTemperature + dblHalfDT
                        marrCorrections(intIndexColdColumn) = False

                        For intRow = 1 To intIndex
                            If dblDoubleHotPinch < marrCourbesComposites(intRow, 0) And _
                            marrCourbesComposites(intRow, 0) <= dblDoubleColdPinch Then
                                marrCourbesComposites(intRow, intIndexColdColumn) = sinf.HeatRate
                            Else
                                marrCourbesComposites(intRow, intIndexColdColumn) = 0
                            End If

                            If sinf.InitialTemperature < marrGrandeComposite(intRow, 0) And marrGrandeComposite(intRow, 0) <= sinf.FinalTemperature Then
                                marrGrandeComposite(intRow, intIndexHotColumn) = sinf.HeatRate  'Enthalpie Totale de la courbe composite total
                            Else
                                marrGrandeComposite(intRow, intIndexHotColumn) = 0
                            End If

                        Next

                        intIndexColdColumn = intIndexColdColumn + 1
                        intIndexHotColumn = intIndexHotColumn + 1
                    End If

                Next


                ' After the stream loop, intIndexColdColumn points at the first free column, 2+n.
                For intRow = 1 To intIndex

                    ' Builds the net heat rate per interval: cold rates add and hot rates
                    ' subtract. In the example, row 125 gets 3-2=1 and row 145 gets -2.
                    For intColumn = 2 To intIndexColdColumn - 1

                        If marrCorrections(intColumn) Then
                            marrCourbesComposites(intRow, intIndexColdColumn) = _
                                marrCourbesComposites(intRow, intIndexColdColumn) - marrCourbesComposites(intRow, intColumn)
                        Else
                            marrCourbesComposites(intRow, intIndexColdColumn) = _
                                marrCourbesComposites(intRow, intIndexColdColumn) + marrCourbesComposites(intRow, intColumn)
                        End If

                    Next

                    ' Net heat rate times width gives the interval's heat deficit. In the example,
                    ' 1×70=70 at row 125 and -2×20=-40 at row 145.
                    marrCourbesComposites(intRow, intIndexColdColumn + 1) = marrCourbesComposites(intRow, intIndexColdColumn) * marrCourbesComposites(intRow, 1)
                Next

                dblStreamEnthalpie = 0
                intIndexColdColumn = intIndexColdColumn + 1
                ' Cascades from the hottest interval downward, with each row holding the heat left
                ' after that interval. In the example, 0-(-40)=40 at row 145, then 40-70=-30 at
                ' row 125, and -30 below that.
                For intRow = intIndex To 1 Step -1
                    'V. Enthalpie du bilan des étoiles
                    marrCourbesComposites(intRow, intIndexColdColumn + 1) = dblStreamEnthalpie - marrCourbesComposites(intRow, intIndexColdColumn)
                    dblStreamEnthalpie = marrCourbesComposites(intRow, intIndexColdColumn + 1)
                Next

                ' Finds the most negative cascade value. Starting at HOTEST means a cascade that
                ' stays above 10000 is treated like a non-negative one.
                dblStreamEnthalpie = HOTEST
                For intRow = intIndex To 1 Step -1
                    'VI. Sélection du plus petit DcpMin
                    If marrCourbesComposites(intRow, intIndexColdColumn + 1) < dblStreamEnthalpie Then _
                        dblStreamEnthalpie = marrCourbesComposites(intRow, intIndexColdColumn + 1)
                Next
                intIndexColdColumn = intIndexColdColumn + 1

                ' The magnitude of the most negative value becomes the minimum hot utility. A
                ' cascade that never goes below zero needs none.
                If dblStreamEnthalpie < 0 Then
                    dblStreamEnthalpie = Math.Abs(dblStreamEnthalpie)
                    IsMinDcpNegative = True
                Else
                    dblStreamEnthalpie = 0
                    IsMinDcpNegative = False
                End If

                ' Row intIndex+1 is the heat entering at the top, 30 in the example.
                marrCourbesComposites(intIndex + 1, intIndexColdColumn + 1) = dblStreamEnthalpie
                'VII. Définition des Q
                For intRow = intIndex To 1 Step -1
                    ' Repeats the cascade starting from the hot utility, so the row that held the
                    ' minimum becomes zero. In the example, 70, 0, 0 and 0 from the top down. Row
                    ' 1 ends as the heat leaving the bottom, and the loop leaves that value in
                    ' dblStreamEnthalpie.
                    marrCourbesComposites(intRow, intIndexColdColumn + 1) = dblStreamEnthalpie - marrCourbesComposites(intRow, intIndexColdColumn - 1)
                    dblStreamEnthalpie = marrCourbesComposites(intRow, intIndexColdColumn + 1)
                Next

                '-------------------------------------------
                For intRow = 1 To intIndex
                    'VIII. Les grandes composites
                    dblHotSum = 0
                    ' Column 2+n has no stream in it. It is cleared first and its marrCorrections
                    ' entry is False, so including it in the loop adds nothing.
                    marrGrandeComposite(intRow, intIndexHotColumn) = 0
                    ' Hot heat rates are summed into column 2+n and cold heat rates into column
                    ' 3+n.
                    For intColumn = 2 To intIndexHotColumn
                        If marrCorrections(intColumn) Then
                            dblHotSum = dblHotSum + marrGrandeComposite(intRow, intColumn)
                        Else
                            marrGrandeComposite(intRow, intIndexHotColumn + 1) = marrGrandeComposite(intRow, intIndexHotColumn + 1) + marrGrandeComposite(intRow, intColumn)
                        End If
                    Next
                    marrGrandeComposite(intRow, intIndexHotColumn) = dblHotSum
                Next
                ' Columns 4+n and 5+n receive the cumulative hot and cold enthalpies.
                intIndexHotColumn = intIndexHotColumn + 2

                'Xè. Calcul de U
                marrGrandeComposite(1, intIndexHotColumn) = 0
                ' The cold curve starts at the bottom heat left by the cascade, which offsets it
                ' from the hot curve by that amount.
                marrGrandeComposite(1, intIndexHotColumn + 1) = dblStreamEnthalpie
                ' Each row adds heat rate times width to the previous total. In the raw example
                ' (50, 60, 120, 150), the hot curve reads 0, 0, 120, 180 and the cold curve reads
                ' 0, 30, 210, 210.
                For intRow = 2 To intIndex
                    'X. Enthalpie
                    marrGrandeComposite(intRow, intIndexHotColumn) = marrGrandeComposite(intRow - 1, intIndexHotColumn) + marrGrandeComposite(intRow, intIndexHotColumn - 2) * marrGrandeComposite(intRow, 1)
                    'Enthalpie totale
                    marrGrandeComposite(intRow, intIndexHotColumn + 1) = marrGrandeComposite(intRow - 1, intIndexHotColumn + 1) + marrGrandeComposite(intRow, intIndexHotColumn - 1) * marrGrandeComposite(intRow, 1)
                Next

                ' Per row: 0 hot cumulative enthalpy, 1 raw temperature, 2 cold cumulative
                ' enthalpy, 3 cascade heat at the shifted boundary, 4 shifted temperature.
                Dim PinchI(intIndex, 4) As Decimal
                Dim TauxEchangement As Decimal = 0
                Dim TauxDisponible As Decimal = 0
                Dim BoolDisponible As Boolean = False
                Dim BoolEchange As Boolean = False

                For intRow = 1 To intIndex 'CPT GROSSE COURBE COMPOSITE
                    'XII. Courbe T1 - H
                    If marrGrandeComposite(intRow, 0) >= dblHotParameter And marrGrandeComposite(intRow, 0) <= dblColdParameter Then
                        PinchI(intRow, 0) = marrGrandeComposite(intRow, intIndexHotColumn)
                        ' The first rows matching the lowest hot target and highest hot supply
                        ' give the hot curve's start enthalpy and its total, 0 and 180 in the
                        ' example.
                        If System.Math.Round(marrGrandeComposite(intRow, 0), MAX_ROUND) = System.Math.Round(dblHotParameter, MAX_ROUND) And (BoolEchange = False) Then
                            dblDoubleHotHotUtility = marrGrandeComposite(intRow, intIndexHotColumn)
                            BoolEchange = True
                        End If

                        If System.Math.Round(marrGrandeComposite(intRow, 0), MAX_ROUND) = System.Math.Round(dblColdParameter, MAX_ROUND) And (BoolDisponible = False) Then
                            TauxDisponible = marrGrandeComposite(intRow, intIndexHotColumn)
                            BoolDisponible = True
                        End If

                    End If
                    PinchI(intRow, 1) = marrGrandeComposite(intRow, 0)
                    'XIII. Courbe T2 H
                    If marrGrandeComposite(intRow, 0) >= dblColdHotParameter And marrGrandeComposite(intRow, 0) <= dblColdColdParameter Then
                        PinchI(intRow, 2) = marrGrandeComposite(intRow, intIndexHotColumn + 1)
                        If System.Math.Round(marrGrandeComposite(intRow, 0), MAX_ROUND) = System.Math.Round(dblColdHotParameter, MAX_ROUND) And (boolHotHotUtility = False) Then
                            dblDoubleHotColdUtility = marrGrandeComposite(intRow, intIndexHotColumn + 1)
                            boolHotHotUtility = True
                        End If
                        If System.Math.Round(marrGrandeComposite(intRow, 0), MAX_ROUND) = System.Math.Round(dblColdColdParameter, MAX_ROUND) And (boolHotColdUtility = False) Then
                            TauxEchangement = marrGrandeComposite(intRow, intIndexHotColumn + 1)
                            boolHotColdUtility = True
                        End If

                    End If
                    ' Row intRow+1 of the lifted cascade is the heat crossing this row's shifted
                    ' temperature.
                    PinchI(intRow, 3) = marrCourbesComposites(intRow + 1, intIndexColdColumn + 1)
                    PinchI(intRow, 4) = marrCourbesComposites(intRow, 0)

                Next

                mdblHotStreamLoad = TauxDisponible
                ' Removing the cold curve's start offset leaves the cold duty: 210-0=210 in the
                ' example, against a hot load of 180.
                mdblColdStreamLoad = TauxEchangement - dblDoubleHotColdUtility

                '-----------------------
                boolHotColdUtility = False
                boolHotHotUtility = False

                ' Walks adjacent row pairs to find where each curve reaches a given enthalpy, then
                ' interpolates the temperature there.
                For intRow = 1 To intIndex - 1
                    sdblTi = PinchI(intRow, 0)
                    sdblTf = PinchI(intRow + 1, 0)

                    dblDoubleHotEnthalpies = PinchI(intRow, 2)
                    dblDoubleColdEnthalpies = PinchI(intRow + 1, 2)

                    dblDoubleInitialTemperature = PinchI(intRow, 1)
                    dblDoubleFinalTemperature = PinchI(intRow + 1, 1)

                    ' When the cold curve starts at or above the hot curve's start, this finds the
                    ' temperature where the hot curve reaches the cold start enthalpy. In the
                    ' example, row 1 already holds 0, so the result is 50.
                    If (System.Math.Round(dblDoubleHotColdUtility, MAX_ROUND) >= System.Math.Round(dblDoubleHotHotUtility, MAX_ROUND)) And (boolHotColdUtility = False) Then
                        'IV. TMHUkh
                        If System.Math.Round(sdblTi, MAX_ROUND).Equals(System.Math.Round(dblDoubleHotColdUtility, MAX_ROUND)) Then
                            mdblMaxTemperatureForColdUtilityUsage = dblDoubleInitialTemperature
                            boolHotColdUtility = True
                        ElseIf (sdblTi <= dblDoubleHotColdUtility) And (sdblTf >= dblDoubleHotColdUtility) Or (sdblTf <= dblDoubleHotColdUtility) And (sdblTi >= dblDoubleHotColdUtility) Then
                            mdblMaxTemperatureForColdUtilityUsage = dblDoubleInitialTemperature + (dblDoubleFinalTemperature - dblDoubleInitialTemperature) * ((dblDoubleHotColdUtility - sdblTi) / (sdblTf - sdblTi))
                            boolHotColdUtility = True
                        End If
                    End If

                    ' When the cold curve ends at or above the hot total, this finds the
                    ' temperature where the cold curve reaches that total. In the example,
                    ' 60+(120-60)×(180-30)/(210-30) gives 110.
                    If (System.Math.Round(TauxEchangement, MAX_ROUND) >= System.Math.Round(TauxDisponible, MAX_ROUND)) And (boolHotHotUtility = False) Then
                        'XI. TMCUkh
                        If System.Math.Round(dblDoubleHotEnthalpies, MAX_ROUND).Equals(System.Math.Round(TauxDisponible, MAX_ROUND)) Then
                            mdblMinTemperatureForHotUtilityUsage = dblDoubleInitialTemperature
                            boolHotHotUtility = True
                        ElseIf (dblDoubleHotEnthalpies <= TauxDisponible) And (dblDoubleColdEnthalpies >= TauxDisponible) Or _
                                (dblDoubleColdEnthalpies <= TauxDisponible) And (dblDoubleHotEnthalpies >= TauxDisponible) Then

                            mdblMinTemperatureForHotUtilityUsage = dblDoubleInitialTemperature + (dblDoubleFinalTemperature - dblDoubleInitialTemperature) * ((TauxDisponible - dblDoubleHotEnthalpies) / (dblDoubleColdEnthalpies - dblDoubleHotEnthalpies))
                            boolHotHotUtility = True
                        End If
                    End If

                    ' Stops once both temperatures are found. If a condition never holds, its
                    ' field keeps the value from the previous run.
                    If boolHotColdUtility And boolHotHotUtility Then
                        Exit For
                    End If
                Next


                For intRow = 1 To intIndex
                    ' Rows with a hot value but no cold value get Decimal.MaxValue in the cold
                    ' slot, as row 150 does in the example.
                    If PinchI(intRow, 2).Equals(0) And Not PinchI(intRow, 0).Equals(0) Then
                        PinchI(intRow, 2) = Decimal.MaxValue
                    End If
                    pointItem = New PinchPoint.PinchPoint({PinchI(intRow, 0), PinchI(intRow, 1), PinchI(intRow, 2), PinchI(intRow, 3), PinchI(intRow, 4)})
                    result.Add(pointItem)
                Next

                ' A pinch is looked for only when the raw cascade went negative.
                If IsMinDcpNegative Then
                    For intRow = 1 To intIndex
                        ' The first zero from the bottom, rounded to 5 places, marks the pinch. A
                        ' zero at row r means no heat crosses the row below it, so that row's
                        ' shifted temperature is used; row 1 has no row below and uses its own. In
                        ' the example, row 1 gives 55.
                        If Math.Round(marrCourbesComposites(intRow, intIndexColdColumn + 1), 5) = 0 Then
                            If intRow = 1 Then
                                mdblPinchPoint = marrCourbesComposites(intRow, 0)
                            Else
                                mdblPinchPoint = marrCourbesComposites(intRow - 1, 0)
                            End If

                            Exit For
                        End If
                    Next
                Else
                    mdblPinchPoint = 0
                End If

                ' The shift is undone: hot side is pinch + half-DT and cold side is pinch −
                ' half-DT, 60 and 50 in the example.
                If Not mdblPinchPoint.Equals(0) Then
                    mdblHotPinchTemperature = mdblPinchPoint + dblHalfDT
                    mdblColdPinchTemperature = mdblPinchPoint - dblHalfDT
                Else
                    mdblHotPinchTemperature = 0
                    mdblColdPinchTemperature = 0
                End If

                ' Heat leaving the bottom of the cascade is the minimum cold utility. If it rounds
                ' to zero, as in the example, the utility and both pinch temperatures become
                ' Decimal.MinValue.
                If (System.Math.Round(marrCourbesComposites(1, intIndexColdColumn + 1), 2) <> 0) Then
                    mdblMinimumColdUtility = marrCourbesComposites(1, intIndexColdColumn + 1) 'XIV
                Else
                    mdblMinimumColdUtility = Decimal.MinValue
                    mdblHotPinchTemperature = Decimal.MinValue
                    mdblColdPinchTemperature = Decimal.MinValue
                End If

                ' Heat entering at the top is the minimum hot utility, 30 in the example. A zero
                ' also clears the pinch temperatures to Decimal.MinValue.
                If (System.Math.Round(marrCourbesComposites(intIndex + 1, intIndexColdColumn + 1), 2) <> 0) Then
                    mdblMinimumHotUtility = marrCourbesComposites(intIndex + 1, intIndexColdColumn + 1) 'XV
                Else
                    mdblMinimumHotUtility = Decimal.MinValue
                    mdblHotPinchTemperature = Decimal.MinValue
                    mdblColdPinchTemperature = Decimal.MinValue
                End If
                '-----------------------------------------------------

            Catch ex As Exception
                ' The exception is recorded and an empty collection returned; fields already set
                ' during this run keep their new values.
                ExceptionAppend(ex)
                Return New PinchPointCollection
            End Try
            Return result
        End Function
        ''' <summary>
        ''' Returns False for null and for ColdUtility, HotUtility or Environment streams. In
        ''' stream-only mode it also returns False for streams in an exchanger. And/Or do not
        ''' short-circuit, so IsInExchanger is called even when that mode is off.
        ''' </summary>
        Private Function IsNotUtility(ps As ProcessStream) As Boolean
            If ps Is Nothing Then
                Return False
            ElseIf (mboolIsStreamOnly And Not ps.IsInExchanger()) Or
                Not mboolIsStreamOnly Then
                Return Not ps.FluidType = StreamType.enumStreamType.ColdUtility And
 Not ps.FluidType = StreamType.enumStreamType.HotUtility And
Not ps.FluidType = StreamType.enumStreamType.Environment
            End If
            Return False

        End Function
        ''' <summary>
        ''' Direction decides hot or cold: a stream whose temperatures are equal counts as cold.
        ''' </summary>
        Private Function IsHotStream(info As structMinStreamInfo) As Boolean
            Return info.InitialTemperature > info.FinalTemperature
        End Function
#Region ":: SORT ARRAY "


        ''' <summary>
        ''' Sorts column 0 of rows debut to fin in ascending order. The pivot starts at debut and is
        ''' swapped toward its final place, then each side is sorted recursively.
        ''' </summary>
        Private Sub TriGrandeComposite(debut As Integer, fin As Integer)
            Dim intTmp, i, j As Integer
            Dim dblTmp As Decimal
            intTmp = debut
            i = debut
            j = fin

            Do Until i = j
                If marrGrandeComposite(i, 0) >= marrGrandeComposite(j, 0) Then
                    dblTmp = marrGrandeComposite(i, 0)
                    marrGrandeComposite(i, 0) = marrGrandeComposite(j, 0)
                    marrGrandeComposite(j, 0) = dblTmp
                    ' The pivot was at one end of the swapped pair, so after the swap it sits at
                    ' the other end: i+j minus its old index.
                    intTmp = i + j - intTmp
                End If
                ' The pointer on the side away from the pivot moves inward. For 3, 1, 2, the first
                ' swap gives 2, 1, 3 with the pivot at 3. The loop ends with 3 in place, and the
                ' left part then sorts to 1, 2.
                If intTmp = i Then
                    j = j - 1
                Else
                    i = i + 1
                End If
            Loop

            ' The pivot sits at i=j, so only the ranges on either side still need sorting.
            If debut < i - 1 Then Call TriGrandeComposite(debut, i - 1)
            If fin > j + 1 Then Call TriGrandeComposite(j + 1, fin)
        End Sub

        ''' <summary>
        ''' Same algorithm as TriGrandeComposite, applied to the problem table.
        ''' </summary>
        Private Sub TriCourbesComposites(debut As Integer, fin As Integer)
            Dim intTmp, i, j As Integer
            Dim dblTmp As Decimal
            intTmp = debut
            i = debut
            j = fin

            Do Until i = j

                If marrCourbesComposites(i, 0) >= marrCourbesComposites(j, 0) Then
                    dblTmp = marrCourbesComposites(i, 0)
                    marrCourbesComposites(i, 0) = marrCourbesComposites(j, 0)
                    marrCourbesComposites(j, 0) = dblTmp
                    intTmp = i + j - intTmp
                End If


                If intTmp = i Then
                    j = j - 1
                Else
                    i = i + 1
                End If

            Loop

            If debut < i - 1 Then Call TriCourbesComposites(debut, i - 1)
            If fin > j + 1 Then Call TriCourbesComposites(j + 1, fin)

        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Stream data the analysis reads, with temperatures already shifted by any contribution.
    ''' </summary>
    Public Structure structMinStreamInfo

        Public Name As String
        Public InitialTemperature As Decimal
        Public FinalTemperature As Decimal
        Public HeatRate As Decimal
        Public HeatLoad As Decimal
        ''' <summary>
        ''' The heat load is stored as its value in kilowatts; the heat rate is stored as passed.
        ''' </summary>
        Public Sub New(strName As String, dblInitialTemperature As Decimal, dblFinalTemperature As Decimal, dblHeatRate As Decimal, dblHeatLoad As HeatLoad)
            Me.Name = strName
            Me.InitialTemperature = dblInitialTemperature
            Me.FinalTemperature = dblFinalTemperature
            Me.HeatRate = dblHeatRate
            Me.HeatLoad = dblHeatLoad.Value(GalviNor.Units.HeatLoad.Unit.KiloWatt)
        End Sub
    End Structure

End Namespace
