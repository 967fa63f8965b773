Namespace Compression
''' <summary>
''' Negative so they can never equal a valid zero-based list position.
''' </summary>
Public Module ConstantsAirCompressor
    Public Const AFTERCOOLER_INDEX As Integer = -1
    Public Const OILCOOLER_INDEX As Integer = -2
End Module
End Namespace
