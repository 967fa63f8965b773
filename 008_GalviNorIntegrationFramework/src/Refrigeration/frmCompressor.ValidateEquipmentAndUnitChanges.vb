' Moves the compressor form's text-box entries into either the base or the proposed equipment
' object, and keeps stored quantities in step with the unit pickers. ValidateEquipment reads one
' unit combo per row, falls back to a fixed default unit when nothing is selected, then parses the
' chosen column's boxes into typed quantities, writing -1 wherever text does not parse. Each
' unit-change handler records the new unit with the controller's unit manager and re-expresses the
' stored value in that unit for both equipment objects. It then hands rebuilt Compressor objects
' to the controller with the matching model and refreshes the form. The mboolIsDisplayingInBase
' and mboolIsDisplayingInProposed flags make these handlers do nothing while either is set.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.LanguageResources.Resources
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Util.Extensions

Namespace Refrigeration
    Partial Public Class frmCompressor
        Inherits AEquipmentForm
        Implements IRefrigerationForm


        ''' <summary>
        ''' IsProposed picks both the column of text boxes and the target object: False writes into
        ''' mobjBaseEquip, True into mobjProposedEquip. The object is changed in place, and nothing
        ''' here calls UpdateEquipment or RefreshForm.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean

            ' A scratch value reused by every parse below. On failure TryParse sets it to 0, but
            ' the Else branches never read it and store -1 instead.
            Dim dblTest As Decimal = -1
            ' Each unit comes from one combo per row, so the base and proposed columns always
            ' share the same unit for a quantity. CType raises InvalidCastException if the
            ' selected item is neither Nothing nor an AUnit.
            Dim udtUnitEvaporatorSuperheat As AUnit = CType(ucCoolEvaporatorSuperheat.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitHeatIngress As AUnit = CType(ucCoolHeatIngress.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitDischargeTemperature As AUnit = CType(ucCoolDischargeTemperature.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitCondenserSubcooling As AUnit = CType(ucCoolCondenserSubcooling.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitOilReturnTemperature As AUnit = CType(ucCoolOilReturnTemperature.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitSuctionPressure As AUnit = CType(ucCoolSuctionPressure.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitCondenserPressure As AUnit = CType(ucCoolCondenserPressure.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitCompressorCapacity As AUnit = CType(ucCoolCompressorCapacity.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitRefrigerationLoadReduction As AUnit = CType(ucCoolRefrigerationLoadReduction.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitMotorSize As AUnit = CType(ucCoolMotorSize.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitPressureDropInDischargeLine As AUnit = CType(ucCoolPressureDropInDischargeLine.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitPressureDropInSuctionLine As AUnit = CType(ucCoolPressureDropInSuctionLine.ComboBox1.SelectedItem, AUnit)
            Dim udtUnitSpecificConsumption As AUnit = CType(ucCoolSpecificConsumption.ComboBox1.SelectedItem, AUnit)

            ' With no selection, fixed defaults apply here, unlike the handlers below, which fall
            ' back to each type's BaseUnit. For example, an empty superheat combo with "8" typed
            ' in the box stores a DeltaTemperature of 8 in DeltaTemperature.Unit.Celsius.
            If udtUnitEvaporatorSuperheat Is Nothing Then udtUnitEvaporatorSuperheat = DeltaTemperature.Unit.Celsius
            If udtUnitHeatIngress Is Nothing Then udtUnitHeatIngress = DeltaTemperature.Unit.Celsius
            If udtUnitDischargeTemperature Is Nothing Then udtUnitDischargeTemperature = Temperature.Unit.Celsius
            If udtUnitCondenserSubcooling Is Nothing Then udtUnitCondenserSubcooling = Temperature.Unit.Celsius
            If udtUnitOilReturnTemperature Is Nothing Then udtUnitOilReturnTemperature = Temperature.Unit.Celsius
            If udtUnitSuctionPressure Is Nothing Then udtUnitSuctionPressure = Pressure.Unit.psiG
            If udtUnitCondenserPressure Is Nothing Then udtUnitCondenserPressure = Pressure.Unit.psiG
            If udtUnitCompressorCapacity Is Nothing Then udtUnitCompressorCapacity = CoolingLoad.Unit.TonRefrigeration
            If udtUnitRefrigerationLoadReduction Is Nothing Then udtUnitRefrigerationLoadReduction = CoolingLoad.Unit.TonRefrigeration
            If udtUnitMotorSize Is Nothing Then udtUnitMotorSize = ElectricPower.Unit.HorsePower
            If udtUnitPressureDropInDischargeLine Is Nothing Then udtUnitPressureDropInDischargeLine = PressureDrop.Unit.psi
            If udtUnitPressureDropInSuctionLine Is Nothing Then udtUnitPressureDropInSuctionLine = PressureDrop.Unit.psi
            If udtUnitSpecificConsumption Is Nothing Then udtUnitSpecificConsumption = SpecificConsumptionRefrigeration.Unit.BhpPerTR

            ' Base column. The proposed branch below follows the same field order, with one extra
            ' step for the load reduction.
            If Not IsProposed Then
                ' The gate reads the CalculationMethod already stored on the equipment, not the
                ' combo. Under BasedOnMotorSize the existing CompressorCapacity is left exactly as
                ' it was, whatever the capacity box holds.
                If mobjBaseEquip.CalculationMethod <> Parser.CompressorEfficiencyCalculation.BasedOnMotorSize Then
                    If Decimal.TryParse(tbBaseCompressorCapacity.Text, dblTest) Then
                        mobjBaseEquip.CompressorCapacity = New CoolingLoad(dblTest, udtUnitCompressorCapacity)
                    Else
                        ' -1 marks a missing or unparseable entry. This constructor takes no unit
                        ' argument, unlike the parsed branch.
                        mobjBaseEquip.CompressorCapacity = New CoolingLoad(-1)
                    End If
                End If

                ' The target is passed ByRef straight into TryParse. VB copies a property argument
                ' back after the call, so the member receives the parsed value, or 0 on failure,
                ' which the If then replaces with -1. For example, "75" stores 75, while "" or
                ' "abc" store -1.
                If Not Decimal.TryParse(tbBaseAverageLoad.Text, mobjBaseEquip.AverageLoad) Then mobjBaseEquip.AverageLoad = -1
                If Not Decimal.TryParse(tbBaseOperatingHours.Text, mobjBaseEquip.OperatingHours) Then mobjBaseEquip.OperatingHours = -1

                ' Suction pressure is read in the row's unit, which defaults to psiG, and
                ' DeltaTSubcoolingBorneMax later reads it back in psiG.
                If Decimal.TryParse(tbBaseSuctionPressure.Text, dblTest) Then
                    mobjBaseEquip.SuctionPressure = New Pressure(dblTest, udtUnitSuctionPressure)
                Else
                    mobjBaseEquip.SuctionPressure = New Pressure(-1)
                End If

                If Decimal.TryParse(tbBaseEvaporatorSuperheat.Text, dblTest) Then
                    mobjBaseEquip.EvaporatorSuperheat = New DeltaTemperature(dblTest, udtUnitEvaporatorSuperheat)
                Else
                    mobjBaseEquip.EvaporatorSuperheat = New DeltaTemperature(-1)
                End If

                If Decimal.TryParse(tbBasePressureDropInSuctionLine.Text, dblTest) Then
                    ' PaSuctionLosses receives the suction-line pressure drop, which defaults to
                    ' psi when no unit is chosen.
                    mobjBaseEquip.PaSuctionLosses = New PressureDrop(dblTest, udtUnitPressureDropInSuctionLine)
                Else
                    mobjBaseEquip.PaSuctionLosses = New PressureDrop(-1)
                End If

                If Decimal.TryParse(tbBaseHeatIngress.Text, dblTest) Then
                    mobjBaseEquip.HeatIngress = New DeltaTemperature(dblTest, udtUnitHeatIngress)
                Else
                    mobjBaseEquip.HeatIngress = New DeltaTemperature(-1)
                End If

                ' Condenser pressure follows the same pattern as suction pressure. The two
                ' together are the inputs DeltaTSubcoolingBorneMax compares.
                If Decimal.TryParse(tbBaseCondenserPressure.Text, dblTest) Then
                    mobjBaseEquip.CondenserPressure = New Pressure(dblTest, udtUnitCondenserPressure)
                Else
                    mobjBaseEquip.CondenserPressure = New Pressure(-1)
                End If

                If Decimal.TryParse(tbBaseDischargeTemperature.Text, dblTest) Then
                    mobjBaseEquip.DischargeTemperature = New Temperature(dblTest, udtUnitDischargeTemperature)
                Else
                    mobjBaseEquip.DischargeTemperature = New Temperature(-1)
                End If

                If Decimal.TryParse(tbBasePressureDropInDischargeLine.Text, dblTest) Then
                    mobjBaseEquip.PaDischLosses = New PressureDrop(dblTest, udtUnitPressureDropInDischargeLine)
                Else
                    mobjBaseEquip.PaDischLosses = New PressureDrop(-1)
                End If

                If Decimal.TryParse(tbBaseCondenserSubcooling.Text, dblTest) Then
                    mobjBaseEquip.CondenserSubcooling = New DeltaTemperature(dblTest, udtUnitCondenserSubcooling)
                Else
                    mobjBaseEquip.CondenserSubcooling = New DeltaTemperature(-1)
                End If

                If Decimal.TryParse(tbBaseOilReturnTemp.Text, dblTest) Then
                    mobjBaseEquip.OilReturnTemperature = New Temperature(dblTest, udtUnitOilReturnTemperature)
                Else
                    mobjBaseEquip.OilReturnTemperature = New Temperature(-1)
                End If

                ' MotorEff is a bare Decimal with no unit object, so the typed number is stored as
                ' entered.
                If Not Decimal.TryParse(tbBaseMotorEfficiency.Text, mobjBaseEquip.MotorEff) Then mobjBaseEquip.MotorEff = -1
                If Not Decimal.TryParse(tbBaseAverageLoad.Text, mobjBaseEquip.AverageLoad) Then mobjBaseEquip.AverageLoad = -1

                ' Motor size is read in every calculation method, even the ones that do not use
                ' it.
                If Decimal.TryParse(tbBaseMotorSize.Text, dblTest) Then
                    mobjBaseEquip.MotorSize = New ElectricPower(dblTest, udtUnitMotorSize)
                Else
                    mobjBaseEquip.MotorSize = New ElectricPower(-1)
                End If

                ' The efficiency branch uses the combo's current text through the parser, not the
                ' stored CalculationMethod. A parsed value that matches neither Case leaves
                ' Eff_Load untouched.
                Select Case Parser.ParseCompressorEfficiencyCalculation(cboBaseCalculationMethod.Text)
                    Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency, Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                        ' For the isentropic and motor-size methods, the efficiency box goes into
                        ' Eff_Load in SpecificConsumptionRefrigeration.Unit.BaseUnit, ignoring the
                        ' specific-consumption combo. For example, "0.7" is stored as 0.7 in the
                        ' base unit.
                        If Decimal.TryParse(tbBaseIsentropicEfficiency.Text, dblTest) Then
                            mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(dblTest, SpecificConsumptionRefrigeration.Unit.BaseUnit)
                        Else
                            mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(-1)
                        End If
                    Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                        ' Only this method uses the row's selected unit, which defaults to
                        ' BhpPerTR, so "1.2" with no selection stores 1.2 BhpPerTR.
                        If Decimal.TryParse(tbBaseSpecificConsumption.Text, dblTest) Then
                            mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(dblTest, udtUnitSpecificConsumption)
                        Else
                            mobjBaseEquip.Eff_Load = New SpecificConsumptionRefrigeration(-1)
                        End If
                End Select

            Else
                ' Proposed column. The capacity is gated the same way, on the proposed object's
                ' own stored CalculationMethod.
                If mobjProposedEquip.CalculationMethod <> Parser.CompressorEfficiencyCalculation.BasedOnMotorSize Then
                    If Decimal.TryParse(tbProposedCompressorCapacity.Text, dblTest) Then
                        mobjProposedEquip.CompressorCapacity = New CoolingLoad(dblTest, udtUnitCompressorCapacity)
                    Else
                        mobjProposedEquip.CompressorCapacity = New CoolingLoad(-1)
                    End If
                End If

                ' The load reduction is read only when the proposed object is flagged
                ' IsCalculBasedOnBaseCase. Otherwise its previous value stays as it was.
                If mobjProposedEquip.IsCalculBasedOnBaseCase Then
                    If Decimal.TryParse(tbProposedRefrigerationLoadReduction.Text, dblTest) Then
                        mobjProposedEquip.RefrigerationLoadReduction = New CoolingLoad(dblTest, udtUnitRefrigerationLoadReduction)
                    Else
                        mobjProposedEquip.RefrigerationLoadReduction = New CoolingLoad(-1)
                    End If
                End If

                ' The same ByRef copy-back as in the base branch applies, with -1 on a parse
                ' failure.
                If Not Decimal.TryParse(tbProposedAverageLoad.Text, mobjProposedEquip.AverageLoad) Then mobjProposedEquip.AverageLoad = -1
                If Not Decimal.TryParse(tbProposedOperatingHours.Text, mobjProposedEquip.OperatingHours) Then mobjProposedEquip.OperatingHours = -1


                ' The proposed suction pressure is also what DeltaTSubcoolingBorneMax(True) uses,
                ' paired with the base condenser pressure.
                If Decimal.TryParse(tbProposedSuctionPressure.Text, dblTest) Then
                    mobjProposedEquip.SuctionPressure = New Pressure(dblTest, udtUnitSuctionPressure)
                Else
                    mobjProposedEquip.SuctionPressure = New Pressure(-1)
                End If

                If Decimal.TryParse(tbProposedEvaporatorSuperheat.Text, dblTest) Then
                    mobjProposedEquip.EvaporatorSuperheat = New DeltaTemperature(dblTest, udtUnitEvaporatorSuperheat)
                Else
                    mobjProposedEquip.EvaporatorSuperheat = New DeltaTemperature(-1)
                End If

                If Decimal.TryParse(tbProposedPressureDropInSuctionLine.Text, dblTest) Then
                    mobjProposedEquip.PaSuctionLosses = New PressureDrop(dblTest, udtUnitPressureDropInSuctionLine)
                Else
                    mobjProposedEquip.PaSuctionLosses = New PressureDrop(-1)
                End If

                If Decimal.TryParse(tbProposedHeatIngress.Text, dblTest) Then
                    mobjProposedEquip.HeatIngress = New DeltaTemperature(dblTest, udtUnitHeatIngress)
                Else
                    mobjProposedEquip.HeatIngress = New DeltaTemperature(-1)
                End If

                If Decimal.TryParse(tbProposedCondenserPressure.Text, dblTest) Then
                    mobjProposedEquip.CondenserPressure = New Pressure(dblTest, udtUnitCondenserPressure)
                Else
                    mobjProposedEquip.CondenserPressure = New Pressure(-1)
                End If

                If Decimal.TryParse(tbProposedDischargeTemperature.Text, dblTest) Then
                    mobjProposedEquip.DischargeTemperature = New Temperature(dblTest, udtUnitDischargeTemperature)
                Else
                    mobjProposedEquip.DischargeTemperature = New Temperature(-1)
                End If

                If Decimal.TryParse(tbProposedPressureDropInDischargeLine.Text, dblTest) Then
                    mobjProposedEquip.PaDischLosses = New PressureDrop(dblTest, udtUnitPressureDropInDischargeLine)
                Else
                    mobjProposedEquip.PaDischLosses = New PressureDrop(-1)
                End If

                If Decimal.TryParse(tbProposedCondenserSubcooling.Text, dblTest) Then
                    mobjProposedEquip.CondenserSubcooling = New DeltaTemperature(dblTest, udtUnitCondenserSubcooling)
                Else
                    mobjProposedEquip.CondenserSubcooling = New DeltaTemperature(-1)
                End If

                If Decimal.TryParse(tbProposedOilReturnTemp.Text, dblTest) Then
                    mobjProposedEquip.OilReturnTemperature = New Temperature(dblTest, udtUnitOilReturnTemperature)
                Else
                    mobjProposedEquip.OilReturnTemperature = New Temperature(-1)
                End If

                ' The proposed motor efficiency is stored unitless, like its base counterpart.
                If Not Decimal.TryParse(tbProposedMotorEfficiency.Text, mobjProposedEquip.MotorEff) Then mobjProposedEquip.MotorEff = -1
                If Not Decimal.TryParse(tbProposedAverageLoad.Text, mobjProposedEquip.AverageLoad) Then mobjProposedEquip.AverageLoad = -1

                If Decimal.TryParse(tbProposedMotorSize.Text, dblTest) Then
                    mobjProposedEquip.MotorSize = New ElectricPower(dblTest, udtUnitMotorSize)
                Else
                    mobjProposedEquip.MotorSize = New ElectricPower(-1)
                End If

                ' The same dispatch as the base column, driven by the proposed combo's text, so
                ' the two columns can use different methods.
                Select Case Parser.ParseCompressorEfficiencyCalculation(cboProposedCalculationMethod.Text)
                    Case Parser.CompressorEfficiencyCalculation.IsentropicEfficiency, Parser.CompressorEfficiencyCalculation.BasedOnMotorSize
                        If Decimal.TryParse(tbProposedIsentropicEfficiency.Text, dblTest) Then
                            mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(dblTest, SpecificConsumptionRefrigeration.Unit.BaseUnit)
                        Else
                            mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(-1)
                        End If
                    Case Parser.CompressorEfficiencyCalculation.SpecificConsumption
                        If Decimal.TryParse(tbProposedSpecificConsumption.Text, dblTest) Then
                            mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(dblTest, udtUnitSpecificConsumption)
                        Else
                            mobjProposedEquip.Eff_Load = New SpecificConsumptionRefrigeration(-1)
                        End If
                End Select


            End If

        End Function

        ''' <summary>
        ''' The result is the difference of two RefrigerantProperties.Calculate results that use the
        ''' same selector arguments and the same fourth argument of 0. The first is taken at the
        ''' condenser pressure and the second at the suction pressure, both expressed in psiG. In
        ''' the base case, the refrigerant and both pressures come from mobjBaseEquip.
        ''' </summary>
        Private Function DeltaTSubcoolingBorneMax(ByVal IsProposed As Boolean) As Decimal
            If Not IsProposed Then Return RefrigerantProperties.Calculate(mobjBaseEquip.Refrigerant, CType(3, Physics.Refrigerants.Liquid.KnownProperties), mobjBaseEquip.CondenserPressure.Value(Pressure.Unit.psiG), 0, CType(8, Physics.Refrigerants.Liquid.ThermoDynamicProperty)) - RefrigerantProperties.Calculate(mobjBaseEquip.Refrigerant, CType(3, Physics.Refrigerants.Liquid.KnownProperties), mobjBaseEquip.SuctionPressure.Value(Pressure.Unit.psiG), 0, CType(8, Physics.Refrigerants.Liquid.ThermoDynamicProperty))

            ' In the proposed case, the first term still uses the base refrigerant and base
            ' condenser pressure, while the second uses the proposed refrigerant and proposed
            ' suction pressure. Both objects must therefore be non-Nothing with pressures set.
            Return RefrigerantProperties.Calculate(mobjBaseEquip.Refrigerant, CType(3, Physics.Refrigerants.Liquid.KnownProperties), mobjBaseEquip.CondenserPressure.Value(Pressure.Unit.psiG), 0, CType(8, Physics.Refrigerants.Liquid.ThermoDynamicProperty)) - RefrigerantProperties.Calculate(mobjProposedEquip.Refrigerant, CType(3, Physics.Refrigerants.Liquid.KnownProperties), mobjProposedEquip.SuctionPressure.Value(Pressure.Unit.psiG), 0, CType(8, Physics.Refrigerants.Liquid.ThermoDynamicProperty))

        End Function

        ''' <summary>
        ''' Runs when the capacity unit combo changes. It converts stored capacities to the new unit
        ''' for both columns, pushes them to the controller and refreshes the display.
        ''' </summary>
        Private Sub CompressorCapacityUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' While either display flag is set, the handler exits before touching the unit
            ' manager, the equipment or the form.
            If mboolIsDisplayingInBase Then Exit Sub
            If mboolIsDisplayingInProposed Then Exit Sub
            Dim udtNewUnit As AUnit = Nothing
            ' The cast happens only when something is selected, and CoolingLoad's BaseUnit is used
            ' otherwise, so SetUnitFor always receives a unit.
            If ucCoolCompressorCapacity.ComboBox1.SelectedItem IsNot Nothing Then udtNewUnit = CType(ucCoolCompressorCapacity.ComboBox1.SelectedItem, AUnit)
            If udtNewUnit Is Nothing Then udtNewUnit = CoolingLoad.Unit.BaseUnit

            ' Records the choice for compressor refrigeration under integer key 19. Each handler
            ' here uses its own key.
            mobjRefrigerationController.UnitManager.SetUnitFor(Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, 19, udtNewUnit)

            If mobjBaseEquip IsNot Nothing Then
                ' Value(udtNewUnit) returns the stored amount expressed in the new unit, and the
                ' new object pairs that number with the unit, so the physical quantity is
                ' unchanged and only its expression moves. A sentinel -1 is converted like any
                ' other number.
                mobjBaseEquip.CompressorCapacity = New CoolingLoad(mobjBaseEquip.CompressorCapacity.Value(udtNewUnit), udtNewUnit)
                ' The controller receives a new Compressor built from the edited object with flag
                ' True, paired with the base model. The proposed side below pairs with
                ' mobjModelProposed.
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            End If


            ' Each side is checked separately, so a form with only one object still converts that
            ' one.
            If mobjProposedEquip IsNot Nothing Then
                mobjProposedEquip.CompressorCapacity = New CoolingLoad(mobjProposedEquip.CompressorCapacity.Value(udtNewUnit), udtNewUnit)
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            End If

            ' The form is redrawn after both objects have been converted and pushed, so the boxes
            ' show the re-expressed numbers.
            RefreshForm()
        End Sub

        ''' <summary>
        ''' The same convert-push-refresh pattern for the refrigeration load reduction, recorded
        ''' under key 27.
        ''' </summary>
        Private Sub RefrigerationLoadReductionUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsDisplayingInBase Then Exit Sub
            If mboolIsDisplayingInProposed Then Exit Sub
            Dim udtNewUnit As AUnit = Nothing
            If ucCoolRefrigerationLoadReduction.ComboBox1.SelectedItem IsNot Nothing Then udtNewUnit = CType(ucCoolRefrigerationLoadReduction.ComboBox1.SelectedItem, AUnit)
            If udtNewUnit Is Nothing Then udtNewUnit = CoolingLoad.Unit.BaseUnit

            mobjRefrigerationController.UnitManager.SetUnitFor(Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, 27, udtNewUnit)

            If mobjBaseEquip IsNot Nothing Then
                ' The base object is converted too, even though ValidateEquipment reads this value
                ' only for the proposed column.
                mobjBaseEquip.RefrigerationLoadReduction = New CoolingLoad(mobjBaseEquip.RefrigerationLoadReduction.Value(udtNewUnit), udtNewUnit)
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            End If


            If mobjProposedEquip IsNot Nothing Then
                mobjProposedEquip.RefrigerationLoadReduction = New CoolingLoad(mobjProposedEquip.RefrigerationLoadReduction.Value(udtNewUnit), udtNewUnit)
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            End If

            RefreshForm()
        End Sub

        ''' <summary>
        ''' The same pattern for condenser pressure, under key 13, falling back to
        ''' Pressure.Unit.Baseunit.
        ''' </summary>
        Private Sub CondenserPressureUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsDisplayingInBase Then Exit Sub
            If mboolIsDisplayingInProposed Then Exit Sub
            Dim udtNewUnit As AUnit = Nothing
            If ucCoolCondenserPressure.ComboBox1.SelectedItem IsNot Nothing Then udtNewUnit = CType(ucCoolCondenserPressure.ComboBox1.SelectedItem, AUnit)
            If udtNewUnit Is Nothing Then udtNewUnit = Pressure.Unit.Baseunit

            mobjRefrigerationController.UnitManager.SetUnitFor(Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, 13, udtNewUnit)

            If mobjBaseEquip IsNot Nothing Then
                ' For instance, assuming standard conversion, an absolute-pressure unit chosen
                ' here would turn a stored 0 psiG into about 14.7 in psi absolute.
                mobjBaseEquip.CondenserPressure = New Pressure(mobjBaseEquip.CondenserPressure.Value(udtNewUnit), udtNewUnit)
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            End If

            If mobjProposedEquip IsNot Nothing Then
                mobjProposedEquip.CondenserPressure = New Pressure(mobjProposedEquip.CondenserPressure.Value(udtNewUnit), udtNewUnit)
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            End If

            RefreshForm()
        End Sub

        ''' <summary>
        ''' The same pattern for condenser subcooling, under key 16.
        ''' </summary>
        Private Sub CondenserSubcoolingUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsDisplayingInBase Then Exit Sub
            If mboolIsDisplayingInProposed Then Exit Sub
            Dim udtNewUnit As AUnit = Nothing
            If ucCoolCondenserSubcooling.ComboBox1.SelectedItem IsNot Nothing Then udtNewUnit = CType(ucCoolCondenserSubcooling.ComboBox1.SelectedItem, AUnit)
            If udtNewUnit Is Nothing Then udtNewUnit = DeltaTemperature.Unit.BaseUnit

            mobjRefrigerationController.UnitManager.SetUnitFor(Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, 16, udtNewUnit)

            If mobjBaseEquip IsNot Nothing Then
                ' Assuming standard conversion, a stored subcooling of 5 in a Celsius difference
                ' would become 9 if a Fahrenheit-difference unit were chosen.
                mobjBaseEquip.CondenserSubcooling = New DeltaTemperature(mobjBaseEquip.CondenserSubcooling.Value(udtNewUnit), udtNewUnit)
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjBaseEquip, True), mobjModelBase, True)
            End If

            If mobjProposedEquip IsNot Nothing Then
                mobjProposedEquip.CondenserSubcooling = New DeltaTemperature(mobjProposedEquip.CondenserSubcooling.Value(udtNewUnit), udtNewUnit)
                mobjRefrigerationController.UpdateEquipment(New Compressor(mobjProposedEquip, True), mobjModelProposed, True)
            End If

            RefreshForm()
        End Sub

        ''' <summary>
        ''' Unlike the other handlers, this one only re-displays values: it records key 24 but
        ''' changes no equipment, calls no UpdateEquipment and skips RefreshForm.
        ''' </summary>
        Private Sub CondensingTemperatureUnitChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            If mboolIsDisplayingInBase Then Exit Sub
            If mboolIsDisplayingInProposed Then Exit Sub
            Dim udtNewUnit As AUnit = Nothing
            If ucCoolCondensingTemperature.ComboBox1.SelectedItem IsNot Nothing Then udtNewUnit = CType(ucCoolCondensingTemperature.ComboBox1.SelectedItem, AUnit)
            If udtNewUnit Is Nothing Then udtNewUnit = Temperature.Unit.BaseUnit

            mobjRefrigerationController.UnitManager.SetUnitFor(Integration.Framework.BaseFramework.BaseEquipmentType.COMPRESSORREFRIGERATION, 24, udtNewUnit)

            If mobjBaseEquip IsNot Nothing Then
                ' Shows the object's CondensingTemperatureAtCondenser in the combo's selected
                ' unit, rounded to the precision Compressor.GetDecimalPrecision gives for
                ' condensing temperature.
                txtBaseCondensingTemperature.Text = FormatNumber(mobjBaseEquip.CondensingTemperatureAtCondenser.Value(ucCoolCondensingTemperature.ComboBox1.SelectedItem), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            End If

            If mobjProposedEquip IsNot Nothing Then
                ' The proposed box is formatted the same way from the proposed object, with the
                ' same unit and precision.
                txtProposedCondensingTemperature.Text = FormatNumber(mobjProposedEquip.CondensingTemperatureAtCondenser.Value(ucCoolCondensingTemperature.ComboBox1.SelectedItem), Compressor.GetDecimalPrecision(enumCompressor.CondensingTemperature))
            End If
        End Sub

    End Class
End Namespace
