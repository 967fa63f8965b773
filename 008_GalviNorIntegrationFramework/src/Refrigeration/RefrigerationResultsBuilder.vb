' Turns one named refrigeration item into one result row that compares its base model with its
' proposed model, for a results grid. BuildLine finds the item by name in both models through the
' controller tunnel. It picks a per-equipment builder from the item's runtime type, or builds a
' summary from the two whole models when the type is not one it handles. For compressors, the
' requested field picks one row builder. Each row builder fills Base, Proposed and display flags
' on a string or measure line node, and shows a placeholder on any side whose equipment is
' missing.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace Refrigeration
Partial Public Class RefrigerationResultsBuilder
    Inherits GalviNor.Integration.Framework.BaseFramework.Controller.AResultsBuilder

#Region " Attributes "

    ''' <summary>
    ''' Gives access to the base and proposed models. Every lookup in this class goes through it,
    ''' and when it is Nothing the public entry point returns Nothing instead of a row.
    ''' </summary>
    Private mobjControllerTunnel As IRefrigerationResultsBuilderToControllerTunnel

#End Region

#Region " Constructor "

    ''' <summary>
    ''' The unit manager goes to the base class, which makes it available to the row builders below
    ''' as mobjUnitManager; they use it to choose the display unit for each field. The tunnel is
    ''' kept so that equipment can be looked up later, on each BuildLine call.
    ''' </summary>
    Public Sub New(ByRef UnitManager As BaseFramework.Controller.AUnitManager, ByRef ControllerTunnel As IRefrigerationResultsBuilderToControllerTunnel)
        MyBase.New(UnitManager)
        mobjControllerTunnel = ControllerTunnel
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Entry point for one row: Field picks the quantity, EquipmentName picks the item. Returns
    ''' Nothing when there is no tunnel or when the chosen builder has no row for the field.
    ''' </summary>
    Public Overrides Function BuildLine(ByVal Field As Integer, Optional ByVal EquipmentName As String = "") As BaseFramework.CustomControl.AbstractLineNode
        If mobjControllerTunnel Is Nothing Then Return Nothing

        ' Both sides are fetched before the type is checked; either may be Nothing when the item
        ' exists in only one model, and the builders show a placeholder for that side.
        Dim ObjectBase As Object = mobjControllerTunnel.ModelBase.GetEquipment(EquipmentName)
        Dim ObjectProposed As Object = mobjControllerTunnel.ModelProposed.GetEquipment(EquipmentName)

        ' The type comes from GetEquipmentType, which looks in the base model first and then in
        ' the proposed model. Branches are tested in order, and the first exact type match wins.
        If GetEquipmentType(EquipmentName) Is GetType(Compressor) Then
            Return BuildCompressorResult(Field, ObjectBase, ObjectProposed)
        ElseIf GetEquipmentType(EquipmentName) Is GetType(Desuperheater) Then
            Return BuildDesuperheaterResult(Field, ObjectBase, ObjectProposed)
        ElseIf GetEquipmentType(EquipmentName) Is GetType(Oilcooler) Then
            Return BuildOilcoolerResult(Field, ObjectBase, ObjectProposed)
        ElseIf GetEquipmentType(EquipmentName) Is GetType(Subcooler) Then
            Return BuildSubcoolerResult(Field, ObjectBase, ObjectProposed)
        ElseIf GetEquipmentType(EquipmentName) Is GetType(Supercharger) Then
            Return BuildSuperchargerResult(Field, ObjectBase, ObjectProposed)
        Else
            ' Reached when no item has that name, or when the item's type matches none of the
            ' branches above; the row is then built from the two complete models instead of from
            ' single items.
            Return BuildResultSummaryResult(Field, mobjControllerTunnel.ModelBase, mobjControllerTunnel.ModelProposed)
        End If
    End Function

    ''' <summary>
    ''' Returns the runtime type of the named item, or Nothing when there is no tunnel or neither
    ''' model has the name. A Nothing type matches none of the GetType comparisons in BuildLine, so
    ''' that call falls through to the summary.
    ''' </summary>
    Private Function GetEquipmentType(ByVal Name As String) As Type
        If mobjControllerTunnel Is Nothing Then Return Nothing
        Dim curEquip As BaseFramework.BaseEquipment = mobjControllerTunnel.ModelBase.GetEquipment(Name)
        ' An item that was added only in the proposed model is still classified, so it reaches its
        ' own builder and not the summary.
        If curEquip Is Nothing Then curEquip = mobjControllerTunnel.ModelProposed.GetEquipment(Name)
        If curEquip Is Nothing Then Return Nothing
        Return curEquip.GetType
    End Function
