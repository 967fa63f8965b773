Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Boiler_Room.FlashCondenser_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream


Namespace Boiler_Room.Boilerroom_System
    ''' <summary>
    ''' Converts boiler-room enumerations to display text and parses them back. Parsing never throws
    ''' on unknown text; it falls back to a default value.
    ''' </summary>
    Public Module BoilerRoomStringFunctions
        Private Const STR_OTHER_HEAT_RECOVERY As Integer = 937
        Private Const STR_FLASH_STEAM_FLOW_RATE As Integer = 1102
        Private Const STR_TEMP_DIFFERENCE As Integer = 1103
        Private Const STR_STEAM_SENT_TO_DEAERATOR As Integer = 1148
        Private Const STR_STEAM_NOT_RECOVERED As Integer = 1149
        Private Const STR_BLOWDOWN_NOT_FLASHED As Integer = 1150

        ''' <summary>
        ''' Convert the estimation enumeration to a string.
        ''' </summary>
        ''' <param name="Estimation">Flash estimation.</param>
        ''' <returns>Flash estimation as string.</returns>
        Public Function FlashEstimationToString(ByVal Estimation As enumEstimationMethod) As String
            ' Any value other than the two handled falls through to the flow-rate text. Such a
            ' value therefore parses back as SteamFlowRate.
            Select Case Estimation
                Case enumEstimationMethod.SteamFlowRate
                    Return ResourcesUtil.GetString(STR_FLASH_STEAM_FLOW_RATE)
                Case enumEstimationMethod.TemperatureDifference
                    Return ResourcesUtil.GetString(STR_TEMP_DIFFERENCE)
            End Select
            'default
            Return ResourcesUtil.GetString(STR_FLASH_STEAM_FLOW_RATE)
        End Function
        ''' <summary>
        ''' Parse the flash estimation from the string.
        ''' </summary>
        ''' <param name="Estimation">Flash estimation.</param>
        ''' <returns>Flash estimation.</returns>
        Public Function ParseFlashEstimation(ByVal Estimation As String) As enumEstimationMethod
            ' Nothing or empty text gives the same default as unmatched text.
            If (UtilModule.IsNullOrEmptyString(Estimation)) Then Return enumEstimationMethod.SteamFlowRate

            ' Both sides are upper-cased, so matching ignores case. The resource text is fetched
            ' on every call, so matching follows whatever GetString returns at that moment.
            Select Case Estimation.ToUpper
                Case ResourcesUtil.GetString(STR_FLASH_STEAM_FLOW_RATE).ToUpper
                    Return enumEstimationMethod.SteamFlowRate
                Case ResourcesUtil.GetString(STR_TEMP_DIFFERENCE).ToUpper
                    Return enumEstimationMethod.TemperatureDifference
                Case Else
                    Return enumEstimationMethod.SteamFlowRate
            End Select
        End Function
        ''' <summary>
        ''' Convert a boiler type to a string.
        ''' </summary>
        Public Function BoilerTypeToString(ByVal BoilerType As enumBoilerType) As String
            ' These texts are literals, not resources, so they do not change with the language. An
            ' unhandled value returns an empty string.
            Select Case BoilerType
                Case enumBoilerType.FireTube
                    Return "Firetube"
                Case enumBoilerType.WaterTube
                    Return "Watertube"
            End Select
            Return ""
        End Function
        ''' <summary>
        ''' Convert combustion air enumeration to string.
        ''' </summary>
        ''' <param name="CombustionAir">Combustion air enumeration</param>
        ''' <returns>Combustion air enumeration to string.</returns>
        Public Function CombustionAirToString(ByVal CombustionAir As enumCombustionAir) As String
            ' These are literal texts, like the boiler-type texts. An unhandled value returns an
            ' empty string.
            Select Case CombustionAir
                Case enumCombustionAir.AirCompressor
                    Return "Yes, air compressor"
                Case enumCombustionAir.No
                    Return "No"
                Case enumCombustionAir.Other
                    Return "Yes, other heat recovery"
                Case enumCombustionAir.Steam
                    Return "Yes, steam"
            End Select
            Return ""
        End Function
        ''' <summary>
        ''' Return the string for the enum FlashUtilisation parameter.
        ''' </summary>
        ''' <param name="FlashUtilisation">A flash utilisation scenario.</param>
        ''' <returns>The string associated to the param FlashUtilisation.</returns>
        Public Function FlashUtilisationToString(ByVal FlashUtilisation As enumFlashUtilisation) As String

            ' An unhandled value returns an empty string. ParseFlashUtilisation would read that as
            ' OtherHeatRecovery.
            Select Case FlashUtilisation
                Case enumFlashUtilisation.OtherHeatRecovery
                    Return ResourcesUtil.GetString(STR_OTHER_HEAT_RECOVERY)
                Case enumFlashUtilisation.SentToDeaerator
                    Return ResourcesUtil.GetString(STR_STEAM_SENT_TO_DEAERATOR)
                Case enumFlashUtilisation.FlashNotRecovered
                    Return ResourcesUtil.GetString(STR_STEAM_NOT_RECOVERED)
                Case enumFlashUtilisation.NotFlashed
                    Return ResourcesUtil.GetString(STR_BLOWDOWN_NOT_FLASHED)
            End Select
            Return ""
        End Function
        ''' <summary>
        ''' Parse a flash utilisation enumeration from the its string.
        ''' </summary>
        ''' <param name="FlashUtilisation">Flash Utilisation string.</param>
        ''' <returns>Flash utilisation enumeration.</returns>
        Public Function ParseFlashUtilisation(ByVal FlashUtilisation As String) As enumFlashUtilisation
            ' Nothing or empty text gives OtherHeatRecovery, which is the same result as unmatched
            ' text.
            If (UtilModule.IsNullOrEmptyString(FlashUtilisation)) Then Return enumFlashUtilisation.OtherHeatRecovery

            ' Unlike ParseFlashEstimation, this comparison is exact and case-sensitive. Each case
            ' uses FlashUtilisationToString output, so the two functions stay in step. If two
            ' resources ever return the same text, the first matching case wins.
            Select Case FlashUtilisation
                Case FlashUtilisationToString(enumFlashUtilisation.FlashNotRecovered)
                    Return enumFlashUtilisation.FlashNotRecovered
                Case FlashUtilisationToString(enumFlashUtilisation.OtherHeatRecovery)
                    Return enumFlashUtilisation.OtherHeatRecovery
                Case FlashUtilisationToString(enumFlashUtilisation.SentToDeaerator)
                    Return enumFlashUtilisation.SentToDeaerator
                Case FlashUtilisationToString(enumFlashUtilisation.NotFlashed)
                    Return enumFlashUtilisation.NotFlashed
                Case Else
                    Return enumFlashUtilisation.OtherHeatRecovery
            End Select

        End Function
        ''' <summary>
        ''' Parse a simplied flash condenser name associated to a blowdown name.
        ''' </summary>
        ''' <param name="CondensateName">Actual condensate name.</param>
        ''' <returns>Simplified Blowdown name.</returns>
        Public Function SanitizeFlashCondenserName(ByVal CondensateName As String) As String
            ' Cuts at the first " (", so "Flash 1 (Boiler 2)" gives "Flash 1". A name without " ("
            ' comes back unchanged. CondensateName must not be Nothing.
            Dim iPos As Integer = CondensateName.IndexOf(" (")
            If (iPos > -1) Then
                Return CondensateName.Substring(0, iPos)
            End If
            Return CondensateName
        End Function
        ''' <summary>
        ''' Sanitize name of a blowdown.
        ''' </summary>
        ''' <param name="BlowdownName">Actual blowdown name.</param>
        ''' <returns>Simplified Blowdown name.</returns>
        Public Function SanitizeBlowdownName(ByVal BlowdownName As String) As String

            ' Every occurrence of resource 908 is removed, then every occurrence of 909, wherever
            ' each appears in the name. BlowdownName must not be Nothing.
            If (BlowdownName.Contains(ResourcesUtil.GetString(908))) Then
                BlowdownName = BlowdownName.Replace(ResourcesUtil.GetString(908), "")
            End If
            If (BlowdownName.Contains(ResourcesUtil.GetString(909))) Then
                BlowdownName = BlowdownName.Replace(ResourcesUtil.GetString(909), "")
            End If

            Return BlowdownName
        End Function
        ''' <summary>
        ''' Indicates if the equipment name is the one of a flash utilisation.
        ''' </summary>
        ''' <param name="EquipmentName">Equipment name.</param>
        ''' <returns>True if the name ends with the flash utilisation suffix.</returns>
        Public Function IsEquipmentUtilisationFlash(ByVal EquipmentName As String) As Boolean
            ' Uses the same resource 909 that SanitizeBlowdownName strips. Only a match at the
            ' very end counts, compared under the current culture. EquipmentName must not be
            ' Nothing.
            Return EquipmentName.EndsWith(ResourcesUtil.GetString(909))
        End Function
        ''' <summary>
        ''' Parse the given string to make an associated enumeration for stream type.
        ''' </summary>
        ''' <param name="FluidTypeName">Fluid type name.</param>
        ''' <returns>Fluid type enumeration.</returns>
        Public Function ParseFluidPropertyType(ByVal FluidTypeName As String) As Substance.enumSubstanceState
            ' Nothing, empty and unmatched text all give Liquid. Only the gas stream types return
            ' Gas.
            If (UtilModule.IsNullOrEmptyString(FluidTypeName)) Then Return Substance.enumSubstanceState.Liquid

            ' The text must match StreamTypeToString output exactly, including case.
            Select Case FluidTypeName
                Case StreamType.StreamTypeToString(StreamType.enumStreamType.ProcessLiquid),
                    StreamType.StreamTypeToString(StreamType.enumStreamType.LiquidEffluent)
                    Return Substance.enumSubstanceState.Liquid
                Case StreamType.StreamTypeToString(StreamType.enumStreamType.ProcessGas),
                    StreamType.StreamTypeToString(StreamType.enumStreamType.GasEffluent)
                    Return Substance.enumSubstanceState.Gas
                Case StreamType.StreamTypeToString(StreamType.enumStreamType.BoilerFeedWater)
                    Return Substance.enumSubstanceState.Liquid
                Case StreamType.StreamTypeToString(StreamType.enumStreamType.WasteFlashSteam)
                    Return Substance.enumSubstanceState.Gas
            End Select

            Return Substance.enumSubstanceState.Liquid
        End Function
    End Module
End Namespace
