Namespace Refrigeration

Partial Public Class RefrigerationResultsBuilder
    Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AResultsBuilder

#Region " Member variables "

#End Region

#Region " Compressor results builder functions "

    ''' <summary>
    ''' Builds the compressor CO2 emissions line. Unlike the desuperheater lines, no visibility
    ''' check applies: a side shows a value whenever its equipment is not Nothing.
    ''' </summary>
    Private Function BuildCompressor_ElectricityCO2EmissionsLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, 61)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 7)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Mass flow")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(14184, CType(0, LanguageResources.LanguageSelection))
        objResultLine.Unit = enuUnit
        'Set the base equipment value
        If BaseEquip IsNot Nothing Then
            ' The raw emissions figure is wrapped as KiloPerYear and is not converted to enuUnit
            ' here, unlike the desuperheater lines, which convert before wrapping.
            objResultLine.Base = New Units.MassFlow(BaseEquip.ElectricityCO2Emissions, Units.MassFlow.Unit.KiloPerYear)
        Else
            ' Decimal.MaxValue is the marker for a side with no value. Every builder in this file
            ' uses it for an absent or hidden side, so a new builder should use the same marker.
            objResultLine.Base = New Units.MassFlow(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing Then
            ' The proposed side follows the same rule as the base: the raw emissions are wrapped
            ' as KiloPerYear, and the marker is used when the equipment is Nothing.
            objResultLine.Proposed = New Units.MassFlow(ProposedEquip.ElectricityCO2Emissions, Units.MassFlow.Unit.KiloPerYear)
        Else
            objResultLine.Proposed = New Units.MassFlow(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        Return objResultLine
    End Function

#End Region

#Region " Desuperheater results builder functions "

    ''' <summary>
    ''' Dispatches one desuperheater field to the builder for its line. Callers receive Nothing when
    ''' no line is built.
    ''' </summary>
    Private Function BuildDesuperheaterResult(ByVal Field As enumDesuperheater, ByVal ObjectBase As Object, ByVal ObjectProposed As Object) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        ' Both type tests are always evaluated. The early exit fires when either base or proposed
        ' is something other than a Desuperheater or Nothing; otherwise the Object arguments
        ' are converted to Desuperheater implicitly when passed to the builders below.
        If Not ((TypeOf ObjectBase Is Desuperheater) Or (ObjectBase Is Nothing)) Or Not ((TypeOf ObjectProposed Is Desuperheater) Or (ObjectProposed Is Nothing)) Then
            Return Nothing
        End If
        Select Case Field
            Case enumDesuperheater.HRP_RefrigerantInitialTemperature
                Return BuildDesuperheater_RefrigerantInitialTemperatureLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HRP_CondensingTemperature
                Return BuildDesuperheater_CondensingTemperatureLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HRP_EnergyAvailableSuperheat
                Return BuildDesuperheater_EnergyAvailableSuperheatLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HRP_EnergyAvailableCondensation
                Return BuildDesuperheater_EnergyAvailableCondensationLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HRP_RefrigerantFlowRate
                Return BuildDesuperheater_RefrigerantFlowRateLine(ObjectBase, ObjectProposed)

                'Heat Recovery results

            Case enumDesuperheater.HR_HeatRecovered
                Return BuildDesuperheater_HeatRecoveredLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HR_RefrigerantInletTemperature
                Return BuildDesuperheater_RefrigerantInletTemperatureLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HR_RefrigerantOutletTemperature
                Return BuildDesuperheater_RefrigerantOutletTemperatureLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HR_CondensingFlowRateInDesuperheater
                Return BuildDesuperheater_CondensingFlowRateInDesuperheaterLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HR_RemainingEnergyAvailableSuperheat
                Return BuildDesuperheater_RemainingEnergyAvailableSuperheatLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HR_RemainingEnergyAvailableCondensation
                Return BuildDesuperheater_RemainingEnergyAvailableCondensationLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HR_LMTDInDesuperheater
                Return BuildDesuperheater_LMTDInDesuperheaterLine(ObjectBase, ObjectProposed)
            Case enumDesuperheater.HR_ProcessStreamInletTemperature
            Case enumDesuperheater.HR_ProcessStreamOutletTemperature
            Case enumDesuperheater.HR_TmaxProcessStream
            Case enumDesuperheater.HR_ProcessStreamFlowRate
        End Select
        ' Any field that does not return from a case above yields Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the refrigerant initial temperature line. Each side shows only when the potential
    ''' results check allows it.
    ''' </summary>
    Private Function BuildDesuperheater_RefrigerantInitialTemperatureLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 20)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Temperature")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2306, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            ' The value is converted to the selected unit before wrapping, so the line holds the
            ' number in the unit it displays.
            objResultLine.Base = New Units.Temperature(BaseEquip.Tin.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.Temperature(ProposedEquip.Tin.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

    ''' <summary>
    ''' Builds the condensing temperature line from T2_SatRC. The visibility rule is the same as for
    ''' the other potential results.
    ''' </summary>
    Private Function BuildDesuperheater_CondensingTemperatureLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 21)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Temperature")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2222, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            objResultLine.Base = New Units.Temperature(BaseEquip.T2_SatRC.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.Temperature(ProposedEquip.T2_SatRC.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

    ''' <summary>
    ''' Builds the energy available from superheat line as a heat load in the selected unit.
    ''' </summary>
    Private Function BuildDesuperheater_EnergyAvailableSuperheatLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 22)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Heat load")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2307, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            ' Superheat energy is taken from EnergyAvailableFromRefrigerant.
            objResultLine.Base = New Units.HeatLoad(BaseEquip.EnergyAvailableFromRefrigerant.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.HeatLoad(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.HeatLoad(ProposedEquip.EnergyAvailableFromRefrigerant.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.HeatLoad(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

    ''' <summary>
    ''' Builds the energy available from condensation line as a heat load in the selected unit.
    ''' </summary>
    Private Function BuildDesuperheater_EnergyAvailableCondensationLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 23)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Heat load")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2308, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            ' Condensation energy is taken from EnergyCondensingTemperature, not from the
            ' superheat property.
            objResultLine.Base = New Units.HeatLoad(BaseEquip.EnergyCondensingTemperature.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.HeatLoad(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.HeatLoad(ProposedEquip.EnergyCondensingTemperature.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.HeatLoad(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

    ''' <summary>
    ''' Builds the refrigerant mass flow line. The raw flow rate needs an explicit unit before it
    ''' can be converted.
    ''' </summary>
    Private Function BuildDesuperheater_RefrigerantFlowRateLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 24)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 5)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Mass flow")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2309, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            ' Flowrate is read as a bare number in kilograms per second, so it is first wrapped in
            ' that unit and then re-read in the selected unit. If the selected unit were per hour,
            ' a value of 0.5 per second would become 1800.
            objResultLine.Base = New Units.MassFlow(BaseEquip.Flowrate, Units.MassFlow.Unit.KiloPerSecond)
            ' The line is rebuilt so that the stored number and its unit agree, the same way the
            ' other desuperheater lines convert through Value(enuUnit).
            objResultLine.Base = New Units.MassFlow(objResultLine.Base.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.MassFlow(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowPotentialResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            ' The proposed flow rate goes through the same two steps as the base: wrap in
            ' KiloPerSecond, then convert to the selected unit.
            objResultLine.Proposed = New Units.MassFlow(ProposedEquip.Flowrate, Units.MassFlow.Unit.KiloPerSecond)
            objResultLine.Proposed = New Units.MassFlow(objResultLine.Proposed.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.MassFlow(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        ' Flow lines are shown to two decimals, while temperatures, heat loads and emissions use
        ' one.
        objResultLine.DecimalPrecision = 2
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

#Region " Heat Recovery results "

    ''' <summary>
    ''' Builds the heat recovered line, shown only when heat recovery results are allowed for that
    ''' side.
    ''' </summary>
    Private Function BuildDesuperheater_HeatRecoveredLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 40)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Heat load")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(1803, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            objResultLine.Base = New Units.HeatLoad(BaseEquip.HeatRecovery.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.HeatLoad(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.HeatLoad(ProposedEquip.HeatRecovery.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.HeatLoad(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

    ''' <summary>
    ''' Builds the refrigerant inlet temperature line for the heat recovery section.
    ''' </summary>
    Private Function BuildDesuperheater_RefrigerantInletTemperatureLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 41)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Temperature")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2310, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            ' This reads the same Tin property as the refrigerant initial temperature line. Only
            ' the visibility check and the topic text differ.
            objResultLine.Base = New Units.Temperature(BaseEquip.Tin.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.Temperature(ProposedEquip.Tin.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

    ''' <summary>
    ''' Builds the refrigerant outlet temperature line from Tout, gated by the heat recovery check.
    ''' </summary>
    Private Function BuildDesuperheater_RefrigerantOutletTemperatureLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 42)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Temperature")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2311, CType(0, LanguageResources.LanguageSelection))
        objResultLine.Unit = Units.Temperature.Unit.Celsius
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            objResultLine.Base = New Units.Temperature(BaseEquip.Tout.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.Temperature(ProposedEquip.Tout.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.Temperature(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 1
        ' The line ends up in the selected unit, matching the values converted with enuUnit above.
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

    ''' <summary>
    ''' Builds the mass flow condensing in the desuperheater line for the heat recovery section.
    ''' </summary>
    Private Function BuildDesuperheater_CondensingFlowRateInDesuperheaterLine(ByVal BaseEquip As Desuperheater, ByVal ProposedEquip As Desuperheater) As GalviNor.Integration.Framework.BaseFramework.CustomControl.AbstractLineNode
        'Get the selected unit for the measure
        Dim enuUnit As Units.MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.DESUPERHEATER, 43)
        'Build the list of units to be associated to the line 
        Dim lstUnits As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 5)
        'Create a new line control and fill him with correspondent values
        Dim objResultLine As New GalviNor.Integration.Framework.BaseFramework.CustomControl.MeasureLineNode("Mass flow")
        objResultLine.Topic = LanguageResources.ResourcesUtil.GetString(2312, CType(0, LanguageResources.LanguageSelection))
        'Set the base equipment value
        If BaseEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(BaseEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, False) Then
            ' Unlike Flowrate, this property already carries its own unit, so it converts straight
            ' to the selected unit with no KiloPerSecond step.
            objResultLine.Base = New Units.MassFlow(BaseEquip.Mass_flow_condensing_desuperheater.Value(enuUnit), enuUnit)
        Else
            objResultLine.Base = New Units.MassFlow(Decimal.MaxValue)
        End If
        objResultLine.BaseLinked = False
        'Set the proposed equipment value
        If ProposedEquip IsNot Nothing AndAlso mobjControllerTunnel.CanShowHeatRecoveryResults(ProposedEquip.Name, BaseFramework.BaseEquipmentType.DESUPERHEATER, True) Then
            objResultLine.Proposed = New Units.MassFlow(ProposedEquip.Mass_flow_condensing_desuperheater.Value(enuUnit), enuUnit)
        Else
            objResultLine.Proposed = New Units.MassFlow(Decimal.MaxValue)
        End If
        objResultLine.ProposedLinked = False
        objResultLine.DifferenceVisible = True
        objResultLine.UnitsList = lstUnits
        objResultLine.DecimalPrecision = 2
        objResultLine.Unit = enuUnit
        Return objResultLine
    End Function

#End Region

#End Region

End Class
End Namespace
