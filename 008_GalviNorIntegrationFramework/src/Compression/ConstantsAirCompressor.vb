Namespace Compression
''' <summary>
''' Negative so they can never equal a valid zero-based list position.
''' </summary>
Public Module ConstantsAirCompressor
    Public Const AFTERCOOLER_INDEX As Integer = -1
    Public Const OILCOOLER_INDEX As Integer = -2
End Module

''' <summary>
''' The two stage keys of CompressorStage the results builder tests before the other keys (every
''' key is tested once either way): the aftercooler and the oil cooler.
''' </summary>
Public Enum CompressorStageType
    Main = AFTERCOOLER_INDEX
    Booster = OILCOOLER_INDEX
End Enum
End Namespace
