' Holds the outcome of a fuel efficiency calculation: the higher heating value, loss, credit and
' flow ratios, and the resulting fuel-to-steam efficiency. CalculateEfficiency derives the
' efficiency from the other ratios, so they must be set before it is called. Reset gives an
' all-zero value with a zero HHV, and IsEmptyEfficiencyResults tests for such values. Equality
' compares each field after rounding to two decimals.
Imports GalviNor.Units

''' <summary>
''' The default value has HHV set to Nothing and every ratio at 0; plain assignment shares the HHV
''' object between copies until Clone is used.
''' </summary>
<Serializable()> Public Structure FuelEfficiencyResults 
    Implements ICloneable
    Implements IEquatable(Of FuelEfficiencyResults)

    Public Sub CalculateEfficiency()
        ' Percentage points from 100: dry gas 12, latent heat 8, carbon monoxide 0.5 and radiation
        ' 1, with credits 2 and 0.5, give 100 − 12 − 8 − 0.5 − 1 + 2 + 0.5 = 81.
        ' RatioLossesResidue, RatioWaterCondensed and RatioTotalFlueGasMassFlow do not enter the
        ' sum.
        Me.FuelToSteamEfficiency = 100 - Me.RatioLossesDryGas - Me.RatioLossesLatentHeat - Me.RatioLossesCarbonMonoxide - Me.RatioRayonnement + Me.AirCredit + Me.AtomizationCredit
    End Sub

    Public Function IsEmptyEfficiencyResults() As Boolean
        Return IsEmptyEfficiencyResults(Me)
    End Function

    ''' <summary>
    ''' Clones HHV when present and leaves it Nothing otherwise; the Decimal ratios copy by value.
    ''' </summary>
    Private Sub New(ByVal Copie As FuelEfficiencyResults)
        If Copie.HHV IsNot Nothing Then Me.HHV = DirectCast(Copie.HHV.Clone, GalviNor.Units.LatentHeat)
        Me.RatioTotalFlueGasMassFlow = Copie.RatioTotalFlueGasMassFlow
        Me.RatioLossesDryGas = Copie.RatioLossesDryGas
        Me.RatioLossesLatentHeat = Copie.RatioLossesLatentHeat
        Me.RatioWaterCondensed = Copie.RatioWaterCondensed
        Me.RatioRayonnement = Copie.RatioRayonnement
        Me.FuelToSteamEfficiency = Copie.FuelToSteamEfficiency
        Me.RatioLossesCarbonMonoxide = Copie.RatioLossesCarbonMonoxide
        Me.RatioLossesResidue = Copie.RatioLossesResidue
        Me.AirCredit = Copie.AirCredit
        Me.AtomizationCredit = Copie.AtomizationCredit
    End Sub

    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return New FuelEfficiencyResults(Me)
    End Function

    ''' <summary>
    ''' Unlike New FuelEfficiencyResults(), whose HHV is Nothing, this sets HHV to 0 kJ/kg. Both
    ''' count as empty, yet Equals treats them as different because only one has an HHV.
    ''' </summary>
    Public Shared Function Reset() As FuelEfficiencyResults
        Return New FuelEfficiencyResults() With {
            .HHV = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo),
            .RatioTotalFlueGasMassFlow = 0D,
            .RatioLossesDryGas = 0D,
            .RatioLossesLatentHeat = 0D,
            .RatioWaterCondensed = 0D,
            .RatioRayonnement = 0D,
            .FuelToSteamEfficiency = 0D,
            .RatioLossesCarbonMonoxide = 0D,
            .RatioLossesResidue = 0D,
            .AirCredit = 0D,
            .AtomizationCredit = 0D}
    End Function

    ''' <summary>
    ''' Empty means HHV is missing or 0 kJ/kg and the efficiency, dry-gas, latent-heat,
    ''' condensed-water, radiation and total-flow ratios are all 0. Carbon monoxide, residue and
    ''' both credits are not checked, so a value holding only credits still counts as empty.
    ''' </summary>
    Public Shared Function IsEmptyEfficiencyResults(ByVal value As FuelEfficiencyResults) As Boolean
        If value.HHV IsNot Nothing AndAlso value.HHV.Value(LatentHeat.Unit.KiloJouleKilo) <> 0 Then
            Return False
        ElseIf value.FuelToSteamEfficiency <> 0D Then
            Return False
        ElseIf value.RatioLossesDryGas <> 0D Then
            Return False
        ElseIf value.RatioLossesLatentHeat <> 0D Then
            Return False
        ElseIf value.RatioWaterCondensed <> 0D Then
            Return False
        ElseIf value.RatioRayonnement <> 0D Then
            Return False
        ElseIf value.RatioTotalFlueGasMassFlow <> 0D Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Overrides Function ToString() As String
        Dim str As String = "[structFuelEfficiencyResults]"
        Dim current As IFormatProvider = Globalization.CultureInfo.InvariantCulture
        ' Each ratio uses the invariant "N4" format, four decimals with group separators; HHV goes
        ' through UnitUtil.FormatNumber with four digits.
        Return (str & " FuelGrossCalorificValue = " & GalviNor.Units.UnitUtil.FormatNumber(HHV, 4, current) & " RatioTotalFlueGasMassFlow = " & Me.RatioTotalFlueGasMassFlow.ToString("N4", current) & " RatioLossesDryGas = " & Me.RatioLossesDryGas.ToString("N4", current) & " RatioLossesLatentHeat = " & Me.RatioLossesLatentHeat.ToString("N4", current) & " RatioWaterCondensed = " & Me.RatioWaterCondensed.ToString("N4", current) & " RatioRayonnement = " & Me.RatioRayonnement.ToString("N4", current) & " FuelToSteamEfficiency = " & Me.FuelToSteamEfficiency.ToString("N4", current) & " RatioLossesCarbonMonoxide = " & Me.RatioLossesCarbonMonoxide.ToString("N4", current) & " RatioLossesResidue = " & Me.RatioLossesResidue.ToString("N4", current) & " AirCredit = " & Me.AirCredit.ToString("N4", current) & " AtomizationCredit = " & Me.AtomizationCredit.ToString("N4", current))
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If TypeOf obj Is FuelEfficiencyResults Then
            Return Equals(CType(obj, GalviNor.Combustion.FuelEfficiencyResults))
        Else
            Return False
        End If
    End Function

    Public Overloads Function Equals(ByVal other As FuelEfficiencyResults) As Boolean Implements System.IEquatable(Of FuelEfficiencyResults).Equals
        ' Tolerance comes from rounding, not from a difference. 81.004 and 80.996 both round to
        ' 81.00 and match, while 81.004 and 81.006 round to 81.00 and 81.01 and do not. Midpoints
        ' round to even, so 0.125 becomes 0.12.
        Dim prec As Integer = 2

        ' Two missing HHVs match and one missing never does; otherwise the kJ/kg values are
        ' compared after rounding.
        If (Not Me.HHV Is Nothing) Or (Not other.HHV Is Nothing) Then
            If (Me.HHV Is Nothing) Or (other.HHV Is Nothing) Then Return False
            If Math.Round(Me.HHV.Value(LatentHeat.Unit.KiloJouleKilo), prec) <> Math.Round(other.HHV.Value(LatentHeat.Unit.KiloJouleKilo), prec) Then Return False
        End If

        If (Math.Round(Me.RatioTotalFlueGasMassFlow, prec) <> Math.Round(other.RatioTotalFlueGasMassFlow, prec)) Then Return False
        If (Math.Round(Me.RatioLossesDryGas, prec) <> Math.Round(other.RatioLossesDryGas, prec)) Then Return False
        If (Math.Round(Me.RatioLossesLatentHeat, prec) <> Math.Round(other.RatioLossesLatentHeat, prec)) Then Return False
        If (Math.Round(Me.RatioWaterCondensed, prec) <> Math.Round(other.RatioWaterCondensed, prec)) Then Return False
        If (Math.Round(Me.RatioRayonnement, prec) <> Math.Round(other.RatioRayonnement, prec)) Then Return False
        If (Math.Round(Me.FuelToSteamEfficiency, prec) <> Math.Round(other.FuelToSteamEfficiency, prec)) Then Return False
        If (Math.Round(Me.RatioLossesCarbonMonoxide, prec) <> Math.Round(other.RatioLossesCarbonMonoxide, prec)) Then Return False
        If (Math.Round(Me.RatioLossesResidue, prec) <> Math.Round(other.RatioLossesResidue, prec)) Then Return False
        If (Math.Round(Me.AirCredit, prec) <> Math.Round(other.AirCredit, prec)) Then Return False
        If (Math.Round(Me.AtomizationCredit, prec) <> Math.Round(other.AtomizationCredit, prec)) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Both operators use the rounded comparison, so = is tolerant in the same way.
    ''' </summary>
    Public Shared Operator =(ByVal value1 As FuelEfficiencyResults, ByVal value2 As FuelEfficiencyResults) As Boolean
        Return value1.Equals(value2)
    End Operator

    Public Shared Operator <>(ByVal value1 As FuelEfficiencyResults, ByVal value2 As FuelEfficiencyResults) As Boolean
        Return Not value1.Equals(value2)
    End Operator
#Region "Membres de variables"
    ''' <summary>
    ''' Nothing by default; the copy constructor, IsEmptyEfficiencyResults and Equals each handle
    ''' that case, and ToString labels it FuelGrossCalorificValue.
    ''' </summary>
    Public Property HHV() As GalviNor.Units.LatentHeat

    ''' <summary>
    ''' Flux des gaz humides en sortie du four par flux de combustible
    ''' </summary>
    Public Property RatioTotalFlueGasMassFlow() As Decimal
    ''' <summary>
    ''' Pertes par les gaz secs en fraction par rapport au PCS
    ''' </summary>
    Public Property RatioLossesDryGas() As Decimal
    ''' <summary>
    ''' Pertes par chaleur latentes en fraction par rapport au PCS
    ''' </summary>
    Public Property RatioLossesLatentHeat() As Decimal
    ''' <summary>
    ''' Eau condensée en fraction par rapport au PCS
    ''' </summary>
    Public Property RatioWaterCondensed() As Decimal
    ''' <summary>
    ''' Pertes par le monoxyde de carbone en fraction par rapport au PCS
    ''' </summary>
    Public Property RatioLossesCarbonMonoxide() As Decimal
    ''' <summary>
    ''' Pertes par les résidues en fraction par rapport au PCS
    ''' </summary>
    Public Property RatioLossesResidue() As Decimal
    ''' <summary>
    ''' Pertes par rayonnement en fraction par rapport au PCS
    ''' </summary>
    Public Property RatioRayonnement() As Decimal
    ''' <summary>
    ''' Efficacité global du four convertir par la combustion du combustible
    ''' a l'énergie utile de la charge
    ''' </summary>
    Public Property FuelToSteamEfficiency() As Decimal
    ''' <summary>
    ''' Crédit dû au préchauffage d'air
    ''' </summary>
    Public Property AirCredit() As Decimal

    ''' <summary>
    ''' Crédit dû a l'atomisation par la vapeur
    ''' </summary>
    Public Property AtomizationCredit() As Decimal



#End Region
End Structure
