' Describes a fuel gas as volume percentages of 23 components and derives figures from them.
' CalculateDensity takes a volume-weighted density in kg/m³. CalculateHHV and CalculateLHV reuse
' that density to turn volume-weighted heats into mass-based values in kJ/kg.
' ToBasicFuelProperties turns the composition into mass percentages of carbon, hydrogen, oxygen,
' sulphur, nitrogen, ash and water. All the coefficients are private constants at the end of the
' structure, and no call order is required because no method changes the instance.
Imports GalviNor.Units

Namespace Fuel

    ''' <summary>
    ''' A value type, so assignment already copies every percentage. A default instance has every
    ''' component at zero. Nothing checks that the percentages are non-negative or that they sum to
    ''' 100.
    ''' </summary>
    <Serializable()> Public Structure FuelGasProperties
        Implements ICloneable

#Region "Properties"
        ''' <summary>
        ''' Percentage of methan in volume.
        ''' </summary>
        Public Property CH4 As Decimal
        ''' <summary>
        ''' Percentage of Ethyne in volume.
        ''' </summary>
        Public Property C2H2 As Decimal
        ''' <summary>
        ''' Percentage of Ethylene in volume.
        ''' </summary>
        Public Property C2H4 As Decimal
        ''' <summary>
        ''' Percentage of ethylmethane in volume.
        ''' </summary>
        Public Property C2H6 As Decimal
        ''' <summary>
        ''' Percentage of propene in volume.
        ''' </summary>
        Public Property C3H6 As Decimal
        ''' <summary>
        ''' Percentage of propane in volume.
        ''' </summary>
        Public Property C3H8 As Decimal
        ''' <summary>
        ''' Percentage of butylene in volume.
        ''' </summary>
        Public Property C4H8 As Decimal
        ''' <summary>
        ''' Percentage of butane in volume.
        ''' </summary>
        Public Property C4H10 As Decimal
        ''' <summary>
        ''' Percentage of Pentane in volume.
        ''' </summary>
        Public Property C5H12 As Decimal
        ''' <summary>
        ''' Percentage of benzene in volume.
        ''' </summary>
        Public Property C6H6 As Decimal
        ''' <summary>
        ''' Percentage of hexane in volume.
        ''' </summary>
        Public Property C6H14 As Decimal
        ''' <summary>
        ''' Percentage of toluene in volume.
        ''' </summary>
        Public Property C7H8 As Decimal
        ''' <summary>
        ''' Percentage of xylene in volume.
        ''' </summary>
        Public Property C8H10 As Decimal
        ''' <summary>
        ''' Percentage of naphthalene in volume.
        ''' </summary>
        Public Property C10H8 As Decimal
        ''' <summary>
        ''' Percentage of nitrogen in volume.
        ''' </summary>
        Public Property N2 As Decimal
        ''' <summary>
        ''' Percentage of ammoniac in volume.
        ''' </summary>
        Public Property NH3 As Decimal
        ''' <summary>
        ''' Percentage of carbon monoxide in volume.
        ''' </summary>
        Public Property CO As Decimal
        ''' <summary>
        ''' Percentage of carbon dioxide in volume.
        ''' </summary>
        Public Property CO2 As Decimal
        ''' <summary>
        ''' Percentage of sulphur dioxide in volume.
        ''' </summary>
        Public Property SO2 As Decimal
        ''' <summary>
        ''' Percentage of hydrogen in volume.
        ''' </summary>
        Public Property H2 As Decimal
        ''' <summary>
        ''' Percentage of hydrogen sulfide in volume.
        ''' </summary>
        Public Property H2S As Decimal
        ''' <summary>
        ''' Percentage of water vapor in volume.
        ''' </summary>
        Public Property H2Ov As Decimal
        ''' <summary>
        ''' Percentage of oxygen in volume.
        ''' </summary>
        Public Property O2 As Decimal
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Initializes a new instance of the FuelGasProperties structure.
        ''' </summary>
        ''' <param name="Copie">FuelGasProperties object to be copied</param>
        Public Sub New(ByVal Copie As FuelGasProperties)
            ' Every one of the 23 properties is copied one by one. A component added later has to
            ' be added here as well as to CalculateTotalPercentage and every calculation, or
            ' copies and clones will silently drop it.
            Me.CH4 = Copie.CH4
            Me.C2H2 = Copie.C2H2
            Me.C2H4 = Copie.C2H4
            Me.C2H6 = Copie.C2H6
            Me.C3H6 = Copie.C3H6
            Me.C3H8 = Copie.C3H8
            Me.C4H8 = Copie.C4H8
            Me.C4H10 = Copie.C4H10
            Me.C5H12 = Copie.C5H12
            Me.C6H6 = Copie.C6H6
            Me.C6H14 = Copie.C6H14
            Me.C7H8 = Copie.C7H8
            Me.C8H10 = Copie.C8H10
            Me.C10H8 = Copie.C10H8
            Me.N2 = Copie.N2
            Me.NH3 = Copie.NH3
            Me.CO = Copie.CO
            Me.CO2 = Copie.CO2
            Me.SO2 = Copie.SO2
            Me.H2 = Copie.H2
            Me.H2S = Copie.H2S
            Me.H2Ov = Copie.H2Ov
            Me.O2 = Copie.O2
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Clone this instance..
        ''' </summary>
        ''' <returns>Cloned FuelGasProperties instance</returns>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Returns a new, independent copy boxed as Object, so callers must cast it back to
            ' FuelGasProperties.
            Return New FuelGasProperties(Me)
        End Function
        ''' <summary>
        ''' Calculate the sum of the percentages of all the components
        ''' </summary>
        Public Function CalculateTotalPercentage() As Decimal
            ' The sum is not forced to equal 100. The heating values and the basic fuel properties
            ' depend only on the ratios between components. CalculateDensity scales with this
            ' total, so callers can use it to check the input before trusting the density.
            Return Me.CH4 + Me.C2H2 + Me.C2H4 + Me.C2H6 + Me.C3H6 + Me.C3H8 + Me.C4H8 + Me.C4H10 + Me.C5H12 + Me.C6H6 + Me.C6H14 + Me.C7H8 + Me.C8H10 + Me.C10H8 + Me.N2 + Me.NH3 + Me.CO + Me.CO2 + Me.SO2 + Me.H2 + Me.H2S + Me.H2Ov + Me.O2
        End Function

#Region "Conversions"

        ''' <summary>
        ''' Convert these gas proprieties into basic fuel proprieties.
        ''' </summary>
        Public Function ToBasicFuelProperties() As FuelProperties
            ' The carbon sum counts carbon atoms per molecule, weighted by volume percentage and
            ' multiplied by 12.01. It includes one atom each for CO and CO2. The other elements
            ' follow the same pattern and give relative masses, which are normalised to
            ' percentages further down.
            Dim l_value As FuelProperties = New FuelProperties()

            ' Mass of element =  mol of element in molecule * molar weight of element * volume % of compound
            l_value.Carbon = ((Me.CH4 + Me.C2H2 * 2 + Me.C2H4 * 2 + Me.C2H6 * 2 + Me.C3H6 * 3 + Me.C3H8 * 3 + Me.C4H8 * 4 + Me.C4H10 * 4 + Me.C5H12 * 5 + Me.C6H6 * 6 + Me.C6H14 * 6 + Me.C7H8 * 7 + Me.C8H10 * 8 + Me.C10H8 * 10 + Me.CO + Me.CO2) * FuelGasProperties.MOLAR_WEIGHT_CARBON)
            ' Hydrogen is counted as H2 molecules and multiplied by 2.016, so each coefficient is
            ' half the molecule's hydrogen atoms. For example, CH4 contributes 2, C2H6 contributes
            ' 3 and NH3 contributes 1.5. Water vapour is left out here and handled as Water below.
            l_value.Hydrogen = ((Me.CH4 * 2 + Me.C2H2 + Me.C2H4 * 2 + Me.C2H6 * 3 + Me.C3H6 * 3 + Me.C3H8 * 4 + Me.C4H8 * 4 + Me.C4H10 * 5 + Me.C5H12 * 6 + Me.C6H6 * 3 + Me.C6H14 * 7 + Me.C7H8 * 4 + Me.C8H10 * 5 + Me.C10H8 * 4 + Me.NH3 * 1.5D + Me.H2 + Me.H2S) * FuelGasProperties.MOLAR_WEIGHT_HYDROGEN)
            ' Oxygen is counted as O2 molecules at 32: CO carries half an O2, while CO2, SO2 and
            ' free O2 carry one each.
            l_value.Oxygen = ((Me.CO * 0.5D + Me.CO2 + Me.SO2 + Me.O2) * FuelGasProperties.MOLAR_WEIGHT_OXYGEN)
            ' Sulphur is counted per atom at 32.06, one from each SO2 and each H2S molecule.
            l_value.Sulphur = ((Me.SO2 + Me.H2S) * FuelGasProperties.MOLAR_WEIGHT_SULPHUR)
            ' Nitrogen is counted as N2 at 28.02, so each NH3 contributes half an N2.
            l_value.Nitrogen = ((Me.N2 + Me.NH3 * 0.5D) * FuelGasProperties.MOLAR_WEIGHT_NITROGEN)
            ' A gas has no ash, so it stays zero through the normalisation.
            l_value.Ash = 0
            ' Water vapour is taken as whole H2O molecules at 18.02 and is not split into hydrogen
            ' and oxygen.
            l_value.Water = Me.H2Ov * FuelGasProperties.MOLAR_WEIGHT_WATER_VAPOR

            ' The total is taken before any field is overwritten, so every division below uses the
            ' same denominator.
            Dim l_total_mass As Decimal = l_value.Carbon + l_value.Hydrogen + l_value.Oxygen + l_value.Sulphur + l_value.Nitrogen + l_value.Ash + l_value.Water
            ' An all-zero composition gives a zero total. In that case the fields are returned as
            ' the raw zero masses, without normalising and without dividing by zero.
            If (l_total_mass > 0) Then
                ' Each element becomes a mass percentage, and the seven fields sum to 100. For
                ' 100% CH4, carbon is 100 × 12.01 = 1201 and hydrogen is 200 × 2.016 = 403.2. The
                ' total is 1604.2, giving 74.87% carbon and 25.13% hydrogen.
                l_value.Carbon = l_value.Carbon / l_total_mass * 100
                l_value.Hydrogen = l_value.Hydrogen / l_total_mass * 100
                l_value.Oxygen = l_value.Oxygen / l_total_mass * 100
                l_value.Sulphur = l_value.Sulphur / l_total_mass * 100
                l_value.Nitrogen = l_value.Nitrogen / l_total_mass * 100
                l_value.Ash = l_value.Ash / l_total_mass * 100
                l_value.Water = l_value.Water / l_total_mass * 100
            End If

            ' Because only ratios survive the normalisation, scaling every volume percentage by
            ' the same factor gives the same result.
            Return l_value
        End Function

