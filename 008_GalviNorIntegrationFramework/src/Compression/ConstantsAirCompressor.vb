Namespace Compression
''' <summary>
''' Negative so they can never equal a valid zero-based list position.
''' </summary>
Public Module ConstantsAirCompressor
    Public Const AFTERCOOLER_INDEX As Integer = -1
    Public Const OILCOOLER_INDEX As Integer = -2
End Module

''' <summary>
''' Temperature scales of the compressed-air calculations: 0 °C in kelvins.
''' </summary>
Public Module Constante
    Public Const Zero_Celcius As Decimal = 273.15D

    Public Function CelToKel(ByVal Celsius As Decimal) As Decimal
        Return Celsius + Zero_Celcius
    End Function
End Module

''' <summary>
''' The two stages a new compressor starts with (Compressor.InitializeCompressor): the aftercooler
''' of the single unit and the first intercooler; UpdateCompressorStages then fits the intercoolers
''' to NbOfStage.
''' </summary>
Public Enum enumCompressorStageName
    SingleUnit = AFTERCOOLER_INDEX
    FirstStage = 1
End Enum

''' <summary>
''' Stage keys of CompressorStage the results builder names: StageOil the oil cooler; Main and
''' Booster the two keys it tests before the others (every key is tested once either way).
''' </summary>
Public Enum CompressorStageType
    Main = AFTERCOOLER_INDEX
    Booster = OILCOOLER_INDEX
    StageOil = OILCOOLER_INDEX
End Enum
End Namespace
