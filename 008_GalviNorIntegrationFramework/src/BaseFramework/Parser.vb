' Converts between the program's enum values and the texts shown on screens and stored in project
' files, with one pair of functions per enum. A ToString function maps each value to a fixed
' symbol or to a text fetched by integer id through ResourcesUtil.GetString. The matching Parse
' function compares an input text with those same texts, case by case in order, and returns the
' value of the first one that is equal. A round trip holds only while each value's text is
' distinct and GetString returns the same text when parsing as it did when writing. Unmatched text
' falls back to a None-like member, except in the curve, yes/no and equipment parsers. The module
' keeps no state of its own.
Imports GalviNor.Units
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Integration.LanguageResources

Namespace BaseFramework
    ''' <summary>
    ''' A standard module, so its functions are called without an instance. It holds only constants,
    ''' so each result depends only on the argument and on what ResourcesUtil returns at call time.
    ''' </summary>
    <CLSCompliant(True)>
    Public Module Parser

#Region "Strings"

        ''' <summary>
        ''' Integer ids of display texts. Each is passed to ResourcesUtil.GetString, and the text
        ''' returned is both what a ToString function gives and what the matching Parse function
        ''' compares against. Changing an id therefore changes the written text and the accepted
        ''' text together, so texts already stored under the old id's text stop parsing.
        ''' </summary>
        Private Const STR_CFM = 111

        ''' <summary>
        ''' Equipment-group texts for EquipmentTypeToString. STR_BOILER and STR_REFRIGERATION each
        ''' serve several equipment types there, which decides what ParseEquipementType returns for
        ''' them.
        ''' </summary>
        Private Const STR_BOILER = 1037
        Private Const STR_REFRIGERATION = 525
        Private Const STR_BLOWDOWN = 564

        ''' <summary>
        ''' Compressor-type texts for CompressorTypeToString and ParseCompressorType (911 to 917).
        ''' They are followed by the efficiency-calculation texts (918, 919), the oil-cooling texts
        ''' (920 to 922) and the supercharger-method texts (923, 924).
        ''' </summary>
        Private Const STR_SCREW = 911
        Private Const STR_RECIPROCATING = 912
        Private Const STR_SCREW_OIL_FREE = 913
        Private Const STR_SCREW_OIL_INJECTED = 914
        Private Const STR_CENTRIFUGAL = 915
        Private Const STR_SINGLE_SCREW = 916
        Private Const STR_TWIN_SCREW = 917
        Private Const STR_ISENTROPIC_EFFICIENCY = 918
        Private Const STR_SPECIFIC_CONSUMPTION = 919
        Private Const STR_THERMOSIPHON = 920
        Private Const STR_EXTERNAL_COOLER = 921
        Private Const STR_LIQUID_INJECTION = 922
        Private Const STR_OPERATION_WITH_MINIMUM_WORKING_PRESSURE = 923
        Private Const STR_USER_PROVIDED_WORKING_PRESSURE = 924

        ''' <summary>
        ''' Modulation-strategy texts; STR_MULTIPLE_UNLOAD (995) belongs to the same set but is
        ''' declared further down. ParseModulationStrategy can tell the nine strategies apart only
        ''' while all nine texts differ.
        ''' </summary>
        Private Const STR_INLET_VANE = 925
        Private Const STR_INLET_VANE_BLOWOFF = 926
        Private Const STR_INLET_VANE_LOW_UNLOAD = 927
        Private Const STR_LOAD_UNLOAD = 928
        Private Const STR_ON_OFF = 929
        Private Const STR_TURN_VALVE_VARIABLE_DISPLACEMENT = 930
        Private Const STR_TURN_VALVE_LOW_UNLOAD = 931
        Private Const STR_VARIABLE_SPEED = 932

        ''' <summary>
        ''' STR_AIR serves both enumCoolingType.Air and EnumGasType.Air. Each enum has its own
        ''' parser, so the shared text never makes one enum's value parse as the other's.
        ''' </summary>
        Private Const STR_AIR = 933
        Private Const STR_WATER = 934
        Private Const STR_CENTRALIZED = 935

        Private Const STR_OTHER_GAS = 936

        ''' <summary>
        ''' Heat-recovery step texts. ParseHeatRecoveryStep looks each one up in English and in
        ''' French, while HeatRecoveryStepToString uses the one-argument lookup.
        ''' </summary>
        Private Const STR_OTHER_HEAT_RECOVERY = 937
        Private Const STR_MIX_WITH_CONDENSATE_RETURN = 938

        ''' <summary>
        ''' Stream-diagnosis filter texts (939 to 941), followed by the curve texts (942 to 945)
        ''' used by CurveTypeToString.
        ''' </summary>
        Private Const STR_ALL = 939
        Private Const STR_CROSS_PINCH = 940
        Private Const STR_MATCH_PENALTY = 941

        Private Const STR_COMPOSITE = 942
        Private Const STR_GRAND_COMPOSITE = 943
        Private Const STR_SUPER_TARGET_HOT = 944
        Private Const STR_SUPER_TARGET_COLD = 945

        ''' <summary>
        ''' Together with STR_BASE_CASE_SMALL further down, this gives the two texts of
        ''' CaseAnalysedToString.
        ''' </summary>
        Private Const STR_REMAINING_PROBLEM_SMALL = 946

        ''' <summary>
        ''' Exchanger calculation-method texts, followed by the eight unknown-input texts (950 to
        ''' 957), in the same order as enumExchangerUnknownInput.
        ''' </summary>
        Private Const STR_DUTY_UNKNOWN = 947
        Private Const STR_DUTY_KNOWN = 948
        Private Const STR_EFFICIENCY_KNOWN = 949

        Private Const STR_HOT_SIDE_INIT_TEMP = 950
        Private Const STR_HOT_SIDE_FINAL_TEMP = 951
        Private Const STR_HOT_SIDE_FLOW_RATE = 952
        Private Const STR_COLD_SIDE_INIT_TEMP = 953
        Private Const STR_COLD_SIDE_FINAL_TEMP = 954
        Private Const STR_COLD_SIDE_FLOW_RATE = 955
        Private Const STR_DUTY = 956
        Private Const STR_EFFICIENCY = 957

        Private Const STR_CONCENTRIC_TUBES = 958
        Private Const STR_SHELL_AND_TUBE = 959
        Private Const STR_CROSS_FLOW_SMALL = 960
        Private Const STR_PLATE = 961
        Private Const STR_PARALLEL_FLOW = 962
        Private Const STR_COUNTER_FLOW = 963

        Private Const STR_SHELL = 964
        Private Const STR_TUBE = 965
        Private Const STR_HOT_STREAM = 966
        Private Const STR_COLD_STREAM = 967
        Private Const STR_PROCESS_LIQUID = 968
        Private Const STR_PROCESS_GAS = 969
        Private Const STR_LIQUID_EFFLUENT = 970
        Private Const STR_GAS_EFFLUENT = 971
        Private Const STR_BOILER_FEEDWATER = 972
        Private Const STR_WASTE_FLASH_STEAM = 973
        Private Const STR_COLD_UTILITY = 974
        Private Const STR_ENVIRONMENT = 975
        Private Const STR_COOLING_FLUID = 976
        Private Const STR_UTILITY_WASTE_HEAT = 977
        Private Const STR_LIQUID = 978
        Private Const STR_GAS = 979
        Private Const STR_PROCESS_SOLID = 980
        Private Const STR_SOLID_EFFLUENT = 981

        ''' <summary>
        ''' Yes and no texts. ParseYesNo compares their upper-cased forms, so the case of a stored
        ''' answer does not matter.
        ''' </summary>
        Private Const STR_YES = 982
        Private Const STR_NO = 983

        ''' <summary>
        ''' Equipment texts for heat-recovery and compressed-air equipment in EquipmentTypeToString.
        ''' </summary>
        Private Const STR_FLASH_RECOVERY_SMALL = 984
        Private Const STR_STREAM = 985
        Private Const STR_HEAT_EXCHANGER = 986
        Private Const STR_INTERCOOLER = 987
        Private Const STR_AFTERCOOLER = 988
        Private Const STR_CENTRALIZED_AFTERCOOLER = 989

        Private Const STR_COMPRESSED_AIR_SMALL = 990

        Private Const STR_SOLID = 992
        Private Const STR_BASE_CASE_SMALL = 993
        Private Const STR_MULTIPLE_UNLOAD = 995

        ''' <summary>
        ''' STR_DEAERATOR and STR_FEEDWATER are equipment texts. STR_HOT_UTILITY is the HotUtility
        ''' heat-recovery step text.
        ''' </summary>
        Private Const STR_DEAERATOR = 1090
        Private Const STR_FEEDWATER = 1091
        Private Const STR_HOT_UTILITY = 1101

        Private Const STR_COMBUSTION_AIR_SMALL = 1414
        Private Const STR_CONDENSING_ECONOMIZER_SMALL = 1418

        ''' <summary>
        ''' Refrigeration equipment texts. STR_OIL_COOLER also serves the compressed-air oil cooler.
        ''' </summary>
        Private Const STR_DESUPERHEATER = 2061
        Private Const STR_OIL_COOLER = 2062
        Private Const STR_SUBCOOLER = 2063
        Private Const STR_SUPERCHARGER = 2064


        ''' <summary>
        ''' STR_COMPRESSOR is shared by both compressor equipment types. STR_COMPRESSOR_CAPACITY is
        ''' the text for CalculationMethod.BasedOnCompressorCapacity.
        ''' </summary>
        Private Const STR_COMPRESSOR = 2200
        Private Const STR_COMPRESSOR_CAPACITY = 2207

        Private Const STR_COOLING_SYSTEM_SMALL = 3074

        ''' <summary>
        ''' The only key in this region that is a string rather than an integer id.
        ''' FuelPriceUnitToString passes it to ResourcesUtil.GetString for the barrel unit, so
        ''' GetString must accept a string argument as well as integer ids.
        ''' </summary>
        Private Const STR_BARREL_UNIT = "$/barril"

