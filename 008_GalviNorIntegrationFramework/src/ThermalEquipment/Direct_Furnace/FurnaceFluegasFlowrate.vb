' Solves the flue gas molar balance of a furnace. It starts from the element molar flows held in a
' FurnaceMassBalance and the furnace's measured dry-basis CO, H2 and O2 percentages, and finds the
' infiltrated air flow and the total dry flue gas flow. From those it derives each species flow
' and its dry and humid mole fractions. Calculations fills a right-hand vector and a 5x5
' coefficient matrix, eliminates the H2O unknown to leave a 2x2 system, and solves that by
' Cramer's rule, with a fallback when the determinant is not a usable divisor. A shared cache
' keyed by scenario ("Proposed" or "Base"), furnace name and hash code keeps computed instances
' between calls.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule
Imports GalviNor.Units.UnitUtil
Imports Constants = GalviNor.Integration.Framework.BaseFramework.Constants

Namespace ThermalEquipment.Direct_Furnace

    ''' <summary>
    ''' Represents the flue gases calculations of a firebox furnace.
    ''' </summary>
    <CLSCompliant(True)>
    Public Class FurnaceFluegasFlowrate

        ''' <summary>
        ''' Shared by every instance of the class. ResetCache swaps in a fresh cache, and the
        ''' IsInCache, GetCachedValue and SetCachedValue methods read and write entries under the
        ''' "Proposed" or "Base" scenario keys.
        ''' </summary>
        Protected Shared CachedValues As CachedValue(Of FurnaceFluegasFlowrate) = New CachedValue(Of FurnaceFluegasFlowrate)()
        Private Const DH_CO As Integer = 0
        Private Const DH_H2 As Integer = 0
        Private Const DH_O2 As Integer = 0

