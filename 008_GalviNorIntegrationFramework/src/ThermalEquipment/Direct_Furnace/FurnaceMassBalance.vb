Imports GalviNor.Units
Imports GalviNor.Util.UtilModule

Namespace ThermalEquipment.Direct_Furnace
''' <summary>
''' Mass and molar balance of a direct-fired furnace, worked in SI: kg/s, mol/s, and molar masses in
''' g/mol divided by 1000 to give kg/mol. Results are kept in fields rather than returned. A step
''' that cannot compute a value stores -1 in it, and mboolIsValid reports whether the run completed.
''' </summary>
<CLSCompliant(True)> Public Class FurnaceMassBalance
    Implements IDisposable
    ''' <summary>
    ''' Moles of O2 in one mole of air
    ''' </summary>
    ''' <remarks></remarks>
    Public Const X_Air_O2 As Decimal = 21 / 100
    ''' <summary>
    ''' Moles of N2 in one mole of air
    ''' </summary>
    ''' <remarks></remarks>
    Public Const X_Air_N2 As Decimal = 79 / 100
    ''' <summary>
    ''' Air molar mass (g/mol), gramme per mole
    ''' </summary>
    ''' <remarks></remarks>
    Public Const Air_Dry_MolarMass As Decimal = 28.850334D
    ''' <summary>
    ''' units= J/kmol.K
    ''' </summary>
    ''' <remarks></remarks>
    Public Const R_IdealGas_SI As Decimal = 8.315D
    ''' <summary>
    ''' Molar mass of the carbon, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_C As Decimal = 12.011D
    ''' <summary>
    ''' Molar mass of the hydrogen, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_H As Decimal = 1.0079D
    ''' <summary>
    ''' Molar mass of the oxygen, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_O As Decimal = 15.9994D
    ''' <summary>
    ''' Molar mass of the nitrogen, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_N As Decimal = 14.0067D
    ''' <summary>
    ''' Molar mass of the sulfur, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_S As Decimal = 32.066D
    ''' <summary>
    ''' Molar mass of the CO, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_CO As Decimal = 28.0104D
    ''' <summary>
    ''' Molar mass of the O2, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_O2 As Decimal = 31.9988D
    ''' <summary>
    ''' Molar mass of the N2, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_N2 As Decimal = 28.0134D
    ''' <summary>
    ''' Molar mass of the CO2, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_CO2 As Decimal = 44.0098D
    ''' <summary>
    ''' Molar mass of the H2O, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_H2O As Decimal = 18.0152D
    ''' <summary>
    ''' Molar mass of the H2, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_H2 As Decimal = 2.0158D
    ''' <summary>
    ''' Molar mass of the SO2, (g/mol)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MOLAR_MASS_SO2 As Decimal = 64.0648D
#Region "Constant"
    ''' <summary>
    ''' [Obsolete][pb]this constant is used for NO and points toward a bug in kinetic script.
    ''' </summary>
    ''' <remarks></remarks>
    Public Const N_NO2 As Decimal = 0D
#End Region 'Constant
#Region "Variables"
    ''' <summary>
    ''' Shared by every instance of the class. ResetCache replaces it as a whole.
    ''' </summary>
    Protected Shared CachedValues As New BaseFramework.CachedValue(Of FurnaceMassBalance)
    ''' <summary>
    ''' CO exchanged by the charge, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO_Charge As Decimal
    ''' <summary>
    ''' CO2 exchanged by the charge, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO2_Charge As Decimal
    ''' <summary>
    ''' O2 exchanged by the charge, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2_Charge As Decimal
    ''' <summary>
    ''' H2O exchanged by the charge, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH2O_Charge As Decimal
    ''' <summary>
    ''' CO exchanged by the additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO_AdditionalMat_Sum As Decimal
    ''' <summary>
    ''' CO2 exchanged by the additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO2_AdditionalMat_Sum As Decimal
    ''' <summary>
    ''' O2 exchanged by the additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2_AdditionalMat_Sum As Decimal
    ''' <summary>
    ''' H2O from the additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH2O_AdditionalMat_Sum As Decimal
    ''' <summary>
    ''' CO total exchanged by the charge and additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO_Material_Total As Decimal
    ''' <summary>
    ''' CO2 total exchanged by the charge and additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO2_Material_Total As Decimal
    ''' <summary>
    ''' O2 total exchanged by the charge and additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2_Material_Total As Decimal
    ''' <summary>
    ''' H2O total exchanged by the charge and additional materials, kg/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH2O_Material_Total As Decimal
    ''' <summary>
    ''' CO Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO_Material_MolarFlowrate_Total As Decimal
    ''' <summary>
    ''' CO2 Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecCO2_Material_MolarFlowrate_Total As Decimal
    ''' <summary>
    ''' O2 Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2_Material_MolarFlowrate_Total As Decimal
    ''' <summary>
    ''' H2O Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH2O_Material_MolarFlowrate_Total As Decimal
    ''' <summary>
    ''' C Material MOLAR FLOWRATE SUM Total=CO_Material_MolarFlowrate_Total + CO2_Material_MolarFlowrate_Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecC_Material_MolarFlowrate_Total As Decimal
    ''' <summary>
    ''' H Material MOLAR FLOWRATE SUM Total = 2H2O_Material_MolarFlowrate_Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH_Material_MolarFlowrate_Total As Decimal
    ''' <summary>
    ''' O Material MOLAR FLOWRATE SUM Total = CO_Material_MolarFlowrate_Total + 2*CO2_Material_MolarFlowrate_Total + 2*O2_Material_MolarFlowrate_Total + H2O_Material_MolarFlowrate_Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO_Material_MolarFlowrate_Total As Decimal
    ''' <summary>
    ''' C FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecC_FromFuel_MolarFlowrate_Sum As Decimal
    ''' <summary>
    ''' H FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH_FromFuel_MolarFlowrate_Sum As Decimal
    ''' <summary>
    ''' O FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO_FromFuel_MolarFlowrate_Sum As Decimal
    ''' <summary>
    ''' N FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecN_FromFuel_MolarFlowrate_Sum As Decimal
    ''' <summary>
    ''' S FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecS_FromFuel_MolarFlowrate_Sum As Decimal
    ''' <summary>
    ''' Sum of the moles of the carbon fuel and hydrogen fuel
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecSumMixture As Decimal
    ''' <summary>
    ''' Moles of O2 for a stoichiometric combustion
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2Mixture As Decimal
    ''' <summary>
    ''' O2 MOLAR FLOWRATE SUM from all oxydizers, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2_Oxidizer_MolarFlowRate_Sum As Decimal
    ''' <summary>
    ''' H2O MOLAR FLOWRATE SUM from all oxydizers, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH2O_Oxidizer_MolarFlowRate_Sum As Decimal
    ''' <summary>
    ''' N2 MOLAR FLOWRATE SUM from all oxydizers, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecN2_Oxidizer_MolarFlowRate_Sum As Decimal
    ''' <summary>
    ''' C MOLAR FLOWRATE from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecC_FuelAndOxidizer_MolarFlowRate As Decimal
    ''' <summary>
    ''' H molar flowrate from fuel and oxidizers (with no air infiltration), mole/second (H2O oxydizer counts for 2 moles of H, one for each O-H bond)
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH_FuelAndOxidizer_MolarFlowRate As Decimal
    ''' <summary>
    ''' O MOLAR FLOWRATE from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO_FuelAndOxidizer_MolarFlowRate As Decimal
    ''' <summary>
    ''' N molar flowrate from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecN_FuelAndOxidizer_MolarFlowRate As Decimal
    ''' <summary>
    ''' S molar flowrate from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecS_FuelAndOxidizer_MolarFlowRate As Decimal
    ''' <summary>
    ''' Molar flowrate of the injected steam, mol/sec
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecSteam_MolarFlowrate As Decimal
    ''' <summary>
    ''' Molar flowrate OF H2O contained in the injected air, mol/sec.The injected air always contains some moisture.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH2O_InInjectedAir_MolarFlowrate As Decimal
    ''' <summary>
    ''' O2 Molar fraction of the oxygen in the dry injected air.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2_InInjectedAir_MolarFlowrate As Decimal
    ''' <summary>
    ''' N2 Molar fraction of the nitrogen in the dry injected air.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecN2_InInjectedAir_MolarFlowrate As Decimal
    ''' <summary>
    ''' O2 mole fraction in injected air (humid base)
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecX_O2_InjectedAir As Decimal
    ''' <summary>
    ''' N2 mole fraction in injected air (humid base)
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecX_N2_InjectedAir As Decimal
    ''' <summary>
    ''' H2O mole fraction in injected air (humid base)
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecX_H2O_InjectedAir As Decimal
    ''' <summary>
    ''' O2 Molar fraction of the oxygen in the oxygen injection stream.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO2_InInjectedOxygen_MolarFlowrate As Decimal
    ''' <summary>
    ''' N2 Molar fraction of the nitrogen in the oxygen injection stream.
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecN2_InInjectedOxygen_MolarFlowrate As Decimal
    ''' <summary>
    ''' H molar flowrate from other air, oxygen and vapor injection, mole/second
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecH_OtherGasVap_MolarFlowrate As Decimal
    ''' <summary>
    ''' O molar flowrate from other air, oxygen and vapor injection, mole/second
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecO_OtherGasVap_MolarFlowrate As Decimal
    ''' <summary>
    ''' N molar flowrate from other air, oxygen and vapor injection, mole/second
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecN_OtherGasVap_MolarFlowrate As Decimal

    ''' <summary>
    ''' True until a check fails. Calculate sets it back to True at the start of every run.
    ''' </summary>
    Protected mboolIsValid As Boolean = True

    ''' <summary>
    ''' The caller's furnace object itself. Calculate sets it at the end whether or not the result
    ''' is valid, and ToString reads the inputs back through it.
    ''' </summary>
    Protected mobjFurnace As IDirectFurnace = Nothing
    ''' <summary>
    ''' Dry mass flowrate of every oxidizer, kg/second
    ''' </summary>
    ''' <remarks></remarks>
    Protected marrOxidDryMassFlowRate As New List(Of Decimal)
    ''' <summary>
    ''' Humid mass flowrate of every oxidizer, kg/second
    ''' </summary>
    ''' <remarks></remarks>
    Protected marrOxidHumidMassFlowRate As New List(Of Decimal)
    ''' <summary>
    ''' Humid specific heat of every oxidizer, kJ/kg.Celsius
    ''' </summary>
    ''' <remarks></remarks>
    Protected marrCpOxidizerHumid As New List(Of SpecificHeat)
    ''' <summary>
    ''' Humid mass flowrate from other air injection, kg/second
    ''' </summary>
    ''' <remarks></remarks>
    Protected mdecOtherAirHumidMassFlowRate As New Decimal
    ''' <summary>
    ''' Specific heat of every oxidizer, kJ/kg.Celsius
    ''' </summary>
    ''' <remarks></remarks>
    Protected mobjCpOtherAir As New SpecificHeat(0, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
    ''' <summary>
    ''' Rich mixture diagnostic for every oxidizer 
    ''' </summary>
    ''' <remarks></remarks>
    Protected marrIsFuelRichMixture As New List(Of Boolean)
#End Region 'Variables
#Region "Public Properties"
    ''' <summary>
    ''' CO Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CO_Material_MolarFlowrate_Total() As Decimal
        Get
            Return mdecCO_Material_MolarFlowrate_Total
        End Get
        Set(ByVal value As Decimal)
            mdecCO_Material_MolarFlowrate_Total = value
        End Set
    End Property
    ''' <summary>
    ''' CO2 Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CO2_Material_MolarFlowrate_Total() As Decimal
        Get
            Return mdecCO2_Material_MolarFlowrate_Total
        End Get
        Set(ByVal value As Decimal)
            mdecCO2_Material_MolarFlowrate_Total = value
        End Set
    End Property
    ''' <summary>
    ''' O2 Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O2_Material_MolarFlowrate_Total() As Decimal
        Get
            Return mdecO2_Material_MolarFlowrate_Total
        End Get
        Set(ByVal value As Decimal)
            mdecO2_Material_MolarFlowrate_Total = value
        End Set
    End Property
    ''' <summary>
    ''' H2O Material MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property H2O_Material_MolarFlowrate_Total() As Decimal
        Get
            Return mdecH2O_Material_MolarFlowrate_Total
        End Get
        Set(ByVal value As Decimal)
            mdecH2O_Material_MolarFlowrate_Total = value
        End Set
    End Property
    ''' <summary>
    ''' C MATERIAL MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property C_Mat_MolarFlowrate_Tot() As Decimal
        Get
            Return mdecC_Material_MolarFlowrate_Total
        End Get
        Set(ByVal value As Decimal)
            mdecC_Material_MolarFlowrate_Total = value
        End Set
    End Property
    ''' <summary>
    ''' H MATERIAL MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property H_Material_MolarFlowrate_Total() As Decimal
        Get
            Return mdecH_Material_MolarFlowrate_Total
        End Get
        Set(ByVal value As Decimal)
            mdecH_Material_MolarFlowrate_Total = value
        End Set
    End Property
    ''' <summary>
    ''' O MATERIAL MOLAR FLOWRATE SUM Total, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O_Material_MolarFlowrate_Total() As Decimal
        Get
            Return mdecO_Material_MolarFlowrate_Total
        End Get
        Set(ByVal value As Decimal)
            mdecO_Material_MolarFlowrate_Total = value
        End Set
    End Property
    ''' <summary>
    ''' C FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property C_FromFuel_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecC_FromFuel_MolarFlowrate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecC_FromFuel_MolarFlowrate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' H FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property H_FromFuel_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecH_FromFuel_MolarFlowrate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecH_FromFuel_MolarFlowrate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' O FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O_FromFuel_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecO_FromFuel_MolarFlowrate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecO_FromFuel_MolarFlowrate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' N FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property N_FromFuel_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecN_FromFuel_MolarFlowrate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecN_FromFuel_MolarFlowrate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' S FROM FUEL MOLAR FLOWRATE SUM, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property S_FromFuel_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecS_FromFuel_MolarFlowrate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecS_FromFuel_MolarFlowrate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' O2 molar flowrate SUM from oxydizers, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O2_Oxidizer_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecO2_Oxidizer_MolarFlowRate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecO2_Oxidizer_MolarFlowRate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' H2O molar flowrate SUM from oxydizers, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property H2O_Oxidizer_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecH2O_Oxidizer_MolarFlowRate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecH2O_Oxidizer_MolarFlowRate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' N2 molar flowrate SUM from oxydizers, mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property N2_Oxidizer_MolarFlowrate_Sum() As Decimal
        Get
            Return mdecN2_Oxidizer_MolarFlowRate_Sum
        End Get
        Set(ByVal value As Decimal)
            mdecN2_Oxidizer_MolarFlowRate_Sum = value
        End Set
    End Property
    ''' <summary>
    ''' C MOLAR FLOWRATE from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property C_FuelAndOxidizer_MolarFlowrate() As Decimal
        Get
            Return mdecC_FuelAndOxidizer_MolarFlowRate
        End Get
        Set(ByVal value As Decimal)
            mdecC_FuelAndOxidizer_MolarFlowRate = value
        End Set
    End Property
    ''' <summary>
    ''' H molar flowrate from fuel and oxidizers (with no air infiltration), mole/second
    ''' </summary>
    ''' <remarks></remarks>
    Public Property H_FuelAndOxidizer_MolarFlowrate() As Decimal
        Get
            Return mdecH_FuelAndOxidizer_MolarFlowRate
        End Get
        Set(ByVal value As Decimal)
            mdecH_FuelAndOxidizer_MolarFlowRate = value
        End Set
    End Property
    ''' <summary>
    ''' O MOLAR FLOWRATE from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O_FuelAndOxidizer_MolarFlowRate() As Decimal
        Get
            Return mdecO_FuelAndOxidizer_MolarFlowRate
        End Get
        Set(ByVal value As Decimal)
            mdecO_FuelAndOxidizer_MolarFlowRate = value
        End Set
    End Property
    ''' <summary>
    ''' N molar flowrate from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property N_FuelAndOxidizer_MolarFlowRate() As Decimal
        Get
            Return mdecN_FuelAndOxidizer_MolarFlowRate
        End Get
        Set(ByVal value As Decimal)
            mdecN_FuelAndOxidizer_MolarFlowRate = value
        End Set
    End Property
    ''' <summary>
    ''' S molar flowrate from fuel and oxidizers (with no air infiltration), mole/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property S_FuelAndOxidizer_MolarFlowRate() As Decimal
        Get
            Return mdecS_FuelAndOxidizer_MolarFlowRate
        End Get
        Set(ByVal value As Decimal)
            mdecS_FuelAndOxidizer_MolarFlowRate = value
        End Set
    End Property
    ''' <summary>
    ''' Molar flowrate of the injected steam, mol/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Steam_MolarFlowrate() As Decimal
        Get
            Return mdecSteam_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecSteam_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' Molar flowrate of H2O contained in the injected air, mol/sec
    ''' </summary>
    ''' <remarks></remarks>
    Public Property H2O_InInjectedAir_MolarFlowrate() As Decimal
        Get
            Return mdecH2O_InInjectedAir_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecH2O_InInjectedAir_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' O2 Molar fraction of the oxygen in the dry injected air.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O2_InInjectedAir_MolarFlowrate() As Decimal
        Get
            Return mdecO2_InInjectedAir_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecO2_InInjectedAir_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' N2 Molar fraction of the nitrogen in the dry injected air.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property N2_InInjectedAir_MolarFlowrate() As Decimal
        Get
            Return mdecN2_InInjectedAir_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecN2_InInjectedAir_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' O2 mole fraction in injected air (humid base)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property X_O2_InjectedAir() As Decimal
        Get
            Return mdecX_O2_InjectedAir
        End Get
        Set(ByVal value As Decimal)
            mdecX_O2_InjectedAir = value
        End Set
    End Property
    ''' <summary>
    ''' N2 mole fraction in injected air (humid base)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property X_N2_InjectedAir() As Decimal
        Get
            Return mdecX_N2_InjectedAir
        End Get
        Set(ByVal value As Decimal)
            mdecX_N2_InjectedAir = value
        End Set
    End Property
    ''' <summary>
    ''' H2O mole fraction in injected air (humid base)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property X_H2O_InjectedAir() As Decimal
        Get
            Return mdecX_H2O_InjectedAir
        End Get
        Set(ByVal value As Decimal)
            mdecX_H2O_InjectedAir = value
        End Set
    End Property
    ''' <summary>
    ''' O2 Molar fraction of the oxygen in the oxygen injection stream.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O2_InInjectedOxygen_MolarFlowrate() As Decimal
        Get
            Return mdecO2_InInjectedOxygen_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecO2_InInjectedOxygen_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' N2 Molar fraction of the nitrogen in the oxygen injection stream.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property N2_InInjectedOxygen_MolarFlowrate() As Decimal
        Get
            Return mdecN2_InInjectedOxygen_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecN2_InInjectedOxygen_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' H molar flowrate from other air, oxygen and vapor injection, mole/second
    ''' </summary>
    ''' <remarks></remarks>
    Public Property H_OtherGasVap_MolarFlowrate() As Decimal
        Get
            Return mdecH_OtherGasVap_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecH_OtherGasVap_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' O molar flowrate from other air, oxygen and vapor injection, mole/second
    ''' in the flue gas.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property O_OtherGasVap_MolarFlowrate() As Decimal
        Get
            Return mdecO_OtherGasVap_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecO_OtherGasVap_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' N molar flowrate from other air, oxygen and vapor injection, mole/second
    ''' </summary>
    ''' <remarks></remarks>
    Public Property N_OtherGasVap_MolarFlowrate() As Decimal
        Get
            Return mdecN_OtherGasVap_MolarFlowrate
        End Get
        Set(ByVal value As Decimal)
            mdecN_OtherGasVap_MolarFlowrate = value
        End Set
    End Property
    ''' <summary>
    ''' Calculations diagnostic
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsValid() As Boolean
        Get
            Return mboolIsValid
        End Get
    End Property
    ''' <summary>
    ''' Dry mass flowrate of every oxidizer, kg/second (Read Only)
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property OxidizerDryMassFlowRate() As List(Of Decimal)
        Get
            Return marrOxidDryMassFlowRate
        End Get
    End Property
    ''' <summary>
    ''' Humid mass flowrate of every oxidizer, kg/second (Read Only)
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property OxidizerHumidMassFlowRate() As List(Of Decimal)
        Get
            Return marrOxidHumidMassFlowRate
        End Get
    End Property
    ''' <summary>
    ''' Humid specific heat of every oxidizer, kJ/kg.Celsius
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property CpOxidizerHumid() As List(Of SpecificHeat)
        Get
            Return marrCpOxidizerHumid
        End Get
    End Property
    ''' <summary>
    ''' Specific heat of every oxidizer, kJ/kg.Celsius
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property CpOtherAir() As SpecificHeat
        Get
            Return mobjCpOtherAir
        End Get
    End Property
    ''' <summary>
    ''' Mass flowrate of the other air, kg/sec (from other air injection)
    ''' Please reinitialize when using a new object.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property OtherAirMassFlowrate() As Decimal
        Get
            Return mdecOtherAirHumidMassFlowRate
        End Get
    End Property
    ''' <summary>
    ''' Rich mixture diagnostic for every oxidizer 
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property IsRichFuelMixture() As List(Of Boolean)
        Get
            Return marrIsFuelRichMixture
        End Get
    End Property
#End Region 'Public Properties
#Region "Public Constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)> Public Sub New()
        MyBase.New()
        mboolDisposed = False
    End Sub
    ''' <summary>
    ''' Copy constructor
    ''' </summary>
    ''' <param name="Copie"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Copie As FurnaceMassBalance)
        MyBase.New()
        mboolDisposed = False
        ' Value fields are copied one by one, so a field added to the class needs its own line
        ' here. mobjFurnace becomes the same reference as in Copie.
        mboolIsValid = Copie.mboolIsValid
        mobjFurnace = Copie.mobjFurnace
        mdecCO_Charge = Copie.mdecCO_Charge
        mdecCO2_Charge = Copie.mdecCO2_Charge
        mdecO2_Charge = Copie.mdecO2_Charge
        mdecH2O_Charge = Copie.mdecH2O_Charge
        mdecCO_AdditionalMat_Sum = Copie.mdecCO_AdditionalMat_Sum
        mdecCO2_AdditionalMat_Sum = Copie.mdecCO2_AdditionalMat_Sum
        mdecO2_AdditionalMat_Sum = Copie.mdecO2_AdditionalMat_Sum
        mdecH2O_AdditionalMat_Sum = Copie.mdecH2O_AdditionalMat_Sum
        mdecCO_Material_Total = Copie.mdecCO_Material_Total
        mdecCO2_Material_Total = Copie.mdecCO2_Material_Total
        mdecO2_Material_Total = Copie.mdecO2_Material_Total
        mdecH2O_Material_Total = Copie.mdecH2O_Material_Total
        mdecCO_Material_MolarFlowrate_Total = Copie.mdecCO_Material_MolarFlowrate_Total
        mdecCO2_Material_MolarFlowrate_Total = Copie.mdecCO2_Material_MolarFlowrate_Total
        mdecO2_Material_MolarFlowrate_Total = Copie.mdecO2_Material_MolarFlowrate_Total
        mdecH2O_Material_MolarFlowrate_Total = Copie.mdecH2O_Material_MolarFlowrate_Total
        mdecC_Material_MolarFlowrate_Total = Copie.mdecC_Material_MolarFlowrate_Total
        mdecH_Material_MolarFlowrate_Total = Copie.mdecH_Material_MolarFlowrate_Total
        mdecO_Material_MolarFlowrate_Total = Copie.mdecO_Material_MolarFlowrate_Total
        mdecC_FromFuel_MolarFlowrate_Sum = Copie.mdecC_FromFuel_MolarFlowrate_Sum
        mdecH_FromFuel_MolarFlowrate_Sum = Copie.mdecH_FromFuel_MolarFlowrate_Sum
        mdecO_FromFuel_MolarFlowrate_Sum = Copie.mdecO_FromFuel_MolarFlowrate_Sum
        mdecN_FromFuel_MolarFlowrate_Sum = Copie.mdecN_FromFuel_MolarFlowrate_Sum
        mdecS_FromFuel_MolarFlowrate_Sum = Copie.mdecS_FromFuel_MolarFlowrate_Sum
        mdecO2_Oxidizer_MolarFlowRate_Sum = Copie.mdecO2_Oxidizer_MolarFlowRate_Sum
        mdecH2O_Oxidizer_MolarFlowRate_Sum = Copie.mdecH2O_Oxidizer_MolarFlowRate_Sum
        mdecN2_Oxidizer_MolarFlowRate_Sum = Copie.mdecN2_Oxidizer_MolarFlowRate_Sum
        mdecC_FuelAndOxidizer_MolarFlowRate = Copie.mdecC_FuelAndOxidizer_MolarFlowRate
        mdecH_FuelAndOxidizer_MolarFlowRate = Copie.mdecH_FuelAndOxidizer_MolarFlowRate
        mdecO_FuelAndOxidizer_MolarFlowRate = Copie.mdecO_FuelAndOxidizer_MolarFlowRate
        mdecN_FuelAndOxidizer_MolarFlowRate = Copie.mdecN_FuelAndOxidizer_MolarFlowRate
        mdecS_FuelAndOxidizer_MolarFlowRate = Copie.mdecS_FuelAndOxidizer_MolarFlowRate
        mdecSteam_MolarFlowrate = Copie.mdecSteam_MolarFlowrate
        mdecH2O_InInjectedAir_MolarFlowrate = Copie.mdecH2O_InInjectedAir_MolarFlowrate
        mdecO2_InInjectedAir_MolarFlowrate = Copie.mdecO2_InInjectedAir_MolarFlowrate
        mdecN2_InInjectedAir_MolarFlowrate = Copie.mdecN2_InInjectedAir_MolarFlowrate
        mdecX_O2_InjectedAir = Copie.mdecX_O2_InjectedAir
        mdecX_N2_InjectedAir = Copie.mdecX_N2_InjectedAir
        mdecX_H2O_InjectedAir = Copie.mdecX_H2O_InjectedAir
        mdecO2_InInjectedOxygen_MolarFlowrate = Copie.mdecO2_InInjectedOxygen_MolarFlowrate
        mdecN2_InInjectedOxygen_MolarFlowrate = Copie.mdecN2_InInjectedOxygen_MolarFlowrate
        mdecH_OtherGasVap_MolarFlowrate = Copie.mdecH_OtherGasVap_MolarFlowrate
        mdecO_OtherGasVap_MolarFlowrate = Copie.mdecO_OtherGasVap_MolarFlowrate
        mdecN_OtherGasVap_MolarFlowrate = Copie.mdecN_OtherGasVap_MolarFlowrate
        mdecOtherAirHumidMassFlowRate = Copie.mdecOtherAirHumidMassFlowRate
        mobjCpOtherAir = Copie.mobjCpOtherAir.Clone
        marrOxidDryMassFlowRate = New System.Collections.Generic.List(Of System.Decimal)(Copie.marrOxidDryMassFlowRate)
        marrOxidDryMassFlowRate = New System.Collections.Generic.List(Of System.Decimal)(Copie.marrOxidDryMassFlowRate)
        ' New lists are built, so adding to or clearing them in the copy leaves Copie unchanged.
        marrOxidHumidMassFlowRate = New System.Collections.Generic.List(Of System.Decimal)(Copie.marrOxidHumidMassFlowRate)
        marrIsFuelRichMixture = New List(Of Boolean)(Copie.marrIsFuelRichMixture)
        marrCpOxidizerHumid = New List(Of SpecificHeat)
        For Each Inst As SpecificHeat In Copie.marrCpOxidizerHumid
            ' Each SpecificHeat is copied as well, not only the list that holds it.
            marrCpOxidizerHumid.Add(New SpecificHeat(Inst))
        Next
    End Sub
#End Region 'Public Constructors
#Region "Public Methods"
    ''' <summary>
    ''' Elements flowrate calculated from the mass balance
    ''' </summary>
    ''' <param name="Furnace">Furnace information</param>
    ''' <remarks></remarks>
    Public Sub Material_Gas_Exchange(ByVal Furnace As IDirectFurnace)
        If UnitUtil.AreValidNumbers(
            Furnace.FlowLoadIn,
            Furnace.HumidityIn) And
        AreValidNumbers(
            Furnace.COReleased,
            Furnace.CO2Released,
            Furnace.O2Released) Then
            ' --> Load [IN]
            mdecCO_Charge = Furnace.FlowLoadIn.Value(MassFlow.Unit.KiloPerSecond) * (1 - Furnace.HumidityIn.Value(DryWet.Unit.Wet) / 100) * Furnace.COReleased
            ' Dry load flow, which is wet flow × (1 - wet humidity % / 100), times the release
            ' ratio, with no division of the ratio by 100. Example: 10 kg/s at 20 % humidity is 8
            ' kg/s dry.
            mdecCO2_Charge = Furnace.FlowLoadIn.Value(MassFlow.Unit.KiloPerSecond) * (1 - Furnace.HumidityIn.Value(DryWet.Unit.Wet) / 100) * Furnace.CO2Released
            mdecO2_Charge = Furnace.FlowLoadIn.Value(MassFlow.Unit.KiloPerSecond) * (1 - Furnace.HumidityIn.Value(DryWet.Unit.Wet) / 100) * Furnace.O2Released
            ' --> Moisture from the charge :
            If UnitUtil.AreValidNumbers(Furnace.FlowLoadOut, Furnace.HumidityOut) Then
                ' Water the load gives off, in kg/s: wet flow in times wet % in, less wet flow out
                ' times wet % out, all over 100. Example: 10 kg/s at 20 % in and 8.5 kg/s at 5 %
                ' out gives (200 - 42.5) / 100 = 1.575 kg/s.
                mdecH2O_Charge = (Furnace.FlowLoadIn.Value(MassFlow.Unit.KiloPerSecond) * Furnace.HumidityIn.Value(DryWet.Unit.Wet) - Furnace.FlowLoadOut.Value(MassFlow.Unit.KiloPerSecond) * Furnace.HumidityOut.Value(DryWet.Unit.Wet)) / 100
            Else
                ' Only the water term falls back to -1 when the outlet data are missing. The CO,
                ' CO2 and O2 terms keep their values.
                mdecH2O_Charge = -1
            End If
        Else
            mdecCO_Charge = -1
            mdecCO2_Charge = -1
            mdecO2_Charge = -1
            mdecH2O_Charge = -1
        End If
        ' --> Additional Materials : --
        mdecCO_AdditionalMat_Sum = 0D
        mdecCO2_AdditionalMat_Sum = 0D
        mdecO2_AdditionalMat_Sum = 0D
        mdecH2O_AdditionalMat_Sum = 0D
        ' The sums are zeroed first on every call, so a furnace without additional materials
        ' contributes 0 here.
        If Furnace.HasAdditionalMaterials Then
            For Each Info As IDirectFurnaceAdditionalMaterialInformation In Furnace.AdditionalMaterialInformations
                If Info.IsValid And AreValidNumbers(Info.COReleased, Info.CO2Released, Info.O2Released) And _
                    UnitUtil.AreValidNumbers(Info.Flowrate, Info.Humidity) Then
                    ' Same dry-flow rule as the load. All moisture of an additional material
                    ' counts as released, with no outlet term. Example: 2 kg/s at 10 % wet gives
                    ' 0.2 kg/s of water.
                    mdecCO_AdditionalMat_Sum += Info.COReleased * Info.Flowrate.Value(MassFlow.Unit.KiloPerSecond) * (1 - Info.Humidity.Value(DryWet.Unit.Wet) / 100)
                    mdecCO2_AdditionalMat_Sum += Info.CO2Released * Info.Flowrate.Value(MassFlow.Unit.KiloPerSecond) * (1 - Info.Humidity.Value(DryWet.Unit.Wet) / 100)
                    mdecO2_AdditionalMat_Sum += Info.O2Released * Info.Flowrate.Value(MassFlow.Unit.KiloPerSecond) * (1 - Info.Humidity.Value(DryWet.Unit.Wet) / 100)
                    mdecH2O_AdditionalMat_Sum += (Info.Humidity.Value(DryWet.Unit.Wet) / 100) * Info.Flowrate.Value(MassFlow.Unit.KiloPerSecond)
                Else
                    mdecCO_AdditionalMat_Sum = -1D
                    mdecCO2_AdditionalMat_Sum = -1D
                    mdecO2_AdditionalMat_Sum = -1D
                    mdecH2O_AdditionalMat_Sum = -1D
                    ' The first unusable entry sets all four sums to -1 and stops the loop,
                    ' dropping what earlier entries had added.
                    Exit For
                End If
            Next
        End If
        ' --> TOTAL GAS EXCHANGE : --
        If AreValidNumbers(mdecCO_Charge, mdecCO2_Charge, mdecO2_Charge, mdecH2O_Charge, mdecCO_AdditionalMat_Sum, mdecCO2_AdditionalMat_Sum, mdecO2_AdditionalMat_Sum, mdecH2O_AdditionalMat_Sum) Then
            mdecCO_Material_Total = mdecCO_Charge + mdecCO_AdditionalMat_Sum
            mdecCO2_Material_Total = mdecCO2_Charge + mdecCO2_AdditionalMat_Sum
            mdecO2_Material_Total = mdecO2_Charge + mdecO2_AdditionalMat_Sum
            mdecH2O_Material_Total = mdecH2O_Charge + mdecH2O_AdditionalMat_Sum
        Else
            mdecCO_Material_Total = -1D
            mdecCO2_Material_Total = -1D
            mdecO2_Material_Total = -1D
            mdecH2O_Material_Total = -1D
        End If
        ' --> MOLAR BALANCES : --
        If AreValidNumbers(mdecCO_Material_Total, mdecCO2_Material_Total, mdecO2_Material_Total, mdecH2O_Material_Total) Then
            ' kg/s divided by kg/mol gives mol/s. Example: 1.575 kg/s of water / 0.0180152 = 87.43
            ' mol/s.
            mdecCO_Material_MolarFlowrate_Total = mdecCO_Material_Total / (MOLAR_MASS_CO / 1000D)
            mdecCO2_Material_MolarFlowrate_Total = mdecCO2_Material_Total / (MOLAR_MASS_CO2 / 1000D)
            mdecO2_Material_MolarFlowrate_Total = mdecO2_Material_Total / (MOLAR_MASS_O2 / 1000D)
            mdecH2O_Material_MolarFlowrate_Total = mdecH2O_Material_Total / (MOLAR_MASS_H2O / 1000D)
            ' --
            mdecC_Material_MolarFlowrate_Total = (mdecCO_Material_Total / (MOLAR_MASS_CO / 1000D) + mdecCO2_Material_Total / (MOLAR_MASS_CO2 / 1000D))
            ' Atom counts per molecule: C is one per CO and per CO2, and H is two per H2O, so
            ' 87.43 mol/s of water gives 174.85 mol/s of H. O is one per CO and per H2O, and two
            ' per CO2 and per O2.
            mdecH_Material_MolarFlowrate_Total = 2D * mdecH2O_Material_Total / (MOLAR_MASS_H2O / 1000D)
            mdecO_Material_MolarFlowrate_Total = mdecCO_Material_Total / (MOLAR_MASS_CO / 1000D) + 2D * mdecCO2_Material_Total / (MOLAR_MASS_CO2 / 1000D) + 2D * mdecO2_Material_Total / (MOLAR_MASS_O2 / 1000D) + mdecH2O_Material_Total / (MOLAR_MASS_H2O / 1000D)
        Else
            mdecCO_Material_MolarFlowrate_Total = -1D
            mdecCO2_Material_MolarFlowrate_Total = -1D
            mdecO2_Material_MolarFlowrate_Total = -1D
            mdecH2O_Material_MolarFlowrate_Total = -1D
            ' --
            mdecC_Material_MolarFlowrate_Total = -1D
            mdecH_Material_MolarFlowrate_Total = -1D
            mdecO_Material_MolarFlowrate_Total = -1D
            ' Within this method mboolIsValid is cleared only in this branch.
            mboolIsValid = False
        End If
    End Sub

    Public Shared Sub ResetCache()
        If CachedValues IsNot Nothing Then
            ' Each cached instance is disposed before the store is replaced. Disposing clears its
            ' mobjFurnace, so an instance fetched earlier can no longer produce ToString.
            For Each ValueItem As BaseFramework.CachedValue(Of FurnaceMassBalance).structCacheValue In CachedValues.Values()
                ValueItem.Value.Dispose()
            Next
        End If
        CachedValues = New BaseFramework.CachedValue(Of FurnaceMassBalance)
    End Sub
    Public Shared Sub ResetCache(ByVal Name As String)
        ' Drops the entries of one furnace name in both the "Proposed" and "Base" scenarios.
        CachedValues.Remove("Proposed", Name)
        CachedValues.Remove("Base", Name)
    End Sub
    Public Shared Function IsInCache(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean)
        If IsProposed Then
            ' The key is scenario, furnace name and the furnace's GetHashCode, so a lookup only
            ' finds entries stored under the same three values.
            Return CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode()) IsNot Nothing
        Else
            Return CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode()) IsNot Nothing
        End If
    End Function
    Public Shared Function GetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean) As FurnaceMassBalance
        If IsProposed Then
            Return CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode())
        Else
            Return CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode())
        End If
    End Function
    Public Shared Sub SetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean, ByVal Value As FurnaceMassBalance)
        If IsProposed Then
            ' Stored under the same three-part key that IsInCache and GetCachedValue build.
            CachedValues.SetValue("Proposed", Furnace.Name, Furnace.GetHashCode(), Value)
        Else
            CachedValues.SetValue("Base", Furnace.Name, Furnace.GetHashCode(), Value)
        End If
    End Sub
    ''' <summary>
    ''' Elements flowrate calculated from the combustion
    ''' </summary>
    ''' <param name="Furnace">Furnace information</param>
    ''' <remarks></remarks>
    Public Sub CombustionElementFlow(ByVal Furnace As IDirectFurnace)
        Dim objFuelProps As GalviNor.Combustion.Fuel.FuelProperties = GalviNor.Combustion.Fuel.FuelProperties.Reset()
        Dim decC_AtomicRatio As New Decimal
        Dim decH_AtomicRatio As New Decimal
        Dim decO_AtomicRatio As New Decimal
        Dim decN_AtomicRatio As New Decimal
        Dim decS_AtomicRatio As New Decimal
        ' --
        Dim decMoles_C_Total As New Decimal
        Dim decSumMixture As New Decimal
        Dim decMoles_H_Total As New Decimal
        Dim decMoles_O_Total As New Decimal
        Dim decMoles_N_Total As New Decimal
        Dim decMoles_S_Total As New Decimal
        ' --
        Dim objLoadLHV As New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
        Dim objLoadHHV As New LatentHeat(0, LatentHeat.Unit.KiloJouleKilo)
        Dim decLoadRating As New Decimal
        Dim decLoadRatingPercentage As New Decimal
        Dim decLoadO2Percentage As New Decimal
        Dim enuOxydizer As enumOxidizer = enumOxidizer.None
        Dim decO2Percentage As New Decimal
        Dim decFluegasCO2PercentageIdeal As New Decimal
        Dim decAnhydrousH2OH2 As New Decimal
        Dim decDryAirMolarMass As New Decimal
        Dim decMoles_O2_Fuel_Sum As New Decimal
        Dim decDryAirMassFlowrate As New Decimal
        Dim decMoles_Moisture_Wet As New Decimal
        Dim decDryAirMolarFlowrate As New Decimal
        Dim decWetAirMolarMass As New Decimal
        Dim decMoles_O2_InOxidStoich_Sum As New Decimal
        Dim decMole_N2_WetAir As New Decimal
        Dim decMole_O2_WetAir As New Decimal
        Dim decMole_H2O_WetAir As New Decimal
        Dim decWetAirMass As New Decimal
        ' --
        marrOxidDryMassFlowRate.Clear()
        marrOxidHumidMassFlowRate.Clear()
        marrCpOxidizerHumid.Clear()
        marrIsFuelRichMixture.Clear()

        If Furnace.IsUsingFossilFuels Then
            mdecC_FromFuel_MolarFlowrate_Sum = 0D
            mdecH_FromFuel_MolarFlowrate_Sum = 0D
            mdecO_FromFuel_MolarFlowrate_Sum = 0D
            mdecN_FromFuel_MolarFlowrate_Sum = 0D
            mdecS_FromFuel_MolarFlowrate_Sum = 0D
            mdecO2_Oxidizer_MolarFlowRate_Sum = 0D
            mdecH2O_Oxidizer_MolarFlowRate_Sum = 0D
            mdecN2_Oxidizer_MolarFlowRate_Sum = 0D
            For Each FuelInfo As IBurnerInformation In Furnace.Burners
                ' -- heat load :
                If UnitUtil.IsValidNumber(FuelInfo.RatedPower) Then
                    decLoadRating = FuelInfo.RatedPower.Value(HeatLoad.Unit.KiloWatt)
                Else
                    decLoadRating = -1
                End If
                ' --
                If IsValidNumber(FuelInfo.RatedPowerPercentage) AndAlso FuelInfo.RatedPowerPercentage > 0 Then
                    decLoadRatingPercentage = FuelInfo.RatedPowerPercentage
                Else
                    ' A zero or negative percentage is handled like a missing one.
                    decLoadRatingPercentage = -1
                End If
                ' --
                objFuelProps = DirectCast(FuelInfo.Fuel.Properties.Clone(), GalviNor.Combustion.Fuel.FuelProperties)
                objLoadLHV = FuelInfo.Fuel.LHV
                objLoadHHV = FuelInfo.Fuel.HHV
                ' --
                If objLoadLHV.Value(LatentHeat.Unit.KiloJouleKilo) = 0 Or objLoadHHV.Value(LatentHeat.Unit.KiloJouleKilo) = 0 Then
                    mboolIsValid = False
                    Exit Sub
                End If

                ' Fixed at 1, so every product with it below changes nothing. decMoles_X_Total
                ' equals the matching atomic ratio, and decMoles_O2_Fuel_Sum equals
                ' decLoadO2Percentage, the fuel flow in kg/s.
                decMoles_O2_InOxidStoich_Sum = 1D

                If AreValidNumbers(decLoadRatingPercentage, decLoadRating) Then
                    ' Fuel mass flowrate in kg/s: rated kW times the load percentage, over 100
                    ' times the HHV in kJ/kg. Example: 1000 kW at 80 % with an HHV of 50000 kJ/kg
                    ' gives 1000 × 80 / (100 × 50000) = 0.016 kg/s. The HHV is the divisor, which
                    ' is why a zero heating value ends the method above.
                    decLoadO2Percentage = decLoadRating * decLoadRatingPercentage / (100D * objLoadHHV.Value(LatentHeat.Unit.KiloJouleKilo))
                    decMoles_O2_Fuel_Sum = decLoadO2Percentage / decMoles_O2_InOxidStoich_Sum
                Else
                    decLoadO2Percentage = -1D
                    decMoles_O2_Fuel_Sum = -1D
                End If

                ' --> Elements flowrate from fuel :
                decC_AtomicRatio = objFuelProps.Carbon / (MOLAR_MASS_C / 1000D * 100D)
                decH_AtomicRatio = objFuelProps.Hydrogen / (MOLAR_MASS_H / 1000D * 100D)
                decO_AtomicRatio = objFuelProps.Oxygen / (MOLAR_MASS_O / 1000D * 100D)
                decN_AtomicRatio = objFuelProps.Nitrogen / (MOLAR_MASS_N / 1000D * 100D)
                decS_AtomicRatio = objFuelProps.Sulphur / (MOLAR_MASS_S / 1000D * 100D)
                decMoles_C_Total = decC_AtomicRatio * decMoles_O2_InOxidStoich_Sum
                decMoles_H_Total = decH_AtomicRatio * decMoles_O2_InOxidStoich_Sum
                decMoles_O_Total = decO_AtomicRatio * decMoles_O2_InOxidStoich_Sum
                decMoles_N_Total = decN_AtomicRatio * decMoles_O2_InOxidStoich_Sum
                decMoles_S_Total = decS_AtomicRatio * decMoles_O2_InOxidStoich_Sum
                ' --
                decSumMixture = 2D * decC_AtomicRatio + decH_AtomicRatio / 2D - decO_AtomicRatio + 2D * decN_AtomicRatio + 2D * decS_AtomicRatio
                ' These five are running sums over all burners, zeroed before the burner loop.
                ' They start from zero on every call. Running CombustionElementFlow twice on the
                ' same instance gives the same totals. mdecSumMixture, by contrast, is assigned rather than summed, so it
                ' only describes the burner in hand. Example: 62.44 mol C/kg × 0.016 kg/s = 0.999
                ' mol/s of C.
                If IsValidNumber(decMoles_O2_Fuel_Sum) And AreValidNumbers(mdecC_FromFuel_MolarFlowrate_Sum, mdecH_FromFuel_MolarFlowrate_Sum, _
                                  mdecO_FromFuel_MolarFlowrate_Sum, mdecN_FromFuel_MolarFlowrate_Sum, mdecS_FromFuel_MolarFlowrate_Sum) Then
                    mdecC_FromFuel_MolarFlowrate_Sum += decMoles_C_Total * decMoles_O2_Fuel_Sum
                    mdecH_FromFuel_MolarFlowrate_Sum += decMoles_H_Total * decMoles_O2_Fuel_Sum
                    mdecO_FromFuel_MolarFlowrate_Sum += decMoles_O_Total * decMoles_O2_Fuel_Sum
                    mdecN_FromFuel_MolarFlowrate_Sum += decMoles_N_Total * decMoles_O2_Fuel_Sum
                    mdecS_FromFuel_MolarFlowrate_Sum += decMoles_S_Total * decMoles_O2_Fuel_Sum
                    ' --
                    mdecSumMixture = (2D * decMoles_C_Total * decMoles_O2_Fuel_Sum + decMoles_H_Total * decMoles_O2_Fuel_Sum / 2D - _
                                      decMoles_O_Total * decMoles_O2_Fuel_Sum + 2D * decMoles_N_Total * decMoles_O2_Fuel_Sum + _
                                      2D * decMoles_S_Total * decMoles_O2_Fuel_Sum)
                Else
                    mdecC_FromFuel_MolarFlowrate_Sum = -1D
                    mdecH_FromFuel_MolarFlowrate_Sum = -1D
                    mdecO_FromFuel_MolarFlowrate_Sum = -1D
                    mdecN_FromFuel_MolarFlowrate_Sum = -1D
                    mdecS_FromFuel_MolarFlowrate_Sum = -1D
                    mdecSumMixture = -1
                End If

                ' --> Oxydizers flowrate :
                If AreValidNumbers(FuelInfo.MassRatio, decLoadO2Percentage) Then
                    ' MassRatio is applied as kg of dry oxidizer per kg of fuel. Example: 17 ×
                    ' 0.016 kg/s = 0.272 kg/s of dry oxidizer.
                    decDryAirMassFlowrate = FuelInfo.MassRatio * decLoadO2Percentage
                Else
                    decDryAirMassFlowrate = -1
                End If
                If AirSteam.Units.HumidityLibrary.IsValidHumidity(FuelInfo.Humidity) And IsValidNumber(decDryAirMassFlowrate) Then
                    ' The humid mass adds the water carried by each kg of dry gas. Example: 0.272
                    ' kg/s at 0.01 g/g gives 0.27472 kg/s.
                    decWetAirMass = decDryAirMassFlowrate * (1 + FuelInfo.Humidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry))
                Else
                    decWetAirMass = -1
                End If
                ' An entry is added for every burner, -1 included, so index i in each of these
                ' lists matches the i-th burner of Furnace.Burners.
                marrOxidDryMassFlowRate.Add(decDryAirMassFlowrate)
                marrOxidHumidMassFlowRate.Add(decWetAirMass)
                ' --
                marrCpOxidizerHumid.Add(New SpecificHeat(1.011, SpecificHeat.Unit.KiloJoulePerKilogramCelsius))
                ' --
                decO2Percentage = FuelInfo.O2Percentage.Value(DryWet.Unit.Dry)
                If IsValidNumber(decO2Percentage) Then
                    ' Whatever is not O2 on the dry basis is weighted as N2, both in the molar
                    ' mass and in the N2 fraction below.
                    decFluegasCO2PercentageIdeal = 100D - decO2Percentage
                    ' Molar mass of the dry oxidizer, built from its dry O2 percentage with the
                    ' rest weighted as N2. At 21 % O2: (31.9988 × 21 + 28.0134 × 79) / 100 =
                    ' 28.850334 g/mol, the value of Air_Dry_MolarMass.
                    decDryAirMolarMass = (MOLAR_MASS_O2 * decO2Percentage + MOLAR_MASS_N2 * decFluegasCO2PercentageIdeal) / 100D
                Else
                    decFluegasCO2PercentageIdeal = -1
                    decDryAirMolarMass = -1
                End If

                ' --
                If AirSteam.Units.HumidityLibrary.IsValidHumidity(FuelInfo.Humidity) Then
                    ' Humidity in g of water per g of dry gas, times 100, gives grams of water per
                    ' 100 g of dry oxidizer.
                    decAnhydrousH2OH2 = FuelInfo.Humidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry) * 100
                    If IsValidNumber(decO2Percentage) Then
                        ' Grams of water per 100 g of dry gas, times dry molar mass over water
                        ' molar mass, gives moles of water per 100 moles of dry oxidizer. Example:
                        ' 0.01 g/g gives 1 × 28.850334 / 18.0152 = 1.6014. The humid fractions
                        ' below are then 0.21 / 1.016014 = 0.2067 O2, 0.7776 N2 and 0.01576 H2O,
                        ' summing to 1.
                        decMoles_Moisture_Wet = decAnhydrousH2OH2 * (decDryAirMolarMass / MOLAR_MASS_H2O)
                        decMole_O2_WetAir = (decO2Percentage / 100) / (1 + decMoles_Moisture_Wet / 100)
                        decMole_N2_WetAir = (decFluegasCO2PercentageIdeal / 100) / (1 + decMoles_Moisture_Wet / 100)
                        decMole_H2O_WetAir = decMoles_Moisture_Wet / 100 / (1 + decMoles_Moisture_Wet / 100)
                    Else
                        decMoles_Moisture_Wet = -1
                        decMole_O2_WetAir = -1
                        decMole_N2_WetAir = -1
                        decMole_H2O_WetAir = -1
                    End If
                Else
                    decAnhydrousH2OH2 = -1
                    decMoles_Moisture_Wet = -1
                    decMole_O2_WetAir = -1
                    decMole_N2_WetAir = -1
                    decMole_H2O_WetAir = -1
                End If

                ' --
                If IsValidDenominator(decDryAirMolarMass) And AreValidNumbers(decMole_N2_WetAir, decMole_O2_WetAir) AndAlso IsValidDenominator(decMole_N2_WetAir + decMole_O2_WetAir) And _
                    AreValidNumbers(decDryAirMassFlowrate, mdecN2_Oxidizer_MolarFlowRate_Sum, mdecO2_Oxidizer_MolarFlowRate_Sum, mdecH2O_Oxidizer_MolarFlowRate_Sum) Then
                    ' 1000 × kg/s over g/mol gives mol/s of dry oxidizer. Example: 0.272 kg/s at
                    ' 28.850334 g/mol is 9.428 mol/s.
                    decDryAirMolarFlowrate = 1000D * decDryAirMassFlowrate / decDryAirMolarMass
                    ' decWetAirMolarMass holds total humid mol/s here. It is the dry mol/s divided
                    ' by the dry share (xN2 + xO2). Example: 9.428 / 0.98424 = 9.579 mol/s, which
                    ' gives 0.2067 × 9.579 = 1.980 mol/s of O2 and 0.01576 × 9.579 = 0.151 mol/s
                    ' of H2O.
                    decWetAirMolarMass = decDryAirMolarFlowrate / (decMole_N2_WetAir + decMole_O2_WetAir)
                    mdecN2_Oxidizer_MolarFlowRate_Sum += decMole_N2_WetAir * decWetAirMolarMass
                    mdecO2_Oxidizer_MolarFlowRate_Sum += decMole_O2_WetAir * decWetAirMolarMass
                    mdecH2O_Oxidizer_MolarFlowRate_Sum += decMole_H2O_WetAir * decWetAirMolarMass
                    ' Oxygen atoms supplied by this burner's oxidizer, in mol/s, two per O2
                    ' molecule. Like mdecSumMixture it is assigned per burner, so the rich-mixture
                    ' test compares one burner at a time. Example: 1.980 mol/s of O2 gives 3.96
                    ' mol/s of O.
                    mdecO2Mixture = 2D * decMole_O2_WetAir * decWetAirMolarMass
                Else
                    mdecN2_Oxidizer_MolarFlowRate_Sum = -1
                    mdecO2_Oxidizer_MolarFlowRate_Sum = -1
                    mdecH2O_Oxidizer_MolarFlowRate_Sum = -1
                    mdecO2Mixture = -1
                End If
                ' --
                If AreValidNumbers(mdecSumMixture, mdecO2Mixture) Then
                    ' True when the fuel needs more O atoms than its oxidizer brings. One entry is
                    ' added per burner, in Burners order. The entry is False when either side
                    ' could not be computed.
                    marrIsFuelRichMixture.Add((mdecSumMixture > mdecO2Mixture))
                Else
                    marrIsFuelRichMixture.Add(False)
                End If
            Next

            If AreValidNumbers(mdecC_FromFuel_MolarFlowrate_Sum, mdecH_FromFuel_MolarFlowrate_Sum, _
                           mdecO_FromFuel_MolarFlowrate_Sum, mdecN_FromFuel_MolarFlowrate_Sum, mdecS_FromFuel_MolarFlowrate_Sum, _
                           mdecH2O_Oxidizer_MolarFlowRate_Sum, mdecO2_Oxidizer_MolarFlowRate_Sum, mdecN2_Oxidizer_MolarFlowRate_Sum) Then
                ' --> Elements molar flowrate from fuel and oxidizers (with no air infiltration) :
                mdecC_FuelAndOxidizer_MolarFlowRate = mdecC_FromFuel_MolarFlowrate_Sum
                ' Element balance of the oxidizers: each H2O brings 2 H and 1 O, each O2 brings 2
                ' O, and each N2 brings 2 N. Carbon and sulphur come from the fuel only.
                mdecH_FuelAndOxidizer_MolarFlowRate = mdecH_FromFuel_MolarFlowrate_Sum + 2D * mdecH2O_Oxidizer_MolarFlowRate_Sum
                mdecO_FuelAndOxidizer_MolarFlowRate = mdecO_FromFuel_MolarFlowrate_Sum + mdecH2O_Oxidizer_MolarFlowRate_Sum + 2D * mdecO2_Oxidizer_MolarFlowRate_Sum
                mdecN_FuelAndOxidizer_MolarFlowRate = mdecN_FromFuel_MolarFlowrate_Sum + 2D * mdecN2_Oxidizer_MolarFlowRate_Sum
                mdecS_FuelAndOxidizer_MolarFlowRate = mdecS_FromFuel_MolarFlowrate_Sum
            Else
                mdecC_FuelAndOxidizer_MolarFlowRate = -1
                mdecH_FuelAndOxidizer_MolarFlowRate = -1
                mdecO_FuelAndOxidizer_MolarFlowRate = -1
                mdecN_FuelAndOxidizer_MolarFlowRate = -1
                mdecS_FuelAndOxidizer_MolarFlowRate = -1
                ' When these sums fail the check, mboolIsValid is cleared, so Calculate skips
                ' Material_Gas_Exchange and OtherGasVapFlow.
                mboolIsValid = False
            End If
        Else
            ' Without fossil fuels these totals are zero. The FromFuel and Oxidizer sums are not
            ' touched.
            mdecC_FuelAndOxidizer_MolarFlowRate = 0D
            mdecH_FuelAndOxidizer_MolarFlowRate = 0D
            mdecO_FuelAndOxidizer_MolarFlowRate = 0D
            mdecN_FuelAndOxidizer_MolarFlowRate = 0D
            mdecS_FuelAndOxidizer_MolarFlowRate = 0D
        End If
    End Sub
    ''' <summary>
    ''' Elements flowrate calculated from other gas/vap
    ''' Other gas vap (from air, O2 and vap injection) molar flow calculation
    ''' </summary>
    ''' <param name="Furnace">Furnace information</param>
    ''' <remarks></remarks>
    Public Sub OtherGasVapFlow(ByVal Furnace As IDirectFurnace)
        Dim decSteamMassFlowrate As New Decimal
        Dim decAirVolumeFlowrate As New Decimal
        Dim decDryAirMolareFlowrate As New Decimal
        Dim decDryAirMassFlowrate As New Decimal
        Dim decAirH2OMassFlowrate As New Decimal
        Dim decOxygenVolumeFlowrate As New Decimal
        Dim decOxygenMassFlowrate As New Decimal
        Dim decOxygenPurity As New Decimal
        Dim decMoles_N2_WetAir As New Decimal
        Dim decAirTemperatureInK As New Decimal
        Dim decAirPressureInPascal As New Decimal
        Dim decAirWetness As New Decimal
        Dim decOxygenTemperatureInK As New Decimal
        Dim decOxygenPressureInPascal As New Decimal
        Dim decO2AndN2_WetAir As New Decimal
        ' --
        If Furnace.IsUsingSteam Then
            ' -- Steam :
            If UnitUtil.IsValidNumber(Furnace.SteamFlowRate) Then
                decSteamMassFlowrate = Furnace.SteamFlowRate.Value(MassFlow.Unit.KiloPerSecond)
                mdecSteam_MolarFlowrate = decSteamMassFlowrate / (MOLAR_MASS_H2O / 1000D)
            Else
                ' A missing steam flowrate stores -1, unlike the air and oxygen inputs below,
                ' which fall back to 0.
                mdecSteam_MolarFlowrate = -1D
            End If
        Else
            mdecSteam_MolarFlowrate = 0
        End If

        If Furnace.IsInjectingAir Then
            ' -- AIR :
            If UnitUtil.IsValidNumber(Furnace.AirInjectionFlowrate) Then
                decDryAirMassFlowrate = Furnace.AirInjectionFlowrate.Value(MassFlow.Unit.KiloPerSecond)
            Else
                ' A missing air flowrate counts as 0, not -1, so an injecting furnace with no flow
                ' adds nothing here.
                decDryAirMassFlowrate = 0D
            End If
            ' --> Dry air flow in mol/s :
            decDryAirMolareFlowrate = decDryAirMassFlowrate / (Air_Dry_MolarMass / 1000D)
            ' --
            If UnitUtil.IsValidNumber(Furnace.AirInjectionTemperature) Then
                decAirTemperatureInK = Furnace.AirInjectionTemperature.Value(Temperature.Unit.Kelvin)
            Else
                decAirTemperatureInK = 0D
            End If
            ' --
            decAirPressureInPascal = 101325.0D
            ' --
            If AirSteam.Units.HumidityLibrary.IsValidHumidity(Furnace.AirInjectionAbsoluteHumidity) Then
                decAirWetness = Furnace.AirInjectionAbsoluteHumidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry) * 100
            Else
                decAirWetness = 0
            End If
            ' --> Air inlet calculation :
            If IsValidDenominator(decAirPressureInPascal) Then
                decAirVolumeFlowrate = (R_IdealGas_SI * decAirTemperatureInK * decDryAirMolareFlowrate) / decAirPressureInPascal
            Else
                decAirVolumeFlowrate = 0D
            End If
            ' Water carried by the injected air is dry kg/s times g/g (the ×100 and /100 cancel).
            ' Example: 0.5 kg/s at 0.01 g/g gives 0.005 kg/s, which is 0.2775 mol/s.
            decAirH2OMassFlowrate = decDryAirMassFlowrate * (decAirWetness / 100D)
            ' --
            mdecOtherAirHumidMassFlowRate = decAirH2OMassFlowrate + decDryAirMassFlowrate
            ' Both values are written only while air is injected. Otherwise they keep earlier
            ' values: 0 kg/s and 0 kJ/kg.°C on a new instance.
            mobjCpOtherAir = New SpecificHeat(1.011, SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
            ' -- Molar flowrate (mol/sec) :
            mdecH2O_InInjectedAir_MolarFlowrate = decAirH2OMassFlowrate / (MOLAR_MASS_H2O / 1000D)
            ' Injected air always uses the fixed 21/79 split and Air_Dry_MolarMass, whereas burner
            ' oxidizers use their own O2 percentage. Example: 0.5 kg/s / 0.028850334 = 17.331
            ' mol/s dry, which is 3.640 mol/s of O2 and 13.691 mol/s of N2.
            mdecO2_InInjectedAir_MolarFlowrate = decDryAirMolareFlowrate * X_Air_O2
            mdecN2_InInjectedAir_MolarFlowrate = decDryAirMolareFlowrate * X_Air_N2
            ' --
            decO2AndN2_WetAir = mdecH2O_InInjectedAir_MolarFlowrate + mdecO2_InInjectedAir_MolarFlowrate + mdecN2_InInjectedAir_MolarFlowrate
            If IsValidDenominator(decO2AndN2_WetAir) Then
                ' Humid-basis fractions over water + O2 + N2. Example: with 0.2775 mol/s of water
                ' the total is 17.609 mol/s, so xO2 = 0.2067 and xH2O = 0.01576.
                mdecX_O2_InjectedAir = mdecO2_InInjectedAir_MolarFlowrate / decO2AndN2_WetAir
                mdecX_N2_InjectedAir = mdecN2_InInjectedAir_MolarFlowrate / decO2AndN2_WetAir
                mdecX_H2O_InjectedAir = mdecH2O_InInjectedAir_MolarFlowrate / decO2AndN2_WetAir
            Else
                ' With no air flow the total is zero, so the dry 21/79 fractions are used and the
                ' three fractions stay defined.
                mdecX_O2_InjectedAir = X_Air_O2
                mdecX_N2_InjectedAir = X_Air_N2
                mdecX_H2O_InjectedAir = 0D
            End If
        Else
            mdecH2O_InInjectedAir_MolarFlowrate = 0D
            mdecO2_InInjectedAir_MolarFlowrate = 0D
            mdecN2_InInjectedAir_MolarFlowrate = 0D
            mdecX_O2_InjectedAir = X_Air_O2
            mdecX_N2_InjectedAir = X_Air_N2
            mdecX_H2O_InjectedAir = 0D
        End If
        If Furnace.IsInjectingO2 Then
            ' --> OXYGEN FLOW :
            If IsValidNumber(Furnace.O2InjectionPurity) Then
                decOxygenPurity = Furnace.O2InjectionPurity
                ' The part of the oxygen stream that is not O2 is counted as N2.
                decMoles_N2_WetAir = 100D - decOxygenPurity
            Else
                decOxygenPurity = 0D
                decMoles_N2_WetAir = 0D
            End If
            ' --
            If UnitUtil.IsValidNumber(Furnace.O2InjectionFlowrate) AndAlso IsValidDenominator(decOxygenPurity / 100D * 0.0319988D + decMoles_N2_WetAir / 100D * 0.0280134D) Then
                ' The divisor is the stream's mean molar mass in kg/mol, built from the O2 and N2
                ' molar masses, so decOxygenMassFlowrate holds the total mol/s of the stream.
                ' Example: 95 % purity gives 0.95 × 0.0319988 + 0.05 × 0.0280134 = 0.0317995
                ' kg/mol, so 1 kg/s is 31.447 mol/s.
                decOxygenMassFlowrate = Furnace.O2InjectionFlowrate.Value(MassFlow.Unit.KiloPerSecond) / (decOxygenPurity / 100D * 0.0319988D + decMoles_N2_WetAir / 100D * 0.0280134D)
            Else
                decOxygenMassFlowrate = 0D
            End If
            ' --
            decOxygenPressureInPascal = 101325.0D
            ' --
            If UnitUtil.IsValidNumber(Furnace.O2InjectionTemperature) Then
                decOxygenTemperatureInK = Furnace.O2InjectionTemperature.Value(Temperature.Unit.Kelvin)
            Else
                decOxygenTemperatureInK = 0D
            End If
            ' --> Oxygen inlet calculation :
            If IsValidDenominator(decOxygenPressureInPascal) Then
                decOxygenVolumeFlowrate = decOxygenMassFlowrate * R_IdealGas_SI * decOxygenTemperatureInK / decOxygenPressureInPascal
            Else
                decOxygenVolumeFlowrate = 0D
            End If
            ' The stream's mol/s is split by purity. Example: 31.447 × 0.95 = 29.875 mol/s of O2
            ' and 1.572 mol/s of N2.
            mdecO2_InInjectedOxygen_MolarFlowrate = decOxygenMassFlowrate * decOxygenPurity / 100D
            mdecN2_InInjectedOxygen_MolarFlowrate = decOxygenMassFlowrate * decMoles_N2_WetAir / 100D
        Else
            mdecO2_InInjectedOxygen_MolarFlowrate = 0D
            mdecN2_InInjectedOxygen_MolarFlowrate = 0D
        End If
        ' --
        If AreValidNumbers(mdecSteam_MolarFlowrate, mdecH2O_InInjectedAir_MolarFlowrate, mdecO2_InInjectedAir_MolarFlowrate, mdecN2_InInjectedAir_MolarFlowrate, _
                           mdecN2_InInjectedOxygen_MolarFlowrate, mdecO2_InInjectedOxygen_MolarFlowrate) Then
            ' Steam and air moisture each bring 2 H and 1 O per mole. O2 from the air and from the
            ' oxygen stream brings 2 O, and N2 brings 2 N. The oxygen stream carries no water.
            ' Example: 0.2775 mol/s of moisture alone gives 0.555 mol/s of H.
            mdecH_OtherGasVap_MolarFlowrate = 2D * mdecSteam_MolarFlowrate + 2D * mdecH2O_InInjectedAir_MolarFlowrate
            mdecO_OtherGasVap_MolarFlowrate = _
                mdecSteam_MolarFlowrate + mdecH2O_InInjectedAir_MolarFlowrate + 2D * mdecO2_InInjectedAir_MolarFlowrate + _
                2D * mdecO2_InInjectedOxygen_MolarFlowrate
            mdecN_OtherGasVap_MolarFlowrate = 2D * mdecN2_InInjectedAir_MolarFlowrate + 2D * mdecN2_InInjectedOxygen_MolarFlowrate
        Else
            mdecH_OtherGasVap_MolarFlowrate = -1D
            mdecO_OtherGasVap_MolarFlowrate = -1D
            mdecN_OtherGasVap_MolarFlowrate = -1D
            mboolIsValid = False
        End If
    End Sub
    ''' <summary>
    ''' Perform the MassBalance calculation from an IDirectFurnace
    ''' The calculations are in IS and the results are stored in attributes.
    ''' </summary>
    ''' <param name="Furnace">Furnace</param>
    ''' <remarks></remarks>
    Public Sub Calculate(ByVal Furnace As IDirectFurnace)
        ' Reset on every call, so a previous failure does not carry over. A Nothing furnace
        ' returns here with IsValid True and every result unchanged.
        mboolIsValid = True
        If Furnace Is Nothing Then
            Exit Sub
        End If
        ' --> Check data :
        If Not UnitUtil.IsValidNumber(Furnace.HumidityIn) Then
            mboolIsValid = False
        End If
        If Not UnitUtil.IsValidNumber(Furnace.HumidityOut) Then
            mboolIsValid = False
        End If
        ' --> Combustion :
        CombustionElementFlow(Furnace)
        ' --> Material Gas Exchange :
        If mboolIsValid Then
            ' CombustionElementFlow runs even when the humidity checks above failed. This step and
            ' the next are skipped once mboolIsValid is False, which leaves their fields at
            ' earlier values (zero on a new instance).
            Material_Gas_Exchange(Furnace)
        End If
        ' --> Other gas vap:
        If mboolIsValid Then
            OtherGasVapFlow(Furnace)
        End If
        ' -- Save instance used for calculation  (ususally only done once) for debug and further integrity checks.
        mobjFurnace = Furnace
    End Sub
#End Region 'Public Methods
#Region "IDisposable Support"
    Protected mboolDisposed As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Free unmanaged resources and override finalize
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' IDisposable
    ''' </summary>
    ''' <param name="Disposing"></param>
    ''' <remarks></remarks>
    Private Sub Dispose(ByVal Disposing As Boolean)
        If Not mboolDisposed Then
            If Disposing Then
                ' After this mobjFurnace is Nothing, so ToString on this instance throws a
                ' NullReferenceException.
                mobjFurnace = Nothing
                mobjCpOtherAir = Nothing
            End If
        End If
        mboolDisposed = True
    End Sub
    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Finalize()
        Dispose(False)
        MyBase.Finalize()
    End Sub