#End Region


        ''' <summary>
        ''' Get the enumUnit string associated with the myType value
        ''' </summary>
        ''' <param name="myType">enumunit value for which the associtaed string will be returned</param>
        ''' <returns>The string corresponding to the enumUnit</returns>
        Public Function UnitToString(ByVal myType As Units.enumUnit) As String

            ' Returns one looked-up text (CFM) and six fixed unit symbols. Any enumUnit not
            ' listed, enumUnit.NONE included, leaves the Select and gets the empty string below.
            ' ParseUnit inverts exactly these seven cases.
            Select Case myType
                Case enumUnit.CFM : Return ResourcesUtil.GetString(STR_CFM)
                Case enumUnit.kg_per_s : Return "kg/s"
                Case enumUnit.Percentage : Return "%"
                Case enumUnit.psig : Return "psi(g)"
                Case enumUnit.psi : Return "psi"
                Case enumUnit.Celcius : Return "°C"
                Case enumUnit.Kelvin : Return "K"
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Get the enumUnit value associated with the myType string
        ''' </summary>
        ''' <param name="myType">The string associated with an enumUnit value</param>
        ''' <returns>enumUnit value associated with the myType string</returns>
        Public Function ParseUnit(ByVal myType As String) As Units.enumUnit
            ' Compares the input with the seven texts UnitToString produces, in order, and the
            ' first equal one wins. Empty or unknown text gives enumUnit.NONE. Symbols must match
            ' character for character: "°C" needs the degree sign, so "C" or "degC" gives NONE.
            Select Case myType
                Case ResourcesUtil.GetString(STR_CFM) : Return enumUnit.CFM
                Case "kg/s" : Return enumUnit.kg_per_s
                Case "%" : Return enumUnit.Percentage
                Case "psi(g)" : Return enumUnit.psig
                Case "psi" : Return enumUnit.psi
                Case "°C" : Return enumUnit.Celcius
                Case "K" : Return enumUnit.Kelvin
                Case Else
                    Return enumUnit.NONE
            End Select
        End Function

