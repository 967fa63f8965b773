' Computes the heat losses of a direct-fired furnace and keeps every result as a Decimal field
' exposed through a property. Furnace_Losses_FlueGasLosses_Calcs takes the furnace, its mass
' balance and its flue-gas flowrate object. From these it derives molar masses, mass flows,
' specific enthalpies and the sensible-plus-latent, CO and H2 flue-gas losses, then hands over to
' OtherLossesEvaluation. OtherLossesEvaluation fills the cooling-water, wall and opening losses
' from the furnace description. Shared helpers compute convection and radiation in kilowatts as
' HeatLoad values, and Decimal.MaxValue marks a result that could not be computed. One instance
' holds one set of results, which each run overwrites field by field.
Imports System.Math
Imports GalviNor.Units
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace
    ''' <summary>
    ''' Holds the results of one loss evaluation; the calc methods write straight into the fields
    ''' below, and callers read them back through the properties.
    ''' </summary>
    <CLSCompliant(True)>
    Public Class FurnaceLossesEvaluation

        ''' <summary>
        ''' No setup is done here; every result field starts at zero until a calc method runs.
        ''' </summary>
        Public Sub New()

        End Sub

#Region "VARIABLES"
        ''' <summary>
        ''' Mean molar mass of the flue gas, on a dry and on a humid basis, built from the mole
        ''' fractions times fixed molar masses; these feed the mass flows and mass shares.
        ''' </summary>
        Private mdecFlueGases_MolarMass_Dry As Decimal = 0
        Private mdecFlueGases_MolarMass_Humid As Decimal = 0

        ''' <summary>
        ''' Mass flows from molar mass times total molar flowrate divided by 1000, a scale that
        ''' matches the kg/mol constants (0.0280134 and so on) used later.
        ''' </summary>
        Private mdecFlueGases_MassFlowrate_Dry As Decimal = 0             'masse sèche
        Private mdecFlueGases_MassFlowrate_Humid As Decimal = 0             'masse humide
        ''' <summary>
        ''' Specific heats at the flue-gas temperature, stored for callers; nothing in this class
        ''' reads them back after they are set.
        ''' </summary>
        Private mdecCp_FlueGases_FlueGasesTemperature_Dry As Decimal = 0   'fumee_cp_t1
        Private mdecCp_FlueGases_FlueGasesTemperature_Humid As Decimal = 0   'fumee_cp_t1

        ''' <summary>
        ''' Specific enthalpies at the flue-gas temperature and at the fixed 298.15 K reference;
        ''' their differences, weighted by mass flow, give the sensible and sensible-plus-latent
        ''' losses.
        ''' </summary>
        Private mdecH_Specific_FlueGases_FlueGasesTemperature_Dry As Decimal = 0
        Private mdecH_Specific_FlueGases_ReferenceColdTemperature_Dry As Decimal = 0
        Private mdecH_Specific_FlueGases_FlueGasesTemperature_Humid As Decimal = 0
        Private mdecH_Specific_FlueGases_ReferenceColdTemperature_Humid As Decimal = 0

        ''' <summary>
        ''' Moisture results: the dew point, the water that stays as vapour in the gas cooled to the
        ''' reference temperature, and the remaining water that condenses.
        ''' </summary>
        Private mdecFlueGases_DewPoint As Decimal = 0
        Private mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature As Decimal = 0
        Private mdecFlueGases_MoistureMolarFlowrate_Condensation As Decimal = 0

        ''' <summary>
        ''' Heat results on the flue-gas side; SensibleLatentHeat is the humid-gas enthalpy drop
        ''' from flue temperature to the saturated cold state.
        ''' </summary>
        Private mdecFlueGases_SensibleHeat_Dry As Decimal = 0
        Private mdecFlueGases_SensibleHeat_Moisture As Decimal = 0
        Private mdecFlueGases_LatentHeat_Moisture As Decimal = 0
        Private mdecFlueGases_SensibleLatentHeat As Decimal = 0

        ''' <summary>
        ''' Losses from unburnt CO and H2 and their sum with the sensible-plus-latent heat, together
        ''' the total recovery potential.
        ''' </summary>
        Private mdecFlueGases_CO_Losses As Decimal = 0
        Private mdecFlueGases_H2_Losses As Decimal = 0
        Private mdecFlueGases_TotalRecoveryPotential As Decimal = 0

        ''' <summary>
        ''' Losses outside the flue gas, in kW: the sum over cooling circuits, the wall radiation
        ''' and convection with their total, and the openings.
        ''' </summary>
        Private mdecLosses_WaterCoolingSystem_Total As Decimal = 0
        Private mdecLosses_Walls_Radiation As Decimal = 0
        Private mdecLosses_Walls_Convection As Decimal = 0
        Private mdecLosses_Walls As Decimal = 0
        Private mdecLosses_Openings_Total As Decimal = 0
#End Region

