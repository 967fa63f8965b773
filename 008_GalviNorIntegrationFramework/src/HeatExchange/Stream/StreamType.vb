' Converts between the stream classification enum and its display text, and groups classifications
' into process, effluent and utility categories. StreamTypeToString looks each name up in the
' language resources by a fixed numeric id. ParseStreamType inverts that by calling
' StreamTypeToString for each candidate and comparing the results, so both directions depend on
' the same resource strings and the same LanguageSelection. A name that matches no candidate comes
' back as Other, the user-defined classification. The three Is functions are plain membership
' tests that need no resource lookups.
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.Stream
    <CLSCompliant(True)> Public Module StreamType

#Region "Enums"

        ''' <summary>
        ''' Values are assigned explicitly, so inserting a member elsewhere does not renumber the
        ''' existing ones. Other is the only negative value.
        ''' </summary>
        <CLSCompliant(True)> Public Enum enumStreamType As Integer
            Other = -1        'Classification applied to a stream that is defined by the user
            ''' <summary>
            ''' Unmatched has no display text: StreamTypeToString returns an empty string for it,
            ''' and ParseStreamType never produces it.
            ''' </summary>
            Unmatched = 0
            ProcessLiquid = 1
            ProcessGas = 2
            LiquidEffluent = 3
            GasEffluent = 4
            BoilerFeedWater = 5
            WasteFlashSteam = 6
            CombustionAir = 7
            HotUtility = 8
            ColdUtility = 9
            Environment = 10
            CoolingFluid = 11
            UtilityWasteHeat = 12
            Liquid = 13
            Gas = 14
            ProcessSolid = 15
            SolidEffluent = 16
        End Enum

#End Region

