Namespace BaseFramework
''' <summary>
''' Strings
''' </summary>
''' <remarks></remarks>
Public Module Constants
#Region " Constants"
    'Strings and TranslateString code equivalent
    Public CR As String = Convert.ToChar(13)
    Public LF As String = Convert.ToChar(10)
    Public CRLF As String = CR & LF

    'Abbreviation for ressource string only
    Public Const STR_BASE_BRACKETS As Integer = 900 '"(Base)" 
    Public Const STR_PROPOSED_BRACKETS As Integer = 901 '"(Proposed)"
    Public Const NEW_CAPTION As Integer = 902               ' "New"
    Public Const NONE_CAPTION As Integer = 903
    Public Const EXPAND_CAPTION As Integer = 904
    Public Const SMALL_CAPTION As Integer = 905

    ''' <summary>
    ''' These captions are fixed English literals that are not looked up in the resources, unlike
    ''' the integer ids around them.
    ''' </summary>
    Public Const REFRIGERATION_CAPTION As String = "Refrigeration"
    Public Const BOILER_CAPTION As String = "Boiler"
    Public Const COMPRESSED_AIR_CAPTION As String = "Compressed Air"
    Public Const THERMALEQUIPMENT_CAPTION As String = "Thermal Equipment"

    Public Const MODULE_GLOBAL_CAPTION As Integer = 528
 
    ''' <summary>
    ''' This is the Ribbon Menu Size
    ''' Do not change
    ''' </summary>
    ''' <remarks></remarks>
    Public Const TOOLBAR_ICON_SIZE As enumImageSize = enumImageSize._16x16pixel

    ''' <summary>
    ''' This is the standard size for Module Ribbon (Integration Module and Refrigeration, Boiler, Compressed, Thermal Equipment,...)
    ''' Do not change
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MODULE_ICON_SIZE As enumImageSize = enumImageSize._32x32pixel


    Public Const MODULE_DROPDOWN_ICON_SIZE As enumImageSize = enumImageSize._24x24pixel

    ''' <summary>
    ''' This is the standard size for Menu icon
    ''' Do not change
    ''' </summary>
    ''' <remarks></remarks>
    Public Const MENUBAR_ICON_SIZE As enumImageSize = enumImageSize._16x16pixel


    ''' <summary>
    ''' This is the standard size for Context Menu icon
    ''' Do not change
    ''' </summary>
    ''' <remarks></remarks>
    Public Const CONTEXTMENU_ICON_SIZE As enumImageSize = enumImageSize._16x16pixel


    Public Const STR_AND As Integer = 994 '" and "

#Region "SpecialName"
    '"node"
    Public Const NODE_PREFIX As String = "node"

    Public Const COMBUSTIONAIR_NAME_PREFIX As Integer = 906
    Public Const STREAM_PREFIX As Integer = 907
    Public Const LIQUID_SUFFIX As Integer = 908
    Public Const FLASH_SUFFIX As Integer = 909
    Public Const AFTERCOOLER_SUFFIX As String = " (Aftercooler)"
    Public Const OILCOOLER_SUFFIX As Integer = 910
#End Region


#End Region

    Public Const STR_MOTOR_SIZE As Integer = 2205

    Public Const STR_HELP_FILE As Integer = 20000
    Public Const STR_HELP_FOLDER As Integer = 20001
    ''' <summary>
    ''' BASE_ and PROPOSED_ match the IsProposed flag of the functions below, so False means the
    ''' base case and True the proposed case.
    ''' </summary>
    Public Const BASE_ As Boolean = False
    Public Const PROPOSED_ As Boolean = True


    ''' <summary>
    ''' Returns the localized single word for the case, capitalized by default. Pass False for use
    ''' inside a sentence.
    ''' </summary>
    Public Function BaseProposedToString(ByVal IsProposed As Boolean, ByVal Optional CapitalizedFirstLetter As Boolean = True) As String
        Dim tmp As String
        If IsProposed Then
            tmp = LanguageResources.ResourcesUtil.GetString(3102) ' "proposed"
        Else
            tmp = LanguageResources.ResourcesUtil.GetString(3101) '"base"
        End If
        If CapitalizedFirstLetter Then : Return Global.GalviNor.Util.UtilModule.CapitalizedFirstLetter(tmp) : Else : Return tmp : End If
    End Function

    ''' <summary>
    ''' Unlike BaseProposedToString, this has no capitalization option and returns the resource text
    ''' as stored.
    ''' </summary>
    Public Function BaseProposedCaseToString(ByVal IsProposed As Boolean) As String
        If IsProposed Then
            Return LanguageResources.ResourcesUtil.GetString(1203) '"Proposed case" 
        Else
            Return LanguageResources.ResourcesUtil.GetString(1202) '"base case" 
        End If
    End Function


    ''' <summary>
    ''' The hydrogen HHV and LHV differ by 141800 - 121025 = 20775.
    ''' </summary>
    Public Const HHV_HYDROGEN As Decimal = 141800
    Public Const LHV_HYDROGEN As Decimal = 121025
    Public Const HHV_CARBON As Decimal = 32808
    Public Const HHV_SULFUR As Decimal = 9163

    ''' <summary>
    ''' Add to a Celsius value, e.g. 20 °C + 273.15 = 293.15 K.
    ''' </summary>
    Public Const CONVERSION_CELSIUS_TO_KELVIN As Decimal = 273.15
    Public Const CONVERSION_USGALON_TO_LITRE As Decimal = 3.78
    ''' <summary>
    ''' e.g. 10 hp * 0.746 = 7.46 kW.
    ''' </summary>
    Public Const CONVERSION_HP_TO_KW As Decimal = 0.746
    ''' <summary>
    ''' e.g. 100 TR * 3.52 = 352 kW.
    ''' </summary>
    Public Const CONVERSION_TR_TO_KW As Decimal = 3.52
    Public Const CONVERSION_CUBIC_FEET_TO_CUBIC_METER As Decimal = 35.287552
    Public Const PRESSION_ATMOSPHERIQUE As Decimal = 14.7
    Public Const CP_CV_RATIO As Decimal = 1.4
    Public Const OIL_DENSITY As Decimal = 900

    ''' <summary>
    ''' With IDEAL_GAS this gives 8.314 / 28.84 ≈ 0.288 per unit mass.
    ''' </summary>
    Public Const DEFAULT_MOLAR_MASS As Decimal = 28.84
    Public Const DEFAULT_SPECIFIC_HEAT_RATIO As Decimal = 1.4
    Public Const DEFAULT_COMPRESSIBILITY_FACTOR As Decimal = 1.0

    Public Const IDEAL_GAS As Decimal = 8.314
End Module

End Namespace