#Region "Properties"

        Private mdecN_CO2_MolarFlowrate_FlueGases As Decimal
        Public Property N_CO2_MolarFlowrate_FlueGases As Decimal
            Get
                Return mdecN_CO2_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_CO2_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        Private mdecN_N2_MolarFlowrate_FlueGases As Decimal
        Public Property N_N2_MolarFlowrate_FlueGases As Decimal
            Get
                Return mdecN_N2_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_N2_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        Private mdecN_SO2_MolarFlowrate_FlueGases As Decimal
        Public Property N_SO2_MolarFlowrate_FlueGases As Decimal
            Get
                Return mdecN_SO2_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_SO2_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        Private mdecN_H2O_MolarFlowrate_FlueGases As Decimal
        Public Property N_H2O_MolarFlowrate_FlueGases As Decimal
            Get
                Return mdecN_H2O_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_H2O_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        ''' <summary>
        ''' Infiltrated air molar flow, one of the two unknowns of the 2x2 system. The fallback
        ''' solve sets it to exactly zero.
        ''' </summary>
        Private mdecN_InfiltratedAir_MolarFlowrate As Decimal
        Public Property N_InfiltratedAir_MolarFlowrate As Decimal
            Get
                Return mdecN_InfiltratedAir_MolarFlowrate
            End Get
            Set(Value As Decimal)
                mdecN_InfiltratedAir_MolarFlowrate = Value
            End Set
        End Property

        ''' <summary>
        ''' Total dry flue gas flow, the second unknown of the 2x2 system. It scales the CO, H2 and
        ''' O2 flows and is the divisor for every dry fraction.
        ''' </summary>
        Private mdecN_TotalDryFlueGases_MolarFlowrate As Decimal
        Public Property N_TotalDryFlueGases_MolarFlowrate As Decimal
            Get
                Return mdecN_TotalDryFlueGases_MolarFlowrate
            End Get
            Set(Value As Decimal)
                mdecN_TotalDryFlueGases_MolarFlowrate = Value
            End Set
        End Property

        ''' <summary>
        ''' Set in Calculations as the dry total plus the H2O flow, and used as the divisor for
        ''' every humid fraction.
        ''' </summary>
        Private mdecN_TotalHumidFlueGases_MolarFlowrate As Decimal = 0D
        Public Property N_TotalHumidFlueGases_MolarFlowrate As Decimal
            Get
                Return mdecN_TotalHumidFlueGases_MolarFlowrate
            End Get
            Set(Value As Decimal)
                mdecN_TotalHumidFlueGases_MolarFlowrate = Value
            End Set
        End Property

        Private mdecN_CO_MolarFlowrate_FlueGases As Decimal
        Public Property N_CO_MolarFlowrate_FlueGases As Decimal
            Get
                Return mdecN_CO_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_CO_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        Private mdecN_H2_MolarFlowrate_FlueGases As Decimal
        ''' <summary>
        ''' Shares its backing field with N_H2_MolarFlowrate_FlueGases, so both property names read
        ''' and write the same value.
        ''' </summary>
        Public Property N_H2_MolarFlowrate_InFlueGases As Decimal
            Get
                Return mdecN_H2_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_H2_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        Private mdecN_O2_MolarFlowrate_FlueGases As Decimal
        ''' <summary>
        ''' Set in Calculations as the dry-basis O2 fraction from the furnace times the dry flue gas
        ''' total.
        ''' </summary>
        Public Property N_O2_MolarFlowrate_InFlueGases As Decimal
            Get
                Return mdecN_O2_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_O2_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        ''' <summary>
        ''' Each dry fraction is the species flow divided by the dry total, and each humid fraction
        ''' is the same flow divided by the humid total.
        ''' </summary>
        Private mdecX_O2_FlueGases_Dry As Decimal = 0D
        Public Property X_O2_FlueGases_Dry As Decimal
            Get
                Return mdecX_O2_FlueGases_Dry
            End Get
            Set(Value As Decimal)
                mdecX_O2_FlueGases_Dry = Value
            End Set
        End Property

        Private mdecX_O2_FlueGases_Humid As Decimal = 0D
        Public Property X_O2_FlueGases_Humid As Decimal
            Get
                Return mdecX_O2_FlueGases_Humid
            End Get
            Set(Value As Decimal)
                mdecX_O2_FlueGases_Humid = Value
            End Set
        End Property

        Private mdecX_N2_FlueGases_Dry As Decimal = 0D
        Public Property X_N2_FlueGases_Dry As Decimal
            Get
                Return mdecX_N2_FlueGases_Dry
            End Get
            Set(Value As Decimal)
                mdecX_N2_FlueGases_Dry = Value
            End Set
        End Property

        Private mdecX_N2_FlueGases_Humid As Decimal = 0D
        Public Property X_N2_FlueGases_Humid As Decimal
            Get
                Return mdecX_N2_FlueGases_Humid
            End Get
            Set(Value As Decimal)
                mdecX_N2_FlueGases_Humid = Value
            End Set
        End Property

        Private mdecX_CO2_FlueGases_Dry As Decimal = 0D
        Public Property X_CO2_FlueGases_Dry As Decimal
            Get
                Return mdecX_CO2_FlueGases_Dry
            End Get
            Set(Value As Decimal)
                mdecX_CO2_FlueGases_Dry = Value
            End Set
        End Property

        Private mdecX_CO2_FlueGases_Humid As Decimal = 0D
        Public Property X_CO2_FlueGases_Humid As Decimal
            Get
                Return mdecX_CO2_FlueGases_Humid
            End Get
            Set(Value As Decimal)
                mdecX_CO2_FlueGases_Humid = Value
            End Set
        End Property

        Private mdecX_CO_FlueGases_Dry As Decimal = 0D
        Public Property X_CO_FlueGases_Dry As Decimal
            Get
                Return mdecX_CO_FlueGases_Dry
            End Get
            Set(Value As Decimal)
                mdecX_CO_FlueGases_Dry = Value
            End Set
        End Property

        Private mdecX_CO_FlueGases_Humid As Decimal = 0D
        Public Property X_CO_FlueGases_Humid As Decimal
            Get
                Return mdecX_CO_FlueGases_Humid
            End Get
            Set(Value As Decimal)
                mdecX_CO_FlueGases_Humid = Value
            End Set
        End Property

        Private mdecX_H2_FlueGases_Dry As Decimal = 0D
        Public Property X_H2_FlueGases_Dry As Decimal
            Get
                Return mdecX_H2_FlueGases_Dry
            End Get
            Set(Value As Decimal)
                mdecX_H2_FlueGases_Dry = Value
            End Set
        End Property

        Private mdecX_H2_FlueGases_Humid As Decimal = 0D
        Public Property X_H2_FlueGases_Humid As Decimal
            Get
                Return mdecX_H2_FlueGases_Humid
            End Get
            Set(Value As Decimal)
                mdecX_H2_FlueGases_Humid = Value
            End Set
        End Property

        Private mdecX_H2O_FlueGases_Humid As Decimal = 0D
        Public Property X_H2O_FlueGases_Humid As Decimal
            Get
                Return mdecX_H2O_FlueGases_Humid
            End Get
            Set(Value As Decimal)
                mdecX_H2O_FlueGases_Humid = Value
            End Set
        End Property

        Private mdecX_SO2_FlueGases_Dry As Decimal = 0D
        Public Property X_SO2_FlueGases_Dry As Decimal
            Get
                Return mdecX_SO2_FlueGases_Dry
            End Get
            Set(Value As Decimal)
                mdecX_SO2_FlueGases_Dry = Value
            End Set
        End Property

        Private mdecX_SO2_FlueGases_Humid As Decimal = 0D
        Public Property X_SO2_FlueGases_Humid As Decimal
            Get
                Return mdecX_SO2_FlueGases_Humid
            End Get
            Set(Value As Decimal)
                mdecX_SO2_FlueGases_Humid = Value
            End Set
        End Property

        ''' <summary>
        ''' Because H2O is not part of the dry total, this ratio compares the water flow with the
        ''' dry gas flow rather than giving a share of it.
        ''' </summary>
        Private mdecX_H2O_FlueGases_Dry As Decimal = 0D
        Public Property X_H2O_FlueGases_Dry As Decimal
            Get
                Return mdecX_H2O_FlueGases_Dry
            End Get
            Set(Value As Decimal)
                mdecX_H2O_FlueGases_Dry = Value
            End Set
        End Property

        ''' <summary>
        ''' Only rows 2 to 4 and columns 2 to 4 feed the solve. Every entry initialized to 13 is
        ''' overwritten in Calculations before use. A(2,2) = 1 serves as the pivot that removes
        ''' column 2, the H2O flow, from rows 3 and 4.
        ''' </summary>
        Protected A_Matrix As Decimal(,) = {
                 {1, 0, 13, 0, 13},
                 {0, 1, 0, 13, 0},
                 {0, 0, 1, 13, 13},
                 {0, 0, 13, 13, 13},
                 {0, 0, 13, 13, 13}
             }

        ''' <summary>
        ''' One right-hand value per matrix row, each built from FurnaceMassBalance flows at the
        ''' start of Calculations.
        ''' </summary>
        Protected B_Vector As Decimal() = New Decimal(4) {}

        ''' <summary>
        ''' Reduced 2x2 coefficients left after eliminating column 2. Its columns multiply the
        ''' infiltrated air flow and the dry flue gas flow.
        ''' </summary>
        Protected C_Matrix As Decimal(,) = New Decimal(1, 1) {}

        ''' <summary>
        ''' Right-hand side of the reduced 2x2 system, paired with C_Matrix.
        ''' </summary>
        Protected D_Vector As Decimal() = New Decimal(1) {}
        ''' <summary>
        ''' Held as a Double even though its factors are Decimal, so the product is converted on
        ''' assignment.
        ''' </summary>
        Protected DeterminantVal As Double = 0D
        ''' <summary>
        ''' Starts True. Calculations sets it False and stops at the first guard that fails, and
        ''' sets it True again only when it reaches either of its two normal exits.
        ''' </summary>
        Private mboolIsValid As Boolean = True
        ''' <summary>
        ''' Only Calculations sets this to True, and Calculations never clears it. Once raised, it
        ''' stays raised for later runs on the same instance; only the constructors reset it.
        ''' </summary>
        Private mboolIsFluegasConcentrationInconsistent As Boolean = False

        Public Property N_H2_MolarFlowrate_FlueGases As Decimal
            Get
                Return mdecN_H2_MolarFlowrate_FlueGases
            End Get
            Set(Value As Decimal)
                mdecN_H2_MolarFlowrate_FlueGases = Value
            End Set
        End Property

        Public Property IsValid As Boolean
            Get
                Return mboolIsValid
            End Get
            Set(Value As Boolean)
                mboolIsValid = Value
            End Set
        End Property

        Public ReadOnly Property IsFluegasConcentrationInconsistent As Boolean
            Get
                Return mboolIsFluegasConcentrationInconsistent
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Runs the full balance for one furnace and stores every result in this instance's fields.
        ''' Each failed validity check sets IsValid to False and returns at once. Fields already
        ''' written in that run keep their new values, and later fields keep the values from the
        ''' previous run. The order matters: B_Vector and A_Matrix must be complete before C_Matrix
        ''' and D_Vector are built, and the two unknowns must be solved before the species flows and
        ''' fractions.
        ''' </summary>
        Public Sub Calculations(ByVal Furnace As IDirectFurnace, ByVal FurnaceMassBalance As FurnaceMassBalance)

            Dim decX_O2_InjectedAir As Decimal = 0.0D
            Dim decX_N2_InjectedAir As Decimal = 0.0D
            Dim decX_H2O_InjectedAir As Decimal = 0.0D

            ' ====================================================================================B_Vector(0)=
            ' Calculation of B_vector values
            ' Molar flowrate of Carbon elements injected in the furnace (either from fuel or material)
            If UtilModule.AreValidNumbers(FurnaceMassBalance.C_FuelAndOxidizer_MolarFlowrate, FurnaceMassBalance.C_Mat_MolarFlowrate_Tot) Then
                ' Carbon row: fuel/oxidizer carbon plus total material carbon. For example, 4 + 1
                ' gives 5 mol/s.
                B_Vector(0) = FurnaceMassBalance.C_FuelAndOxidizer_MolarFlowrate + FurnaceMassBalance.C_Mat_MolarFlowrate_Tot
            Else
                mboolIsValid = False
                Exit Sub
            End If

            ' ====================================================================================B_Vector(1)=
            ' Molar flowrate of Nitrogen elements injected in the furnace (either from fuel or material)
            If UtilModule.AreValidNumbers(FurnaceMassBalance.N_FuelAndOxidizer_MolarFlowRate, FurnaceMassBalance.N_OtherGasVap_MolarFlowrate, 0D) Then
                ' Nitrogen atoms are halved to give N2 molecules. For example, a fuel/oxidizer N
                ' of 4 and an other-gas N of 2 give 0.5 * 6 = 3.
                B_Vector(1) = 0.5D * (FurnaceMassBalance.N_FuelAndOxidizer_MolarFlowRate + FurnaceMassBalance.N_OtherGasVap_MolarFlowrate - 0D)
            Else
                mboolIsValid = False
                Exit Sub
            End If

            ' ====================================================================================B_Vector(2)=
            ' Molar flowrate of Hydrogen elements injected in the furnace (either from fuel or material)
            If UtilModule.AreValidNumbers(FurnaceMassBalance.H_FuelAndOxidizer_MolarFlowrate, FurnaceMassBalance.H_Material_MolarFlowrate_Total, FurnaceMassBalance.H_OtherGasVap_MolarFlowrate) And
             UnitUtil.IsValidNumber(Furnace.FluegasPercentageH2) AndAlso UtilModule.IsValidDenominator(1 + Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) * 0D / 100) Then
                ' The H2 percentage is multiplied by zero, so the divisor is always 2 and this is
                ' half the hydrogen atom sum. For example, H sums of 6 + 3 + 1 give 5. The
                ' percentage must still pass the validity check.
                B_Vector(2) = (FurnaceMassBalance.H_FuelAndOxidizer_MolarFlowrate + FurnaceMassBalance.H_Material_MolarFlowrate_Total + FurnaceMassBalance.H_OtherGasVap_MolarFlowrate) / (2 * (1 + Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) * 0D / 100))
            Else
                mboolIsValid = False
                Exit Sub
            End If

            ' ====================================================================================B_Vector(3)=
            ' Molar flowrate of Oxygen elements injected in the furnace (either from fuel or material)
            If UtilModule.AreValidNumbers(FurnaceMassBalance.O_FuelAndOxidizer_MolarFlowRate, FurnaceMassBalance.C_FromFuel_MolarFlowrate_Sum,
                             FurnaceMassBalance.CO_Material_MolarFlowrate_Total, FurnaceMassBalance.O2_Material_MolarFlowrate_Total, FurnaceMassBalance.H2O_Material_MolarFlowrate_Total,
                                 FurnaceMassBalance.Steam_MolarFlowrate, FurnaceMassBalance.O2_InInjectedAir_MolarFlowrate, FurnaceMassBalance.H2O_InInjectedAir_MolarFlowrate,
                                         FurnaceMassBalance.O2_InInjectedOxygen_MolarFlowrate, 0D, FurnaceMassBalance.S_FuelAndOxidizer_MolarFlowRate) Then
                ' Oxygen row: oxidizer O, minus twice the fuel carbon, minus the material CO,
                ' twice the material O2, the material H2O and the steam, plus twice the
                ' injected-air O2 and the injected-air H2O, plus twice the injected O2, minus
                ' twice the sulfur.
                B_Vector(3) = FurnaceMassBalance.O_FuelAndOxidizer_MolarFlowRate - 2 * FurnaceMassBalance.C_FromFuel_MolarFlowrate_Sum - FurnaceMassBalance.CO_Material_MolarFlowrate_Total -
                2 * FurnaceMassBalance.O2_Material_MolarFlowrate_Total - FurnaceMassBalance.H2O_Material_MolarFlowrate_Total - FurnaceMassBalance.Steam_MolarFlowrate +
                2 * FurnaceMassBalance.O2_InInjectedAir_MolarFlowrate + FurnaceMassBalance.H2O_InInjectedAir_MolarFlowrate +
                2 * FurnaceMassBalance.O2_InInjectedOxygen_MolarFlowrate + 0 - 2 * FurnaceMassBalance.S_FuelAndOxidizer_MolarFlowRate
            Else
                mboolIsValid = False
                Exit Sub
            End If

            ' ====================================================================================B_Vector(4)=
            If UtilModule.AreValidNumbers(mdecN_SO2_MolarFlowrate_FlueGases, 0D, FurnaceMassBalance.CO_Material_MolarFlowrate_Total, FurnaceMassBalance.CO2_Material_MolarFlowrate_Total,
                               FurnaceMassBalance.N2_InInjectedAir_MolarFlowrate, FurnaceMassBalance.N2_InInjectedOxygen_MolarFlowrate,
                               FurnaceMassBalance.C_FuelAndOxidizer_MolarFlowrate, FurnaceMassBalance.N_FuelAndOxidizer_MolarFlowRate) Then
                ' Reads the SO2 flow stored by the previous run, which is zero on a new or
                ' copied-from-new instance. The current run sets it only further down, so repeated
                ' calls can give different B_Vector(4) values.
                B_Vector(4) = -mdecN_SO2_MolarFlowrate_FlueGases - 0 - FurnaceMassBalance.CO_Material_MolarFlowrate_Total - FurnaceMassBalance.CO2_Material_MolarFlowrate_Total - FurnaceMassBalance.N2_InInjectedAir_MolarFlowrate - FurnaceMassBalance.N2_InInjectedOxygen_MolarFlowrate - (FurnaceMassBalance.C_FuelAndOxidizer_MolarFlowrate + FurnaceMassBalance.N_FuelAndOxidizer_MolarFlowRate / 2)
            Else
                mboolIsValid = False
                Exit Sub
            End If

            ' Injected air mole fractions are taken from the mass balance once here and reused in
            ' rows 1, 2, 3 and 4 and in the N2 flow below.
            decX_O2_InjectedAir = FurnaceMassBalance.X_O2_InjectedAir
            decX_N2_InjectedAir = FurnaceMassBalance.X_N2_InjectedAir
            decX_H2O_InjectedAir = FurnaceMassBalance.X_H2O_InjectedAir

            ' Molar Balance (matrix A). Row 0: Carbon element, Row 1: Nitrogen element, Row 2: Hydrogen element, Row 3: Oxygen element

            ' ===================================================================================================
            ' A_matrix values calculations
            A_Matrix(0, 2) = 0 * Furnace.FluegasPercentageCO.Value(DryWet.Unit.Dry) / 100
            ' The CO percentage is read on a dry basis and divided by 100 to give a fraction, as
            ' are all furnace percentages in this method. Row 0 does not enter C_Matrix or
            ' D_Vector. The carbon balance is applied directly later, when the CO2 flow is set.
            A_Matrix(0, 4) = Furnace.FluegasPercentageCO.Value(DryWet.Unit.Dry) / 100

            ' A_matrix((1),(3)) = Row1:  ..., N element in non reacted N2 in infiltrated Air 
            A_Matrix(1, 3) = -decX_N2_InjectedAir

            ' The H2 term in the divisor is multiplied by zero, so the divisor is 1. That makes
            ' A(2,3) = -X_H2O of injected air and A(2,4) = the H2 fraction.
            If UtilModule.IsValidDenominator(1 + Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) * 0D / 100) Then
                A_Matrix(2, 3) = -decX_H2O_InjectedAir / (1 + Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) * 0D / 100)
                A_Matrix(2, 4) = (Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) / 100) / (1 + Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) * 0D / 100)
            Else
                mboolIsValid = False
                Exit Sub
            End If

            If UnitUtil.AreValidNumbers(Furnace.FluegasPercentageCO, Furnace.FluegasPercentageO2) Then
                ' Both percentage terms are multiplied by zero, so this entry is always 1 once the
                ' two percentages are valid.
                A_Matrix(3, 2) = 1 - Furnace.FluegasPercentageCO.Value(DryWet.Unit.Dry) * 0D / 100 + 2 * Furnace.FluegasPercentageO2.Value(DryWet.Unit.Dry) * 0D / 100
            Else
                mboolIsValid = False
                Exit Sub
            End If

            ' A_matrix((3),(3)) = Row3:  contribution from H2O. Contribution from H2 is already accounted for in the main H2O mass balance
            '                              from general O mass equation is  2* O2 + 1* H2O 
            If UtilModule.AreValidNumbers(decX_O2_InjectedAir, decX_H2O_InjectedAir) Then
                ' For example, injected air with X_O2 = 0.21 and X_H2O = 0.01 gives -2 * 0.21 -
                ' 0.01 = -0.43.
                A_Matrix(3, 3) = -2 * decX_O2_InjectedAir - decX_H2O_InjectedAir
            Else
                mboolIsValid = False
                Exit Sub
            End If

            If UnitUtil.AreValidNumbers(Furnace.FluegasPercentageH2, Furnace.FluegasPercentageCO) Then
                ' Twice the O2 fraction minus the CO fraction. For example, 3 % O2 and 1 % CO give
                ' 0.06 - 0.01 = 0.05.
                A_Matrix(3, 4) = 2 * Furnace.FluegasPercentageO2.Value(DryWet.Unit.Dry) / 100 - Furnace.FluegasPercentageCO.Value(DryWet.Unit.Dry) / 100
            Else
                mboolIsValid = False
                Exit Sub
            End If

            ' Both terms are multiplied by zero, so A(4,2) is always 0. Row 4 is therefore left
            ' unchanged by the elimination of column 2.
            A_Matrix(4, 2) = 0 * Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) / 100 + 0 * Furnace.FluegasPercentageO2.Value(DryWet.Unit.Dry) / 100

            A_Matrix(4, 3) = decX_N2_InjectedAir
            ' For example, 0.5 % H2 and 3 % O2 give 0.005 + 0.03 - 1 = -0.965.
            A_Matrix(4, 4) = Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) / 100 + Furnace.FluegasPercentageO2.Value(DryWet.Unit.Dry) / 100 - 1

            ' ========================================================================================
            ' Computation of matrix C as the remainder 2x2 of matrix A after substituting the solved matrix D
            ' Define the 2x2 square matrix C after substitution by the solved unknowns  array
            C_Matrix(0, 0) = A_Matrix(3, 3) - A_Matrix(3, 2) * A_Matrix(2, 3)
            ' With A(3,2) = 1 and A(4,2) = 0, these reduce to C00 = A33 - A23, C01 = A34 - A24,
            ' C10 = A43 and C11 = A44.
            C_Matrix(0, 1) = A_Matrix(3, 4) - A_Matrix(3, 2) * A_Matrix(2, 4)
            C_Matrix(1, 0) = A_Matrix(4, 3) - A_Matrix(4, 2) * A_Matrix(2, 3)
            C_Matrix(1, 1) = A_Matrix(4, 4) - A_Matrix(4, 2) * A_Matrix(2, 4)

            ' =======================================================================================
            ' Define the 2x1 known array after substituting the solved unknowns
            D_Vector(0) = B_Vector(3) - B_Vector(2) * A_Matrix(3, 2)
            ' With the same pivot values, D0 = B3 - B2 and D1 = B4 unchanged.
            D_Vector(1) = B_Vector(4) - B_Vector(2) * A_Matrix(4, 2)

            ' For example, C = [[2,1],[1,3]] gives 2*3 - 1*1 = 5.
            DeterminantVal = (C_Matrix(0, 0) * C_Matrix(1, 1) - C_Matrix(1, 0) * C_Matrix(0, 1))            ' Calculation of the determinant of matrix C

            If DeterminantVal.Equals(0D) Then
                ' For extreme cases with pure FURNACE one element is missing and determinant will be zero
                mboolIsFluegasConcentrationInconsistent = True
            End If

            ' This is the Cramer numerator of the dry flue gas flow. A zero or negative value
            ' raises the flag, but the solve still proceeds.
            If (C_Matrix(0, 0) * D_Vector(1) - C_Matrix(1, 0) * D_Vector(0) <= 0) Then
                mboolIsFluegasConcentrationInconsistent = True
            End If
            ' This is the Cramer numerator of the infiltrated air flow. Only a strictly negative
            ' value raises the flag, so zero infiltration is accepted.
            If (-C_Matrix(0, 1) * D_Vector(1) + C_Matrix(1, 1) * D_Vector(0) < 0) Then
                mboolIsFluegasConcentrationInconsistent = True
            End If

            ' Calculation of the molar flow of infiltrated air and of the total dry flue gases
            If UtilModule.IsValidDenominator(DeterminantVal) Then
                ' Cramer's rule. For example, C = [[2,1],[1,3]] and D = [5,10] with determinant 5
                ' give air = (5*3 - 10*1)/5 = 1 and dry = (10*2 - 5*1)/5 = 3.
                mdecN_InfiltratedAir_MolarFlowrate = (D_Vector(0) * C_Matrix(1, 1) - D_Vector(1) * C_Matrix(0, 1)) / DeterminantVal
                mdecN_TotalDryFlueGases_MolarFlowrate = (D_Vector(1) * C_Matrix(0, 0) - D_Vector(0) * C_Matrix(1, 0)) / DeterminantVal

            ElseIf (C_Matrix(1, 1) <> 0) Then
                ' Fallback: infiltration is fixed at zero and the second reduced row alone gives
                ' dry = D1 / C11. For example, D1 = 9 and C11 = 3 give 3.
                mdecN_InfiltratedAir_MolarFlowrate = 0
                mdecN_TotalDryFlueGases_MolarFlowrate = (D_Vector(1) - C_Matrix(1, 0) * mdecN_InfiltratedAir_MolarFlowrate) / C_Matrix(1, 1)

            Else
                ' With both the determinant and C11 unusable, no unknown can be solved, so the run
                ' is marked invalid.
                mboolIsValid = False
                Exit Sub
            End If

            ' Calculation of the molar flow of H2O in the furnace (flue gases)
            mdecN_H2O_MolarFlowrate_FlueGases = (B_Vector(2) - A_Matrix(2, 3) * mdecN_InfiltratedAir_MolarFlowrate - A_Matrix(2, 4) * mdecN_TotalDryFlueGases_MolarFlowrate)
            ' Calculation of the molar flow of N2 in the furnace (flue gases)
            mdecN_N2_MolarFlowrate_FlueGases = (B_Vector(1) + decX_N2_InjectedAir * mdecN_InfiltratedAir_MolarFlowrate)
            ' Calculation of the molar flow of CO2 in the furnace (flue gases)
            mdecN_CO2_MolarFlowrate_FlueGases = (B_Vector(0) - 0 * mdecN_H2O_MolarFlowrate_FlueGases * Furnace.FluegasPercentageCO.Value(DryWet.Unit.Dry) / 100 - mdecN_TotalDryFlueGases_MolarFlowrate * Furnace.FluegasPercentageCO.Value(DryWet.Unit.Dry) / 100)

            ' Calculation of the molar flow of SO2 in the furnace (flue gases)
            mdecN_SO2_MolarFlowrate_FlueGases = FurnaceMassBalance.S_FuelAndOxidizer_MolarFlowRate

            ' Calculation of the molar flow-rate of CO in the combustion gases
            mdecN_CO_MolarFlowrate_FlueGases = (Furnace.FluegasPercentageCO.Value(DryWet.Unit.Dry) / 100) * mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the molar flow-rate of H2 in the combustion gases
            mdecN_H2_MolarFlowrate_FlueGases = (Furnace.FluegasPercentageH2.Value(DryWet.Unit.Dry) / 100) * mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the molar flow-rate of O2 in the combustion gases
            mdecN_O2_MolarFlowrate_FlueGases = (Furnace.FluegasPercentageO2.Value(DryWet.Unit.Dry) / 100) * mdecN_TotalDryFlueGases_MolarFlowrate

            ' Calculation of the molar flow-rate of humid flue gases (after reaction) (mole/sec)
            mdecN_TotalHumidFlueGases_MolarFlowrate = mdecN_TotalDryFlueGases_MolarFlowrate + mdecN_H2O_MolarFlowrate_FlueGases
            ' Up to this point H2O = B2 + X_H2O_air * air - H2 fraction * dry, N2 = B1 + X_N2_air
            ' * air, CO2 = B0 - dry * CO fraction, SO2 = the sulfur flow, and CO, H2 and O2 =
            ' their dry fractions times the dry total. A humid total can fall to zero or below
            ' when the H2O flow is negative. In that case, or when the dry total is zero or below,
            ' the fractions listed below are zeroed rather than divided.
            If Math.Round(mdecN_TotalDryFlueGases_MolarFlowrate, 20) <= 0 Or Math.Round(mdecN_TotalHumidFlueGases_MolarFlowrate, 20) <= 0 Then
                mdecX_O2_FlueGases_Dry = 0
                mdecX_O2_FlueGases_Humid = 0
                mdecX_N2_FlueGases_Dry = 0
                mdecX_N2_FlueGases_Humid = 0
                mdecX_CO2_FlueGases_Dry = 0
                mdecX_CO2_FlueGases_Humid = 0
                mdecX_CO_FlueGases_Dry = 0
                mdecX_CO_FlueGases_Humid = 0
                mdecX_H2_FlueGases_Dry = 0
                mdecX_H2_FlueGases_Humid = 0
                mdecX_H2O_FlueGases_Humid = 0
                ' This exit still counts as valid, so callers cannot tell it apart from a normal
                ' run by IsValid alone.
                mboolIsValid = True
                Exit Sub
            End If
            ' Calculation of the dry molar fraction of O2 in the flue gases
            mdecX_O2_FlueGases_Dry = mdecN_O2_MolarFlowrate_FlueGases / mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the humid molar fraction of O2 in the flue gases
            mdecX_O2_FlueGases_Humid = mdecN_O2_MolarFlowrate_FlueGases / mdecN_TotalHumidFlueGases_MolarFlowrate

            ' Calculation of the dry molar fraction of N2 in the flue gases
            mdecX_N2_FlueGases_Dry = mdecN_N2_MolarFlowrate_FlueGases / mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the humid molar fraction of N2 in the flue gases
            mdecX_N2_FlueGases_Humid = mdecN_N2_MolarFlowrate_FlueGases / mdecN_TotalHumidFlueGases_MolarFlowrate

            ' Calculation of the dry molar fraction of SO2 in the flue gases
            mdecX_SO2_FlueGases_Dry = mdecN_SO2_MolarFlowrate_FlueGases / mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the humid molar fraction of SO2 in the flue gases
            mdecX_SO2_FlueGases_Humid = mdecN_SO2_MolarFlowrate_FlueGases / mdecN_TotalHumidFlueGases_MolarFlowrate

            ' Calculation of the dry molar fraction of CO2 in the flue gases
            mdecX_CO2_FlueGases_Dry = mdecN_CO2_MolarFlowrate_FlueGases / mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the humid molar fraction of CO2 in the flue gases
            mdecX_CO2_FlueGases_Humid = mdecN_CO2_MolarFlowrate_FlueGases / mdecN_TotalHumidFlueGases_MolarFlowrate

            ' Calculation of the dry molar fraction of CO in the flue gases
            mdecX_CO_FlueGases_Dry = mdecN_CO_MolarFlowrate_FlueGases / mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the humid molar fraction of CO in the flue gases
            mdecX_CO_FlueGases_Humid = mdecN_CO_MolarFlowrate_FlueGases / mdecN_TotalHumidFlueGases_MolarFlowrate

            ' Calculation of the dry molar fraction of H2 in the flue gases
            mdecX_H2_FlueGases_Dry = mdecN_H2_MolarFlowrate_FlueGases / mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the humid molar fraction of H2 in the flue gases
            mdecX_H2_FlueGases_Humid = mdecN_H2_MolarFlowrate_FlueGases / mdecN_TotalHumidFlueGases_MolarFlowrate

            ' For example, an H2O flow of 10 with a dry total of 90 gives 0.111111 here, and 10 /
            ' 100 = 0.1 as the humid fraction below.
            mdecX_H2O_FlueGases_Dry = mdecN_H2O_MolarFlowrate_FlueGases / mdecN_TotalDryFlueGases_MolarFlowrate
            ' Calculation of the humid molar fraction of H2O in the flue gases
            mdecX_H2O_FlueGases_Humid = mdecN_H2O_MolarFlowrate_FlueGases / mdecN_TotalHumidFlueGases_MolarFlowrate

            ' Reached only when every guard passed and both totals are above zero after rounding.
            mboolIsValid = True
        End Sub

