' Decides whether a losses report is needed by checking a base and a proposed direct-furnace case
' in turn. It returns True as soon as either case has walls, cooling systems with at least one
' circuit, or openings with at least one opening.
Imports GalviNor.ComponentModel
Imports GalviNor.Equipment.Unit
Imports GalviNor.ExceptionManagement
Imports GalviNor.Integration.Framework.BaseFramework.Data
Imports GalviNor.Integration.Framework.BaseFramework.Factory
Imports GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units.Enumeration

Namespace ThermalEquipment
    Partial Public Class ThermalEquipmentController
        Inherits BaseFramework.Controller.AComplexUtilityController
        Implements IHRToFurnaceTunnel


#Region "Methods"

        ''' <summary>
        ''' Verify if a LossesReport is required for this project
        ''' </summary>
        Private Shared Function IsRequiringLossesReport(ByVal Base As GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.IDirectFurnace,
                                                        ByVal Proposed As GalviNor.Integration.Framework.ThermalEquipment.Direct_Furnace.IDirectFurnace) As Boolean
            ' A Nothing case is skipped, so one present case can decide the result alone.
            If Base IsNot Nothing Then
                'Base case has items that can generates items to make a losses report
                If Base.HasWalls Then Return True
                ' The flag alone is not enough: with HasCoolingSystems True but zero circuits,
                ' control falls through to the openings check.
                If Base.HasCoolingSystems And Base.CoolingCircuits.Count > 0 Then Return True
                If Base.HasOpenings And Base.Openings.Count > 0 Then Return True
            End If
            ' Reached only when Base gives no reason, and it applies the same three checks.
            If Proposed IsNot Nothing Then
                'Proposed case has items
                If Proposed.HasWalls Then Return True
                If Proposed.HasCoolingSystems And Proposed.CoolingCircuits.Count > 0 Then Return True
                If Proposed.HasOpenings And Proposed.Openings.Count > 0 Then Return True
            End If
            ' Both cases are Nothing or lack walls and non-empty cooling circuits and openings.
            Return False
        End Function


#End Region


    End Class


End Namespace