#End Region ' IDisposable Support
#Region " String Utilities "
    ''' <summary>
    ''' Convert the object's instance to string
    ''' </summary>
    ''' <param name="FormatProvider"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function ToString(Optional ByVal FormatProvider As IFormatProvider = Nothing) As String
        ' Reads every input back through mobjFurnace, so Calculate must have run with a furnace
        ' first. The inputs shown are those the furnace holds now, not a snapshot taken by
        ' Calculate.
        Dim Ret As String = ""
        Dim intFuelCount As Integer = 1
        Dim strCRLF As String = BaseFramework.Constants.CRLF
        ' --
        Ret &= "[Input data]"
        intFuelCount = 1
        ' --
        Ret &= "[Fuel info]" & strCRLF
        Dim FuelInfo As IBurnerInformation
        For Each FuelInfo In mobjFurnace.Burners
            Ret &= "[Fuel #" & FormatNumber(intFuelCount, 0, FormatProvider) & "]"
            Ret &= FuelInfo.Fuel.ToString() & strCRLF
            Dim objFuelProps As Combustion.Fuel.FuelProperties = FuelInfo.Fuel.Properties
            Ret &= "C % " & FormatNumber(objFuelProps.Carbon, 5, FormatProvider) & strCRLF
            Ret &= "H % " & FormatNumber(objFuelProps.Hydrogen, 5, FormatProvider) & strCRLF
            Ret &= "O % " & FormatNumber(objFuelProps.Oxygen, 5, FormatProvider) & strCRLF
            Ret &= "N % " & FormatNumber(objFuelProps.Nitrogen, 5, FormatProvider) & strCRLF
            Ret &= "S % " & FormatNumber(objFuelProps.Sulphur, 5, FormatProvider) & strCRLF
            Ret &= "Mass ratio fuel to oxidizer=" & FormatNumber(FuelInfo.MassRatio, 2, FormatProvider) & strCRLF
            ' Inputs are printed in display units (MMBTU/h, kg/min, t/h, kg/h), while the output
            ' section below is in kg/s and mol/s.
            Ret &= "Rating=" & FormatNumber(FuelInfo.RatedPower.Value(HeatLoad.Unit.MMBTUPerHour), 2, FormatProvider) & strCRLF
            Ret &= "Rating %=" & FormatNumber(FuelInfo.RatedPowerPercentage, 2, FormatProvider) & strCRLF
            ' --
            intFuelCount = intFuelCount + 1
        Next
        ' --
        Ret &= strCRLF
        ' -- OTHER Air info :
        Ret &= "[Other air]" & strCRLF
        Ret &= "Flow rate=" & FormatNumber(mobjFurnace.AirInjectionFlowrate.Value(MassFlow.Unit.KiloPerMinute), 2, FormatProvider) & strCRLF
        Ret &= "Humidity=" & FormatNumber(mobjFurnace.AirInjectionAbsoluteHumidity.Value(AirSteam.Units.Humidity.Unit.GramPerGramDry), 2, FormatProvider) & strCRLF
        Ret &= "Temeprature=" & FormatNumber(mobjFurnace.AirInjectionTemperature.Value(Temperature.Unit.Celsius), 0, FormatProvider) & strCRLF
        Ret &= strCRLF
        ' -- O2 Injection :
        Ret &= "[O2 injection]" & strCRLF
        Ret &= "Flow rate=" & FormatNumber(mobjFurnace.O2InjectionFlowrate.Value(MassFlow.Unit.KiloPerMinute), 2, FormatProvider) & strCRLF
        Ret &= "% O2=" & FormatNumber(mobjFurnace.O2InjectionPurity, 2, FormatProvider) & strCRLF
        Ret &= strCRLF
        ' -- Steam :
        Ret &= "[Steam]" & strCRLF
        Ret &= "Flow rate=" & FormatNumber(mobjFurnace.SteamFlowRate.Value(MassFlow.Unit.KiloPerHour), 2, FormatProvider) & strCRLF
        Ret &= "Pression=" & FormatNumber(mobjFurnace.SteamPressure.Value(Pressure.Unit.KiloPascal), 2, FormatProvider) & strCRLF
        Ret &= "Surchauffe=" & FormatNumber(mobjFurnace.SteamSuperheat.Value(DeltaTemperature.Unit.Celsius), 2, FormatProvider) & strCRLF
        Ret &= strCRLF
        ' --
        Ret &= "[Fluegas properties]" & strCRLF
        Ret &= "O2 %=" & UnitUtil.FormatNumber(mobjFurnace.FluegasPercentageO2, 2, FormatProvider) & strCRLF
        Ret &= "CO %=" & UnitUtil.FormatNumber(mobjFurnace.FluegasPercentageCO, 2, FormatProvider) & strCRLF
        Ret &= "H2 %=" & UnitUtil.FormatNumber(mobjFurnace.FluegasPercentageH2, 2, FormatProvider) & strCRLF
        Ret &= strCRLF
        ' -- charge :
        Ret &= "[Charge]" & strCRLF
        Ret &= "Flow rate [IN]=" & FormatNumber(mobjFurnace.FlowLoadIn.Value(MassFlow.Unit.MetricTonPerHour), 2, FormatProvider) & strCRLF
        Ret &= "Flow rate [OUT]=" & FormatNumber(mobjFurnace.FlowLoadOut.Value(MassFlow.Unit.MetricTonPerHour), 2, FormatProvider) & strCRLF
        Ret &= "Humidity [IN]=" & FormatNumber(mobjFurnace.HumidityIn.Value(DryWet.Unit.Wet), 2, FormatProvider) & strCRLF
        Ret &= "Humidity [OUT]=" & FormatNumber(mobjFurnace.HumidityOut.Value(DryWet.Unit.Wet), 2, FormatProvider) & strCRLF
        Ret &= "CO %=" & FormatNumber(mobjFurnace.COReleased, 2, FormatProvider) & strCRLF
        Ret &= "CO2 %=" & FormatNumber(mobjFurnace.CO2Released, 2, FormatProvider) & strCRLF
        Ret &= "O2 %=" & FormatNumber(mobjFurnace.O2Released, 2, FormatProvider) & strCRLF
        Ret &= strCRLF
        ' -- additional materials :
        intFuelCount = 1
        Dim Info As IDirectFurnaceAdditionalMaterialInformation
        Ret &= "[Additional materials]" & strCRLF
        For Each Info In mobjFurnace.AdditionalMaterialInformations
            Ret &= "[Add #" & FormatNumber(intFuelCount, 0, FormatProvider) & "]" & strCRLF
            Ret &= "Flow rate [IN]=" & FormatNumber(Info.Flowrate.Value(MassFlow.Unit.MetricTonPerHour), 2, FormatProvider) & strCRLF
            Ret &= "Humidity [IN]=" & FormatNumber(Info.Humidity.Value(DryWet.Unit.Wet), 2, FormatProvider) & strCRLF
            Ret &= "CO %=" & FormatNumber(Info.COReleased, 2, FormatProvider) & strCRLF
            Ret &= "CO2 %=" & FormatNumber(Info.CO2Released, 2, FormatProvider) & strCRLF
            Ret &= "O2 %=" & FormatNumber(Info.O2Released, 2, FormatProvider) & strCRLF
            Ret &= strCRLF
            intFuelCount = intFuelCount + 1
        Next
        ' -- Output data
        Ret &= "[Output data]"
        ' Outputs print -1 where a step could not compute its value.
        Ret &= "CO exchanged by the charge in Kg/sec= " & FormatNumber(mdecCO_Charge, 6, FormatProvider) & strCRLF
        Ret &= "CO2 exchanged by the charge in Kg/sec= " & FormatNumber(mdecCO2_Charge, 6, FormatProvider) & strCRLF
        Ret &= "O2 exchanged by the charge in Kg/sec= " & FormatNumber(mdecO2_Charge, 6, FormatProvider) & strCRLF
        Ret &= "H2O exchanged by the charge in Kg/sec= " & FormatNumber(mdecH2O_Charge, 6, FormatProvider) & strCRLF
        Ret &= "CO exchanged by the additional material in Kg/sec= " & FormatNumber(mdecCO_AdditionalMat_Sum, 6, FormatProvider) & strCRLF
        Ret &= "CO2 exchanged by the additional material in Kg/sec= " & FormatNumber(mdecCO2_AdditionalMat_Sum, 6, FormatProvider) & strCRLF
        Ret &= "O2 exchanged by the additional material in Kg/sec= " & FormatNumber(mdecO2_AdditionalMat_Sum, 6, FormatProvider) & strCRLF
        Ret &= "H2O from the additional material, kg/sec= " & FormatNumber(mdecH2O_AdditionalMat_Sum, 6, FormatProvider) & strCRLF
        Ret &= "CO total exchanged by the charge and additional material in Kg/sec= " & FormatNumber(mdecCO_Material_Total, 6, FormatProvider) & strCRLF
        Ret &= "CO2 total exchanged by the charge and additional material in Kg/sec= " & FormatNumber(mdecCO2_Material_Total, 6, FormatProvider) & strCRLF
        Ret &= "O2 total exchanged by the charge and additional material in Kg/sec= " & FormatNumber(mdecO2_Material_Total, 6, FormatProvider) & strCRLF
        Ret &= "H2O total exchanged by the charge and additional material in Kg/sec= " & FormatNumber(mdecH2O_Material_Total, 6, FormatProvider) & strCRLF
        Ret &= "CO total exchanged by the charge and additional material in mole/sec= " & FormatNumber(mdecCO_Material_MolarFlowrate_Total, 6, FormatProvider) & strCRLF
        Ret &= "CO2 total exchanged by the charge and additional material in mole/sec= " & FormatNumber(mdecCO2_Material_MolarFlowrate_Total, 6, FormatProvider) & strCRLF
        Ret &= "O2 total exchanged by the charge and additional material in mole/sec= " & FormatNumber(mdecO2_Material_MolarFlowrate_Total, 6, FormatProvider) & strCRLF
        Ret &= "H2O total exchanged by the charge and additional material in mole/sec= " & FormatNumber(mdecH2O_Material_MolarFlowrate_Total, 6, FormatProvider) & strCRLF
        Ret &= "Carbon (C) molar flowrate from charge material and additional materials, mole/second= " & FormatNumber(mdecC_Material_MolarFlowrate_Total, 6, FormatProvider) & strCRLF
        Ret &= "Hydrogen (H) molar flowrate from charge material and additional materials, mole/second= " & FormatNumber(mdecH_Material_MolarFlowrate_Total, 6, FormatProvider) & strCRLF
        Ret &= "oxygen (O) molar flowrate from charge material and additional materials, mole/second= " & FormatNumber(mdecO_Material_MolarFlowrate_Total, 6, FormatProvider) & strCRLF
        Ret &= "moles of C, mol/sec= " & FormatNumber(mdecC_FromFuel_MolarFlowrate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "moles of H, mol/sec= " & FormatNumber(mdecH_FromFuel_MolarFlowrate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "moles of O, mol/sec= " & FormatNumber(mdecO_FromFuel_MolarFlowrate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "moles of N, mol/sec= " & FormatNumber(mdecN_FromFuel_MolarFlowrate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "moles of S, mol/sec= " & FormatNumber(mdecS_FromFuel_MolarFlowrate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "O2 molar flowrate from oxydizers Sum, mole/second= " & FormatNumber(mdecO2_Oxidizer_MolarFlowRate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "Water (H2O) molar flowrate from oxydizers Sum, mole/second= " & FormatNumber(mdecH2O_Oxidizer_MolarFlowRate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "Nitrogen (N2) molar flowrate from oxydizers Sum, mole/second= " & FormatNumber(mdecN2_Oxidizer_MolarFlowRate_Sum, 6, FormatProvider) & strCRLF
        Ret &= "Carbon (C) molar flowrate from fuel and oxidizers, mole/second= " & FormatNumber(mdecC_FuelAndOxidizer_MolarFlowRate, 6, FormatProvider) & strCRLF
        Ret &= "Hydrogen (H) molar flowrate from fuel and oxidizers, mole/second= " & FormatNumber(mdecH_FuelAndOxidizer_MolarFlowRate, 6, FormatProvider) & strCRLF
        Ret &= "oxygen (O) molar flowrate from fuel and oxidizers, mole/second= " & FormatNumber(mdecO_FuelAndOxidizer_MolarFlowRate, 6, FormatProvider) & strCRLF
        Ret &= "Nitrogen (N) molar flowrate from fuel and oxidizers, mole/second= " & FormatNumber(mdecN_FuelAndOxidizer_MolarFlowRate, 6, FormatProvider) & strCRLF
        Ret &= "Sulfur (S) molar flowrate from fuel and oxidizers, mole/second= " & FormatNumber(mdecS_FuelAndOxidizer_MolarFlowRate, 6, FormatProvider) & strCRLF
        Ret &= "Steam consumption, mol/sec= " & FormatNumber(mdecSteam_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of O2 in injected air, mol/sec= " & FormatNumber(mdecO2_InInjectedAir_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of moisture in the injected air, mol/sec= " & FormatNumber(mdecH2O_InInjectedAir_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of N2 in injected air, mol/sec= " & FormatNumber(mdecN2_InInjectedAir_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of O2 in injected oxygen stream, mol/sec= " & FormatNumber(mdecO2_InInjectedOxygen_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of N2 in injected oxygen stream, mol/sec= " & FormatNumber(mdecN2_InInjectedOxygen_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of H coming from other air, oxygen and vapor injections, mol/sec= " & FormatNumber(mdecH_OtherGasVap_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of O coming from other air, oxygen and vapor injections, mol/sec= " & FormatNumber(mdecO_OtherGasVap_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "Molar flowrate of N coming from other air, oxygen and vapor injections, mol/sec= " & FormatNumber(mdecN_OtherGasVap_MolarFlowrate, 6, FormatProvider) & strCRLF
        Ret &= "molar fraction of O2 in injected air (humid base, decimal)= " & FormatNumber(mdecX_O2_InjectedAir, 6, FormatProvider) & strCRLF
        Ret &= "molar fraction of N2 in injected air (humid base, decimal)= " & FormatNumber(mdecX_N2_InjectedAir, 6, FormatProvider) & strCRLF
        Ret &= "molar fraction of H2O in injected air (humid base, decimal)= " & FormatNumber(mdecX_H2O_InjectedAir, 6, FormatProvider) & strCRLF
        ' --
        Return Ret
    End Function
#End Region ' String Utilities
End Class
End Namespace