#Region "Compressor screens"
        ''' <summary>
        ''' Members take implicit values from 0 in order: Screw 0, Reciprocating 1, ScrewOilFree 2,
        ''' ScrewOilInjected 3, Centrifugal 4, None 5, SingleScrew 6, TwinScrew 7. Because None sits
        ''' in the middle, the default 0 of an unset CompressorType is Screw, not None. Inserting a
        ''' member before TwinScrew shifts the numbers of every member after it.
        ''' </summary>
        Public Enum CompressorType
            Screw
            Reciprocating
            ScrewOilFree
            ScrewOilInjected
            Centrifugal
            None
            SingleScrew
            TwinScrew
            ''' <summary>What an unknown text parses to (the project-file check keeps such a text as written).</summary>
            Custom = None
        End Enum

        ''' <summary>
        ''' Get the string associated with the CompressorType value
        ''' </summary>
        ''' <param name="Type">CompressorType value to parse</param>
        ''' <returns>String associated with the CompressorType value</returns>
        Public Function CompressorTypeToString(ByVal Type As CompressorType) As String
            ' Each of the seven real types maps to its own looked-up text. None, and Custom with
            ' the same value 5, reach Case Else and give an empty string, which
            ' ParseCompressorType turns back into None through its own Case Else.
            Select Case Type
                Case CompressorType.Screw : Return ResourcesUtil.GetString(STR_SCREW)
                Case CompressorType.Reciprocating : Return ResourcesUtil.GetString(STR_RECIPROCATING)
                Case CompressorType.ScrewOilFree : Return ResourcesUtil.GetString(STR_SCREW_OIL_FREE)
                Case CompressorType.ScrewOilInjected : Return ResourcesUtil.GetString(STR_SCREW_OIL_INJECTED)
                Case CompressorType.Centrifugal : Return ResourcesUtil.GetString(STR_CENTRIFUGAL)
                Case CompressorType.SingleScrew : Return ResourcesUtil.GetString(STR_SINGLE_SCREW)
                Case CompressorType.TwinScrew : Return ResourcesUtil.GetString(STR_TWIN_SCREW)

                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Get the CompressorType value associated to the Type string
        ''' </summary>
        ''' <param name="Type">String to parse</param>
        ''' <returns>CompressorType value associated to the Type string</returns>
        Public Function ParseCompressorType(ByVal Type As String) As CompressorType
            ' Checks the seven lookup texts in order and stops at the first equal one. Anything
            ' else, the empty string included, gives None, which is numerically Custom too. A text
            ' written when GetString returned something different from what it returns now also
            ' falls to None.
            Select Case Type
                Case ResourcesUtil.GetString(STR_SCREW) : Return CompressorType.Screw
                Case ResourcesUtil.GetString(STR_RECIPROCATING) : Return CompressorType.Reciprocating
                Case ResourcesUtil.GetString(STR_SCREW_OIL_FREE) : Return CompressorType.ScrewOilFree
                Case ResourcesUtil.GetString(STR_SCREW_OIL_INJECTED) : Return CompressorType.ScrewOilInjected
                Case ResourcesUtil.GetString(STR_CENTRIFUGAL) : Return CompressorType.Centrifugal
                Case ResourcesUtil.GetString(STR_SINGLE_SCREW) : Return CompressorType.SingleScrew
                Case ResourcesUtil.GetString(STR_TWIN_SCREW) : Return CompressorType.TwinScrew

                Case Else : Return CompressorType.None
            End Select
        End Function

        ''' <summary>
        ''' Get the string associated with a RefrigerantType value
        ''' </summary>
        ''' <param name="Type">The RefrigerantType to parse</param>
        ''' <returns>The string associated to the RefrigerantType value</returns>
        Public Function RefrigerantToString(ByVal Type As Refrigerant) As String
            ' Named refrigerants get fixed display texts, some unlike their enum names: Ammonia
            ' shows as "R717 (NH3)" and CO2 as "R744 (CO2)". ParseRefrigerant lists the same
            ' texts, so changing a text here without changing it there stops that refrigerant from
            ' reading back.
            Select Case Type
                Case Physics.Refrigerants.Refrigerant.Ammonia : Return "R717 (NH3)"
                Case Physics.Refrigerants.Refrigerant.R22 : Return "R22"
                Case Physics.Refrigerants.Refrigerant.CO2 : Return "R744 (CO2)"
                Case Physics.Refrigerants.Refrigerant.R410a : Return "R410a"
                Case Physics.Refrigerants.Refrigerant.Butane : Return "Butane"
                Case Physics.Refrigerants.Refrigerant.Ethane : Return "Ethane"
                Case Physics.Refrigerants.Refrigerant.Ethylene : Return "Ethylene"
                Case Physics.Refrigerants.Refrigerant.IsoButane : Return "IsoButane"
                Case Physics.Refrigerants.Refrigerant.Isopentane : Return "Isopentane"
                Case Physics.Refrigerants.Refrigerant.Methane : Return "Methane"
                Case Physics.Refrigerants.Refrigerant.Pentane : Return "Pentane"
                Case Physics.Refrigerants.Refrigerant.Propane : Return "Propane"
                Case Physics.Refrigerants.Refrigerant.Propylene : Return "Propylene"
                Case Physics.Refrigerants.Refrigerant.R123 : Return "R123"
                Case Physics.Refrigerants.Refrigerant.R134a : Return "R134a"
                Case Physics.Refrigerants.Refrigerant.R245fa : Return "R245fa"
                Case Physics.Refrigerants.Refrigerant.R404a : Return "R404a"
                Case Physics.Refrigerants.Refrigerant.R407c : Return "R407c"
                Case Physics.Refrigerants.Refrigerant.R422a : Return "R422a"
                Case Physics.Refrigerants.Refrigerant.R422b : Return "R422b"
                Case Physics.Refrigerants.Refrigerant.R422c : Return "R422c"
                Case Physics.Refrigerants.Refrigerant.R422d : Return "R422d"
                Case Physics.Refrigerants.Refrigerant.R507 : Return "R507"
                ' The listed refrigerants without property data show their own enum names.
                Case Physics.Refrigerants.Refrigerant.R11 To Physics.Refrigerants.Refrigerant.ISC55 : Return Type.ToString()
                ' None, and any value outside both the explicit cases and the range, yields an
                ' empty string, which ParseRefrigerant maps to None.
                Case Physics.Refrigerants.Refrigerant.None : Return ""
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Get the RefrigerantType value associated with a string
        ''' </summary>
        ''' <param name="Type">string to parse</param>
        ''' <returns>RefrigerantType Value</returns>
        Public Function ParseRefrigerant(ByVal Type As String) As Refrigerant
            ' Fixed texts are compared first, in order. The 23 explicit cases here match the 23
            ' explicit texts of RefrigerantToString, listed in a slightly different order, which
            ' does not matter because the texts are all distinct.
            Select Case Type
                Case "R717 (NH3)" : Return Refrigerant.Ammonia
                Case "R22" : Return Refrigerant.R22
                Case "R744 (CO2)" : Return Refrigerant.CO2
                Case "R410a" : Return Refrigerant.R410a
                Case "Butane" : Return Refrigerant.Butane
                Case "Ethane" : Return Refrigerant.Ethane
                Case "Ethylene" : Return Refrigerant.Ethylene
                Case "IsoButane" : Return Refrigerant.IsoButane
                Case "Isopentane" : Return Refrigerant.Isopentane
                Case "Propylene" : Return Refrigerant.Propylene
                Case "Methane" : Return Refrigerant.Methane
                Case "Pentane" : Return Refrigerant.Pentane
                Case "Propane" : Return Refrigerant.Propane
                Case "R123" : Return Refrigerant.R123
                Case "R134a" : Return Refrigerant.R134a
                Case "R245fa" : Return Refrigerant.R245fa
                Case "R404a" : Return Refrigerant.R404a
                Case "R407c" : Return Refrigerant.R407c
                Case "R422a" : Return Refrigerant.R422a
                Case "R422b" : Return Refrigerant.R422b
                Case "R422c" : Return Refrigerant.R422c
                Case "R422d" : Return Refrigerant.R422d
                Case "R507" : Return Refrigerant.R507
                Case Else
                    ' An enum name that RefrigerantToString gives as it is (a refrigerant without property data).
                    Dim Parsed As Refrigerant
                    ' The generic Enum.TryParse matches names case-sensitively, and it also
                    ' accepts names of refrigerants that have their own display text. The
                    ' round-trip check keeps only names that RefrigerantToString returns
                    ' unchanged. "Ammonia" parses to Refrigerant.Ammonia, but that shows as "R717
                    ' (NH3)", so the result is None. "None" also fails, because None shows as an
                    ' empty string. Nothing and the empty string fail TryParse.
                    If [Enum].TryParse(Type, Parsed) AndAlso RefrigerantToString(Parsed) = Type Then Return Parsed
                    Return Refrigerant.None
            End Select

        End Function

        ''' <summary>
        ''' Implicit values: IsentropicEfficiency 0, BasedOnMotorSize 1, SpecificConsumption 2, None
        ''' 3, with Custom equal to None. The default 0 of an unset variable is therefore
        ''' IsentropicEfficiency.
        ''' </summary>
        Public Enum CompressorEfficiencyCalculation
            IsentropicEfficiency
            BasedOnMotorSize
            SpecificConsumption
            None
            ''' <summary>What an unknown text parses to (the project-file check keeps such a text as written).</summary>
            Custom = None
        End Enum


        ''' <summary>
        ''' Get the string associated with a CompressorEfficiencyCalculation value
        ''' </summary>
        ''' <param name="Type">The CompressorEfficiencyCalculation to parse</param>
        ''' <returns>The string associated to the CompressorEfficiencyCalculation value</returns>
        Public Function CompressorEfficiencyCalculationToString(ByVal Type As CompressorEfficiencyCalculation) As String
            ' BasedOnMotorSize uses the literal id 2205, the same id that
            ' CalculationMethod.EstimationBasedOnMotorSize uses, so both enums show the same text.
            ' Their parse functions are separate, so the shared text causes no clash. None and
            ' Custom give an empty string.
            Select Case Type
                Case CompressorEfficiencyCalculation.IsentropicEfficiency : Return ResourcesUtil.GetString(STR_ISENTROPIC_EFFICIENCY)
                Case CompressorEfficiencyCalculation.BasedOnMotorSize : Return ResourcesUtil.GetString(2205)
                Case CompressorEfficiencyCalculation.SpecificConsumption : Return ResourcesUtil.GetString(STR_SPECIFIC_CONSUMPTION)
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Get the CompressorEfficiencyCalculation value associated with a string
        ''' </summary>
        ''' <param name="Type">string to parse</param>
        ''' <returns>CompressorEfficiencyCalculation Value</returns>
        Public Function ParseCompressorEfficiencyCalculation(ByVal Type As String) As CompressorEfficiencyCalculation
            ' Compares with the three texts in the same order as the ToString. Unknown or empty
            ' text gives None, which is 3, not the default 0.
            Select Case Type
                Case ResourcesUtil.GetString(STR_ISENTROPIC_EFFICIENCY) : Return CompressorEfficiencyCalculation.IsentropicEfficiency
                Case ResourcesUtil.GetString(2205) : Return CompressorEfficiencyCalculation.BasedOnMotorSize
                Case ResourcesUtil.GetString(STR_SPECIFIC_CONSUMPTION) : Return CompressorEfficiencyCalculation.SpecificConsumption
                Case Else : Return CompressorEfficiencyCalculation.None

            End Select
        End Function

        ''' <summary>
        ''' None is 0, so a default-initialised OilcoolingType is None. Thermosiphon, ExternalCooler
        ''' and LiquidInjection follow as 1 to 3.
        ''' </summary>
        Public Enum OilcoolingType
            None
            Thermosiphon
            ExternalCooler
            LiquidInjection
        End Enum

        ''' <summary>
        ''' Get the String associated with an OilcoolingType value
        ''' </summary>
        ''' <param name="Type">OilcoolingType value to parse</param>
        ''' <returns>String associated with an OilcoolingType value</returns>
        Public Function OilcoolingTypeToString(ByVal Type As OilcoolingType) As String
            ' None and any undeclared number reach Case Else and show as an empty string.
            Select Case Type
                Case OilcoolingType.Thermosiphon : Return ResourcesUtil.GetString(STR_THERMOSIPHON)
                Case OilcoolingType.ExternalCooler : Return ResourcesUtil.GetString(STR_EXTERNAL_COOLER)
                Case OilcoolingType.LiquidInjection : Return ResourcesUtil.GetString(STR_LIQUID_INJECTION)
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Get the OilcoolingType that corresponds to the string parameter
        ''' </summary>
        ''' <returns>OilcoolingType value corresponding to the string parameter</returns>
        Public Function ParseOilcoolingType(ByVal Type As String) As OilcoolingType
            ' Each Case calls OilcoolingTypeToString instead of repeating the ids, so the texts
            ' accepted here follow any change to that function. Each call repeats a resource
            ' lookup, tried in order until one matches; unknown text gives None.
            Select Case Type
                Case OilcoolingTypeToString(OilcoolingType.Thermosiphon) : Return OilcoolingType.Thermosiphon
                Case OilcoolingTypeToString(OilcoolingType.ExternalCooler) : Return OilcoolingType.ExternalCooler
                Case OilcoolingTypeToString(OilcoolingType.LiquidInjection) : Return OilcoolingType.LiquidInjection
                Case Else : Return OilcoolingType.None
            End Select
        End Function


        ''' <summary>
        ''' Implicit values: None 0, OperationWithMinimumWorkingPressure 1,
        ''' UserProvidedWorkingPressure 2. SatteliteSteamConsumption has the same value as None, so
        ''' the two cannot be told apart once stored.
        ''' </summary>
        Public Enum SuperchargerCalculationMethod
            None
            OperationWithMinimumWorkingPressure
            UserProvidedWorkingPressure
            ''' <summary>What an unknown text parses to (the project-file check keeps such a text as written).</summary>
            SatteliteSteamConsumption = None
        End Enum

        ''' <summary>
        ''' Get the String associated with an SuperchargerCalculationMethod value
        ''' </summary>
        ''' <param name="Type">SuperchargerCalculationMethod value to parse</param>
        ''' <returns>String associated with an SuperchargerCalculationMethod value</returns>
        Public Function SuperchargerCalculationMethodToString(ByVal Type As SuperchargerCalculationMethod) As String
            ' Any other value, None and SatteliteSteamConsumption included, leaves the Select
            ' without returning and reaches the empty-string return below.
            Select Case Type
                Case SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure : Return ResourcesUtil.GetString(STR_OPERATION_WITH_MINIMUM_WORKING_PRESSURE)
                Case SuperchargerCalculationMethod.UserProvidedWorkingPressure : Return ResourcesUtil.GetString(STR_USER_PROVIDED_WORKING_PRESSURE)
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Get the SuperchargerCalculationMethod that corresponds to the string parameter
        ''' </summary>
        ''' <returns>SuperchargerCalculationMethod value corresponding to the string parameter</returns>
        Public Function ParseSuperchargerCalculationMethod(ByVal Type As String) As SuperchargerCalculationMethod
            ' Only the two method texts are recognised. Everything else, the empty string
            ' included, drops out of the Select to None, which is also SatteliteSteamConsumption.
            Select Case Type
                Case ResourcesUtil.GetString(STR_OPERATION_WITH_MINIMUM_WORKING_PRESSURE) : Return SuperchargerCalculationMethod.OperationWithMinimumWorkingPressure
                Case ResourcesUtil.GetString(STR_USER_PROVIDED_WORKING_PRESSURE) : Return SuperchargerCalculationMethod.UserProvidedWorkingPressure

            End Select
            Return SuperchargerCalculationMethod.None
        End Function

        ''' <summary>
        ''' Types of Modulations
        ''' </summary>
        ''' <summary>
        ''' The answer of the cooling-type warnings shown when a stage is linked to a cooling system
        ''' (ShowIndirectAndAirWarning): NO cancels the link.
        ''' </summary>
        Public Enum enumUserActionAftercoolerLinkAnswer
            ''' <summary>
            ''' NO is 0 and YES is 1, so an answer that was never set reads as NO.
            ''' </summary>
            NO
            YES
        End Enum

        ''' <summary>
        ''' With None at -1, the named strategies run from 0: OnOff 0, LoadUnload 1, VariableSpeed
        ''' 2, InletVane 3, TurnValveVariableDisplacement 4, InletVane_LowUnload 5,
        ''' TurnValve_LowUnload 6, InletVane_Blowoff 7, MultipleUnload 8. The default 0 of an unset
        ''' ModulationStrategy is therefore OnOff, not None. Custom equals None (-1).
        ''' </summary>
        Public Enum ModulationStrategy
            None = -1
            OnOff
            LoadUnload
            VariableSpeed
            InletVane
            TurnValveVariableDisplacement
            InletVane_LowUnload
            TurnValve_LowUnload
            InletVane_Blowoff
            MultipleUnload
            ''' <summary>What an unknown text parses to (the project-file check keeps such a text as written).</summary>
            Custom = None
        End Enum

        ''' <summary>
        ''' Get the String associated with an ModulationStrategy value
        ''' </summary>
        ''' <param name="Type">ModulationStrategy value to parse</param>
        ''' <returns>String associated with an ModulationStrategy value</returns>
        Public Function ModulationStrategyToString(ByVal Type As ModulationStrategy) As String
            ' The cases are not in declaration order, which does not affect the mapping. None,
            ' Custom and any undeclared number give an empty string.
            Select Case Type
                Case ModulationStrategy.InletVane : Return ResourcesUtil.GetString(STR_INLET_VANE)
                Case ModulationStrategy.InletVane_Blowoff : Return ResourcesUtil.GetString(STR_INLET_VANE_BLOWOFF)
                Case ModulationStrategy.InletVane_LowUnload : Return ResourcesUtil.GetString(STR_INLET_VANE_LOW_UNLOAD)
                Case ModulationStrategy.LoadUnload : Return ResourcesUtil.GetString(STR_LOAD_UNLOAD)
                Case ModulationStrategy.OnOff : Return ResourcesUtil.GetString(STR_ON_OFF)
                Case ModulationStrategy.TurnValveVariableDisplacement : Return ResourcesUtil.GetString(STR_TURN_VALVE_VARIABLE_DISPLACEMENT)
                Case ModulationStrategy.TurnValve_LowUnload : Return ResourcesUtil.GetString(STR_TURN_VALVE_LOW_UNLOAD)
                Case ModulationStrategy.VariableSpeed : Return ResourcesUtil.GetString(STR_VARIABLE_SPEED)
                Case ModulationStrategy.MultipleUnload : Return ResourcesUtil.GetString(STR_MULTIPLE_UNLOAD)

                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Get the ModulationStrategy that corresponds to the string parameter
        ''' </summary>
        ''' <returns>ModulationStrategy value corresponding to the string parameter</returns>
        Public Function ParseModulationStrategy(ByVal Type As String) As ModulationStrategy
            ' Nine texts are checked in order, and the first equal one wins: if two strategies
            ' shared a text, it would always parse as the one listed first here. Unknown or empty
            ' text gives None (-1).
            Select Case Type
                Case ResourcesUtil.GetString(STR_INLET_VANE) : Return ModulationStrategy.InletVane
                Case ResourcesUtil.GetString(STR_INLET_VANE_BLOWOFF) : Return ModulationStrategy.InletVane_Blowoff
                Case ResourcesUtil.GetString(STR_INLET_VANE_LOW_UNLOAD) : Return ModulationStrategy.InletVane_LowUnload
                Case ResourcesUtil.GetString(STR_LOAD_UNLOAD) : Return ModulationStrategy.LoadUnload
                Case ResourcesUtil.GetString(STR_ON_OFF) : Return ModulationStrategy.OnOff
                Case ResourcesUtil.GetString(STR_TURN_VALVE_VARIABLE_DISPLACEMENT) : Return ModulationStrategy.TurnValveVariableDisplacement
                Case ResourcesUtil.GetString(STR_TURN_VALVE_LOW_UNLOAD) : Return ModulationStrategy.TurnValve_LowUnload
                Case ResourcesUtil.GetString(STR_VARIABLE_SPEED) : Return ModulationStrategy.VariableSpeed
                Case ResourcesUtil.GetString(STR_MULTIPLE_UNLOAD) : Return ModulationStrategy.MultipleUnload

                Case Else : Return ModulationStrategy.None
            End Select
        End Function

        ''' <summary>
        ''' Explicit values 0 to 3. None is the default, and it is also what unknown text parses to.
        ''' </summary>
        Public Enum enumCoolingType
            None = 0
            Air = 1
            Water = 2
            Centralized = 3
        End Enum

        ''' <summary>
        ''' Unlike most ToString functions here, None and any undeclared value get a looked-up
        ''' caption through NONE_CAPTION instead of an empty string.
        ''' </summary>
        Public Function CompressorCoolingToString(ByVal Type As enumCoolingType) As String
            Select Case Type
                Case enumCoolingType.Air : Return ResourcesUtil.GetString(STR_AIR)
                Case enumCoolingType.Water : Return ResourcesUtil.GetString(STR_WATER)
                Case enumCoolingType.Centralized : Return ResourcesUtil.GetString(STR_CENTRALIZED)
                Case Else : Return ResourcesUtil.GetString(NONE_CAPTION)
            End Select
        End Function

        ''' <summary>
        ''' The None caption has no Case of its own. It reaches Case Else and gives None, which
        ''' completes the round trip as long as that caption differs from the three cooling texts.
        ''' Empty or unknown text also gives None.
        ''' </summary>
        Public Function ParseCompressorCooling(ByVal Type As String) As enumCoolingType
            Select Case Type
                Case ResourcesUtil.GetString(STR_AIR) : Return enumCoolingType.Air
                Case ResourcesUtil.GetString(STR_WATER) : Return enumCoolingType.Water
                Case ResourcesUtil.GetString(STR_CENTRALIZED) : Return enumCoolingType.Centralized
                Case Else : Return enumCoolingType.None
            End Select
        End Function

        ''' <summary>
        ''' EstimationBasedOnMotorSize 0, BasedOnCompressorCapacity 1, None 3, with Custom equal to
        ''' None. Value 2 has no name, and the default 0 of an unset variable is
        ''' EstimationBasedOnMotorSize.
        ''' </summary>
        Public Enum CalculationMethod
            EstimationBasedOnMotorSize
            BasedOnCompressorCapacity
            None = 3
            ''' <summary>What an unknown text parses to (the project-file check keeps such a text as written).</summary>
            Custom = None
        End Enum

        ''' <summary>
        ''' Falls through to an empty string for None, Custom or an unnamed number such as 2. The
        ''' motor-size text comes from id 2205, the same id CompressorEfficiencyCalculationToString
        ''' uses.
        ''' </summary>
        Public Function CalculationMethodToString(ByVal Type As CalculationMethod) As String
            Select Case Type
                Case CalculationMethod.EstimationBasedOnMotorSize : Return ResourcesUtil.GetString(2205)
                Case CalculationMethod.BasedOnCompressorCapacity : Return ResourcesUtil.GetString(STR_COMPRESSOR_CAPACITY)
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Get the CalculationMethod that corresponds to the string parameter
        ''' </summary>
        ''' <returns>CalculationMethod value corresponding to the string parameter</returns>
        Public Function ParseCalculationMethod(ByVal Type As String) As CalculationMethod
            ' Unknown and empty text leave the Select and give None (3).
            Select Case Type
                Case ResourcesUtil.GetString(2205) : Return CalculationMethod.EstimationBasedOnMotorSize
                Case ResourcesUtil.GetString(STR_COMPRESSOR_CAPACITY) : Return CalculationMethod.BasedOnCompressorCapacity
            End Select
            Return CalculationMethod.None
        End Function