#Region "PROPERTIES"
        ''' <summary>
        ''' Each property is a plain get/set over its field, so a caller can overwrite a result; the
        ''' next successful run assigns it again.
        ''' </summary>
        Public Property FlueGases_MolarMass_Dry() As Decimal
            Get
                Return mdecFlueGases_MolarMass_Dry
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_MolarMass_Dry = value
            End Set
        End Property
        Public Property FlueGases_MolarMass_Humid() As Decimal
            Get
                Return mdecFlueGases_MolarMass_Humid
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_MolarMass_Humid = value
            End Set
        End Property

        Public Property FlueGases_MassFlowrate_Dry() As Decimal
            Get
                Return mdecFlueGases_MassFlowrate_Dry
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_MassFlowrate_Dry = value
            End Set
        End Property
        Public Property FlueGases_MassFlowrate_Humid() As Decimal
            Get
                Return mdecFlueGases_MassFlowrate_Humid
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_MassFlowrate_Humid = value
            End Set
        End Property
        Public Property Cp_FlueGases_FlueGasesTemperature_Dry() As Decimal
            Get
                Return mdecCp_FlueGases_FlueGasesTemperature_Dry
            End Get
            Set(ByVal value As Decimal)
                mdecCp_FlueGases_FlueGasesTemperature_Dry = value
            End Set
        End Property
        Public Property Cp_FlueGases_FlueGasesTemperature_Humid() As Decimal
            Get
                Return mdecCp_FlueGases_FlueGasesTemperature_Humid
            End Get
            Set(ByVal value As Decimal)
                mdecCp_FlueGases_FlueGasesTemperature_Humid = value
            End Set
        End Property

        Public Property H_Specific_FlueGases_FlueGasesTemperature_Dry() As Decimal
            Get
                Return mdecH_Specific_FlueGases_FlueGasesTemperature_Dry
            End Get
            Set(ByVal value As Decimal)
                mdecH_Specific_FlueGases_FlueGasesTemperature_Dry = value
            End Set
        End Property
        Public Property H_Specific_FlueGases_ReferenceColdTemperature_Dry() As Decimal
            Get
                Return mdecH_Specific_FlueGases_ReferenceColdTemperature_Dry
            End Get
            Set(ByVal value As Decimal)
                mdecH_Specific_FlueGases_ReferenceColdTemperature_Dry = value
            End Set
        End Property
        Public Property H_Specific_FlueGases_FlueGasesTemperature_Humid() As Decimal
            Get
                Return mdecH_Specific_FlueGases_FlueGasesTemperature_Humid
            End Get
            Set(ByVal value As Decimal)
                mdecH_Specific_FlueGases_FlueGasesTemperature_Humid = value
            End Set
        End Property
        Public Property H_Specific_FlueGases_ReferenceColdTemperature_Humid() As Decimal
            Get
                Return mdecH_Specific_FlueGases_ReferenceColdTemperature_Humid
            End Get
            Set(ByVal value As Decimal)
                mdecH_Specific_FlueGases_ReferenceColdTemperature_Humid = value
            End Set
        End Property

        Public Property FlueGases_DewPoint() As Decimal
            Get
                Return mdecFlueGases_DewPoint
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_DewPoint = value
            End Set
        End Property
        Public Property FlueGases_MoistureMolarFlowrate_ReferenceColdTemperature() As Decimal
            Get
                Return mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature = value
            End Set
        End Property
        Public Property FlueGases_MoistureMolarFlowrate_Condensation() As Decimal
            Get
                Return mdecFlueGases_MoistureMolarFlowrate_Condensation
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_MoistureMolarFlowrate_Condensation = value
            End Set
        End Property
        Public Property FlueGases_SensibleHeat_Dry() As Decimal
            Get
                Return mdecFlueGases_SensibleHeat_Dry
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_SensibleHeat_Dry = value
            End Set
        End Property
        Public Property FlueGases_SensibleHeat_Moisture() As Decimal
            Get
                Return mdecFlueGases_SensibleHeat_Moisture
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_SensibleHeat_Moisture = value
            End Set
        End Property
        Public Property FlueGases_LatentHeat_Moisture() As Decimal
            Get
                Return mdecFlueGases_LatentHeat_Moisture
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_LatentHeat_Moisture = value
            End Set
        End Property
        Public Property FlueGases_SensibleLatentHeat() As Decimal
            Get
                Return mdecFlueGases_SensibleLatentHeat
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_SensibleLatentHeat = value
            End Set
        End Property
        Public Property FlueGases_CO_Losses() As Decimal
            Get
                Return mdecFlueGases_CO_Losses
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_CO_Losses = value
            End Set
        End Property
        Public Property FlueGases_H2_Losses() As Decimal
            Get
                Return mdecFlueGases_H2_Losses
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_H2_Losses = value
            End Set
        End Property
        Public Property FlueGases_TotalRecoveryPotential() As Decimal
            Get
                Return mdecFlueGases_TotalRecoveryPotential
            End Get
            Set(ByVal value As Decimal)
                mdecFlueGases_TotalRecoveryPotential = value
            End Set
        End Property

        Public Property Losses_WaterCoolingSystem_Total() As Decimal
            Get
                Return mdecLosses_WaterCoolingSystem_Total
            End Get
            Set(ByVal value As Decimal)
                mdecLosses_WaterCoolingSystem_Total = value
            End Set
        End Property
        Public Property Losses_Walls_Radiation() As Decimal
            Get
                Return mdecLosses_Walls_Radiation
            End Get
            Set(ByVal value As Decimal)
                mdecLosses_Walls_Radiation = value
            End Set
        End Property
        Public Property Losses_Walls_Convection() As Decimal
            Get
                Return mdecLosses_Walls_Convection
            End Get
            Set(ByVal value As Decimal)
                mdecLosses_Walls_Convection = value
            End Set
        End Property
        Public Property Losses_Walls() As Decimal
            Get
                Return mdecLosses_Walls
            End Get
            Set(ByVal value As Decimal)
                mdecLosses_Walls = value
            End Set
        End Property
        Public Property Losses_Openings_Total() As Decimal
            Get
                Return mdecLosses_Openings_Total
            End Get
            Set(ByVal value As Decimal)
                mdecLosses_Openings_Total = value
            End Set
        End Property
#End Region

