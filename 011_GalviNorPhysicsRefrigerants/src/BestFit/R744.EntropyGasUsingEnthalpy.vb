Imports GalviNor.Physics.Refrigerants.Interpolation
Namespace BestFit
Partial Public Class R744
    Inherits ARefrigerantBestFit

    ' <summary>
    ' Calculate entropy for a gas (above the critical point)
    ' </summary>
    ' <param name="P">Pressure in kPa</param>
    ' <param name="Hg">Enthalpy in kJ/kg</param>
    ' <returns>Entropy in kJ/kg.K</returns>
    Public Function EntropyGasUsingEnthalpy(P As Decimal, Hg As Decimal) As Decimal
        ' The interpolation below receives pressure in psi, not the kPa the caller passed.
        P = Util.kPaToPsi(P)

        ' Enthalpy is passed unconverted; CDec throws OverflowException if the result is NaN or
        ' infinity.
        Return CDec(GalviNor.Physics.Refrigerants.Interpolation.InterpolationHelper.InterpolateR744SuperCricitalGeneric(Convert.ToDouble(P), Convert.ToDouble(Hg), 0, 4, 3))
    End Function
End Class
End Namespace
