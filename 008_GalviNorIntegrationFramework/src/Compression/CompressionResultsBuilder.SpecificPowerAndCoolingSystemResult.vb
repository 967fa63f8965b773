' Builds result line nodes that set a base-model value beside a proposed-model value for
' compressed air equipment. One builder fills a specific-consumption line from each compressor's
' results. Where a compressor is absent, that side gets Decimal.MaxValue instead of staying empty.
' The other method looks up a named cooling system in both models and hands it to the line builder
' for the requested field.
Imports System.Collections.Generic
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Integration.Framework.BaseFramework.Common
Imports GalviNor.Units
Imports GalviNor.Units.Power
Imports GalviNor.Units.Power.AnnualEnergy
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.Compression
Namespace Compression
Partial Public Class CompressionResultsBuilder
    Inherits AResultsBuilder

#Region " Attributes "

#End Region ' Attributes

#Region "Common methods "

    ''' <summary>
    ''' Builds the specific consumption line for a pair of compressors. Either argument may be
    ''' Nothing, so a line is produced even when only one model has the equipment.
    ''' </summary>
    Private Function BuildCompressor_SpecificPowerUsageLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As AbstractLineNode
        'Specific power usage
        Dim PowerUnit As SpecificConsumptionCompressedAir.Unit = mobjUnitManager.GetUnitFor(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR, 81)
        Dim PowerUnits As List(Of AUnit) = UnitUtil.GetUnitsList(SpecificConsumptionCompressedAir.Unit.BaseUnit, 0)
        Dim FanSpecificPowerUsage As New MeasureLineNode("Specific consumption compressed air")
        FanSpecificPowerUsage.Topic = ResourcesUtil.GetString(3427, LanguageSelection.English)
        FanSpecificPowerUsage.Unit = PowerUnit
        ' A missing compressor is not left null: its side is filled with Decimal.MaxValue, so both
        ' Base and Proposed always hold a value.
        If BaseEquip IsNot Nothing Then
            FanSpecificPowerUsage.Base = New SpecificConsumptionCompressedAir(BaseEquip.CompressorResults.SpecificPowerUsage)
        Else
            FanSpecificPowerUsage.Base = New SpecificConsumptionCompressedAir(Decimal.MaxValue)
        End If
        ' Neither side is marked as linked, for both base and proposed.
        FanSpecificPowerUsage.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            FanSpecificPowerUsage.Proposed = New SpecificConsumptionCompressedAir(ProposedEquip.CompressorResults.SpecificPowerUsage)
        Else
            FanSpecificPowerUsage.Proposed = New SpecificConsumptionCompressedAir(Decimal.MaxValue)
        End If
        FanSpecificPowerUsage.ProposedLinked = False
        ' The difference between the two sides is shown, and values display with three decimals.
        FanSpecificPowerUsage.DifferenceVisible = True
        FanSpecificPowerUsage.UnitsList = PowerUnits
        FanSpecificPowerUsage.DecimalPrecision = 3
        Return FanSpecificPowerUsage
    End Function


    ''' <summary>
    ''' Resolves the named equipment in the base and proposed models, then dispatches on Field to
    ''' the builder for that cooling system line. It returns Nothing for fields that have no line
    ''' here.
    ''' </summary>
    Private Function BuildCoolingSystemResult(ByVal EquipmentName As String, ByVal Field As enumCoolingSystem) As AbstractLineNode
        Dim BaseEquip As BaseEquipment = Nothing
        Dim ProposedEquip As BaseEquipment = Nothing

        If mobjControllerTunnel.ModelBase IsNot Nothing Then
            ' Find may return equipment of another kind; the TypeOf test also fails on Nothing, so
            ' any non-CoolingSystem result is cleared. For example, a name that is a Compressor in
            ' the base model gives the builder Nothing for base.
            BaseEquip = mobjControllerTunnel.ModelBase.Equipments.Find(EquipmentName)
            If Not (TypeOf BaseEquip Is CoolingSystem) Then
                BaseEquip = Nothing
            End If
        End If
        ' Same rule for the proposed model: a model that is absent or holds no matching
        ' CoolingSystem leaves ProposedEquip as Nothing.
        If mobjControllerTunnel.ModelProposed IsNot Nothing Then
            ProposedEquip = mobjControllerTunnel.ModelProposed.Equipments.Find(EquipmentName)
            If Not (TypeOf ProposedEquip Is CoolingSystem) Then
                ProposedEquip = Nothing
            End If
        End If

        ' HRP_ fields and HR_ fields map one-to-one onto separate builders. Each builder gets the
        ' possibly-Nothing pair unchanged.
        Select Case Field
            Case enumCoolingSystem.HRP_EnergyAvailable : Return BuildCoolingSystem_EnergyAvailableLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HRP_InitialCompressedAirTemperature : Return BuildCoolingSystem_InitialCompressedAirTemperatureLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HRP_FinalCompressedAirTemperature : Return BuildCoolingSystem_FinalCompressedAirTemperatureLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HRP_InitialCoolingWaterAirTemperature : Return BuildCoolingSystem_InitialCoolingWaterAirTempWithoutHRLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HRP_AirFlowRate : Return BuildCoolingSystem_AirFlowRateLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HRP_InitialOilTemperature : Return BuildCoolingSystem_InitialOilTemperatureLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HRP_OilReturnTemperature : Return BuildCoolingSystem_OilReturnTemperatureLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HRP_OilFlowRate : Return BuildCoolingSystem_OilFlowRateLine(BaseEquip, ProposedEquip)

            Case enumCoolingSystem.HR_RemainingEnergyAvailable : Return BuildCoolingSystem_RemainingEnergyAvailableLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HR_InletCoolingWaterAirTemperature : Return BuildCoolingSystem_InletCoolingWaterTemperatureWithHRLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HR_OutletCoolingWaterAirTemperature : Return BuildCoolingSystem_OutletCoolingWaterTemperatureWithHRLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HR_CoolingWaterAirFlowRate : Return BuildCoolingSystem_CoolingWaterAirFlowRateLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HR_LMTDInHeatExchanger : Return BuildCoolingSystem_LMTDLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HR_EquipmentNotRequired : Return BuildCoolingSystem_EquipmentNotRequiredLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HR_HeatRecovered : Return BuildCoolingSystem_HeatRecoveredLine(BaseEquip, ProposedEquip)
            Case enumCoolingSystem.HR_ByPassFlowRate : Return BuildCoolingSystem_BypassFlowRateLine(BaseEquip, ProposedEquip)
            ' The process stream fields are listed explicitly but build no line, so callers get
            ' Nothing for them.
            Case enumCoolingSystem.HR_StreamName, enumCoolingSystem.HR_ProcessStreamInletTemperature, enumCoolingSystem.HR_ProcessStreamOutletTemperature, enumCoolingSystem.HR_TmaxProcessStream, enumCoolingSystem.HR_ProcessStreamFlowRate
                Return Nothing
        End Select

        ' Reached only when Field matches no case above, again yielding Nothing.
        Return Nothing
    End Function

#End Region ' Common methods

End Class
End Namespace