#Region "METHODS"

        ''' <summary>
        ''' Fills the flue-gas results and then the other losses; the MassBalance argument only
        ''' takes part in the guards below.
        ''' </summary>
        Public Sub Furnace_Losses_FlueGasLosses_Calcs(ByVal Furnace As IDirectFurnace, ByVal MassBalance As FurnaceMassBalance, ByVal FurnaceFlueGasesFlowrate As FurnaceFluegasFlowrate)
            ' Any Nothing or invalid input leaves the method before a single field is written, so
            ' the earlier results stay readable unchanged.
            If Furnace Is Nothing Then Exit Sub
            If MassBalance Is Nothing Then Exit Sub
            If FurnaceFlueGasesFlowrate Is Nothing Then Exit Sub
            If Furnace.IsValid = False Then Exit Sub
            If MassBalance.IsValid = False Then Exit Sub
            If FurnaceFlueGasesFlowrate.IsValid = False Then Exit Sub

            Dim decT As Decimal = 0
            ' Property calculators used for the saturation pressure at the reference temperature
            ' and for the dew point.
            Dim thermodyn As New AirSteam.SteamProperties
            Dim prpt As New AirSteam.AirProperties

            Dim decPSAT As Decimal = 0
            '****************** BEGIN MOLAR AND MASS FLOW RATES ******************
            '------------- BEGIN Dry Base---------------
            Dim decFlueGases_MoleFraction_N2_Dry As Decimal = 0
            ' Despite their names, both sets of locals end up holding mass shares. This first set
            ' is built from species molar flowrates divided by a mass flow and only feeds the
            ' humid reference enthalpy.
            Dim decFlueGases_MoleFraction_CO2_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction_CO_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction_O2_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction_H2_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction_H2O_Dry As Decimal = 0
            '------------- END Dry Base---------------
            '------------- BEGIN Humid Base---------------
            Dim decFlueGases_MoleFraction_N2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction_CO2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction_CO_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction_O2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction_H2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction_H2O_Wet As Decimal = 0
            '------------- END Humid Base---------------
            '****************** END MOLAR AND MASS FLOW RATES ******************

            '---------------- BEGIN For calculation of Cp, H_Specific and RecovPot-----------
            Dim decFlueGases_MoleFraction2_N2_Dry As Decimal = 0
            ' This second set is built from the X mole fractions as M_i times X_i divided by the
            ' mixture molar mass; it feeds the Cp and enthalpy correlations at the flue-gas
            ' temperature and the dew point.
            Dim decFlueGases_MoleFraction2_CO2_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction2_CO_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction2_O2_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction2_H2_Dry As Decimal = 0
            Dim decFlueGases_MoleFraction2_H2O_Dry As Decimal = 0
            '------------- END Dry Base---------------
            '------------- BEGIN Humid Base---------------
            Dim decFlueGases_MoleFraction2_N2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction2_CO2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction2_CO_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction2_O2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction2_H2_Wet As Decimal = 0
            Dim decFlueGases_MoleFraction2_H2O_Wet As Decimal = 0
            '------------- END Humid Base---------------
            '---------------- END For calculation of Cp, H_Specific and RecovPot-----------
            If Furnace.IsUsingFossilFuels = False Then
                OtherLossesEvaluation(Furnace)
                Exit Sub
            End If

            ' Reached only for fossil-fuel furnaces. Otherwise the method computes the cooling, wall
            ' and opening losses and returns above, and every flue-gas result keeps its earlier value.
            ' Saturation pressure at 25 matches the 298.15 K reference used below.
            decPSAT = thermodyn.SaturationPressure(25)
            ' The flue-gas temperature is taken in kelvin because the correlations below take
            ' kelvin, and the reference is given as 298.15 K.
            decT = Furnace.FluegasTemperature.Value(Temperature.Unit.Kelvin)

            ' Mixture molar mass is the mole-fraction-weighted sum of species molar masses; for
            ' example X_N2 = 0.8 and X_CO2 = 0.2 give 0.8*28.0134 + 0.2*44.0098 = 31.21268. The
            ' dry sum has no H2O term, and SO2 counts here but gets no share below.
            mdecFlueGases_MolarMass_Dry = (FurnaceFlueGasesFlowrate.X_CO2_FlueGases_Dry * 44.0098D) _
                                    + (FurnaceFlueGasesFlowrate.X_CO_FlueGases_Dry * 28.0104D) _
                                    + (FurnaceFlueGasesFlowrate.X_H2_FlueGases_Dry * 2.0158D) _
                                    + (FurnaceFlueGasesFlowrate.X_N2_FlueGases_Dry * 28.0134D) _
                                    + (FurnaceFlueGasesFlowrate.X_SO2_FlueGases_Dry * 64.0648D) _
                                    + (FurnaceFlueGasesFlowrate.X_O2_FlueGases_Dry * 31.9988D)
            ' The humid sum adds the H2O term, so it uses the humid-basis fractions, whose total
            ' includes water.
            mdecFlueGases_MolarMass_Humid = (FurnaceFlueGasesFlowrate.X_CO2_FlueGases_Humid * 44.0098D) _
                        + (FurnaceFlueGasesFlowrate.X_CO_FlueGases_Humid * 28.0104D) _
                        + (FurnaceFlueGasesFlowrate.X_H2_FlueGases_Humid * 2.0158D) _
                        + (FurnaceFlueGasesFlowrate.X_N2_FlueGases_Humid * 28.0134D) _
                        + (FurnaceFlueGasesFlowrate.X_SO2_FlueGases_Humid * 64.0648D) _
                        + (FurnaceFlueGasesFlowrate.X_O2_FlueGases_Humid * 31.9988D) _
                        + (FurnaceFlueGasesFlowrate.X_H2O_FlueGases_Humid * 18.0152D)
            'Sensible Losses
            'Molar Values for Calcs
            If UtilModule.IsValidDenominator(mdecFlueGases_MolarMass_Dry) Then
                ' Each share is M_i*X_i over the mixture molar mass. With the numbers above, N2
                ' gets 22.41072/31.21268, about 0.718, and CO2 about 0.282, so the shares sum to 1
                ' over the species in the sum.
                decFlueGases_MoleFraction2_N2_Dry = (28.0134D / mdecFlueGases_MolarMass_Dry) * FurnaceFlueGasesFlowrate.X_N2_FlueGases_Dry
                decFlueGases_MoleFraction2_CO2_Dry = (44.0098D / mdecFlueGases_MolarMass_Dry) * FurnaceFlueGasesFlowrate.X_CO2_FlueGases_Dry
                decFlueGases_MoleFraction2_CO_Dry = (28.0104D / mdecFlueGases_MolarMass_Dry) * FurnaceFlueGasesFlowrate.X_CO_FlueGases_Dry
                decFlueGases_MoleFraction2_O2_Dry = (31.9988D / mdecFlueGases_MolarMass_Dry) * FurnaceFlueGasesFlowrate.X_O2_FlueGases_Dry
                decFlueGases_MoleFraction2_H2_Dry = (2.0158D / mdecFlueGases_MolarMass_Dry) * FurnaceFlueGasesFlowrate.X_H2_FlueGases_Dry
                decFlueGases_MoleFraction2_H2O_Dry = (18.0152D / mdecFlueGases_MolarMass_Dry) * FurnaceFlueGasesFlowrate.X_H2O_FlueGases_Dry
            Else
                ' With a zero or otherwise rejected molar mass all dry shares fall back to zero
                ' rather than dividing, so the correlations are then evaluated for an empty
                ' composition.
                decFlueGases_MoleFraction2_N2_Dry = 0
                decFlueGases_MoleFraction2_CO2_Dry = 0
                decFlueGases_MoleFraction2_CO_Dry = 0
                decFlueGases_MoleFraction2_O2_Dry = 0
                decFlueGases_MoleFraction2_H2_Dry = 0
                decFlueGases_MoleFraction2_H2O_Dry = 0
            End If

            If UtilModule.IsValidDenominator(mdecFlueGases_MolarMass_Humid) Then
                ' Same mass-share construction on the humid basis, now including water, for the
                ' humid Cp and the enthalpy at flue temperature.
                decFlueGases_MoleFraction2_N2_Wet = (28.0134D / mdecFlueGases_MolarMass_Humid) * FurnaceFlueGasesFlowrate.X_N2_FlueGases_Humid
                decFlueGases_MoleFraction2_CO2_Wet = (44.0098D / mdecFlueGases_MolarMass_Humid) * FurnaceFlueGasesFlowrate.X_CO2_FlueGases_Humid
                decFlueGases_MoleFraction2_CO_Wet = (28.0104D / mdecFlueGases_MolarMass_Humid) * FurnaceFlueGasesFlowrate.X_CO_FlueGases_Humid
                decFlueGases_MoleFraction2_O2_Wet = (31.9988D / mdecFlueGases_MolarMass_Humid) * FurnaceFlueGasesFlowrate.X_O2_FlueGases_Humid
                decFlueGases_MoleFraction2_H2_Wet = (2.0158D / mdecFlueGases_MolarMass_Humid) * FurnaceFlueGasesFlowrate.X_H2_FlueGases_Humid
                decFlueGases_MoleFraction2_H2O_Wet = (18.0152D / mdecFlueGases_MolarMass_Humid) * FurnaceFlueGasesFlowrate.X_H2O_FlueGases_Humid
            Else
                decFlueGases_MoleFraction2_N2_Wet = 0
                decFlueGases_MoleFraction2_CO2_Wet = 0
                decFlueGases_MoleFraction2_CO_Wet = 0
                decFlueGases_MoleFraction2_O2_Wet = 0
                decFlueGases_MoleFraction2_H2_Wet = 0
                decFlueGases_MoleFraction2_H2O_Wet = 0
            End If

            ' Molar mass times molar flowrate, divided by 1000; later lines divide this by kg/mol
            ' constants, so this scale has to stay in step with them.
            mdecFlueGases_MassFlowrate_Dry = (FlueGases_MolarMass_Dry * FurnaceFlueGasesFlowrate.N_TotalDryFlueGases_MolarFlowrate) / 1000
            ' Assigning through the property writes the same field as the dry line above; the code
            ' below reads both values back through the properties.
            FlueGases_MassFlowrate_Humid = (FlueGases_MolarMass_Humid * FurnaceFlueGasesFlowrate.N_TotalHumidFlueGases_MolarFlowrate) / 1000

            ' Cp results are scaled by 1/1000 like the enthalpies; they are only stored and do not
            ' enter the loss figures.
            mdecCp_FlueGases_FlueGasesTemperature_Dry = AirSteam.ThermodynamicProperties.Cp_Fluegas_Dry(decFlueGases_MoleFraction2_N2_Dry, decFlueGases_MoleFraction2_CO2_Dry, decFlueGases_MoleFraction2_CO_Dry, _
                        decFlueGases_MoleFraction2_O2_Dry, decFlueGases_MoleFraction2_H2_Dry, decT) / 1000
            mdecCp_FlueGases_FlueGasesTemperature_Humid = AirSteam.ThermodynamicProperties.Cp_Fluegas_Humid(decFlueGases_MoleFraction2_N2_Wet, decFlueGases_MoleFraction2_CO2_Wet,
                        decFlueGases_MoleFraction2_CO_Wet, decFlueGases_MoleFraction2_O2_Wet, decFlueGases_MoleFraction2_H2_Wet,
                        decFlueGases_MoleFraction2_H2O_Wet, decT) / 1000
            ' The dry enthalpy is evaluated twice with the same composition, at the flue
            ' temperature and at 298.15 K, so the difference at the sensible-heat line isolates
            ' the temperature change.
            mdecH_Specific_FlueGases_FlueGasesTemperature_Dry = AirSteam.ThermodynamicProperties.Enthalpy_Fluegas_Dry(decFlueGases_MoleFraction2_N2_Dry, decFlueGases_MoleFraction2_CO2_Dry,
                        decFlueGases_MoleFraction2_CO_Dry, decFlueGases_MoleFraction2_O2_Dry, decFlueGases_MoleFraction2_H2_Dry, decT) / 1000
            mdecH_Specific_FlueGases_ReferenceColdTemperature_Dry = AirSteam.ThermodynamicProperties.Enthalpy_Fluegas_Dry(decFlueGases_MoleFraction2_N2_Dry, decFlueGases_MoleFraction2_CO2_Dry,
                        decFlueGases_MoleFraction2_CO_Dry, decFlueGases_MoleFraction2_O2_Dry, decFlueGases_MoleFraction2_H2_Dry, 298.15D) / 1000
            ' The humid enthalpy at flue temperature uses the full-moisture composition; its
            ' reference counterpart further down uses the cold saturated composition instead,
            ' since part of the water has condensed there.
            mdecH_Specific_FlueGases_FlueGasesTemperature_Humid = AirSteam.ThermodynamicProperties.Enthalpy_Fluegas_Humid(decFlueGases_MoleFraction2_N2_Wet, decFlueGases_MoleFraction2_CO2_Wet,
                        decFlueGases_MoleFraction2_CO_Wet, decFlueGases_MoleFraction2_O2_Wet, decFlueGases_MoleFraction2_H2_Wet, decFlueGases_MoleFraction2_H2O_Wet, decT) / 1000
            ' The dew point takes the dry-basis H2O share built from X_H2O_FlueGases_Dry.
            mdecFlueGases_DewPoint = prpt.DewPoint(decFlueGases_MoleFraction2_H2O_Dry)

            ' Saturated vapour in cold gas satisfies n_w/(n_dry+n_w) = PSAT/P, so n_w =
            ' n_dry/(P/PSAT - 1) with P = 1.01325. For example PSAT = 0.0317 gives 1.01325/0.0317
            ' - 1 ≈ 30.96, so n_w ≈ 0.0323 times the dry molar flow. A PSAT of zero or of exactly
            ' 1.01325 makes this Decimal division throw.
            mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature = FurnaceFlueGasesFlowrate.N_TotalDryFlueGases_MolarFlowrate / ((1.01325D / (decPSAT)) - 1)
            ' The humid-minus-dry mass is all the water in the gas; dividing by 0.0180152 kg/mol
            ' gives its molar flow, and subtracting the vapour that stays saturated leaves the
            ' condensing part. Nothing clamps it, so it turns negative when the gas carries less
            ' water than saturation.
            mdecFlueGases_MoistureMolarFlowrate_Condensation = ((FlueGases_MassFlowrate_Humid - FlueGases_MassFlowrate_Dry) / 0.0180152D) - mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature

            ' Dry sensible heat is the dry mass flow times the enthalpy drop from flue temperature
            ' to the 298.15 K reference.
            mdecFlueGases_SensibleHeat_Dry = mdecFlueGases_MassFlowrate_Dry * (mdecH_Specific_FlueGases_FlueGasesTemperature_Dry - mdecH_Specific_FlueGases_ReferenceColdTemperature_Dry)
            Dim decTotalMoleFlowrateHumidCold As Decimal = mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature + FurnaceFlueGasesFlowrate.N_TotalDryFlueGases_MolarFlowrate
            ' The cold humid stream is the dry gas plus only the saturated vapour,
            ' n_w*18.0152/1000, matching the mass scale of the dry flow.
            Dim decFlueGases_MassFlowrate_Humid_Cold As Decimal = FlueGases_MassFlowrate_Dry + ((mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature * 18.0152D) / 1000)
            ' The dry-basis shares are species mass flows over the dry mass flow; they fall back
            ' to zero when that flow is rejected as a denominator.
            If UtilModule.IsValidDenominator(mdecFlueGases_MassFlowrate_Dry) Then
                decFlueGases_MoleFraction_N2_Dry = ((FurnaceFlueGasesFlowrate.N_N2_MolarFlowrate_FlueGases * 0.0280134D) / mdecFlueGases_MassFlowrate_Dry)
                decFlueGases_MoleFraction_CO2_Dry = ((FurnaceFlueGasesFlowrate.N_CO2_MolarFlowrate_FlueGases * 0.0440098D) / mdecFlueGases_MassFlowrate_Dry)
                decFlueGases_MoleFraction_CO_Dry = ((FurnaceFlueGasesFlowrate.N_CO_MolarFlowrate_FlueGases * 0.0280104D) / mdecFlueGases_MassFlowrate_Dry)
                decFlueGases_MoleFraction_O2_Dry = ((FurnaceFlueGasesFlowrate.N_O2_MolarFlowrate_InFlueGases * 0.0319988D) / mdecFlueGases_MassFlowrate_Dry)
                decFlueGases_MoleFraction_H2_Dry = ((FurnaceFlueGasesFlowrate.N_H2_MolarFlowrate_FlueGases * 0.0020158D) / mdecFlueGases_MassFlowrate_Dry)
                decFlueGases_MoleFraction_H2O_Dry = ((mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature * 0.0180152D) / mdecFlueGases_MassFlowrate_Dry)
            Else
                decFlueGases_MoleFraction_N2_Dry = 0
                decFlueGases_MoleFraction_CO2_Dry = 0
                decFlueGases_MoleFraction_CO_Dry = 0
                decFlueGases_MoleFraction_O2_Dry = 0
                decFlueGases_MoleFraction_H2_Dry = 0
                decFlueGases_MoleFraction_H2O_Dry = 0
            End If
            ' Shares of the cold saturated mixture: each species mass, water included, over the
            ' cold humid mass; these describe the gas at the reference state.
            If UtilModule.IsValidDenominator(decFlueGases_MassFlowrate_Humid_Cold) Then
                decFlueGases_MoleFraction_N2_Wet = ((FurnaceFlueGasesFlowrate.N_N2_MolarFlowrate_FlueGases * 0.0280134D) / decFlueGases_MassFlowrate_Humid_Cold)
                decFlueGases_MoleFraction_CO2_Wet = ((FurnaceFlueGasesFlowrate.N_CO2_MolarFlowrate_FlueGases * 0.0440098D) / decFlueGases_MassFlowrate_Humid_Cold)
                decFlueGases_MoleFraction_CO_Wet = ((FurnaceFlueGasesFlowrate.N_CO_MolarFlowrate_FlueGases * 0.0280104D) / decFlueGases_MassFlowrate_Humid_Cold)
                decFlueGases_MoleFraction_O2_Wet = ((FurnaceFlueGasesFlowrate.N_O2_MolarFlowrate_InFlueGases * 0.0319988D) / decFlueGases_MassFlowrate_Humid_Cold)
                decFlueGases_MoleFraction_H2_Wet = ((FurnaceFlueGasesFlowrate.N_H2_MolarFlowrate_FlueGases * 0.0020158D) / decFlueGases_MassFlowrate_Humid_Cold)
                decFlueGases_MoleFraction_H2O_Wet = ((mdecFlueGases_MoistureMolarFlowrate_ReferenceColdTemperature * 0.0180152D) / decFlueGases_MassFlowrate_Humid_Cold)
            Else
                decFlueGases_MoleFraction_N2_Wet = 0
                decFlueGases_MoleFraction_CO2_Wet = 0
                decFlueGases_MoleFraction_CO_Wet = 0
                decFlueGases_MoleFraction_O2_Wet = 0
                decFlueGases_MoleFraction_H2_Wet = 0
                decFlueGases_MoleFraction_H2O_Wet = 0
            End If
            ' Reference enthalpy of the cold saturated gas at 298.15 K, using the composition just
            ' built rather than the full-moisture one.
            mdecH_Specific_FlueGases_ReferenceColdTemperature_Humid = AirSteam.ThermodynamicProperties.Enthalpy_Fluegas_Humid(decFlueGases_MoleFraction_N2_Wet, decFlueGases_MoleFraction_CO2_Wet,
                        decFlueGases_MoleFraction_CO_Wet, decFlueGases_MoleFraction_O2_Wet, decFlueGases_MoleFraction_H2_Wet, decFlueGases_MoleFraction_H2O_Wet, 298.15D) / 1000
            ' Hot humid enthalpy flow minus cold saturated enthalpy flow. With m_hot = 10, h =
            ' 1200, m_cold = 9.5 and h_ref = 300, this gives 12000 - 2850 = 9150. Because the cold
            ' stream carries less water, the enthalpy of the condensed part stays inside this
            ' difference.
            mdecFlueGases_SensibleLatentHeat = (mdecFlueGases_MassFlowrate_Humid * mdecH_Specific_FlueGases_FlueGasesTemperature_Humid) - (decFlueGases_MassFlowrate_Humid_Cold * mdecH_Specific_FlueGases_ReferenceColdTemperature_Humid)
            ' The CO mass flow (molar flow times 0.0280104 kg/mol) is multiplied by the
            ' per-kilogram factor 10112; a CO molar flow of 0.1 gives 0.00280104*10112 ≈ 28.32.
            FlueGases_CO_Losses = (FurnaceFlueGasesFlowrate.N_CO_MolarFlowrate_FlueGases * 0.0280104D) * 10112
            ' The H2 loss works the same way, with 0.0020158 kg/mol and the factor 142281.
            FlueGases_H2_Losses = (FurnaceFlueGasesFlowrate.N_H2_MolarFlowrate_FlueGases * 0.0020158D) * 142281
            ' The recovery potential adds the sensible-plus-latent heat to both unburnt-gas
            ' losses; dry sensible heat is not added, since the humid term already covers the full
            ' gas.
            mdecFlueGases_TotalRecoveryPotential = mdecFlueGases_SensibleLatentHeat + mdecFlueGases_CO_Losses + mdecFlueGases_H2_Losses
            ' Running the other losses last means a single call refreshes every result, on both
            ' the fossil and the non-fossil path.
            OtherLossesEvaluation(Furnace)
        End Sub

        ''' <summary>
        ''' Furnace must not be Nothing: this method reads its members at once, and neither the
        ''' guards above nor any check here protect a direct caller.
        ''' </summary>
        Public Sub OtherLossesEvaluation(Furnace As IDirectFurnace)
            '---------------- Water Cooling System ---------------
            Dim tagq_ss As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Dim decTotalOpeningsLost As Decimal = 0
            Dim tagq_ss_fc As HeatLoad = Nothing
            If Furnace.HasCoolingSystems Then
                For Each circuit As IDirectFurnaceCoolingCircuit In Furnace.CoolingCircuits
                    tagq_ss_fc = circuit.CalculateEnergy
                    ' The result of Add is assigned back, so the total is always whatever Add
                    ' returns for the previous total plus this circuit's energy.
                    tagq_ss = tagq_ss.Add(tagq_ss_fc)
                Next
                mdecLosses_WaterCoolingSystem_Total = tagq_ss.Value(HeatLoad.Unit.KiloWatt)
            Else
                mdecLosses_WaterCoolingSystem_Total = 0
            End If
            '---------------- Water Cooling System ---------------

            '---------------- Walls ---------------
            If Furnace.HasWalls Then
                ' Radiation and convection are stored separately. The wall total below is computed
                ' again by CalculateWallTotalLosses rather than summed from these two fields,
                ' though it adds the same two parts.
                Me.Losses_Walls_Radiation = CalculateWallLosses_Radiation(Furnace).Value(HeatLoad.Unit.KiloWatt)
                Me.Losses_Walls_Convection = CalculateWallLosses_Convection(Furnace).Value(HeatLoad.Unit.KiloWatt)
                Me.Losses_Walls = CalculateWallTotalLosses(Furnace).Value(HeatLoad.Unit.KiloWatt)
            Else
                ' Without walls all three wall figures are reset to zero, so results from an
                ' earlier furnace do not carry over.
                mdecLosses_Walls_Radiation = 0
                mdecLosses_Walls_Convection = 0
                mdecLosses_Walls = 0
            End If
            '---------------- Walls ---------------

            '---------------- Openings ---------------
            If Furnace.HasOpenings Then
                For Each Opening As IDirectFurnaceOpening In Furnace.Openings
                    ' Each opening radiates as a black body (emissivity 1) from its inside
                    ' temperature through its surface, scaled by its form factor. For 1273.15 K
                    ' inside, 293.15 K ambient, 0.5 m² and form factor 0.7 this gives about
                    ' 148.55*0.5*0.7 ≈ 52 kW. An opening whose inputs fail validation adds
                    ' Decimal.MaxValue times its form factor, and Decimal arithmetic throws
                    ' OverflowException once the total exceeds its range.
                    decTotalOpeningsLost = decTotalOpeningsLost + (Opening.FormFactor * CalculateWallLosses_Radiation(Opening.TemperatureInside, Opening.AmbientTemperature, 1D, Opening.OpeningSurface).Value(HeatLoad.Unit.KiloWatt))
                Next
                mdecLosses_Openings_Total = decTotalOpeningsLost
            Else
                mdecLosses_Openings_Total = 0
            End If
        End Sub

        ''' <summary>
        ''' Returns one HeatLoad per opening in the order of Furnace.Openings, for per-opening
        ''' reporting; the list is empty when the furnace is Nothing or has no openings.
        ''' </summary>
        Public Shared Function GenerateFurnaceOpeningLosses(ByVal Value As IDirectFurnace) As List(Of HeatLoad)
            Dim lstTagq_s_op As New List(Of HeatLoad)
            Dim tagq_s_op As HeatLoad = Nothing
            Dim decOpeningLoss As Decimal

            If Value Is Nothing Then Return lstTagq_s_op

            If Value.HasOpenings Then
                For Each Opening As IDirectFurnaceOpening In Value.Openings
                    decOpeningLoss = CalculateWallLosses_Radiation(Opening.TemperatureInside, Opening.AmbientTemperature, 1D, Opening.OpeningSurface).Value(HeatLoad.Unit.KiloWatt)
                    ' The form factor is applied only when it and the radiation result both pass
                    ' validation, so the Decimal.MaxValue sentinel is never multiplied.
                    If UtilModule.AreValidNumbers(New Decimal() {Opening.FormFactor, decOpeningLoss}) Then
                        decOpeningLoss = (decOpeningLoss) * Opening.FormFactor
                        tagq_s_op = New HeatLoad(decOpeningLoss, HeatLoad.Unit.KiloWatt)
                    Else
                        ' This sentinel is built with the single-argument constructor rather than
                        ' with an explicit kilowatt unit as in the branch above.
                        tagq_s_op = New HeatLoad(Decimal.MaxValue)
                    End If
                    lstTagq_s_op.Add(tagq_s_op)
                Next
            End If
            Return lstTagq_s_op
        End Function

        ''' <summary>
        ''' For a furnace, the total wall loss is convection plus radiation. Nothing gives the
        ''' Decimal.MaxValue sentinel, and a furnace without walls gives 0 kW, the same conventions
        ''' as the two helpers below.
        ''' </summary>
        Public Shared Function CalculateWallTotalLosses(ByVal Furnace As IDirectFurnace) As HeatLoad
            If Furnace Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Furnace.HasWalls = False Then Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Return CalculateWallLosses_Convection(Furnace).Add(CalculateWallLosses_Radiation(Furnace))
        End Function
        ''' <summary>
        ''' Pulls the wall temperatures, convection coefficient and covering surface from the
        ''' furnace and delegates to the private formula.
        ''' </summary>
        Public Shared Function CalculateWallLosses_Convection(ByVal Furnace As IDirectFurnace) As HeatLoad
            If Furnace Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Furnace.HasWalls = False Then Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Return CalculateWallLosses_Convection(Furnace.WallsAverageTemperatureSurface, Furnace.WallsAmbientTemperature, Furnace.WallsConvectionCoefficient, Furnace.WallsCoveringSurface)
        End Function
        ''' <summary>
        ''' Same pattern for radiation, with the wall emissivity in place of the convection
        ''' coefficient; openings call the private overload directly with emissivity 1.
        ''' </summary>
        Public Shared Function CalculateWallLosses_Radiation(ByVal Furnace As IDirectFurnace) As HeatLoad
            If Furnace Is Nothing Then Return New HeatLoad(Decimal.MaxValue)
            If Furnace.HasWalls = False Then Return New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            Return CalculateWallLosses_Radiation(Furnace.WallsAverageTemperatureSurface, Furnace.WallsAmbientTemperature, Furnace.WallsEmissivity, Furnace.WallsCoveringSurface)
        End Function
        ''' <summary>
        ''' Total from explicit values: convection plus radiation on the same surface and
        ''' temperatures, with a sentinel from either part carried into the sum.
        ''' </summary>
        Private Shared Function CalculateWallTotalLosses(ByVal AverageWallTemperature As Temperature, ByVal AmbientAirTemperature As Temperature, Emissivity As Decimal, ConvectionCoefficient As Decimal, ByVal WallTotalSurfaceArea As Surface) As HeatLoad
            Return CalculateWallLosses_Convection(AverageWallTemperature, AmbientAirTemperature, ConvectionCoefficient, WallTotalSurfaceArea).Add(CalculateWallLosses_Radiation(AverageWallTemperature, AmbientAirTemperature, Emissivity, WallTotalSurfaceArea))
        End Function
        ''' <summary>
        ''' Newton cooling: the temperature difference in °C times the coefficient times the area,
        ''' divided by 1000 for kW. For example 80 °C wall, 20 °C air, coefficient 10 and 50 m² give
        ''' 60*10*50/1000 = 30 kW; a wall colder than the air gives a negative loss.
        ''' </summary>
        Private Shared Function CalculateWallLosses_Convection(ByVal AverageTemperature As Temperature, ByVal AmbientAirTemperature As Temperature, CoefficientConvection As Decimal, TargetSurface As Surface) As HeatLoad
            ' Any invalid temperature, surface or coefficient returns the Decimal.MaxValue
            ' sentinel instead of a computed load.
            If UnitUtil.AreValidNumbers(AverageTemperature, AmbientAirTemperature, TargetSurface) = False Or UtilModule.IsValidNumber(CoefficientConvection) = False Then
                Return New HeatLoad(Decimal.MaxValue, HeatLoad.Unit.KiloWatt)
            Else
                'tagq_cv  .../...  Rate of heat energy transfer that is lost through convection heat losses.
                'coef_cv  .../...  Coefficient of convection heat transfer from exterior surface of equipment into environment - air.
                'taif_m   .../...  Average temperature of exterior surface of equipment.
                'taif_a   .../...  Temperature of the ambient air of the environment surrounding the exterior surface of the equipment.
                'surf_e   .../...  Net exterior surface area of the equipment.
                Dim decHeatLoad As Decimal
                'tagq_cv = coef_cv * (taif_m - taif_a) * surf_e * 0.001
                decHeatLoad = ((AverageTemperature.Value(Temperature.Unit.Celsius) - AmbientAirTemperature.Value(Temperature.Unit.Celsius)) * CoefficientConvection * TargetSurface.Value(Surface.Unit.SquareMetre)) / 1000
                Return New HeatLoad(decHeatLoad, HeatLoad.Unit.KiloWatt)
            End If
        End Function
        ''' <summary>
        ''' Radiation loss between the surface and its surroundings, using absolute temperatures;
        ''' openings reuse it with emissivity 1.
        ''' </summary>
        Private Shared Function CalculateWallLosses_Radiation(ByVal TemperatureMoyenne As Temperature, ByVal TemperatureAmbiante As Temperature, ByVal Emissivity As Decimal, ByVal TargetSurface As Surface) As HeatLoad
            If UnitUtil.AreValidNumbers(TemperatureMoyenne, TemperatureAmbiante, TargetSurface) = False Or UtilModule.IsValidNumber(Emissivity) = False Then
                Return New HeatLoad(Decimal.MaxValue, HeatLoad.Unit.KiloWatt)
            Else
                ' 0.0000000000567 is the Stefan–Boltzmann constant 5.67e-8 W/m²K⁴ times 0.001, so
                ' the result is in kW. The ^ operator works in Double and CDec brings the
                ' difference back to Decimal. For example 373.15 K and 293.15 K, emissivity 0.9
                ' and 10 m² give about 1.2003e10*5.67e-11*0.9*10 ≈ 6.13 kW.
                Dim decHeatLoad As Decimal
                'tagq_rd = c_bltzm * c_eff_rd * (tabs(taif_m + pc_calk - pc_cak)**4 - tabs(taif_a + pc_calk - pc_cak)**4 ) * surf_e * 0.001
                'c_bltzm: constant de Boltzman
                'c_eff_rd: émissivité (0.85 béton - 1.0 réfractaire)
                'tagq_rd =
                '        constant de Boltzman * effectivité thermique d’irradiation * (valeur absolue de température moyen du réfractaire - valeur absolue de température de l’air ambiante) * surface dont on calcule la perte de chaleur
                decHeatLoad = (0.0000000000567D * Emissivity * CDec((TemperatureMoyenne.Value(Temperature.Unit.Kelvin)) ^ 4 - (TemperatureAmbiante.Value(Temperature.Unit.Kelvin)) ^ 4) * TargetSurface.Value(Surface.Unit.SquareMetre))
                Return New HeatLoad(decHeatLoad, HeatLoad.Unit.KiloWatt)
            End If
        End Function
#End Region

    End Class
End Namespace
