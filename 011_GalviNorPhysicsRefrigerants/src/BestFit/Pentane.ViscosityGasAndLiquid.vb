' Gives pentane property values as fitted polynomials in pressure P and temperature T, and every
' value-returning function here returns Decimal.MaxValue as a marker instead of throwing when an
' input fails Util.IsValidNumber or falls outside the band that applies. Gas viscosity picks one
' of three polynomials by testing P against three gas validity ranges in order. Liquid
' conductivity and density share one liquid validity range. The saturation-pressure fit depends on
' T alone and tests no range. The two table methods return 63 index-aligned entries each, one as P
' steps and one as T steps.
Namespace BestFit

    Partial Public Class Pentane
        Inherits ARefrigerantBestFit

#Region " Overrides "

        ''' <summary>
        ''' Picks a polynomial by testing P alone, since T never takes part in choosing the band.
        ''' The fits grow with the band: total degree 2 in band 1, 5 in band 2 and 10 in band 3.
        ''' Bands are tried in order 1, 2, 3, so a P inside two overlapping bands always uses the
        ''' lower-numbered fit. Because VB's ^ operator yields Double, the whole sum is computed in
        ''' Double and converted to Decimal on return. A Double outside Decimal's range throws
        ''' during that conversion rather than giving the MaxValue marker.
        ''' </summary>
        Public Overrides Function ViscosityGas(P As Decimal, T As Decimal) As Decimal
            ' Or evaluates both checks, so Util.IsValidNumber runs for P and T even when P already
            ' failed; either failure gives the marker value.
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Both bounds are inclusive, so a P exactly on a shared edge between band 1 and band 2
            ' is handled by band 1. Worked trace, assuming P = 100 and T = 300 lie in this band:
            ' -0.72658 + 0.10672 - 0.00061 + 8.14037 - 0.03011 - 0.50288 gives about 6.98692.
            If P >= Me.GasValidityRange1.LowerBounds And P <= Me.GasValidityRange1.UpperBounds Then
                'data range 1 
                Return -0.7265760172362993 _
                   + 0.001067216723192457 * P _
                   - 0.00000006077915617324664 * P ^ 2 _
                   + 0.027134578560619772 * T _
                   - 0.0000010036066452958592 * P * T _
                   - 0.000005587538759916911 * T ^ 2
            ElseIf P >= Me.GasValidityRange2.LowerBounds And P <= Me.GasValidityRange2.UpperBounds Then
                'data range 2 
                Return 19.559323810062093 _
                   + 0.025721264760134102 * P _
                   + 0.00001387014494522546 * P ^ 2 _
                   + 0.000000003054698874015286 * P ^ 3 _
                   + 0.00000000000026551350995176123 * P ^ 4 _
                   + 0.000000000000000005639881966723384 * P ^ 5 _
                   - 0.21777610245201806 * T _
                   - 0.00024068112428284833 * P * T _
                   - 0.00000009356854483874474 * P ^ 2 * T _
                   - 0.000000000013355366863899457 * P ^ 3 * T _
                   - 0.0000000000000005560087365064015 * P ^ 4 * T _
                   + 0.0011627864285837617 * T ^ 2 _
                   + 0.0000008526405373858471 * P * T ^ 2 _
                   + 0.00000000021050359073763318 * P ^ 2 * T ^ 2 _
                   + 0.000000000000014509546230232996 * P ^ 3 * T ^ 2 _
                   - 0.0000027512085235759232 * T ^ 3 _
                   - 0.0000000013257180953470731 * P * T ^ 3 _
                   - 0.00000000000015684130068784126 * P ^ 2 * T ^ 3 _
                   + 0.0000000032007019774548513 * T ^ 4 _
                   + 0.0000000000007623304403805231 * P * T ^ 4 _
                   - 0.0000000000014741322915377131 * T ^ 5
            ElseIf P >= Me.GasValidityRange3.LowerBounds And P <= Me.GasValidityRange3.UpperBounds Then
                'data range 3 
                Return 35597.79581847495 _
                   + 240.37405551256904 * P _
                   + 0.14483180084832453 * P ^ 2 _
                   + 0.000052204923198918446 * P ^ 3 _
                   + 0.000000013128735435753758 * P ^ 4 _
                   + 0.0000000000020277837614295954 * P ^ 5 _
                   - 0.00000000000000001624891671211565 * P ^ 6 _
                   - 0.00000000000000000007667082230498538 * P ^ 7 _
                   + 0.000000000000000000000004907415265029622 * P ^ 8 _
                   + 0.00000000000000000000000001348560502048786 * P ^ 9 _
                   - 0.0000000000000000000000000000021567581890034072 * P ^ 10 _
                   - 1578.383217472271 * T _
                   - 4.859950609203302 * P * T _
                   - 0.002583237121376456 * P ^ 2 * T _
                   - 0.0000008356673873839296 * P ^ 3 * T _
                   - 0.00000000017452325745932504 * P ^ 4 * T _
                   - 0.000000000000016129454539990067 * P ^ 5 * T _
                   + 0.000000000000000002557921520627039 * P ^ 6 * T _
                   + 0.00000000000000000000024379196975472824 * P ^ 7 * T _
                   - 0.0000000000000000000000005695205508001906 * P ^ 8 * T _
                   + 0.00000000000000000000000000007487402738961614 * P ^ 9 * T _
                   + 21.90387009241987 * T ^ 2 _
                   + 0.04331217917911741 * P * T ^ 2 _
                   + 0.000020298996995566686 * P ^ 2 * T ^ 2 _
                   + 0.000000005647947435569848 * P ^ 3 * T ^ 2 _
                   + 0.0000000000008946033364005997 * P ^ 4 * T ^ 2 _
                   + 0.000000000000000017541910958664413 * P ^ 5 * T ^ 2 _
                   - 0.000000000000000000010926188809574057 * P ^ 6 * T ^ 2 _
                   + 0.000000000000000000000009863261826534252 * P ^ 7 * T ^ 2 _
                   - 0.0000000000000000000000000010350390709394842 * P ^ 8 * T ^ 2 _
                   - 0.15704543046683583 * T ^ 3 _
                   - 0.00022470126261594524 * P * T ^ 3 _
                   - 0.00000009097885037091167 * P ^ 2 * T ^ 3 _
                   - 0.000000000020620253514369597 * P ^ 3 * T ^ 3 _
                   - 0.0000000000000020707514598428208 * P ^ 4 * T ^ 3 _
                   + 0.00000000000000000007791721261564323 * P ^ 5 * T ^ 3 _
                   - 0.00000000000000000000009034048642727461 * P ^ 6 * T ^ 3 _
                   + 0.000000000000000000000000006800738658396093 * P ^ 7 * T ^ 3 _
                   + 0.0006887129916982244 * T ^ 4 _
                   + 0.00000074809115064875 * P * T ^ 4 _
                   + 0.0000000002525300182745873 * P ^ 2 * T ^ 4 _
                   + 0.00000000000004260688317521678 * P ^ 3 * T ^ 4 _
                   + 0.0000000000000000020366172743046682 * P ^ 4 * T ^ 4 _
                   + 0.0000000000000000000005271179238575371 * P ^ 5 * T ^ 4 _
                   - 0.000000000000000000000000015075117184664684 * P ^ 6 * T ^ 4 _
                   - 0.0000019855355800388413 * T ^ 5 _
                   - 0.0000000016544842980367658 * P * T ^ 5 _
                   - 0.00000000000043878586454340155 * P ^ 2 * T ^ 5 _
                   - 0.000000000000000048325747714673756 * P ^ 3 * T ^ 5 _
                   - 0.000000000000000000003560625810228259 * P ^ 4 * T ^ 5 _
                   - 0.00000000000000000000000009289340158398893 * P ^ 5 * T ^ 5 _
                   + 0.0000000038645741079409414 * T ^ 6 _
                   + 0.0000000000024188908924146384 * P * T ^ 6 _
                   + 0.0000000000000004587896224387583 * P ^ 2 * T ^ 6 _
                   + 0.00000000000000000003603245768139461 * P ^ 3 * T ^ 6 _
                   + 0.0000000000000000000000012819388688261538 * P ^ 4 * T ^ 6 _
                   - 0.000000000005047844442618672 * T ^ 7 _
                   - 0.0000000000000022370566197581592 * P * T ^ 7 _
                   - 0.00000000000000000027701938125331395 * P ^ 2 * T ^ 7 _
                   - 0.00000000000000000000001135176313798489 * P ^ 3 * T ^ 7 _
                   + 0.000000000000004242789310920321 * T ^ 8 _
                   + 0.000000000000000001195469073017261 * P * T ^ 8 _
                   + 0.00000000000000000000007356527468514159 * P ^ 2 * T ^ 8 _
                   - 0.000000000000000002078548052466547 * T ^ 9 _
                   - 0.00000000000000000000028223765133251684 * P * T ^ 9 _
                   + 0.0000000000000000000004520323486308041 * T ^ 10
            Else
                ' Reached when P lies outside all three gas bands. This lets a caller spot an
                ' out-of-band request by comparing against Decimal.MaxValue.
                Return Decimal.MaxValue
            End If
        End Function

        ''' <summary>
        ''' Returns a fresh array on each call, so callers may change it without affecting later
        ''' calls. Its 63 entries rise strictly from 2.5 to 430 in uneven steps. The steps are 0.5
        ''' up to 7.5, then 8.75, and later steps of 2.5, 5, 10, 15 and 20 before ending at 430.
        ''' Entry k pairs by index with entry k of GetDeltaT_Liquid, which has the same length.
        ''' </summary>
        Public Overrides Function GetDeltaP_Liquid() As Decimal()
            ' VB gives the upper bound here, not the length, so array(62) holds indices 0 to 62,
            ' which is 63 slots. Every slot is filled below, so no default zeros remain.
            Dim array(62) As Decimal
            Dim i As Integer = 0
            ' The running index i fills the slots in order, so inserting or removing a line shifts
            ' every later entry. The matching position in GetDeltaT_Liquid must then be edited
            ' too, or the index pairing between the two tables breaks.
            array(i) = 2.5D : i += 1
            array(i) = 3D : i += 1
            array(i) = 3.5D : i += 1
            array(i) = 4D : i += 1
            array(i) = 4.5D : i += 1
            array(i) = 5D : i += 1
            array(i) = 5.5D : i += 1
            array(i) = 6D : i += 1
            array(i) = 6.5D : i += 1
            array(i) = 7D : i += 1
            array(i) = 7.5D : i += 1
            array(i) = 8.75D : i += 1
            array(i) = 10D : i += 1
            array(i) = 12.5D : i += 1
            array(i) = 15D : i += 1
            array(i) = 17.5D : i += 1
            array(i) = 20D : i += 1
            array(i) = 25D : i += 1
            array(i) = 30D : i += 1
            array(i) = 35D : i += 1
            array(i) = 40D : i += 1
            array(i) = 45D : i += 1
            array(i) = 50D : i += 1
            array(i) = 55D : i += 1
            array(i) = 60D : i += 1
            array(i) = 65D : i += 1
            array(i) = 70D : i += 1
            array(i) = 75D : i += 1
            array(i) = 80D : i += 1
            array(i) = 85D : i += 1
            array(i) = 90D : i += 1
            array(i) = 95D : i += 1
            array(i) = 100D : i += 1
            array(i) = 105D : i += 1
            array(i) = 110D : i += 1
            array(i) = 115D : i += 1
            array(i) = 120D : i += 1
            array(i) = 125D : i += 1
            array(i) = 130D : i += 1
            array(i) = 135D : i += 1
            array(i) = 140D : i += 1
            array(i) = 145D : i += 1
            array(i) = 150D : i += 1
            array(i) = 155D : i += 1
            array(i) = 160D : i += 1
            array(i) = 170D : i += 1
            array(i) = 180D : i += 1
            array(i) = 190D : i += 1
            array(i) = 200D : i += 1
            array(i) = 210D : i += 1
            array(i) = 220D : i += 1
            array(i) = 235D : i += 1
            array(i) = 250D : i += 1
            array(i) = 265D : i += 1
            array(i) = 280D : i += 1
            array(i) = 295D : i += 1
            array(i) = 310D : i += 1
            array(i) = 330D : i += 1
            array(i) = 350D : i += 1
            array(i) = 370D : i += 1
            array(i) = 390D : i += 1
            array(i) = 410D : i += 1
            ' This last store leaves i at 62 with no increment, because a further store at 63
            ' would be past the upper bound.
            array(i) = 430D
            Return array
        End Function

        ''' <summary>
        ''' Returns 63 values that never decrease, running from 12 to 140 and often repeating, such
        ''' as three 88s in a row. Entry k belongs with entry k of GetDeltaP_Liquid, so entry 0
        ''' pairs 2.5 with 12 and entry 62 pairs 430 with 140.
        ''' </summary>
        Public Overrides Function GetDeltaT_Liquid() As Decimal()
            ' As in GetDeltaP_Liquid, the bound 62 gives 63 slots, and this list fills all of
            ' them.
            Dim array(62) As Decimal
            Dim i As Integer = 0
            array(i) = 12D : i += 1
            array(i) = 12D : i += 1
            array(i) = 12D : i += 1
            array(i) = 12D : i += 1
            array(i) = 22D : i += 1
            array(i) = 22D : i += 1
            array(i) = 22D : i += 1
            array(i) = 22D : i += 1
            array(i) = 22D : i += 1
            array(i) = 22D : i += 1
            array(i) = 30D : i += 1
            array(i) = 30D : i += 1
            array(i) = 34D : i += 1
            array(i) = 38D : i += 1
            array(i) = 42D : i += 1
            array(i) = 44D : i += 1
            array(i) = 48D : i += 1
            array(i) = 52D : i += 1
            array(i) = 52D : i += 1
            array(i) = 60D : i += 1
            array(i) = 63D : i += 1
            array(i) = 66D : i += 1
            array(i) = 69D : i += 1
            array(i) = 72D : i += 1
            array(i) = 75D : i += 1
            array(i) = 75D : i += 1
            array(i) = 76D : i += 1
            array(i) = 80D : i += 1
            array(i) = 80D : i += 1
            array(i) = 84D : i += 1
            array(i) = 84D : i += 1
            array(i) = 88D : i += 1
            array(i) = 88D : i += 1
            array(i) = 88D : i += 1
            array(i) = 92D : i += 1
            array(i) = 92D : i += 1
            array(i) = 92D : i += 1
            array(i) = 96D : i += 1
            array(i) = 96D : i += 1
            array(i) = 96D : i += 1
            array(i) = 100D : i += 1
            array(i) = 100D : i += 1
            array(i) = 100D : i += 1
            array(i) = 104D : i += 1
            array(i) = 104D : i += 1
            array(i) = 104D : i += 1
            array(i) = 108D : i += 1
            array(i) = 108D : i += 1
            array(i) = 112D : i += 1
            array(i) = 112D : i += 1
            array(i) = 116D : i += 1
            array(i) = 116D : i += 1
            array(i) = 120D : i += 1
            array(i) = 120D : i += 1
            array(i) = 124D : i += 1
            array(i) = 124D : i += 1
            array(i) = 128D : i += 1
            array(i) = 128D : i += 1
            array(i) = 132D : i += 1
            array(i) = 136D : i += 1
            array(i) = 136D : i += 1
            array(i) = 140D : i += 1
            ' This final line still increments i to 63. No store follows, so the index never goes
            ' past the upper bound.
            array(i) = 140D : i += 1
            Return array
        End Function

        ''' <summary>
        ''' Applies a single degree-9 polynomial to the converted temperature. No validity range is
        ''' tested, so any valid T gives a polynomial value, however far from the fitted data it
        ''' lies. P is not an input to this function.
        ''' </summary>
        Public Overrides Function PSatLiquid(T As Decimal) As Decimal
            If Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' The coefficients below apply to the value returned by Util.KelvinToCelcius, not to
            ' the raw argument. Changing either the conversion or the argument's scale therefore
            ' shifts every result.
            T = Util.KelvinToCelcius(T)
            ' Worked trace: if the converted T is 0, every power term drops out and the result is
            ' the constant 24.43855794. If the converted T is 10, the first three terms already
            ' give 24.43856 + 11.11132 + 2.02641, about 37.576.
            Return (
                        24.43855794 _
                        + 1.111132082 * T _
                        + 0.02026414733 * T ^ 2 _
                        + 0.0002242889385 * T ^ 3 _
                        - 0.0000008015280379 * T ^ 4 _
                        + 0.00000003064354096 * T ^ 5 _
                        - 0.00000000035983731670000004 * T ^ 6 _
                        + 0.0000000000023033692979999998 * T ^ 7 _
                        - 0.000000000000007795017493 * T ^ 8 _
                        + 0.000000000000000011083088000000002 * T ^ 9
                    )
        End Function

        ''' <summary>
        ''' Fitted in P and T up to total degree 4. Only P is tested against LiquidValidityRange,
        ''' the same band DensityLiquid uses, so both functions accept and refuse the same
        ''' pressures.
        ''' </summary>
        Public Overrides Function ConductivityLiquid(P As Decimal, T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            ' Inclusive on both ends. T goes into the polynomial unchecked apart from
            ' Util.IsValidNumber.
            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                Return 0.11570383401255466 _
                   - 0.00002476529748706816 * P _
                   - 0.0000000010385829794496707 * P ^ 2 _
                   - 0.00000000000007210659079911975 * P ^ 3 _
                   + 0.0000000000000000008230817653709033 * P ^ 4 _
                   + 0.0013069583328072416 * T _
                   + 0.00000023673724224322513 * P * T _
                   + 0.000000000007161124687064465 * P ^ 2 * T _
                   + 0.00000000000000020371582304045893 * P ^ 3 * T _
                   - 0.000009144178765095957 * T ^ 2 _
                   - 0.0000000007476098755086314 * P * T ^ 2 _
                   - 0.000000000000012146705251243144 * P ^ 2 * T ^ 2 _
                   + 0.00000002084963946775549 * T ^ 3 _
                   + 0.0000000000008002796406657748 * P * T ^ 3 _
                   - 0.000000000016926915821136048 * T ^ 4
            Else
                ' This out-of-band marker matches the other functions, so callers test for
                ' Decimal.MaxValue in one uniform way.
                Return Decimal.MaxValue
            End If
        End Function

        ''' <summary>
        ''' A degree-8 fit in P and T that shares the band test of ConductivityLiquid. The constant
        ''' term is about -635035, and large terms of opposite sign cancel to give the result. Small
        ''' changes to a high-order coefficient can therefore move the output a great deal, so
        ''' coefficients should be replaced only as a full set.
        ''' </summary>
        Public Overrides Function DensityLiquid(P As Decimal, T As Decimal) As Decimal
            If Not Util.IsValidNumber(P) Or Not Util.IsValidNumber(T) Then Return Decimal.MaxValue
            If P >= Me.LiquidValidityRange.LowerBounds And P <= Me.LiquidValidityRange.UpperBounds Then
                ' As in ViscosityGas, these Double literals and the Double result of ^ make the
                ' sum a Double, which is converted to Decimal only when returned.
                Return -635034.5999442581 _
                   + 71.92166754915077 * P _
                   - 0.04892976591021691 * P ^ 2 _
                   - 0.000020396687207087757 * P ^ 3 _
                   - 0.000000002525442867474355 * P ^ 4 _
                   - 0.00000000000015591655243268455 * P ^ 5 _
                   - 0.0000000000000000012189329407019702 * P ^ 6 _
                   - 0.00000000000000000000009031008543792502 * P ^ 7 _
                   + 0.000000000000000000000000016797569815684633 * P ^ 8 _
                   + 16989.07284024653 * T _
                   - 0.052175818898778786 * P * T _
                   + 0.0012349577129812945 * P ^ 2 * T _
                   + 0.00000034253059733882184 * P ^ 3 * T _
                   + 0.000000000032459911533683674 * P ^ 4 * T _
                   + 0.00000000000000136487317412255 * P ^ 5 * T _
                   + 0.00000000000000000000919234619943148 * P ^ 6 * T _
                   - 0.00000000000000000000000037934710627562015 * P ^ 7 * T _
                   - 197.76160268404288 * T ^ 2 _
                   - 0.013329247429936698 * P * T ^ 2 _
                   - 0.000011967326973291898 * P ^ 2 * T ^ 2 _
                   - 0.0000000022758349543120246 * P ^ 3 * T ^ 2 _
                   - 0.00000000000015449551085775712 * P ^ 4 * T ^ 2 _
                   - 0.000000000000000003988733763713576 * P ^ 5 * T ^ 2 _
                   - 0.000000000000000000000006216334979743093 * P ^ 6 * T ^ 2 _
                   + 1.3098500337712498 * T ^ 3 _
                   + 0.00013859198372563158 * P * T ^ 3 _
                   + 0.000000058825479076129756 * P ^ 2 * T ^ 3 _
                   + 0.000000000007482997889284633 * P ^ 3 * T ^ 3 _
                   + 0.00000000000000032329119858694837 * P ^ 4 * T ^ 3 _
                   + 0.000000000000000000003804696428175395 * P ^ 5 * T ^ 3 _
                   - 0.00539939091073436 * T ^ 4 _
                   - 0.0000006390981070941318 * P * T ^ 4 _
                   - 0.00000000015716126808682895 * P ^ 2 * T ^ 4 _
                   - 0.000000000000012183080881612297 * P ^ 3 * T ^ 4 _
                   - 0.00000000000000000025086222561240873 * P ^ 4 * T ^ 4 _
                   + 0.000014184581778850838 * T ^ 5 _
                   + 0.0000000015632041330839234 * P * T ^ 5 _
                   + 0.0000000000002183330428979649 * P ^ 2 * T ^ 5 _
                   + 0.00000000000000000786018384071782 * P ^ 3 * T ^ 5 _
                   - 0.00000002319259153489924 * T ^ 6 _
                   - 0.0000000000019841018873939467 * P * T ^ 6 _
                   - 0.0000000000000001239057389680325 * P ^ 2 * T ^ 6 _
                   + 0.000000000021579559495272513 * T ^ 7 _
                   + 0.0000000000000010329204176465449 * P * T ^ 7 _
                   - 0.000000000000008748557146297732 * T ^ 8
            Else
                ' Reached for any P outside LiquidValidityRange, whatever the value of T.
                Return Decimal.MaxValue
            End If
        End Function

#End Region



    End Class

End Namespace