#End Region

#Region "Calculate"
        ''' <summary>
        ''' Calculate the high heating value of this gas from it's volume %.
        ''' </summary>
        ''' <returns>Heat in KiloJoule per kilogram</returns>
        Public Function CalculateHHV() As LatentHeat
            ' calculate density 
            Dim l_density As Decimal = CalculateDensity().Value(Density.Unit.KiloPerCubicMeter)
            ' Each component's volume percentage times its density gives its share of mass.
            ' Multiplying that by its per-mass heating value gives its share of heat. Dividing by
            ' the mixture density later produces a mass-weighted average. Components whose HHV
            ' constant is zero add nothing here but still raise the density, so they dilute the
            ' result.
            Dim l_heat As Decimal = Me.CH4 * FuelGasProperties.CH4_HHV * FuelGasProperties.CH4_DENSITY + Me.C2H2 * FuelGasProperties.C2H2_HHV * FuelGasProperties.C2H2_DENSITY + Me.C2H4 * FuelGasProperties.C2H4_HHV * FuelGasProperties.C2H4_DENSITY + Me.C2H6 * FuelGasProperties.C2H6_HHV * FuelGasProperties.C2H6_DENSITY + Me.C3H6 * FuelGasProperties.C3H6_HHV * FuelGasProperties.C3H6_DENSITY + Me.C3H8 * FuelGasProperties.C3H8_HHV * FuelGasProperties.C3H8_DENSITY + Me.C4H8 * FuelGasProperties.C4H8_HHV * FuelGasProperties.C4H8_DENSITY + Me.C4H10 * FuelGasProperties.C4H10_HHV * FuelGasProperties.C4H10_DENSITY + Me.C5H12 * FuelGasProperties.C5H12_HHV * FuelGasProperties.C5H12_DENSITY + Me.C6H6 * FuelGasProperties.C6H6_HHV * FuelGasProperties.C6H6_DENSITY + Me.C6H14 * FuelGasProperties.C6H14_HHV * FuelGasProperties.C6H14_DENSITY + Me.C7H8 * FuelGasProperties.C7H8_HHV * FuelGasProperties.C7H8_DENSITY + Me.C8H10 * FuelGasProperties.C8H10_HHV * FuelGasProperties.C8H10_DENSITY + Me.C10H8 * FuelGasProperties.C10H8_HHV * FuelGasProperties.C10H8_DENSITY + Me.N2 * FuelGasProperties.N2_HHV * FuelGasProperties.N2_DENSITY + Me.NH3 * FuelGasProperties.NH3_HHV * FuelGasProperties.NH3_DENSITY + Me.CO * FuelGasProperties.CO_HHV * FuelGasProperties.CO_DENSITY + Me.CO2 * FuelGasProperties.CO2_HHV * FuelGasProperties.CO2_DENSITY + Me.SO2 * FuelGasProperties.SO2_HHV * FuelGasProperties.SO2_DENSITY + Me.H2 * FuelGasProperties.H2_HHV * FuelGasProperties.H2_DENSITY + Me.H2S * FuelGasProperties.H2S_HHV * FuelGasProperties.H2S_DENSITY + Me.H2Ov * FuelGasProperties.H2Ov_HHV * FuelGasProperties.H2Ov_DENSITY + Me.O2 * FuelGasProperties.O2_HHV * FuelGasProperties.O2_DENSITY
            ' The mixture density is zero when every percentage is zero. The sum is then returned
            ' divided by 100 only, which gives zero for that case.
            If (l_density = 0) Then
                Return New LatentHeat(l_heat / 100, LatentHeat.Unit.KiloJouleKilo)
            Else
                ' The two divisions by 100 cancel, one here and one inside CalculateDensity. For
                ' 100% CH4 the result is 55538 kJ/kg. For 50% CH4 and 50% N2, the density is 0.93
                ' and the heat is 50 × 55538 × 0.678 = 1882738.2. Dividing gives 1882738.2 / 0.93
                ' / 100 ≈ 20244.5 kJ/kg.
                Return New LatentHeat((l_heat / l_density) / 100, LatentHeat.Unit.KiloJouleKilo)
            End If
        End Function

        ''' <summary>
        ''' Calculate the lower heating value of this gas from it's volume %.
        ''' </summary>
        ''' <returns>Heat in KiloJoule per kilogram</returns>
        Public Function CalculateLHV() As LatentHeat
            ' calculate density 
            Dim l_density As Decimal = CalculateDensity().Value(Density.Unit.KiloPerCubicMeter)
            ' Same mass-weighted average as CalculateHHV, using the lower heating value constants.
            ' Any change to one method's weighting or zero handling must be mirrored in the other,
            ' or HHV and LHV will disagree in structure.
            Dim l_heat As Decimal = Me.CH4 * FuelGasProperties.CH4_LHV * FuelGasProperties.CH4_DENSITY + Me.C2H2 * FuelGasProperties.C2H2_LHV * FuelGasProperties.C2H2_DENSITY + Me.C2H4 * FuelGasProperties.C2H4_LHV * FuelGasProperties.C2H4_DENSITY + Me.C2H6 * FuelGasProperties.C2H6_LHV * FuelGasProperties.C2H6_DENSITY + Me.C3H6 * FuelGasProperties.C3H6_LHV * FuelGasProperties.C3H6_DENSITY + Me.C3H8 * FuelGasProperties.C3H8_LHV * FuelGasProperties.C3H8_DENSITY + Me.C4H8 * FuelGasProperties.C4H8_LHV * FuelGasProperties.C4H8_DENSITY + Me.C4H10 * FuelGasProperties.C4H10_LHV * FuelGasProperties.C4H10_DENSITY + Me.C5H12 * FuelGasProperties.C5H12_LHV * FuelGasProperties.C5H12_DENSITY + Me.C6H6 * FuelGasProperties.C6H6_LHV * FuelGasProperties.C6H6_DENSITY + Me.C6H14 * FuelGasProperties.C6H14_LHV * FuelGasProperties.C6H14_DENSITY + Me.C7H8 * FuelGasProperties.C7H8_LHV * FuelGasProperties.C7H8_DENSITY + Me.C8H10 * FuelGasProperties.C8H10_LHV * FuelGasProperties.C8H10_DENSITY + Me.C10H8 * FuelGasProperties.C10H8_LHV * FuelGasProperties.C10H8_DENSITY + Me.N2 * FuelGasProperties.N2_LHV * FuelGasProperties.N2_DENSITY + Me.NH3 * FuelGasProperties.NH3_LHV * FuelGasProperties.NH3_DENSITY + Me.CO * FuelGasProperties.CO_LHV * FuelGasProperties.CO_DENSITY + Me.CO2 * FuelGasProperties.CO2_LHV * FuelGasProperties.CO2_DENSITY + Me.SO2 * FuelGasProperties.SO2_LHV * FuelGasProperties.SO2_DENSITY + Me.H2 * FuelGasProperties.H2_LHV * FuelGasProperties.H2_DENSITY + Me.H2S * FuelGasProperties.H2S_LHV * FuelGasProperties.H2S_DENSITY + Me.H2Ov * FuelGasProperties.H2Ov_LHV * FuelGasProperties.H2Ov_DENSITY + Me.O2 * FuelGasProperties.O2_LHV * FuelGasProperties.O2_DENSITY
            ' With every percentage at zero, the heat sum is also zero, so this returns zero
            ' without dividing by the zero density.
            If (l_density = 0) Then
                Return New LatentHeat(l_heat / 100, LatentHeat.Unit.KiloJouleKilo)
            Else
                Return New LatentHeat((l_heat / l_density) / 100, LatentHeat.Unit.KiloJouleKilo)

            End If
        End Function
        ''' <summary>
        ''' Calculate density of this gas
        ''' </summary>
        ''' <returns>Calculated Density</returns>
        Public Function CalculateDensity() As GalviNor.Units.Density
            ' A volume-weighted sum of each component's density. With percentages that sum to 100,
            ' dividing by 100 gives the mixture density. If the percentages sum to something else,
            ' the result scales with them. For example, 100% CH4 gives 0.678 kg/m³.
            Dim l_density As Decimal = Me.CH4 * FuelGasProperties.CH4_DENSITY + Me.C2H2 * FuelGasProperties.C2H2_DENSITY + Me.C2H4 * FuelGasProperties.C2H4_DENSITY + Me.C2H6 * FuelGasProperties.C2H6_DENSITY + Me.C3H6 * FuelGasProperties.C3H6_DENSITY + Me.C3H8 * FuelGasProperties.C3H8_DENSITY + Me.C4H8 * FuelGasProperties.C4H8_DENSITY + Me.C4H10 * FuelGasProperties.C4H10_DENSITY + Me.C5H12 * FuelGasProperties.C5H12_DENSITY + Me.C6H6 * FuelGasProperties.C6H6_DENSITY + Me.C6H14 * FuelGasProperties.C6H14_DENSITY + Me.C7H8 * FuelGasProperties.C7H8_DENSITY + Me.C8H10 * FuelGasProperties.C8H10_DENSITY + Me.C10H8 * FuelGasProperties.C10H8_DENSITY + Me.N2 * FuelGasProperties.N2_DENSITY + Me.NH3 * FuelGasProperties.NH3_DENSITY + Me.CO * FuelGasProperties.CO_DENSITY + Me.CO2 * FuelGasProperties.CO2_DENSITY + Me.SO2 * FuelGasProperties.SO2_DENSITY + Me.H2 * FuelGasProperties.H2_DENSITY + Me.H2S * FuelGasProperties.H2S_DENSITY + Me.H2Ov * FuelGasProperties.H2Ov_DENSITY + Me.O2 * FuelGasProperties.O2_DENSITY
            ' The unit is fixed to KiloPerCubicMeter here. CalculateHHV and CalculateLHV read it
            ' back in that unit, which keeps their division consistent with the density constants.
            Return New GalviNor.Units.Density(l_density / 100, GalviNor.Units.Density.Unit.KiloPerCubicMeter)
        End Function