#End Region

#Region "CombustionAir screens"
        ''' <summary>
        ''' Explicit values, with Custom equal to None (0). The default of an unset variable and the
        ''' result for unknown text are therefore the same member.
        ''' </summary>
        Public Enum EnumGasType
            None = 0
            Air = 1
            OtherGas = 2
            ''' <summary>What an unknown text parses to (the project-file check keeps such a text as written).</summary>
            Custom = None
        End Enum

        ''' <summary>
        ''' Air shares its text with enumCoolingType.Air. None and undeclared values give an empty
        ''' string.
        ''' </summary>
        Public Function GasTypeToString(ByVal Type As EnumGasType) As String
            Select Case Type
                Case EnumGasType.Air : Return ResourcesUtil.GetString(STR_AIR)
                Case EnumGasType.OtherGas : Return ResourcesUtil.GetString(STR_OTHER_GAS)
            End Select
            Return ""
        End Function

        ''' <summary>
        ''' Get the EnumGasType value corresponding to a given string parameter
        ''' </summary>
        ''' <param name="Type">The string to parse to EnumGasType value</param>
        ''' <returns>The EnumGasType value corrresponding to the string parameter</returns>
        Public Function ParseGasType(ByVal Type As String) As EnumGasType
            ' Two texts are recognised. Everything else returns None after the Select.
            Select Case Type
                Case ResourcesUtil.GetString(STR_AIR) : Return EnumGasType.Air
                Case ResourcesUtil.GetString(STR_OTHER_GAS) : Return EnumGasType.OtherGas

            End Select
            Return EnumGasType.None
        End Function
