' Builds compression equipment objects from a type code, either new or as copies of an existing
' object, and hands out one shared factory. The constructor is private, so callers get the factory
' through GetFactory and then call either CreateEquipment overload. Both overloads return Nothing
' for codes this factory does not handle.
Imports GalviNor.Integration.Framework.BaseFramework
Namespace Compression
    Public Class CompressionFactory
        Inherits AEquipementFactory

        ''' <summary>
        ''' Holds the single instance that the first GetFactory call creates.
        ''' </summary>
        Private Shared mobjFactory As CompressionFactory

        Private Sub New()

        End Sub

        Public Overrides Function CreateEquipment(Type As BaseEquipmentType) As BaseEquipment
            Select Case Type
                ' Both compressor codes build the same Compressor class, and this overload does
                ' not pass the code to it.
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    Return New Compressor()
                Case BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    Return New Compressor()
                Case BaseEquipmentType.COOLINGSYSTEM
                    Return New CoolingSystem()
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    Return New CentralizedAftercooler()
                Case BaseEquipmentType.COMPRESSOR_STAGE
                    Return New CompressorStage()
            End Select
            ' Any code not listed above falls through to Nothing, so callers must check the
            ' result.
            Return Nothing
        End Function

        Public Overrides Function CreateEquipment(Equipment As BaseEquipment, CopyReferences As Boolean) As Object
            If Equipment Is Nothing Then Return Nothing
            Select Case Equipment.EquipmentType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    ' This check comes before the CType cast. An object whose EquipmentType says
                    ' compressor but whose class differs gives Nothing, not an
                    ' InvalidCastException.
                    If Not TypeOf (Equipment) Is Compressor Then Return Nothing
                    Return New Compressor(CType(Equipment, Compressor), CopyReferences)
                Case BaseEquipmentType.COOLINGSYSTEM
                    If Not TypeOf (Equipment) Is CoolingSystem Then Return Nothing
                    Return New CoolingSystem(CType(Equipment, CoolingSystem), CopyReferences)
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    If Not TypeOf (Equipment) Is CentralizedAftercooler Then Return Nothing
                    Return New CentralizedAftercooler(CType(Equipment, CentralizedAftercooler), CopyReferences)
                Case BaseEquipmentType.COMPRESSOR_STAGE
                    If Not TypeOf (Equipment) Is CompressorStage Then Return Nothing
                    Return New CompressorStage(CType(Equipment, CompressorStage), CopyReferences)
            End Select
            Return Nothing
        End Function

        Public Shared Function GetFactory() As AEquipementFactory
            ' The first call builds the factory, and every later call returns that same object.
            If mobjFactory Is Nothing Then mobjFactory = New CompressionFactory()
            Return mobjFactory
        End Function


    End Class

End Namespace
