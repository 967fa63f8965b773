' Decides how a cooling system's heat recovery results are produced: it turns away missing or
' invalid systems, marks systems with no stream name with Decimal.MaxValue, and otherwise passes
' the results object to the direct or indirect routine.
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.BaseFramework

Imports System.Math


Namespace Compression

    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom

#Region " Private Functions "

        Private Function CoolingSystem_HeatRecoveryResults(ByRef CoolingSystem As CoolingSystem, ByRef Results As CoolingSystemResults) As CoolingSystemResults

            ' Results is passed ByRef, so an object created here also replaces the caller's
            ' Nothing reference.
            If Results Is Nothing Then
                Results = New CoolingSystemResults
            End If

            ' These early exits return a separate CoolingSystemResults built from Nothing, not the
            ' Results object passed in or created above.
            If CoolingSystem Is Nothing Then
                Return New CoolingSystemResults(Nothing)
            End If

            If Not CoolingSystem.IsValid Then
                Return New CoolingSystemResults(Nothing)
            End If

            If UtilModule.IsNullOrEmptyString(CoolingSystem.StreamName) Then
                ' This variable is not defined some HeatRecovery when there are No Streams.
                Results.SetHeatRecoveryResults(Decimal.MaxValue)
                Return Results
            End If

            ' Both branches receive the same Results instance, and that instance is what gets
            ' returned.
            If CoolingSystem.IsDirectHeatRecovery Then
                CoolingSystem_DirectResults(CoolingSystem, Results)
            Else
                CoolingSystem_IndirectResults(CoolingSystem, Results)
            End If

            Return Results

        End Function

#End Region 'Private Functions

    End Class


End Namespace