#End Region


#End Region


#Region "Constant"
        ''' <summary>
        ''' Element molar weights used only by ToBasicFuelProperties. Hydrogen, oxygen and nitrogen
        ''' use the diatomic molecular weight to match how their atoms are counted there.
        ''' </summary>
        Const MOLAR_WEIGHT_CARBON As Decimal = 12.01D
        Const MOLAR_WEIGHT_HYDROGEN As Decimal = 2.016D
        Const MOLAR_WEIGHT_OXYGEN As Decimal = 32D
        Const MOLAR_WEIGHT_NITROGEN As Decimal = 28.02D
        Const MOLAR_WEIGHT_SULPHUR As Decimal = 32.06D
        Const MOLAR_WEIGHT_WATER_VAPOR As Decimal = 18.02D

#Region "Density"
        ''' <summary>
        ''' Per-component densities in kg/m³, as CalculateDensity wraps their weighted sum in that
        ''' unit. Both heating value methods also use them as mass weights.
        ''' </summary>
        Const CH4_DENSITY As Decimal = 0.678D
        Const C2H2_DENSITY As Decimal = 1.099D
        Const C2H4_DENSITY As Decimal = 1.184D
        Const C2H6_DENSITY As Decimal = 1.269D
        Const C3H6_DENSITY As Decimal = 1.776D
        Const C3H8_DENSITY As Decimal = 1.861D
        Const C4H8_DENSITY As Decimal = 2.369D
        Const C4H10_DENSITY As Decimal = 2.454D
        Const C5H12_DENSITY As Decimal = 3.045D
        Const C6H6_DENSITY As Decimal = 3.297D
        Const C6H14_DENSITY As Decimal = 3.638D
        Const C7H8_DENSITY As Decimal = 3.889D
        Const C8H10_DENSITY As Decimal = 4.482D
        Const C10H8_DENSITY As Decimal = 6.005D
        Const N2_DENSITY As Decimal = 1.182D
        Const NH3_DENSITY As Decimal = 0.719D
        Const CO_DENSITY As Decimal = 1.182D
        Const CO2_DENSITY As Decimal = 1.858D
        Const SO2_DENSITY As Decimal = 2.704D
        Const H2_DENSITY As Decimal = 0.085D
        Const H2S_DENSITY As Decimal = 1.438D
        Const H2Ov_DENSITY As Decimal = 0.761D
        Const O2_DENSITY As Decimal = 1.35D