#Region "Functions"

        ''' <summary>
        ''' Each handled member maps to one resource id with LanguageSelection.Default. The ids are
        ''' not in enum order; for example, CombustionAir uses 1414 and HotUtility uses 1101.
        ''' </summary>
        Public Function StreamTypeToString(streamType As enumStreamType) As String

            Select Case streamType
                Case enumStreamType.ProcessLiquid
                    Return ResourcesUtil.GetString(968, LanguageSelection.Default)

                Case enumStreamType.ProcessGas
                    Return ResourcesUtil.GetString(969, LanguageSelection.Default)

                Case enumStreamType.LiquidEffluent
                    Return ResourcesUtil.GetString(970, LanguageSelection.Default)

                Case enumStreamType.GasEffluent
                    Return ResourcesUtil.GetString(971, LanguageSelection.Default)

                Case enumStreamType.BoilerFeedWater
                    Return ResourcesUtil.GetString(972, LanguageSelection.Default)

                Case enumStreamType.WasteFlashSteam
                    Return ResourcesUtil.GetString(973, LanguageSelection.Default)

                Case enumStreamType.CombustionAir
                    Return ResourcesUtil.GetString(1414, LanguageSelection.Default)

                Case enumStreamType.HotUtility
                    Return ResourcesUtil.GetString(1101, LanguageSelection.Default)

                Case enumStreamType.ColdUtility
                    Return ResourcesUtil.GetString(974, LanguageSelection.Default)

                Case enumStreamType.Environment
                    Return ResourcesUtil.GetString(975, LanguageSelection.Default)

                Case enumStreamType.CoolingFluid
                    Return ResourcesUtil.GetString(976, LanguageSelection.Default)

                Case enumStreamType.UtilityWasteHeat
                    Return ResourcesUtil.GetString(977, LanguageSelection.Default)

                Case enumStreamType.Liquid
                    Return ResourcesUtil.GetString(978, LanguageSelection.Default)

                Case enumStreamType.Gas
                    Return ResourcesUtil.GetString(979, LanguageSelection.Default)

                Case enumStreamType.ProcessSolid
                    Return ResourcesUtil.GetString(980, LanguageSelection.Default)

                Case enumStreamType.SolidEffluent
                    Return ResourcesUtil.GetString(981, LanguageSelection.Default)

                    ' Enum enumStreamType.Other is not handled here

            End Select

            ' Reached for Other, for Unmatched and for any integer cast to the enum that names no
            ' member, so callers get an empty string rather than an exception.
            Return ""

        End Function

        ''' <summary>
        ''' The cases are tried top to bottom, and each one does its own resource lookup, so a name
        ''' near the end can cost up to sixteen lookups. If two resource strings were ever
        ''' identical, the earlier case in this list would win. The case order here differs from the
        ''' enum order: BoilerFeedWater is tested first.
        ''' </summary>
        Public Function ParseStreamType(name As String) As enumStreamType

            ' Select Case on strings uses ordinary string equality, so the name must match the
            ' resource text exactly as StreamTypeToString returns it.
            Select Case name
                Case StreamTypeToString(enumStreamType.BoilerFeedWater)
                    Return enumStreamType.BoilerFeedWater

                Case StreamTypeToString(enumStreamType.LiquidEffluent)
                    Return enumStreamType.LiquidEffluent

                Case StreamTypeToString(enumStreamType.ProcessLiquid)
                    Return enumStreamType.ProcessLiquid

                Case StreamTypeToString(enumStreamType.ProcessGas)
                    Return enumStreamType.ProcessGas

                Case StreamTypeToString(enumStreamType.GasEffluent)
                    Return enumStreamType.GasEffluent

                Case StreamTypeToString(enumStreamType.WasteFlashSteam)
                    Return enumStreamType.WasteFlashSteam

                Case StreamTypeToString(enumStreamType.CombustionAir)
                    Return enumStreamType.CombustionAir

                Case StreamTypeToString(enumStreamType.HotUtility)
                    Return enumStreamType.HotUtility

                Case StreamTypeToString(enumStreamType.ColdUtility)
                    Return enumStreamType.ColdUtility

                Case StreamTypeToString(enumStreamType.Environment)
                    Return enumStreamType.Environment

                Case StreamTypeToString(enumStreamType.CoolingFluid)
                    Return enumStreamType.CoolingFluid

                Case StreamTypeToString(enumStreamType.UtilityWasteHeat)
                    Return enumStreamType.UtilityWasteHeat

                Case StreamTypeToString(enumStreamType.Liquid)
                    Return enumStreamType.Liquid

                Case StreamTypeToString(enumStreamType.Gas)
                    Return enumStreamType.Gas

                Case StreamTypeToString(enumStreamType.ProcessSolid)
                    Return enumStreamType.ProcessSolid

                Case StreamTypeToString(enumStreamType.SolidEffluent)
                    Return enumStreamType.SolidEffluent

                ' Any unrecognised name falls here, including text from a different language
                ' selection, so the result is Other, never Unmatched.
                Case Else
                    Return enumStreamType.Other
            End Select

        End Function

        ''' <summary>
        ''' True only for ProcessLiquid, ProcessGas and ProcessSolid. The generic Liquid and Gas
        ''' members do not count as process streams.
        ''' </summary>
        Public Function IsStreamTypeProcess(StreamType As enumStreamType) As Boolean
            If StreamType = enumStreamType.ProcessLiquid Then
                Return True
            ElseIf StreamType = enumStreamType.ProcessGas Then
                Return True
            ElseIf StreamType = enumStreamType.ProcessSolid Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' True only for LiquidEffluent, GasEffluent and SolidEffluent. WasteFlashSteam and
        ''' UtilityWasteHeat are not treated as effluents here.
        ''' </summary>
        Public Function IsStreamTypeEffluent(StreamType As enumStreamType) As Boolean
            If StreamType = enumStreamType.LiquidEffluent Then
                Return True
            ElseIf StreamType = enumStreamType.GasEffluent Then
                Return True
            ElseIf StreamType = enumStreamType.SolidEffluent Then
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Only HotUtility and ColdUtility count as utilities. CoolingFluid, UtilityWasteHeat,
        ''' BoilerFeedWater and CombustionAir all return False.
        ''' </summary>
        Public Function IsUtilityType(StreamType As enumStreamType) As Boolean
            If StreamType = enumStreamType.ColdUtility Then
                Return True
            ElseIf StreamType = enumStreamType.HotUtility Then
                Return True
            Else
                Return False
            End If

        End Function

#End Region

    End Module

End Namespace
