' Computes one liquid-phase property of a refrigerant from a pair of known values.
' CalculateProperty turns the pair into a pressure and a temperature. Where only pressure and
' enthalpy, or a saturation pressure, is known, it uses the inherited ZBrent search over bounds
' from GetZBrentBounds. It then asks the refrigerant's best fit for the desired property through
' the private property methods, which double as residual functions when told the unknown is P or
' T. Invalid input and any exception end in Util.NaN rather than a thrown error.
Option Explicit On

Imports GalviNor.Physics.Refrigerants.BestFit

Namespace Liquid
    Public Class Calculator
        Inherits ACalculator

        ''' <summary>
        ''' Private: only CalculateProperty creates instances, one per call, to reach the inherited
        ''' instance members.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

#Region " Public Methods "

        ''' <summary>
        ''' KnownValue2 is read only by P_Hl, as the enthalpy target, and by P_T, as the
        ''' temperature.
        ''' </summary>
        Public Shared Function CalculateProperty(ByVal Refrigerant As Refrigerant, ByVal KnownProperties As KnownProperties, ByVal KnownValue1 As Decimal, ByVal KnownValue2 As Decimal, ByVal DesiredProperty As ThermoDynamicProperty) As Decimal
            Try
                Dim obj As New Calculator

                Dim lP As Decimal
                Dim lT As Decimal

                ' And does not short-circuit; KnownValue2 must be valid even for pairs that ignore
                ' it, or the result is NaN.
                If Util.IsValidNumber(KnownValue1) And Util.IsValidNumber(KnownValue2) And Not KnownProperties = 0 And Not DesiredProperty = 0 Then
                    ' Refrigerants without a best fit give Nothing here; any path that then uses
                    ' it ends in NaN, either through the Catch or through PSaturation's own check.
                    Dim RefrigerantBestFit As ARefrigerantBestFit = BestFit.BestFit.GetRefrigerantBestFit(Refrigerant)
                    Dim objZBrentBounds As ZBrentBounds = Nothing

                    Dim lKnownPropertie As ThermoDynamicProperty

                    ' An unrecognised nonzero pair matches no Case and leaves lP and lT at zero.
                    Select Case KnownProperties
                        Case GalviNor.Physics.Refrigerants.Liquid.KnownProperties.P_Hl
                            lP = KnownValue1
                            lKnownPropertie = ThermoDynamicProperty.T
                            ' A valid P with T passed as NaN selects the pressure branch of
                            ' GetZBrentBounds, whose interval ends at the saturation temperature
                            ' for P.
                            objZBrentBounds = obj.GetZBrentBounds(CInt(KnownProperties), RefrigerantBestFit, lP, Util.NaN, CInt(lKnownPropertie))
                            ' The result is taken as the temperature. EnthalpyLiquid, with unknown
                            ' T, returns KnownValue2 minus the fitted enthalpy at (P, T), which is
                            ' zero at a match: a target of 200 against a fitted 195 gives 5.
                            lT = obj.ZBrent(KnownValue1, Decimal.Zero, KnownValue2, CInt(lKnownPropertie), objZBrentBounds, RefrigerantBestFit, CInt(ThermoDynamicProperty.Hl), AddressOf obj.EnthalpyLiquid)

                        Case GalviNor.Physics.Refrigerants.Liquid.KnownProperties.PSatl
                            lKnownPropertie = ThermoDynamicProperty.TSatl
                            lP = KnownValue1
                            objZBrentBounds = obj.GetZBrentBounds(CInt(KnownProperties), RefrigerantBestFit, lP, Util.NaN, CInt(lKnownPropertie))
                            ' No residual delegate is passed for this saturation-temperature
                            ' search.
                            lT = obj.ZBrent(KnownValue1, Decimal.Zero, Decimal.Zero, CInt(lKnownPropertie), objZBrentBounds, RefrigerantBestFit, CInt(ThermoDynamicProperty.PSatl), Nothing)

                        ' lP stays zero, so asking for P with this pair returns 0; PSatl computes
                        ' the pressure from lT instead.
                        Case GalviNor.Physics.Refrigerants.Liquid.KnownProperties.TSatl
                            lKnownPropertie = ThermoDynamicProperty.PSatl
                            lT = KnownValue1

                        Case GalviNor.Physics.Refrigerants.Liquid.KnownProperties.P_T
                            lKnownPropertie = ThermoDynamicProperty.Other
                            lP = KnownValue1
                            lT = KnownValue2
                    End Select


                    ' P, T and TSatl are answered from lP and lT without the best fit; for P_T,
                    ' TSatl therefore returns the given temperature.
                    If DesiredProperty = ThermoDynamicProperty.P Then
                        Return lP
                    ElseIf DesiredProperty = ThermoDynamicProperty.T Then
                        Return lT
                    ElseIf DesiredProperty = ThermoDynamicProperty.PSatl Then
                        lKnownPropertie = ThermoDynamicProperty.PSatl
                    ElseIf DesiredProperty = ThermoDynamicProperty.TSatl Then
                        Return lT
                    Else
                        ' Other sends each property method to its Case Else, so it returns the
                        ' fitted value rather than a residual.
                        lKnownPropertie = ThermoDynamicProperty.Other
                    End If

                    ' Any DesiredProperty with no Case here, such as Other, falls through to NaN.
                    Select Case DesiredProperty
                        Case ThermoDynamicProperty.Hl : Return obj.EnthalpyLiquid(lP, lT, Decimal.Zero, RefrigerantBestFit, lKnownPropertie)
                        Case ThermoDynamicProperty.Dl : Return obj.DensityLiquid(lP, lT, Decimal.Zero, RefrigerantBestFit, lKnownPropertie)
                        Case ThermoDynamicProperty.Cl : Return obj.ConductivityLiquid(lP, lT, Decimal.Zero, RefrigerantBestFit, lKnownPropertie)
                        Case ThermoDynamicProperty.Vl : Return obj.ViscosityLiquid(lP, lT, Decimal.Zero, RefrigerantBestFit, lKnownPropertie)
                        Case ThermoDynamicProperty.PSatl : Return obj.PSaturation(Decimal.Zero, lT, RefrigerantBestFit, lKnownPropertie)
                        Case ThermoDynamicProperty.Sl : Return obj.EntropyLiquid(lP, lT, Decimal.Zero, RefrigerantBestFit, lKnownPropertie)
                    End Select
                End If

                Return Util.NaN

            Catch ex As Exception
                ' The exception is only logged to the console; the caller just sees NaN.
                Console.WriteLine(ex.ToString)

                Return Util.NaN
            End Try
        End Function

#End Region

#Region " Protected Methods "

        ''' <summary>
        ''' The P branch returns temperature bounds and the T branch pressure bounds; with neither
        ''' valid, both stay NaN. KnownPropertie and Unkwnown are not read.
        ''' </summary>
        Protected Overrides Function GetZBrentBounds(ByVal KnownPropertie As Integer, ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit, ByVal P As Decimal, ByVal T As Decimal, ByVal Unkwnown As Integer) As ZBrentBounds
            Dim RetVal As New ZBrentBounds
            Dim lDelta As Decimal
            Dim lTemp As Decimal
            Dim lIndex As Integer
            Dim lP2 As Decimal
            Dim lpSat As Decimal

            If Util.IsValidNumber(P) Then
                lDelta = CalculateDelta(P, RefrigerantBestFit)
                ' Upper bound: the saturation temperature for P, searched over the fit's whole
                ' liquid temperature range; the lower bound is lDelta below it.
                RetVal.UpperBounds = ZBrent(P, Decimal.Zero, Decimal.Zero, CInt(ThermoDynamicProperty.TSatl), New ZBrentBounds(RefrigerantBestFit.LiquidTMin, RefrigerantBestFit.LiquidTMax), RefrigerantBestFit, CInt(ThermoDynamicProperty.PSatl), Nothing)
                RetVal.LowerBounds = RetVal.UpperBounds - lDelta

            ElseIf Util.IsValidNumber(T) Then
                ' DeltaT is read at the same index as DeltaP, so it must be at least as long.
                For lIndex = 0 To RefrigerantBestFit.GetDeltaP_Liquid().Count - 1
                    lP2 = RefrigerantBestFit.GetDeltaP_Liquid()(lIndex)
                    ' Table values are psi; PsiTokPa rounds to 0.1 kPa, so 100 psi becomes 689.5.
                    lP2 = Util.PsiTokPa(lP2)

                    lpSat = ZBrent(lP2, Decimal.Zero, Decimal.Zero, CInt(ThermoDynamicProperty.TSatl), New ZBrentBounds(RefrigerantBestFit.LiquidTMin, RefrigerantBestFit.LiquidTMax), RefrigerantBestFit, CInt(ThermoDynamicProperty.PSatl), Nothing)
                    lTemp = RefrigerantBestFit.GetDeltaT_Liquid()(lIndex)

                    ' The first table pressure whose saturation temperature lpSat exceeds T by
                    ' more than its DeltaT entry becomes the lower bound: T = 10, lpSat = 25 and
                    ' DeltaT 5 qualify, since 10 < 20. If none qualifies, the lower bound stays
                    ' NaN.
                    If T < lpSat - lTemp Then
                        RetVal.LowerBounds = lP2

                        Exit For
                    End If
                Next

                ' An empty DeltaP table makes Last throw.
                RetVal.UpperBounds = Util.PsiTokPa(RefrigerantBestFit.GetDeltaP_Liquid().Last)
            End If

            Return RetVal
        End Function

        ''' <summary>
        ''' These two overrides give the inherited code the liquid delta tables.
        ''' </summary>
        Protected Overrides Function GetDeltaPList(ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit) As Decimal()
            Return RefrigerantBestFit.GetDeltaP_Liquid
        End Function

        Protected Overrides Function GetDeltaTList(ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit) As Decimal()
            Return RefrigerantBestFit.GetDeltaT_Liquid
        End Function

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' This is the pattern all the property methods share: with unknown P or T, it returns the
        ''' target minus the fitted value, a residual that is zero at a match; otherwise it returns
        ''' the fitted value.
        ''' </summary>
        Private Function ConductivityLiquid(ByVal P As Decimal, ByVal T As Decimal, ByVal Conductivity As Decimal, ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit, ByVal Unknown As ThermoDynamicProperty) As Decimal
            Select Case Unknown
                Case ThermoDynamicProperty.P, ThermoDynamicProperty.T
                    Dim C As Decimal = RefrigerantBestFit.ConductivityLiquid(P, T)

                    ' Checked first because Conductivity minus NaN could give a value such as
                    ' -Decimal.MaxValue that passes IsValidNumber.
                    If Not Util.IsValidNumber(C) Then Return Util.NaN

                    Return Conductivity - C

                Case Else
                    Return RefrigerantBestFit.ConductivityLiquid(P, T)

            End Select
        End Function

        Private Function DensityLiquid(ByVal P As Decimal, ByVal T As Decimal, ByVal Density As Decimal, ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit, ByVal Unknown As ThermoDynamicProperty) As Decimal
            Select Case Unknown
                Case ThermoDynamicProperty.P, ThermoDynamicProperty.T
                    Dim D As Decimal = RefrigerantBestFit.DensityLiquid(P, T)

                    If Not Util.IsValidNumber(D) Then Return Util.NaN

                    Return Density - D

                Case Else
                    Return RefrigerantBestFit.DensityLiquid(P, T)

            End Select
        End Function

        Private Function EnthalpyLiquid(ByVal P As Decimal, ByVal T As Decimal, ByVal Enthalpy As Decimal, ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit, ByVal Unknown As ThermoDynamicProperty) As Decimal
            Select Case Unknown
                Case ThermoDynamicProperty.P, ThermoDynamicProperty.T
                    Dim H As Decimal = RefrigerantBestFit.EnthalpyLiquid(P, T)

                    If Not Util.IsValidNumber(H) Then Return Util.NaN

                    Return Enthalpy - H

                Case Else
                    Return RefrigerantBestFit.EnthalpyLiquid(P, T)

            End Select
        End Function

        ''' <summary>
        ''' Unknown PSatl returns the saturation pressure at Tsat; TSatl returns PSat minus it, zero
        ''' when Tsat is the saturation temperature for PSat. A missing best fit gives NaN.
        ''' </summary>
        Protected Overrides Function PSaturation(ByVal PSat As Decimal, ByVal Tsat As Decimal, ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit, ByVal Unknown As Integer) As Decimal
            If RefrigerantBestFit Is Nothing Then Return Util.NaN

            Select Case CType(Unknown, ThermoDynamicProperty)
                Case ThermoDynamicProperty.PSatl
                    Return RefrigerantBestFit.PSatLiquid(Tsat)

                Case ThermoDynamicProperty.TSatl
                    Dim lPl As Decimal = RefrigerantBestFit.PSatLiquid(Tsat)

                    If Not Util.IsValidNumber(lPl) Then Return Util.NaN

                    Return PSat - lPl

                Case Else
                    Return Util.NaN

            End Select
        End Function

        Private Function ViscosityLiquid(ByVal P As Decimal, ByVal T As Decimal, ByVal Viscosity As Decimal, ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit, ByVal Unknown As ThermoDynamicProperty) As Decimal
            Select Case Unknown
                Case ThermoDynamicProperty.P, ThermoDynamicProperty.T
                    Dim V As Decimal = RefrigerantBestFit.ViscosityLiquid(P, T)

                    If Not Util.IsValidNumber(V) Then Return Util.NaN

                    Return Viscosity - V

                Case Else
                    Return RefrigerantBestFit.ViscosityLiquid(P, T)
            End Select
        End Function

#End Region

#Region " Obsolete Methods "

        ''' <summary>
        ''' Ignores Entropy and Unknown, so it never acts as a residual.
        ''' </summary>
        Private Function EntropyLiquid(ByVal P As Decimal, ByVal T As Decimal, ByVal Entropy As Decimal, ByVal RefrigerantBestFit As BestFit.ARefrigerantBestFit, ByVal Unknown As ThermoDynamicProperty) As Decimal
            Return RefrigerantBestFit.EntropyLiquid(P, T)
        End Function

#End Region

    End Class
End Namespace
