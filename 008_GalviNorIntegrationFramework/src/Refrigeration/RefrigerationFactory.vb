' Builds refrigeration equipment objects from an equipment type code, either as new default
' instances or as copies of an existing one. A single shared factory is handed out through
' GetFactory. Both creation paths map the same codes to the same classes, and an unmatched code
' gives Nothing.
Option Explicit On
Option Strict On


Namespace Refrigeration
    ''' <remarks>Implements a Singleton</remarks>
    Public Class RefrigerationFactory : Inherits BaseFramework.AEquipementFactory
        Private Sub New()

        End Sub
        ''' <summary>
        ''' Stays Nothing until the first GetFactory call, then holds the instance returned by every
        ''' later call.
        ''' </summary>
        Private Shared mobjFactory As RefrigerationFactory
        ''' <summary>
        ''' A code with no case here falls through to Return Nothing, so callers must check the
        ''' result before using it.
        ''' </summary>
        Public Overrides Function CreateEquipment(ByVal Type As BaseFramework.BaseEquipmentType) As BaseFramework.BaseEquipment
            Select Case Type
                Case Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, _
                    BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    Return New Compressor
                Case Integration.Framework.BaseFramework.BaseEquipmentType.DESUPERHEATER
                    Return New Desuperheater
                Case Integration.Framework.BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
                    Return New Oilcooler
                Case Integration.Framework.BaseFramework.BaseEquipmentType.SUBCOOLER
                    Return New Subcooler
                Case Integration.Framework.BaseFramework.BaseEquipmentType.SUPERCHARGER
                    Return New Supercharger
            End Select
            Return Nothing
        End Function


        ''' <summary>
        ''' CopyReferences is passed unchanged to the matching class's copy constructor; the result
        ''' is typed Object but is one of these equipment classes or Nothing.
        ''' </summary>
        Public Overrides Function CreateEquipment(ByVal Equipment As BaseFramework.BaseEquipment, ByVal CopyReferences As Boolean) As Object
            If Equipment Is Nothing Then Return Nothing
            ' Both compressor types copy a Compressor, matching the create method above.
            Select Case Equipment.EquipmentType
                Case BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, _
                    BaseFramework.BaseEquipmentType.COMPRESSORCOMPRESSEDAIR
                    ' The type code and the runtime class are checked separately, so an object
                    ' whose code and class disagree returns Nothing instead of failing at
                    ' DirectCast.
                    If TypeOf Equipment Is Compressor = False Then Return Nothing
                    Return New Compressor(DirectCast(Equipment, Compressor), CopyReferences)
                Case BaseFramework.BaseEquipmentType.DESUPERHEATER
                    If TypeOf Equipment Is Desuperheater = False Then Return Nothing
                    Return New Desuperheater(DirectCast(Equipment, Desuperheater), CopyReferences)
                Case BaseFramework.BaseEquipmentType.OILCOOLERREFRIGERATION
                    If TypeOf Equipment Is Oilcooler = False Then Return Nothing
                    Return New Oilcooler(DirectCast(Equipment, Oilcooler), CopyReferences)
                Case BaseFramework.BaseEquipmentType.SUBCOOLER
                    If TypeOf Equipment Is Subcooler = False Then Return Nothing
                    Return New Subcooler(DirectCast(Equipment, Subcooler), CopyReferences)
                Case BaseFramework.BaseEquipmentType.SUPERCHARGER
                    If TypeOf Equipment Is Supercharger = False Then Return Nothing
                    Return New Supercharger(DirectCast(Equipment, Supercharger), CopyReferences)
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Returned as the base factory type, so callers reach CreateEquipment through the abstract
        ''' class.
        ''' </summary>
        Public Shared Function GetFactory() As BaseFramework.AEquipementFactory
            If mobjFactory Is Nothing Then
                mobjFactory = New RefrigerationFactory
            End If
            Return mobjFactory
        End Function
    End Class

End Namespace