#End Region

#Region "HeatRecovery"
        ''' <summary>
        ''' Implicit values: None 0, OtherHeatRecovery 1, HotUtility 2, FeedWater 3. HeatStreams is
        ''' also 1, so once stored it cannot be told apart from OtherHeatRecovery.
        ''' </summary>
        Public Enum enumHeatRecoveryStep
            None
            OtherHeatRecovery
            HotUtility
            FeedWater
            ''' <summary>The heat-recovery streams, listed under the other-heat-recovery text.</summary>
            HeatStreams = OtherHeatRecovery
        End Enum

        ''' <summary>
        ''' Get the enumHeatRecoveryStep value corresponding to a given stage name string
        ''' </summary>
        ''' <param name="StageName">The Stage name string</param>
        ''' <returns>The enumHeatRecoveryStep value corresponding to the sStageName</returns>
        Public Function ParseHeatRecoveryStep(ByVal StageName As String) As enumHeatRecoveryStep
            ' Each step accepts both its English and its French text, each fetched explicitly, so
            ' a stage name saved under either language parses no matter what the one-argument
            ' lookup returns now. FeedWater is matched by the mix-with-condensate-return text, not
            ' by a feedwater text. Anything else gives None.
            Select Case StageName
                Case ResourcesUtil.GetString(STR_OTHER_HEAT_RECOVERY, LanguageSelection.English),
                ResourcesUtil.GetString(STR_OTHER_HEAT_RECOVERY, LanguageSelection.French) : Return enumHeatRecoveryStep.OtherHeatRecovery

                Case ResourcesUtil.GetString(STR_HOT_UTILITY, LanguageSelection.English),
                     ResourcesUtil.GetString(STR_HOT_UTILITY, LanguageSelection.French) : Return enumHeatRecoveryStep.HotUtility

                Case ResourcesUtil.GetString(STR_MIX_WITH_CONDENSATE_RETURN, LanguageSelection.English),
                    ResourcesUtil.GetString(STR_MIX_WITH_CONDENSATE_RETURN, LanguageSelection.French) : Return enumHeatRecoveryStep.FeedWater

                Case Else : Return enumHeatRecoveryStep.None

            End Select
        End Function
        ''' <summary>
        ''' Creates the string name from a given enumHeatRecoveryStep value
        ''' </summary>
        ''' <param name="Stage">The enumHeatRecoveryStep value</param>
        ''' <returns>The string associated to the enumHeatRecoveryStep</returns>
        Public Function HeatRecoveryStepToString(ByVal Stage As enumHeatRecoveryStep) As String
            ' Writes the text from the one-argument GetString. ParseHeatRecoveryStep reads it back
            ' only if that text equals the English or the French text for the same id. HeatStreams
            ' takes the OtherHeatRecovery branch, since the two have the same value.
            Select Case Stage
                Case enumHeatRecoveryStep.OtherHeatRecovery : Return ResourcesUtil.GetString(STR_OTHER_HEAT_RECOVERY)
                Case enumHeatRecoveryStep.HotUtility : Return ResourcesUtil.GetString(STR_HOT_UTILITY)
                Case enumHeatRecoveryStep.FeedWater : Return ResourcesUtil.GetString(STR_MIX_WITH_CONDENSATE_RETURN)
                Case Else : Return ""

            End Select

        End Function
#End Region

#Region "units to strings"

        ''' <summary>
        ''' Explicit values 0 to 8, with None at 0 as the default.
        ''' </summary>
        <CLSCompliant(True)>
        Public Enum enumFuelPriceUnit
            None = 0
            CubicMeter = 1
            Litre = 2
            Kilo = 3
            Pounds = 4
            Tons = 5
            GigaJoule = 6
            MMBtu = 7
            Barrel = 8
        End Enum

        ''' <summary>
        ''' Get the string associated to a enumFuelPriceUnit value
        ''' </summary>
        ''' <param name="FuelUnit">The enumFuelPriceUnit value to create a string from</param>
        ''' <returns>The string associated with the FuelUnit parameter</returns>
        Public Function FuelPriceUnitToString(ByVal FuelUnit As enumFuelPriceUnit) As String
            ' Every unit except Barrel is a fixed symbol. CubicMeter and Litre give the same texts
            ' as enumWaterUnit's CubicMeter and Litre. That causes no clash, because each enum has
            ' its own parser.
            Select Case FuelUnit
                Case enumFuelPriceUnit.CubicMeter : Return "$/m³"
                Case enumFuelPriceUnit.Litre : Return "$/l"
                Case enumFuelPriceUnit.Kilo : Return "$/kg"
                Case enumFuelPriceUnit.Pounds : Return "$/lb"
                Case enumFuelPriceUnit.Tons : Return "$/t"
                Case enumFuelPriceUnit.GigaJoule : Return "$/GJ"
                Case enumFuelPriceUnit.MMBtu : Return "$/MMBtu"
                Case enumFuelPriceUnit.Barrel : Return ResourcesUtil.GetString(STR_BARREL_UNIT)
                Case Else : Return ""
            End Select

        End Function

        ''' <summary>
        ''' Get the enumFuelPriceUnit value associated with the name string
        ''' </summary>
        ''' <param name="Name">The string associated with a enumFuelPriceUnit value</param>
        ''' <returns>The enumFuelPriceUnit value associated with the name string</returns>
        Public Function ParseFuelPriceUnit(ByVal Name As String) As enumFuelPriceUnit
            ' Each Case calls FuelPriceUnitToString, so the Barrel text matched is whatever that
            ' lookup returns at parse time, and the others are the fixed symbols. Unknown text,
            ' and the empty string that None produces, give None.
            Select Case Name
                Case FuelPriceUnitToString(enumFuelPriceUnit.CubicMeter) : Return enumFuelPriceUnit.CubicMeter
                Case FuelPriceUnitToString(enumFuelPriceUnit.Litre) : Return enumFuelPriceUnit.Litre
                Case FuelPriceUnitToString(enumFuelPriceUnit.Kilo) : Return enumFuelPriceUnit.Kilo
                Case FuelPriceUnitToString(enumFuelPriceUnit.Pounds) : Return enumFuelPriceUnit.Pounds
                Case FuelPriceUnitToString(enumFuelPriceUnit.Tons) : Return enumFuelPriceUnit.Tons
                Case FuelPriceUnitToString(enumFuelPriceUnit.GigaJoule) : Return enumFuelPriceUnit.GigaJoule
                Case FuelPriceUnitToString(enumFuelPriceUnit.MMBtu) : Return enumFuelPriceUnit.MMBtu
                Case FuelPriceUnitToString(enumFuelPriceUnit.Barrel) : Return enumFuelPriceUnit.Barrel
                Case Else : Return enumFuelPriceUnit.None

            End Select

        End Function

        ''' <summary>
        ''' None is -1 and Litre is 0, so a default-initialised enumWaterUnit is Litre, not None.
        ''' </summary>
        Public Enum enumWaterUnit
            None = -1
            Litre = 0
            CubicMeter = 1
            UsGallon = 2
        End Enum

        ''' <summary>
        ''' Get the string associated to a enumWaterUnit value
        ''' </summary>
        ''' <param name="WaterUnit">The enumWaterUnit value to create a string from</param>
        ''' <returns>The string associated with the WaterUnit parameter</returns>
        Public Function WaterUnitToString(ByVal WaterUnit As enumWaterUnit) As String
            ' Gives price-per-volume symbols. None and undeclared values give an empty string.
            Select Case WaterUnit
                Case enumWaterUnit.Litre : Return "$/l"
                Case enumWaterUnit.CubicMeter : Return "$/m³"
                Case enumWaterUnit.UsGallon : Return "$/USgal"
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Get the enumWaterUnit value associated with the name string
        ''' </summary>
        ''' <param name="Name">The string associated with a enumWaterUnit value</param>
        ''' <returns>The enumWaterUnit value associated with the name string</returns>
        Public Function ParseWaterUnit(ByVal Name As String) As enumWaterUnit
            ' Parses back through WaterUnitToString, so only "$/l", "$/m³" and "$/USgal" are
            ' recognised. For example, "$/kg" is valid for fuel but gives None here.
            Select Case Name
                Case WaterUnitToString(enumWaterUnit.Litre) : Return enumWaterUnit.Litre
                Case WaterUnitToString(enumWaterUnit.CubicMeter) : Return enumWaterUnit.CubicMeter
                Case WaterUnitToString(enumWaterUnit.UsGallon) : Return enumWaterUnit.UsGallon
                Case Else : Return enumWaterUnit.None

            End Select


        End Function
#End Region


#Region "Stream Diagnosis"
        ''' <summary>
        ''' None is 0 and distinct from All (1). All is a real filter with its own text.
        ''' </summary>
        Public Enum enumStreamDiagnosisFilter
            None = 0
            All = 1
            CrossPinch = 2
            MatchPenalty = 3
        End Enum

        ''' <summary>
        ''' None gives an empty string, which ParseStreamDiagnosisFilter maps back to None.
        ''' </summary>
        Public Function StreamDiagnosisFilterToString(ByVal Value As enumStreamDiagnosisFilter) As String
            Select Case Value
                Case enumStreamDiagnosisFilter.All : Return ResourcesUtil.GetString(STR_ALL)
                Case enumStreamDiagnosisFilter.CrossPinch : Return ResourcesUtil.GetString(STR_CROSS_PINCH)
                Case enumStreamDiagnosisFilter.MatchPenalty : Return ResourcesUtil.GetString(STR_MATCH_PENALTY)
                Case Else : Return ""

            End Select
        End Function

        ''' <summary>
        ''' Given a string, returns the associated enumStreamDiagnosisFilter value
        ''' </summary>
        ''' <returns>The enumStreamDiagnosisFilter associated with the input string</returns>
        Public Function ParseStreamDiagnosisFilter(ByVal Value As String) As enumStreamDiagnosisFilter
            ' Compares in order with the output of StreamDiagnosisFilterToString, so changing a
            ' filter's text there changes what is accepted here. Unknown text gives None.
            Select Case Value
                Case StreamDiagnosisFilterToString(enumStreamDiagnosisFilter.All) : Return enumStreamDiagnosisFilter.All
                Case StreamDiagnosisFilterToString(enumStreamDiagnosisFilter.CrossPinch) : Return enumStreamDiagnosisFilter.CrossPinch
                Case StreamDiagnosisFilterToString(enumStreamDiagnosisFilter.MatchPenalty) : Return enumStreamDiagnosisFilter.MatchPenalty
                Case Else : Return enumStreamDiagnosisFilter.None
            End Select
        End Function

#End Region

#Region "Grand Composite"
        ''' <summary>
        ''' Curves are numbered from 1; None (0) is no curve, which CurveTypeToString shows as an empty string.
        ''' </summary>
        Public Enum CurveType
            ''' <summary>No curve (nothing selected).</summary>
            None = 0
            Composite = 1
            GrandComposite = 2
            TargetHot = 3
            TargetCold = 4
        End Enum

        ''' <summary>
        ''' TargetHot and TargetCold use the super-target hot and cold texts. Any value outside 1 to
        ''' 4 gives an empty string.
        ''' </summary>
        Public Function CurveTypeToString(ByVal Value As CurveType) As String
            Select Case Value
                Case CurveType.Composite : Return ResourcesUtil.GetString(STR_COMPOSITE)
                Case CurveType.GrandComposite : Return ResourcesUtil.GetString(STR_GRAND_COMPOSITE)
                Case CurveType.TargetHot : Return ResourcesUtil.GetString(STR_SUPER_TARGET_HOT)
                Case CurveType.TargetCold : Return ResourcesUtil.GetString(STR_SUPER_TARGET_COLD)
                Case Else : Return ""

            End Select
        End Function

        ''' <summary>
        ''' Unlike the other parsers, unknown text falls back to Composite rather than None, so None
        ''' does not round-trip. CurveTypeToString(None) gives an empty string, and parsing that
        ''' empty string returns Composite.
        ''' </summary>
        Public Function ParseCurveType(ByVal Value As String) As CurveType
            Select Case Value
                Case CurveTypeToString(CurveType.Composite) : Return CurveType.Composite
                Case CurveTypeToString(CurveType.GrandComposite) : Return CurveType.GrandComposite
                Case CurveTypeToString(CurveType.TargetHot) : Return CurveType.TargetHot
                Case CurveTypeToString(CurveType.TargetCold) : Return CurveType.TargetCold
                Case Else : Return CurveType.Composite

            End Select

        End Function