#End Region

        ''' <summary>
        ''' Returns a User-friendly string.
        ''' </summary>
        Public Function ToString(Optional FormatProvider As IFormatProvider = Nothing) As String
            ' Builds one text line per result, with each value shown to six decimals and lines
            ' ended by Constants.LF.
            Dim strText As String = ""
            ' Each value is passed through FormatNumber with six decimals and the given provider,
            ' which may be Nothing. The text shows whatever the fields hold, including values left
            ' by an incomplete run.
            strText = strText & "Molar flowrate of CO2 in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_CO2_MolarFlowrate_FlueGases, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar flowrate of N2 in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_N2_MolarFlowrate_FlueGases, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar flowrate of SO2 in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_SO2_MolarFlowrate_FlueGases, 6, FormatProvider) & Constants.LF

            strText = strText & "Molar flowrate of H2O in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_H2O_MolarFlowrate_FlueGases, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar flowrate of Air infiltrating into the furnace in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_InfiltratedAir_MolarFlowrate, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar flowrate of dry flue gases in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_TotalDryFlueGases_MolarFlowrate, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar flowrate of humid flue gases in the stack, mole/sec. =" & UtilModule.FormatNumber(mdecN_TotalHumidFlueGases_MolarFlowrate, 6, FormatProvider) & Constants.LF

            strText = strText & "Molar flowrate of O2 in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_O2_MolarFlowrate_FlueGases, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of O2 in flue gases, dry basis =" & UtilModule.FormatNumber(mdecX_O2_FlueGases_Dry, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of O2 in flue gases, humid basis =" & UtilModule.FormatNumber(mdecX_O2_FlueGases_Humid, 6, FormatProvider) & Constants.LF

            strText = strText & "Molar fraction of N2 in flue gases, dry basis =" & UtilModule.FormatNumber(mdecX_N2_FlueGases_Dry, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of N2 in flue gases, humid basis =" & UtilModule.FormatNumber(mdecX_N2_FlueGases_Humid, 6, FormatProvider) & Constants.LF

            strText = strText & "Molar fraction of CO2 in flue gases, dry basis =" & UtilModule.FormatNumber(mdecX_CO2_FlueGases_Dry, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of CO2 in flue gases, humid basis =" & UtilModule.FormatNumber(mdecX_CO2_FlueGases_Humid, 6, FormatProvider) & Constants.LF
            strText = strText & "X_H2O_FlueGases_Dry=" & UtilModule.FormatNumber(mdecX_H2O_FlueGases_Dry, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of H2O in flue gases, humid basis =" & UtilModule.FormatNumber(mdecX_H2O_FlueGases_Humid, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar flowrate of CO in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_CO_MolarFlowrate_FlueGases, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of CO in flue gases, dry basis =" & UtilModule.FormatNumber(mdecX_CO_FlueGases_Dry, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of CO in flue gases, humid basis =" & UtilModule.FormatNumber(mdecX_CO_FlueGases_Humid, 6, FormatProvider) & Constants.LF

            strText = strText & "Molar flowrate of H2 in the stack, mole/sec =" & UtilModule.FormatNumber(mdecN_H2_MolarFlowrate_FlueGases, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of H2 in flue gases, dry basis =" & UtilModule.FormatNumber(mdecX_H2_FlueGases_Dry, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of H2 in flue gases, humid basis =" & UtilModule.FormatNumber(mdecX_H2_FlueGases_Humid, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of SO2 in flue gases, dry basis =" & UtilModule.FormatNumber(mdecX_SO2_FlueGases_Dry, 6, FormatProvider) & Constants.LF
            strText = strText & "Molar fraction of SO2 in flue gases, humid basis =" & UtilModule.FormatNumber(mdecX_SO2_FlueGases_Humid, 6, FormatProvider) & Constants.LF

            Return strText
        End Function

#Region "Life Cycle"

        ''' <summary>
        ''' Puts every flow and fraction at zero and both flags at their defaults. The matrices and
        ''' vectors start from their field initializers, so a fresh instance has A_Matrix's starting
        ''' entries again.
        ''' </summary>
        Public Sub New()
            mboolIsValid = True
            mboolIsFluegasConcentrationInconsistent = False

            mdecN_CO2_MolarFlowrate_FlueGases = 0
            mdecN_N2_MolarFlowrate_FlueGases = 0
            mdecN_SO2_MolarFlowrate_FlueGases = 0
            mdecN_H2O_MolarFlowrate_FlueGases = 0
            mdecN_InfiltratedAir_MolarFlowrate = 0
            mdecN_TotalDryFlueGases_MolarFlowrate = 0
            mdecN_TotalHumidFlueGases_MolarFlowrate = 0
            mdecN_CO_MolarFlowrate_FlueGases = 0
            mdecN_H2_MolarFlowrate_FlueGases = 0
            mdecN_O2_MolarFlowrate_FlueGases = 0

            mdecX_O2_FlueGases_Dry = 0
            mdecX_O2_FlueGases_Humid = 0
            mdecX_N2_FlueGases_Dry = 0
            mdecX_N2_FlueGases_Humid = 0
            mdecX_CO2_FlueGases_Dry = 0
            mdecX_CO2_FlueGases_Humid = 0
            mdecX_CO_FlueGases_Dry = 0
            mdecX_CO_FlueGases_Humid = 0
            mdecX_H2_FlueGases_Dry = 0
            mdecX_H2_FlueGases_Humid = 0
            mdecX_H2O_FlueGases_Humid = 0
            mdecX_SO2_FlueGases_Dry = 0
            mdecX_SO2_FlueGases_Humid = 0
            mdecX_H2O_FlueGases_Dry = 0

            mdecN_TotalHumidFlueGases_MolarFlowrate = 0
            mboolIsFluegasConcentrationInconsistent = False

        End Sub

        ''' <summary>
        ''' Copies every result field and the inconsistency flag. IsValid is not copied, so it keeps
        ''' the True set by Me.New(). The matrices and vectors also stay at their initial values
        ''' rather than the source's.
        ''' </summary>
        Public Sub New(ByVal Copie As FurnaceFluegasFlowrate)
            Me.New()
            mdecN_CO2_MolarFlowrate_FlueGases = Copie.mdecN_CO2_MolarFlowrate_FlueGases
            mdecN_N2_MolarFlowrate_FlueGases = Copie.mdecN_N2_MolarFlowrate_FlueGases
            mdecN_SO2_MolarFlowrate_FlueGases = Copie.mdecN_SO2_MolarFlowrate_FlueGases
            mdecN_H2O_MolarFlowrate_FlueGases = Copie.mdecN_H2O_MolarFlowrate_FlueGases
            mdecN_InfiltratedAir_MolarFlowrate = Copie.mdecN_InfiltratedAir_MolarFlowrate
            mdecN_TotalDryFlueGases_MolarFlowrate = Copie.mdecN_TotalDryFlueGases_MolarFlowrate
            mdecN_TotalHumidFlueGases_MolarFlowrate = Copie.mdecN_TotalHumidFlueGases_MolarFlowrate
            mdecN_CO_MolarFlowrate_FlueGases = Copie.mdecN_CO_MolarFlowrate_FlueGases
            mdecN_H2_MolarFlowrate_FlueGases = Copie.mdecN_H2_MolarFlowrate_FlueGases
            mdecN_O2_MolarFlowrate_FlueGases = Copie.mdecN_O2_MolarFlowrate_FlueGases

            mdecX_O2_FlueGases_Dry = Copie.mdecX_O2_FlueGases_Dry
            mdecX_O2_FlueGases_Humid = Copie.mdecX_O2_FlueGases_Humid
            mdecX_N2_FlueGases_Dry = Copie.mdecX_N2_FlueGases_Dry
            mdecX_N2_FlueGases_Humid = Copie.mdecX_N2_FlueGases_Humid
            mdecX_CO2_FlueGases_Dry = Copie.mdecX_CO2_FlueGases_Dry
            mdecX_CO2_FlueGases_Humid = Copie.mdecX_CO2_FlueGases_Humid
            mdecX_CO_FlueGases_Dry = Copie.mdecX_CO_FlueGases_Dry
            mdecX_CO_FlueGases_Humid = Copie.mdecX_CO_FlueGases_Humid
            mdecX_H2_FlueGases_Dry = Copie.mdecX_H2_FlueGases_Dry
            mdecX_H2_FlueGases_Humid = Copie.mdecX_H2_FlueGases_Humid
            mdecX_H2O_FlueGases_Humid = Copie.mdecX_H2O_FlueGases_Humid
            mdecX_SO2_FlueGases_Dry = Copie.mdecX_SO2_FlueGases_Dry
            mdecX_SO2_FlueGases_Humid = Copie.mdecX_SO2_FlueGases_Humid
            mdecX_H2O_FlueGases_Dry = Copie.mdecX_H2O_FlueGases_Dry
            mdecN_TotalHumidFlueGases_MolarFlowrate = Copie.mdecN_TotalHumidFlueGases_MolarFlowrate
            mboolIsFluegasConcentrationInconsistent = Copie.mboolIsFluegasConcentrationInconsistent

        End Sub


        ''' <summary>
        ''' Resets all instances
        ''' </summary>
        ''' <remarks>Should be called at the start of a new model calculations.</remarks>
        Public Shared Sub ResetCache()
            ' Drops every cached entry, for both scenarios and every furnace, by replacing the
            ' shared cache object.
            CachedValues = New CachedValue(Of FurnaceFluegasFlowrate)()
        End Sub

        ''' <summary>
        ''' Resets all instances of a cached item.
        ''' </summary>
        ''' <remarks>Should be called at the start of a new model calculations.</remarks>
        Public Shared Sub ResetCache(Name As String)
            ' Removes the named item from both the "Proposed" and "Base" scenarios, whichever of
            ' them holds it.
            CachedValues.Remove("Proposed", Name)
            CachedValues.Remove("Base", Name)
        End Sub

        ''' <summary>
        ''' Looks the furnace up by scenario, name and hash code, and reports True when a cached
        ''' instance exists.
        ''' </summary>
        Public Shared Function IsInCache(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean)
            If IsProposed Then
                Return CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode) IsNot Nothing
            Else
                Return CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode) IsNot Nothing
            End If
        End Function

        ''' <summary>
        ''' Uses the same key as IsInCache. The result is whatever the cache returns when no entry
        ''' matches.
        ''' </summary>
        Public Shared Function GetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean) As FurnaceFluegasFlowrate
            If IsProposed Then
                Return CachedValues.GetValue("Proposed", Furnace.Name, Furnace.GetHashCode)
            Else
                Return CachedValues.GetValue("Base", Furnace.Name, Furnace.GetHashCode)
            End If
        End Function

        ''' <summary>
        ''' Stores under the same scenario, name and hash code key that GetCachedValue reads. The
        ''' same key is written again with the given value on a later call.
        ''' </summary>
        Public Shared Sub SetCachedValue(ByVal Furnace As DirectFurnace, ByVal IsProposed As Boolean, Value As FurnaceFluegasFlowrate)
            If IsProposed Then
                CachedValues.SetValue("Proposed", Furnace.Name, Furnace.GetHashCode, Value)
            Else
                CachedValues.SetValue("Base", Furnace.Name, Furnace.GetHashCode, Value)
            End If

        End Sub


#End Region


    End Class

End Namespace