#End Region

#Region "Molar Weight"
        ''' <summary>
        ''' Molar weights per compound, one for each volume property.
        ''' </summary>
        Const CH4_MOLAR_WEIGHT As Decimal = 16.04246D
        Const C2H2_MOLAR_WEIGHT As Decimal = 26.03728D
        Const C2H4_MOLAR_WEIGHT As Decimal = 28.05316D
        Const C2H6_MOLAR_WEIGHT As Decimal = 30.06904D
        Const C3H6_MOLAR_WEIGHT As Decimal = 42.07974D
        Const C3H8_MOLAR_WEIGHT As Decimal = 44.09562D
        Const C4H8_MOLAR_WEIGHT As Decimal = 56.10632D
        Const C4H10_MOLAR_WEIGHT As Decimal = 58.1222D
        Const C5H12_MOLAR_WEIGHT As Decimal = 72.14878D
        Const C6H6_MOLAR_WEIGHT As Decimal = 78.11184D
        Const C6H14_MOLAR_WEIGHT As Decimal = 86.17536D
        Const C7H8_MOLAR_WEIGHT As Decimal = 92.13842D
        Const C8H10_MOLAR_WEIGHT As Decimal = 106.165D
        Const C10H8_MOLAR_WEIGHT As Decimal = 128.17052D
        Const N2_MOLAR_WEIGHT As Decimal = 28.0134D
        Const NH3_MOLAR_WEIGHT As Decimal = 17.03052D
        Const CO_MOLAR_WEIGHT As Decimal = 28.0101D
        Const CO2_MOLAR_WEIGHT As Decimal = 44.0095D
        Const SO2_MOLAR_WEIGHT As Decimal = 64.0638D
        Const H2_MOLAR_WEIGHT As Decimal = 2.01588D
        Const H2S_MOLAR_WEIGHT As Decimal = 34.08088D
        Const H2Ov_MOLAR_WEIGHT As Decimal = 18.01528D
        Const O2_MOLAR_WEIGHT As Decimal = 31.9988D

#End Region

#Region "HHV"
        ''' <summary>
        ''' Higher heating values per component in kJ/kg, matching the unit CalculateHHV returns.
        ''' They are weighted by mass through the density constants.
        ''' </summary>
        Const CH4_HHV As Decimal = 55538
        Const C2H2_HHV As Decimal = 49989
        Const C2H4_HHV As Decimal = 50354
        Const C2H6_HHV As Decimal = 51971
        Const C3H6_HHV As Decimal = 48932
        Const C3H8_HHV As Decimal = 50365
        Const C4H8_HHV As Decimal = 48437
        Const C4H10_HHV As Decimal = 49452
        Const C5H12_HHV As Decimal = 48979
        Const C6H6_HHV As Decimal = 42291
        Const C6H14_HHV As Decimal = 48620
        Const C7H8_HHV As Decimal = 42870
        Const C8H10_HHV As Decimal = 43328
        Const C10H8_HHV As Decimal = 48039
        ''' <summary>
        ''' Nitrogen, carbon dioxide, sulphur dioxide, water vapour and oxygen have zero heating
        ''' value. They lower the mixture's heating value only through the mass they add to the
        ''' density.
        ''' </summary>
        Const N2_HHV As Decimal = 0
        Const NH3_HHV As Decimal = 22498
        Const CO_HHV As Decimal = 10101
        Const CO2_HHV As Decimal = 0
        Const SO2_HHV As Decimal = 0
        Const H2_HHV As Decimal = 142281
        Const H2S_HHV As Decimal = 16502
        Const H2Ov_HHV As Decimal = 0
        Const O2_HHV As Decimal = 0