#End Region

#Region "Cases"
        ''' <summary>
        ''' None 0, BaseCase 1, RemainingProblem 2. None is the default.
        ''' </summary>
        Public Enum enumCaseAnalysed
            None = 0
            BaseCase = 1
            RemainingProblem = 2
        End Enum

        ''' <summary>
        ''' None and undeclared values give an empty string.
        ''' </summary>
        Public Function CaseAnalysedToString(ByVal Value As enumCaseAnalysed) As String
            Select Case Value
                Case enumCaseAnalysed.BaseCase : Return ResourcesUtil.GetString(STR_BASE_CASE_SMALL)
                Case enumCaseAnalysed.RemainingProblem : Return ResourcesUtil.GetString(STR_REMAINING_PROBLEM_SMALL)
                Case Else : Return ""

            End Select

        End Function

        ''' <summary>
        ''' Compares with the output of CaseAnalysedToString. Unknown or empty text gives None.
        ''' </summary>
        Public Function ParseCaseAnalysed(ByVal Value As String) As enumCaseAnalysed
            Select Case Value
                Case CaseAnalysedToString(enumCaseAnalysed.BaseCase) : Return enumCaseAnalysed.BaseCase
                Case CaseAnalysedToString(enumCaseAnalysed.RemainingProblem) : Return enumCaseAnalysed.RemainingProblem
                Case Else : Return enumCaseAnalysed.None

            End Select
        End Function
#End Region

#Region "Exchangers"

        ''' <summary>
        ''' Explicit values 0 to 3, with None as the default.
        ''' </summary>
        Public Enum enumExchangerCalculationMethod
            None = 0
            DutyUnknown = 1
            DutyKnown = 2
            EfficiencyKnown = 3
        End Enum

        ''' <summary>
        ''' Get the string associated with a enumExchangerCalculationMethod value
        ''' </summary>
        ''' <param name="Value">The enumExchangerCalculationMethod value to parse</param>
        Public Function ExchangerCalculationMethodToString(ByVal Value As enumExchangerCalculationMethod) As String
            ' Each known method maps to its own looked-up text. None gives an empty string.
            Select Case Value
                Case enumExchangerCalculationMethod.DutyUnknown : Return ResourcesUtil.GetString(STR_DUTY_UNKNOWN)
                Case enumExchangerCalculationMethod.DutyKnown : Return ResourcesUtil.GetString(STR_DUTY_KNOWN)
                Case enumExchangerCalculationMethod.EfficiencyKnown : Return ResourcesUtil.GetString(STR_EFFICIENCY_KNOWN)
                Case Else : Return ""
            End Select

        End Function

        ''' <summary>
        ''' Get the enumExchangerCalculationMethod associated with a given string
        ''' </summary>
        ''' <param name="Value">The string to parse</param>
        ''' <returns>The enumExchangerCalculationMethod value associated with the parsed string</returns>
        Public Function ParseExchangerCalculationMethod(ByVal Value As String) As enumExchangerCalculationMethod
            ' Compares in order with the output of ExchangerCalculationMethodToString. Unknown or
            ' empty text gives None.
            Select Case Value
                Case ExchangerCalculationMethodToString(enumExchangerCalculationMethod.DutyUnknown) : Return enumExchangerCalculationMethod.DutyUnknown
                Case ExchangerCalculationMethodToString(enumExchangerCalculationMethod.DutyKnown) : Return enumExchangerCalculationMethod.DutyKnown
                Case ExchangerCalculationMethodToString(enumExchangerCalculationMethod.EfficiencyKnown) : Return enumExchangerCalculationMethod.EfficiencyKnown
                Case Else : Return enumExchangerCalculationMethod.None

            End Select

        End Function
        ''' <summary>
        ''' Only HotInitialTemperature has an explicit value (1), and the rest continue from it:
        ''' HotFinalTemperature 2, HotFlowRate 3, ColdInitialTemperature 4, ColdFinalTemperature 5,
        ''' ColdFlowRate 6, Duty 7, Efficiency 8. Inserting a member shifts every later value.
        ''' </summary>
        Public Enum enumExchangerUnknownInput
            None = 0
            HotInitialTemperature = 1
            HotFinalTemperature
            HotFlowRate
            ColdInitialTemperature
            ColdFinalTemperature
            ColdFlowRate
            Duty
            Efficiency
        End Enum

        ''' <summary>
        ''' The hot-side and cold-side temperatures and flow rates, the duty and the efficiency each
        ''' map to their own text. None gives an empty string.
        ''' </summary>
        Public Function ExchangerUnknownInputToString(ByVal Value As enumExchangerUnknownInput) As String
            Select Case Value
                Case enumExchangerUnknownInput.HotInitialTemperature : Return ResourcesUtil.GetString(STR_HOT_SIDE_INIT_TEMP)
                Case enumExchangerUnknownInput.HotFinalTemperature : Return ResourcesUtil.GetString(STR_HOT_SIDE_FINAL_TEMP)
                Case enumExchangerUnknownInput.HotFlowRate : Return ResourcesUtil.GetString(STR_HOT_SIDE_FLOW_RATE)

                Case enumExchangerUnknownInput.ColdInitialTemperature : Return ResourcesUtil.GetString(STR_COLD_SIDE_INIT_TEMP)
                Case enumExchangerUnknownInput.ColdFinalTemperature : Return ResourcesUtil.GetString(STR_COLD_SIDE_FINAL_TEMP)
                Case enumExchangerUnknownInput.ColdFlowRate : Return ResourcesUtil.GetString(STR_COLD_SIDE_FLOW_RATE)
                Case enumExchangerUnknownInput.Duty : Return ResourcesUtil.GetString(STR_DUTY)
                Case enumExchangerUnknownInput.Efficiency : Return ResourcesUtil.GetString(STR_EFFICIENCY)
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' The eight texts are tried in order through ExchangerUnknownInputToString, so that
        ''' function must keep them distinct. Unknown text gives None.
        ''' </summary>
        Public Function ParseExchangerUnknownInput(ByVal Value As String) As enumExchangerUnknownInput
            Select Case Value
                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.HotInitialTemperature) : Return enumExchangerUnknownInput.HotInitialTemperature
                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.HotFinalTemperature) : Return enumExchangerUnknownInput.HotFinalTemperature
                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.HotFlowRate) : Return enumExchangerUnknownInput.HotFlowRate

                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.ColdInitialTemperature) : Return enumExchangerUnknownInput.ColdInitialTemperature
                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.ColdFinalTemperature) : Return enumExchangerUnknownInput.ColdFinalTemperature
                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.ColdFlowRate) : Return enumExchangerUnknownInput.ColdFlowRate
                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.Duty) : Return enumExchangerUnknownInput.Duty
                Case ExchangerUnknownInputToString(enumExchangerUnknownInput.Efficiency) : Return enumExchangerUnknownInput.Efficiency
                Case Else : Return enumExchangerUnknownInput.None
            End Select
        End Function