#End Region

#Region " Compressor "

    ''' <summary>
    ''' Build One of the results of the Compressor
    ''' </summary>
    ''' <param name="Field">Field to build</param>
    ''' <param name="ObjectBase">Base Object</param>
    ''' <param name="ObjectProposed">Proposed Object</param>
    ''' <returns>Linenode</returns>
    Private Function BuildCompressorResult(ByVal Field As enumCompressor, ByVal ObjectBase As Object, ByVal ObjectProposed As Object) As BaseFramework.CustomControl.AbstractLineNode

        ' A Nothing side passes this check, so a compressor present in only one of the two models
        ' still gets a row. The method returns Nothing here when either side is a
        ' non-compressor object.
        If Not (TypeOf ObjectBase Is Compressor Or ObjectBase Is Nothing) OrElse Not (TypeOf ObjectProposed Is Compressor Or ObjectProposed Is Nothing) Then Return Nothing

        ' BuildLine passes Field as an Integer; here it is read as enumCompressor, so the caller's
        ' number must be one of these enum values. The trailing numbers match the resource ids the
        ' row builders use for their topics.
        Select Case Field
            Case enumCompressor.Result_COP '2228
                ' The type check above ensures that each object is a Compressor or Nothing, so the
                ' implicit conversion into the Compressor parameters below succeeds.
                Return BuildCompressor_COPLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_CompressorPowerUsage '2229
                Return BuildCompressor_PowerUsageLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_MotorPowerUsage '2611
                Return BuildCompressor_MotorPowerUsageLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_CompressorDischargeTemperature '2225
                Return BuildCompressor_DischargeTemperatureLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_EnergyAvailableSuperheat '2307
                Return BuildCompressor_EnergyAvailableSuperheatLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_CondensingTemperatureAtCompressorDischarge '2230
                Return BuildCompressor_CondensingTemperatureAtCondDischLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_EnergyAvailableSuperheatCondensation '2231
                Return BuildCompressor_EnergyAvailableSuperheatCondensationLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_OilTemperature '2232
                Return BuildCompressor_OilTemperatureLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_EnergyAvailableCoolingOil '2404
                Return BuildCompressor_EnergyAvailableCoolingOilLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_RefrigerantFlowRate '2309
                Return BuildCompressor_RefrigerantFlowRateLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_ElectricityCost '2041
                Return BuildCompressor_ElectricityCostLine(ObjectBase, ObjectProposed)

            Case enumCompressor.Result_ElectricityCO2Emissions
                Return BuildCompressor_ElectricityCO2EmissionsLine(ObjectBase, ObjectProposed)

        End Select
        ' A field number outside these cases produces no row.
        Return Nothing
    End Function

    ''' <summary>
    ''' COP is dimensionless, so it uses a plain string node: numbers are preformatted to one
    ''' decimal and no unit is attached.
    ''' </summary>
    Private Function BuildCompressor_COPLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode

        Dim retStringLine As New BaseFramework.CustomControl.StringLineNode
        Dim l As New BaseFramework.CustomControl.StringLineNode

        ' Topic text is fetched by numeric resource id, so the label follows the current language
        ' resources.
        l.Topic = ResourcesUtil.GetString(2228)
        l.Unit = ""
        'Values
        If BaseEquip IsNot Nothing Then
            ' FormatNumber rounds to one decimal, for example 3.46 becomes "3.5".
            l.Base = FormatNumber(BaseEquip.SystemCOPWithSaving, 1)
        Else
            ' When this side's compressor is missing, the cell shows Decimal.MaxValue formatted to
            ' one decimal rather than being left empty.
            l.Base = FormatNumber(Decimal.MaxValue, 1)
        End If
        ' Both value cells are marked not linked; every row builder in this file sets this.
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = FormatNumber(ProposedEquip.SystemCOPWithSaving, 1)
        Else
            l.Proposed = FormatNumber(Decimal.MaxValue, 1)
        End If

        ' A real difference is computed only when both sides exist. Otherwise the Difference cell
        ' gets the same placeholder as a missing value.
        If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing Then
            l.Difference = FormatDifferenceResults(BaseEquip.SystemCOPWithSaving, ProposedEquip.SystemCOPWithSaving, 1)
        Else
            l.Difference = FormatNumber(Decimal.MaxValue, 1)
        End If

        l.UnitVisible = False
        l.ProposedLinked = False
        l.DifferenceVisible = True
        ' Matches the one decimal used for Base, Proposed and Difference above.
        l.DecimalPrecision = 1
        Return l
    End Function

    ''' <summary>
    ''' Compressor power as a measure node: each side is converted into the user's unit for this
    ''' field and wrapped with that unit, so all cells share one unit.
    ''' </summary>
    Private Function BuildCompressor_PowerUsageLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        ' The unit manager looks up the unit by equipment category plus field, so each compressor
        ' result can keep its own chosen unit.
        Dim curUnit As Units.ElectricPower.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_CompressorPowerUsage)
        ' Gives the units the user can switch this row to; it is built from the electric power
        ' base unit and the second argument passed here.
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.ElectricPower.Unit.BaseUnit, 2)
        ' The string passed to the constructor names the measure category and must match the value
        ' type assigned to Base and Proposed.
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Electric power")
        l.Topic = ResourcesUtil.GetString(2229)

        If BaseEquip IsNot Nothing Then
            ' Value(curUnit) reads the stored quantity expressed in curUnit, and the new
            ' ElectricPower keeps that unit.
            l.Base = New Units.ElectricPower(BaseEquip.CompressorPowerUsageWithSaving.Value(curUnit), curUnit)
        Else
            ' For a missing side the placeholder is built without a unit argument, unlike the
            ' converted value above.
            l.Base = New Units.ElectricPower(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.ElectricPower(ProposedEquip.CompressorPowerUsageWithSaving.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.ElectricPower(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        ' Difference is not assigned on measure rows, unlike the string rows in this file, which
        ' compute it explicitly.
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' Follows the same pattern as the compressor power row, but reads the motor's power with
    ''' savings and uses its own field, so its unit choice is kept separately.
    ''' </summary>
    Private Function BuildCompressor_MotorPowerUsageLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.ElectricPower.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_MotorPowerUsage)
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.ElectricPower.Unit.BaseUnit, 2)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Electric power")
        l.Topic = ResourcesUtil.GetString(2611)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.ElectricPower(BaseEquip.MotorPowerUsageWithSaving.Value(curUnit), curUnit)
        Else
            l.Base = New Units.ElectricPower(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.ElectricPower(ProposedEquip.MotorPowerUsageWithSaving.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.ElectricPower(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' A temperature row built the same way; the unit list comes from the temperature base unit
    ''' with 1 as its second argument, not 2.
    ''' </summary>
    Private Function BuildCompressor_DischargeTemperatureLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_CompressorDischargeTemperature)
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Temperature")
        l.Topic = ResourcesUtil.GetString(2225)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.Temperature(BaseEquip.CompressorDischargeTemperature.Value(curUnit), curUnit)
        Else
            l.Base = New Units.Temperature(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.Temperature(ProposedEquip.CompressorDischargeTemperature.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.Temperature(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' A heat load row for superheat energy, built from the value with savings and shown with one
    ''' decimal.
    ''' </summary>
    Private Function BuildCompressor_EnergyAvailableSuperheatLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_EnergyAvailableSuperheat)
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Heat load")
        l.Topic = ResourcesUtil.GetString(2307)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.HeatLoad(BaseEquip.EnergyAvailableSuperheatWithSaving.Value(curUnit), curUnit)
        Else
            l.Base = New Units.HeatLoad(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.HeatLoad(ProposedEquip.EnergyAvailableSuperheatWithSaving.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.HeatLoad(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' Reads TSat_CompressorDischarge, the saturation temperature at discharge, and shows it in the
    ''' unit chosen for the condensing temperature field.
    ''' </summary>
    Private Function BuildCompressor_CondensingTemperatureAtCondDischLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_CondensingTemperatureAtCompressorDischarge)
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Temperature")
        l.Topic = ResourcesUtil.GetString(2230)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.Temperature(BaseEquip.TSat_CompressorDischarge.Value(curUnit), curUnit)
        Else
            l.Base = New Units.Temperature(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.Temperature(ProposedEquip.TSat_CompressorDischarge.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.Temperature(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' The field is superheat plus condensation, but the value read is
    ''' EnergyTotalAvailableRefrigerantWithSaving; this pairing decides what the row shows.
    ''' </summary>
    Private Function BuildCompressor_EnergyAvailableSuperheatCondensationLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_EnergyAvailableSuperheatCondensation)
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Heat load")
        l.Topic = ResourcesUtil.GetString(2231)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.HeatLoad(BaseEquip.EnergyTotalAvailableRefrigerantWithSaving.Value(curUnit), curUnit)
        Else
            l.Base = New Units.HeatLoad(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.HeatLoad(ProposedEquip.EnergyTotalAvailableRefrigerantWithSaving.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.HeatLoad(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' An oil temperature row with the same shape as the other temperature rows; it reads
    ''' OilTemperature directly, which has no savings variant.
    ''' </summary>
    Private Function BuildCompressor_OilTemperatureLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.Temperature.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_OilTemperature)
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.Temperature.Unit.BaseUnit, 1)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Temperature")
        l.Topic = ResourcesUtil.GetString(2232)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.Temperature(BaseEquip.OilTemperature.Value(curUnit), curUnit)
        Else
            l.Base = New Units.Temperature(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.Temperature(ProposedEquip.OilTemperature.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.Temperature(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' A heat load row for energy available from oil cooling, using the value with savings.
    ''' </summary>
    Private Function BuildCompressor_EnergyAvailableCoolingOilLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.HeatLoad.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_EnergyAvailableCoolingOil)
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.HeatLoad.Unit.BaseUnit, 2)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Heat load")
        l.Topic = ResourcesUtil.GetString(2404)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.HeatLoad(BaseEquip.EnergyAvailableFromOilWithSaving.Value(curUnit), curUnit)
        Else
            l.Base = New Units.HeatLoad(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.HeatLoad(ProposedEquip.EnergyAvailableFromOilWithSaving.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.HeatLoad(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 1
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' Mass flow uses its own unit list, with 5 as the second argument, and two decimals, where the
    ''' other measure rows here use one.
    ''' </summary>
    Private Function BuildCompressor_RefrigerantFlowRateLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode
        Dim curUnit As Units.MassFlow.Unit = mobjUnitManager.GetUnitFor(BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, enumCompressor.Result_RefrigerantFlowRate)
        ' Only this call passes 5; the other rows pass 1 or 2.
        Dim unitList As List(Of Units.AUnit) = Units.UnitUtil.GetUnitsList(Units.MassFlow.Unit.BaseUnit, 5)
        Dim l As New BaseFramework.CustomControl.MeasureLineNode("Mass flow")
        l.Topic = ResourcesUtil.GetString(2309)

        If BaseEquip IsNot Nothing Then
            l.Base = New Units.MassFlow(BaseEquip.RefrigerantFlowRateWithSaving.Value(curUnit), curUnit)
        Else
            l.Base = New Units.MassFlow(Decimal.MaxValue)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = New Units.MassFlow(ProposedEquip.RefrigerantFlowRateWithSaving.Value(curUnit), curUnit)
        Else
            l.Proposed = New Units.MassFlow(Decimal.MaxValue)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        l.UnitsList = unitList
        l.DecimalPrecision = 2
        l.Unit = curUnit
        Return l
    End Function

    ''' <summary>
    ''' Cost uses a string node, like COP, but has a visible currency unit and no decimals on the
    ''' real values.
    ''' </summary>
    Private Function BuildCompressor_ElectricityCostLine(ByVal BaseEquip As Compressor, ByVal ProposedEquip As Compressor) As BaseFramework.CustomControl.AbstractLineNode

        Dim retStringLine As New BaseFramework.CustomControl.StringLineNode
        Dim l As New BaseFramework.CustomControl.StringLineNode

        l.Topic = ResourcesUtil.GetString(2041)
        ' The unit label is also a resource string, so it is translated along with the topic.
        l.Unit = ResourcesUtil.GetString(109)
        'Values
        If BaseEquip IsNot Nothing Then
            ' Cost, in dollars a year, is shown with no decimals, e.g. 1234.6 becomes "1,235" in a
            ' culture that groups with commas.
            l.Base = FormatNumber(BaseEquip.ElectricityCost, 0)
        Else
            ' The placeholder for a missing side is formatted with one decimal, even though real
            ' costs use none.
            l.Base = FormatNumber(Decimal.MaxValue, 1)
        End If
        l.BaseLinked = False
        If ProposedEquip IsNot Nothing Then
            l.Proposed = FormatNumber(ProposedEquip.ElectricityCost, 0)
        Else
            l.Proposed = FormatNumber(Decimal.MaxValue, 1)
        End If

        If BaseEquip IsNot Nothing And ProposedEquip IsNot Nothing Then
            ' Difference is formatted with 0 decimals, matching the two cost cells above.
            l.Difference = FormatDifferenceResults(BaseEquip.ElectricityCost, ProposedEquip.ElectricityCost, 0)
        Else
            l.Difference = FormatNumber(Decimal.MaxValue, 1)
        End If
        l.ProposedLinked = False
        l.DifferenceVisible = True
        ' Sets the node's precision to match the whole-number formatting of the cost values.
        l.DecimalPrecision = 0
        Return l

    End Function

#End Region

End Class
End Namespace