#End Region

#Region "LHV"
        ''' <summary>
        ''' Lower heating values per component in kJ/kg, used by CalculateLHV with the same density
        ''' weighting as the HHV table.
        ''' </summary>
        Const CH4_LHV As Decimal = 50009
        Const C2H2_LHV As Decimal = 48241
        Const C2H4_LHV As Decimal = 47195
        Const C2H6_LHV As Decimal = 47794
        Const C3H6_LHV As Decimal = 45799
        Const C3H8_LHV As Decimal = 46357
        Const C4H8_LHV As Decimal = 45334
        Const C4H10_LHV As Decimal = 45752
        Const C5H12_LHV As Decimal = 45357
        Const C6H6_LHV As Decimal = 40170
        Const C6H14_LHV As Decimal = 44752
        Const C7H8_LHV As Decimal = 40587
        Const C8H10_LHV As Decimal = 40961
        Const C10H8_LHV As Decimal = 39420
        Const N2_LHV As Decimal = 0
        Const NH3_LHV As Decimal = 18646
        Const CO_LHV As Decimal = 10112
        Const CO2_LHV As Decimal = 0
        Const SO2_LHV As Decimal = 0
        Const H2_LHV As Decimal = 120971
        ''' <summary>
        ''' The only non-integer entry in either heating value table.
        ''' </summary>
        Const H2S_LHV As Decimal = 16082.5D
        Const H2Ov_LHV As Decimal = 0
        Const O2_LHV As Decimal = 0
#End Region
#End Region

    End Structure
End Namespace