#End Region

#Region "Stream"
        ''' <summary>
        ''' Implicit values: None 0, Gas 1, Liquid 2, Solid 3.
        ''' </summary>
        Public Enum enumFluidState
            None
            Gas
            Liquid
            Solid
        End Enum

        ''' <summary>
        ''' None gives an empty string.
        ''' </summary>
        Public Function FluidStateToString(ByVal Value As enumFluidState) As String
            Select Case Value
                Case enumFluidState.Gas : Return ResourcesUtil.GetString(STR_GAS)
                Case enumFluidState.Liquid : Return ResourcesUtil.GetString(STR_LIQUID)
                Case enumFluidState.Solid : Return ResourcesUtil.GetString(STR_SOLID)
                Case Else : Return ""
            End Select

        End Function

        ''' <summary>
        ''' Parses back through FluidStateToString. Unknown or empty text gives None.
        ''' </summary>
        Public Function ParseFluidState(ByVal Value As String) As enumFluidState
            Select Case Value
                Case FluidStateToString(enumFluidState.Gas) : Return enumFluidState.Gas
                Case FluidStateToString(enumFluidState.Liquid) : Return enumFluidState.Liquid
                Case FluidStateToString(enumFluidState.Solid) : Return enumFluidState.Solid
                Case Else : Return enumFluidState.None


            End Select


        End Function


#End Region

#Region "ModuleSelection"

        ''' <summary>
        ''' Each module is one bit, so values combine with Or: Boiler 1, CompressedAir 2,
        ''' Refrigeration 4, HeatRecovery 8, GeneralHeatRecovery 16. The powers written with ^ yield
        ''' a Double, which becomes the enum's integer value. Boiler Or Refrigeration is 5, and
        ''' testing for a module uses And, e.g. (5 And 4) &lt;&gt; 0 for Refrigeration.
        ''' OtherEquipment is the same bit 8 as HeatRecovery.
        ''' </summary>
        <Flags()> _
        Public Enum enumHeatRecoveryModule
            None = 0
            Boiler = 1
            CompressedAir = 2 ^ 1
            Refrigeration = 2 ^ 2
            HeatRecovery = 2 ^ 3
            ''' <summary>The heat-recovery module's own equipment (its streams' exchangers).</summary>
            OtherEquipment = HeatRecovery
            ''' <summary>The plant's general heat recovery: no equipment of its own.</summary>
            GeneralHeatRecovery = 2 ^ 4
        End Enum

        ''' <summary>
        ''' Pairs a module value, which may be several bits combined, with the IsProposed flag. As a
        ''' Structure it is copied on assignment and when passed ByVal, so changing a copy's fields
        ''' leaves the original unchanged. New() with no arguments gives None and False.
        ''' </summary>
        Public Structure structModuleSelection
            Public HeatRecoveryModule As enumHeatRecoveryModule
            Public IsProposed As Boolean

            Public Sub New(ByVal Value As enumHeatRecoveryModule, ByVal boolIsProposed As Boolean)
                HeatRecoveryModule = Value
                IsProposed = boolIsProposed
            End Sub
        End Structure


#End Region

        ''' <summary>
        ''' Upper-cases the input and both looked-up texts, so "yes", "Yes" and "YES" match alike.
        ''' ToUpper uses the current culture. Text that matches neither falls off the end of the
        ''' function, which VB returns as the Boolean default False, so unknown text reads as no.
        ''' Value must not be Nothing, because calling ToUpper on Nothing throws
        ''' NullReferenceException.
        ''' </summary>
        Public Function ParseYesNo(ByVal Value As String) As Boolean
            Select Case Value.ToUpper
                Case BooleanToYesNo(True).ToUpper : Return True
                Case BooleanToYesNo(False).ToUpper : Return False
            End Select
        End Function

        ''' <summary>
        ''' Get the yes or no string associated with the given Boolean value
        ''' </summary>
        ''' <param name="Value">The boolean to parse</param>
        ''' <returns>The yes or no string coresponding to the Boolean value</returns>
        Public Function BooleanToYesNo(ByVal Value As Boolean) As String
            ' The two cases cover every Boolean, so a text is always returned.
            Select Case Value
                Case True : Return ResourcesUtil.GetString(STR_YES)
                Case False : Return ResourcesUtil.GetString(STR_NO)
            End Select
        End Function

        ''' <summary>
        ''' Get the string associated with a given EquipmentType
        ''' </summary>
        ''' <param name="Value">The EquipmentType value to parse</param>
        ''' <returns>The EquipmentType string coresponding to the EquipmentType value</returns>
        Public Function EquipmentTypeToString(ByVal Value As BaseEquipmentType) As String
            ' Several types share one text. BOILERROOM, BOILER and WATERHEATER all show
            ' STR_BOILER. REFRIGERATIONROOM and REFRIGERATION share STR_REFRIGERATION, and
            ' COMPRESSEDAIRROOM and COMPRESSEDAIR share STR_COMPRESSED_AIR_SMALL. Both compressor
            ' types share STR_COMPRESSOR, and both oil coolers share STR_OIL_COOLER. Types not
            ' listed, ANALYSIS among them, give an empty string.
            Select Case Value
                Case BaseEquipmentType.BOILERROOM : Return ResourcesUtil.GetString(STR_BOILER)
                Case BaseEquipmentType.BOILER : Return ResourcesUtil.GetString(STR_BOILER)
                Case BaseEquipmentType.WATERHEATER : Return ResourcesUtil.GetString(STR_BOILER)
                Case BaseEquipmentType.BLOWDOWN : Return ResourcesUtil.GetString(STR_BLOWDOWN)
                Case BaseEquipmentType.FLASHCONDENSER : Return ResourcesUtil.GetString(STR_FLASH_RECOVERY_SMALL)
                Case BaseEquipmentType.DEAERATOR : Return ResourcesUtil.GetString(STR_DEAERATOR)
                Case BaseEquipmentType.ECONOMIZER : Return ResourcesUtil.GetString(STR_CONDENSING_ECONOMIZER_SMALL)
                Case BaseEquipmentType.FEEDWATER : Return ResourcesUtil.GetString(STR_FEEDWATER)
                Case BaseEquipmentType.STREAM : Return ResourcesUtil.GetString(STR_STREAM)
                Case BaseEquipmentType.HEATEXCHANGER : Return ResourcesUtil.GetString(STR_HEAT_EXCHANGER)
                Case BaseEquipmentType.REFRIGERATIONROOM : Return ResourcesUtil.GetString(STR_REFRIGERATION)
                Case BaseEquipmentType.REFRIGERATION : Return ResourcesUtil.GetString(STR_REFRIGERATION)
                Case BaseEquipmentType.COMPRESSORREFRIGERATION : Return ResourcesUtil.GetString(STR_COMPRESSOR)
                Case BaseEquipmentType.DESUPERHEATER : Return ResourcesUtil.GetString(STR_DESUPERHEATER)
                Case BaseEquipmentType.OILCOOLERREFRIGERATION : Return ResourcesUtil.GetString(STR_OIL_COOLER)
                Case BaseEquipmentType.SUBCOOLER : Return ResourcesUtil.GetString(STR_SUBCOOLER)
                Case BaseEquipmentType.SUPERCHARGER : Return ResourcesUtil.GetString(STR_SUPERCHARGER)
                Case BaseEquipmentType.COMPRESSEDAIRROOM : Return ResourcesUtil.GetString(STR_COMPRESSED_AIR_SMALL)
                Case BaseEquipmentType.COMPRESSEDAIR : Return ResourcesUtil.GetString(STR_COMPRESSED_AIR_SMALL)
                Case BaseEquipmentType.INTERCOOLER : Return ResourcesUtil.GetString(STR_INTERCOOLER)
                Case BaseEquipmentType.AFTERCOOLER : Return ResourcesUtil.GetString(STR_AFTERCOOLER)
                Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR : Return ResourcesUtil.GetString(STR_COMPRESSOR)
                Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR : Return ResourcesUtil.GetString(STR_OIL_COOLER)
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER : Return ResourcesUtil.GetString(STR_CENTRALIZED_AFTERCOOLER)
                Case BaseEquipmentType.COOLINGSYSTEM : Return ResourcesUtil.GetString(STR_COOLING_SYSTEM_SMALL)
                Case Else : Return ""
            End Select
        End Function

        ''' <summary>
        ''' Get the EquipmentType value associated with a given string
        ''' </summary>
        ''' <param name="Value">The string to parse</param>
        ''' <returns>The EquipmentType value coresponding to the Value string parameter</returns>
        Public Function ParseEquipementType(ByVal Value As String) As BaseEquipmentType
            ' Keeps the default value 0 of BaseEquipmentType when no Case matches, and that value
            ' is what unknown text returns.
            Dim retVal As BaseEquipmentType
            ' Tests in order and stops at the first equal text, so where several types share a
            ' text, the first one listed wins. The boiler text returns BOILERROOM, the
            ' refrigeration text REFRIGERATIONROOM and the compressed-air text COMPRESSEDAIRROOM.
            ' The compressor text returns COMPRESSORREFRIGERATION and the oil-cooler text
            ' OILCOOLERREFRIGERATION. WATERHEATER has no Case here.
            Select Case Value
                Case EquipmentTypeToString(BaseEquipmentType.BOILERROOM) : retVal = BaseEquipmentType.BOILERROOM
                Case EquipmentTypeToString(BaseEquipmentType.BOILER) : retVal = BaseEquipmentType.BOILER
                Case EquipmentTypeToString(BaseEquipmentType.BLOWDOWN) : retVal = BaseEquipmentType.BLOWDOWN
                Case EquipmentTypeToString(BaseEquipmentType.FLASHCONDENSER) : retVal = BaseEquipmentType.FLASHCONDENSER
                Case EquipmentTypeToString(BaseEquipmentType.DEAERATOR) : retVal = BaseEquipmentType.DEAERATOR
                Case EquipmentTypeToString(BaseEquipmentType.ECONOMIZER) : retVal = BaseEquipmentType.ECONOMIZER
                Case EquipmentTypeToString(BaseEquipmentType.FEEDWATER) : retVal = BaseEquipmentType.FEEDWATER
                Case EquipmentTypeToString(BaseEquipmentType.STREAM) : retVal = BaseEquipmentType.STREAM
                Case EquipmentTypeToString(BaseEquipmentType.HEATEXCHANGER) : retVal = BaseEquipmentType.HEATEXCHANGER

                Case EquipmentTypeToString(BaseEquipmentType.REFRIGERATIONROOM) : retVal = BaseEquipmentType.REFRIGERATIONROOM
                Case EquipmentTypeToString(BaseEquipmentType.REFRIGERATION) : retVal = BaseEquipmentType.REFRIGERATION
                Case EquipmentTypeToString(BaseEquipmentType.COMPRESSORREFRIGERATION) : retVal = BaseEquipmentType.COMPRESSORREFRIGERATION
                Case EquipmentTypeToString(BaseEquipmentType.DESUPERHEATER) : retVal = BaseEquipmentType.DESUPERHEATER
                Case EquipmentTypeToString(BaseEquipmentType.OILCOOLERREFRIGERATION) : retVal = BaseEquipmentType.OILCOOLERREFRIGERATION
                Case EquipmentTypeToString(BaseEquipmentType.SUBCOOLER) : retVal = BaseEquipmentType.SUBCOOLER
                Case EquipmentTypeToString(BaseEquipmentType.SUPERCHARGER) : retVal = BaseEquipmentType.SUPERCHARGER

                Case EquipmentTypeToString(BaseEquipmentType.COMPRESSEDAIRROOM) : retVal = BaseEquipmentType.COMPRESSEDAIRROOM
                Case EquipmentTypeToString(BaseEquipmentType.COMPRESSEDAIR) : retVal = BaseEquipmentType.COMPRESSEDAIR
                Case EquipmentTypeToString(BaseEquipmentType.INTERCOOLER) : retVal = BaseEquipmentType.INTERCOOLER
                Case EquipmentTypeToString(BaseEquipmentType.AFTERCOOLER) : retVal = BaseEquipmentType.AFTERCOOLER

                Case EquipmentTypeToString(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR) : retVal = BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                Case EquipmentTypeToString(BaseEquipmentType.OILCOOLERCOMPRESSEDAIR) : retVal = BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                Case EquipmentTypeToString(BaseEquipmentType.CENTRALIZEDAFTERCOOLER) : retVal = BaseEquipmentType.CENTRALIZEDAFTERCOOLER

                Case EquipmentTypeToString(BaseEquipmentType.COOLINGSYSTEM) : retVal = BaseEquipmentType.COOLINGSYSTEM

                ' EquipmentTypeToString gives an empty string for ANALYSIS, so this Case matches
                ' an empty input, unless an earlier lookup also returns an empty text.
                Case EquipmentTypeToString(BaseEquipmentType.ANALYSIS) : retVal = BaseEquipmentType.ANALYSIS
            End Select
            Return retVal
        End Function
    End Module
End Namespace
