' Maps the economic and thermodynamic optimization modes to localized strings fetched by resource
' id, and parses those strings back by comparing against the same lookups. It also builds a
' mode-to-text dictionary, for example to fill a selection list. Parsing falls back to
' Thermodynamic, so any display text that cannot be recognised selects that mode.
Imports GalviNor.Integration.LanguageResources
Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Enumeration used to specify the optimization mode (economic, thermodynamic)
    ''' </summary>
    Public Module OptimizationMode
        Public Enum enumOptimizationMode
            Economic
            Thermodynamic
        End Enum

        Public Function GetOptimizationModes() As Dictionary(Of enumOptimizationMode, String)
            ' Keys are the enum values and values are their localized texts. Thermodynamic is
            ' added first, and Add would throw if a key were added twice.
            Dim modes As New Dictionary(Of enumOptimizationMode, String)()
            modes.Add(enumOptimizationMode.Thermodynamic, OptimizationModeToString(enumOptimizationMode.Thermodynamic))
            modes.Add(enumOptimizationMode.Economic, OptimizationModeToString(enumOptimizationMode.Economic))
            Return modes
        End Function

        Public Function OptimizationModeToString(ByVal Value As enumOptimizationMode) As String
            Select Case Value
                Case enumOptimizationMode.Economic
                    Return ResourcesUtil.GetString(13030)
                Case enumOptimizationMode.Thermodynamic
                    Return ResourcesUtil.GetString(13029)
            End Select
            ' Reached only for a value outside the enum, such as CType(7, enumOptimizationMode).
            Return ""
        End Function

        Public Function ParseOptimizationMode(ByVal Value As String) As enumOptimizationMode
            Select Case Value
                Case OptimizationModeToString(enumOptimizationMode.Economic)
                    Return enumOptimizationMode.Economic
                Case OptimizationModeToString(enumOptimizationMode.Thermodynamic)
                    Return enumOptimizationMode.Thermodynamic
            End Select
            ' Any text that matches neither localized string is treated as Thermodynamic.
            Return enumOptimizationMode.Thermodynamic
        End Function
    End Module
End Namespace
