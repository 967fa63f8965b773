' Reads the compressor form's text boxes into either the base or the proposed equipment object,
' turning each entry into a plain decimal or a unit-tagged quantity. Units come from each field's
' combo box and are resolved once, before either branch, so both sides share them, with a fixed
' default when nothing is selected. A field that fails to parse is stored as -1, or as a quantity
' built from -1 without a unit, so later code can tell it apart from a real entry. Compressor
' capacity is filled near the end because its gas density and mole count are derived from the
' ambient temperature, initial pressure, inlet filter drop and molar mass already stored on the
' same equipment object.
Imports GalviNor.Units

Namespace Compression
Partial Public Class frmCompressor
    Inherits BaseFramework.View.AEquipmentForm
    Implements ICompressionForm

    ''' <summary>
    ''' Fills the base equipment when IsProposed is False and the proposed equipment otherwise, so
    ''' each call touches only one of the two objects. Every path returns True, so a bad entry shows
    ''' up only as a -1 value in the equipment, never in the return value.
    ''' </summary>
    Public Overrides Function ValidateEquipment(ByVal IsProposed As Boolean) As Boolean
        Dim blnSuccess As Boolean
        ' Reused as the parse target for each quantity field. Decimal.TryParse overwrites it on
        ' every call and sets it to zero on failure, so the initial -1 is never read as an entry.
        Dim decParam As Decimal = -1
        ' SelectedItem is taken as an AUnit as it stands; an empty selection gives Nothing, which
        ' the checks below replace with a default.
        Dim untAmbiantAirTemp As AUnit _
            = UcCoolAmbientAirTemperature.ComboBox1.SelectedItem
        Dim untCompressorDischargeTemperature As AUnit _
            = UcCoolCompressorDischargeTemperature.ComboBox1.SelectedItem
        Dim untOilReturnTemperature As AUnit _
            = UcCoolOilReturnTemperature.ComboBox1.SelectedItem
        Dim untTemperatureAfterIntercoolers As AUnit _
            = UcCoolTemperatureAfterIntercoolers.ComboBox1.SelectedItem
        Dim untTemperatureAfterAftercooler As AUnit _
            = UcCoolTemperatureAfterAftercooler.ComboBox1.SelectedItem
        Dim untMotorSize As AUnit _
            = UcCoolMotorSize.ComboBox1.SelectedItem
        Dim untInitialPressure As AUnit _
            = UcCoolInitialPressure.ComboBox1.SelectedItem
        Dim untDischargePressure As AUnit _
            = UcCoolDischargePressure.ComboBox1.SelectedItem
        Dim untPressureDropInIntercooler As AUnit _
            = UcCoolPressureDropInIntercooler.ComboBox1.SelectedItem
        Dim untPressureDropInletFilter As AUnit _
            = UcCoolPressureDropInletFilter.ComboBox1.SelectedItem
        Dim untCompressorCapacity As AUnit _
           = UcCoolCompressorCapacity.ComboBox1.SelectedItem
        ' Defaults are Celsius for the five temperatures, horsepower for motor size, psiG for
        ' initial and discharge pressure and psi for the two pressure drops. For example, typing
        ' 100 for initial pressure with no unit chosen stores Pressure(100, psiG).
        If untAmbiantAirTemp Is Nothing Then _
            untAmbiantAirTemp = Temperature.Unit.Celsius
        If untCompressorDischargeTemperature Is Nothing Then _
           untCompressorDischargeTemperature = Temperature.Unit.Celsius
        If untOilReturnTemperature Is Nothing Then _
           untOilReturnTemperature = Temperature.Unit.Celsius
        If untTemperatureAfterIntercoolers Is Nothing Then _
           untTemperatureAfterIntercoolers = Temperature.Unit.Celsius
        If untTemperatureAfterAftercooler Is Nothing Then _
           untTemperatureAfterAftercooler = Temperature.Unit.Celsius
        If untMotorSize Is Nothing Then _
           untMotorSize = ElectricPower.Unit.HorsePower
        If untInitialPressure Is Nothing Then _
           untInitialPressure = Pressure.Unit.psiG
        If untDischargePressure Is Nothing Then _
           untDischargePressure = Pressure.Unit.psiG
        If untPressureDropInIntercooler Is Nothing Then _
           untPressureDropInIntercooler = PressureDrop.Unit.psi
        If untPressureDropInletFilter Is Nothing Then _
           untPressureDropInletFilter = PressureDrop.Unit.psi
        ' Molar mass has no unit selector on this form, so its entry is always read as grams per
        ' mole.
        Dim untMolarMass As AUnit = MolecularWeight.Unit.GramPerMol

        If IsProposed = False Then
            ' TryParse uses the current culture's number format, so the decimal separator it
            ' accepts depends on the machine's settings. Blank or non-numeric text takes the
            ' failure branch.
            If Decimal.TryParse(tbBaseMolecularWeight.Text, decParam) = False Then
                ' The single-argument constructor builds the quantity from -1 without a chosen
                ' unit. Every unit-typed field uses this as its marker for an unusable entry.
                mobjBaseEquip.MolarMass = New MolecularWeight(-1)
            Else
                mobjBaseEquip.MolarMass = New MolecularWeight(decParam, untMolarMass)
            End If

            ' The property is passed ByRef, so VB copies it into a temporary, lets TryParse write
            ' the parsed value or zero, and then assigns the result back. On failure the zero
            ' written back is then replaced by -1. For example, '1.4' stores 1.4, while 'k'
            ' briefly stores 0 and ends as -1.
            If Decimal.TryParse(tbBaseSpecificHeatRatio.Text, mobjBaseEquip.SpecificHeatRatio) = False Then
                mobjBaseEquip.SpecificHeatRatio = -1
            End If

            ' Initial pressure must be stored before the capacity block below, because the density
            ' lookup reads it back from the equipment.
            If Decimal.TryParse(tbBaseInitialPressure.Text, decParam) = False Then
                mobjBaseEquip.InitialPressure = New Pressure(-1)
            Else
                mobjBaseEquip.InitialPressure = New Pressure(decParam, untInitialPressure)
            End If

            If Decimal.TryParse(tbBaseDischargePressure.Text, decParam) = False Then
                mobjBaseEquip.DischargePressure = New Pressure(-1)
            Else
                mobjBaseEquip.DischargePressure = New Pressure(decParam, untDischargePressure)
            End If

            If Decimal.TryParse(tbBaseMotorSize.Text, decParam) = False Then
                mobjBaseEquip.MotorSize = New ElectricPower(-1)
            Else
                mobjBaseEquip.MotorSize = New ElectricPower(decParam, untMotorSize)
            End If

            ' Efficiency, stop time, load and polytropic efficiency are kept as typed, with no
            ' unit and no range check. A value such as 150 is stored unchanged.
            If Decimal.TryParse(tbBaseMotorEfficiency.Text, mobjBaseEquip.MotorEfficiency) = False Then
                mobjBaseEquip.MotorEfficiency = -1
            End If

            If Decimal.TryParse(tbBasePercentageTimeStop.Text, mobjBaseEquip.PercentageTimeStop) = False Then
                mobjBaseEquip.PercentageTimeStop = -1
            End If

            If Decimal.TryParse(tbBaseAverageLoad.Text, mobjBaseEquip.AverageLoad) = False Then
                mobjBaseEquip.AverageLoad = -1
            End If


            If Decimal.TryParse(tbBasePolytropicEfficiency.Text, mobjBaseEquip.PolytropicEfficiency) = False Then
                mobjBaseEquip.PolytropicEfficiency = -1
            End If

            ' Ambient temperature also feeds the density lookup for capacity, so it has to be
            ' assigned first.
            If Decimal.TryParse(tbBaseAmbiantAirTemperature.Text, decParam) = False Then
                mobjBaseEquip.AmbientAirTemperature = New Temperature(-1)
            Else
                mobjBaseEquip.AmbientAirTemperature = New Temperature(decParam, untAmbiantAirTemp)
            End If

            ' Pressure drops use the PressureDrop type rather than Pressure, with psi and not psiG
            ' as the default unit.
            If Decimal.TryParse(tbBasePressureDropInIntercooler.Text, decParam) = False Then
                mobjBaseEquip.PressureDropInIntercooler = New PressureDrop(-1)
            Else
                mobjBaseEquip.PressureDropInIntercooler = New PressureDrop(decParam, untPressureDropInIntercooler)
            End If

            If Decimal.TryParse(tbBaseTemperatureAfterIntercoolers.Text, decParam) = False Then
                mobjBaseEquip.TemperatureAfterIntercoolers = New Temperature(-1)
            Else
                mobjBaseEquip.TemperatureAfterIntercoolers = New Temperature(decParam, untTemperatureAfterIntercoolers)
            End If
            If Decimal.TryParse(tbBaseTemperatureAfterAftercooler.Text, decParam) = False Then
                mobjBaseEquip.TemperatureAfterAftercooler = New Temperature(-1)
            Else
                mobjBaseEquip.TemperatureAfterAftercooler = New Temperature(decParam, untTemperatureAfterAftercooler)
            End If

            If Decimal.TryParse(tbBaseMechanicalLosses.Text, mobjBaseEquip.MechanicalLosses) = False Then
                mobjBaseEquip.MechanicalLosses = -1
            End If

            If Decimal.TryParse(tbBaseCompressorDischargeTemperature.Text, decParam) = False Then
                mobjBaseEquip.CompressorDischargeTemperature = New Temperature(-1)
            Else
                mobjBaseEquip.CompressorDischargeTemperature = New Temperature(decParam, untCompressorDischargeTemperature)
            End If

            If Decimal.TryParse(tbBaseOilReturnTemperature.Text, decParam) = False Then
                mobjBaseEquip.OilReturnTemperature = New Temperature(-1)
            Else
                mobjBaseEquip.OilReturnTemperature = New Temperature(decParam, untOilReturnTemperature)
            End If

            ' Blowoff percentage and compressibility factor are parsed in place through the same
            ' ByRef pattern, ending as -1 on failure.
            If Decimal.TryParse(tbBaseBlowoffLoadPercentage.Text, mobjBaseEquip.BlowoffLoadPercentage) = False Then
                mobjBaseEquip.BlowoffLoadPercentage = -1
            End If

            If Decimal.TryParse(tbBaseCompressibilityFactor.Text, mobjBaseEquip.CompressibilityFactor) = False Then
                mobjBaseEquip.CompressibilityFactor = -1
            End If

            If Decimal.TryParse(tbBaseAverageAirLeakPerc.Text, mobjBaseEquip.AverageAirLeak) = False Then
                mobjBaseEquip.AverageAirLeak = -1
            End If

            ' The inlet filter drop is the last input the capacity calculation reads from the
            ' equipment, so it must be set before the next block.
            If Decimal.TryParse(tbBasePressureDropInletFilter.Text, decParam) = False Then
                mobjBaseEquip.PressureDropInletFilter = New PressureDrop(-1)
            Else
                mobjBaseEquip.PressureDropInletFilter = New PressureDrop(decParam, untPressureDropInletFilter)
            End If

            If Decimal.TryParse(tbBaseCompressorCapacity.Text, decParam) = False Then
                ' A failed capacity entry gives a flow of -1 with -1 density, -1 molar mass and -1
                ' moles, so no density lookup is attempted for it.
                mobjBaseEquip.CompressorCapacity = New VolumeFlowGas(-1, New Density(-1), New MolecularWeight(-1), -1)
            Else

                ' Density comes from the room that owns the base model, keyed by the equipment's
                ' name and built from the ambient temperature, initial pressure and inlet filter
                ' drop stored above. The drop is read out as a psi number and rewrapped as a
                ' Pressure in psi because AirDensity takes a Pressure. For example, a 2 psi filter
                ' drop is passed as Pressure(2, psi). If those fields failed to parse, their -1
                ' markers are what reach this call.
                Dim objDensity As Density = CType(mobjModelBase.Room, CompressionRoom).AirDensity(mobjBaseEquip.Name, mobjBaseEquip.AmbientAirTemperature, mobjBaseEquip.InitialPressure, New Pressure(mobjBaseEquip.PressureDropInletFilter.Value(PressureDrop.Unit.psi), Pressure.Unit.psi))
                ' The mole count is computed from three plain decimals: the density in kilograms
                ' per cubic metre, the capacity number exactly as typed with no unit conversion,
                ' and the molar mass in grams per mole.
                Dim decNumberOfMoles As Decimal = CompressionRoom.CalculateNumberOfMol(objDensity.Value(Density.Unit.KiloPerCubicMeter), decParam, mobjBaseEquip.MolarMass.Value(MolecularWeight.Unit.GramPerMol))

                ' The flow object keeps the density, the molar mass object and the mole count
                ' alongside the typed value and its unit, so these derived inputs travel with the
                ' capacity.
                mobjBaseEquip.CompressorCapacity = New VolumeFlowGas(decParam, objDensity, mobjBaseEquip.MolarMass, decNumberOfMoles, untCompressorCapacity)
            End If
            ' Operating hours are parsed in place like the other plain decimals and become -1 when
            ' the text is not a number.
            If Decimal.TryParse(tbBaseOperatingHours.Text, mobjBaseEquip.OperatingHours) = False Then
                mobjBaseEquip.OperatingHours = -1
            End If

            If mobjBaseEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                Dim _comprStage As CompressorStage = mobjBaseEquip.CompressorStage(AFTERCOOLER_INDEX)
                mobjBaseEquip.CompressorStage(AFTERCOOLER_INDEX) = _comprStage
            End If

        Else
            ' Mirrors the base branch field by field, using the proposed text boxes and
            ' mobjProposedEquip. It differs in two ways: no compressibility factor is read, and
            ' four usage and reduction fields that exist only on the proposed side are added.
            If Decimal.TryParse(tbProposedMolecularWeight.Text, decParam) = False Then
                mobjProposedEquip.MolarMass = New MolecularWeight(-1)
            Else
                mobjProposedEquip.MolarMass = New MolecularWeight(decParam, untMolarMass)
            End If

            If Decimal.TryParse(tbProposedSpecificHeatRatio.Text, mobjProposedEquip.SpecificHeatRatio) = False Then
                mobjProposedEquip.SpecificHeatRatio = -1
            End If

            If Decimal.TryParse(tbProposedInitialPressure.Text, decParam) = False Then
                mobjProposedEquip.InitialPressure = New Pressure(-1)
            Else
                mobjProposedEquip.InitialPressure = New Pressure(decParam, untInitialPressure)
            End If

            If Decimal.TryParse(tbProposedDischargePressure.Text, decParam) = False Then
                mobjProposedEquip.DischargePressure = New Pressure(-1)
            Else
                mobjProposedEquip.DischargePressure = New Pressure(decParam, untDischargePressure)
            End If

            If Decimal.TryParse(tbProposedMotorSize.Text, decParam) = False Then
                mobjProposedEquip.MotorSize = New ElectricPower(-1)
            Else
                mobjProposedEquip.MotorSize = New ElectricPower(decParam, untMotorSize)
            End If

            If Decimal.TryParse(tbProposedMotorEfficiency.Text, mobjProposedEquip.MotorEfficiency) = False Then
                mobjProposedEquip.MotorEfficiency = -1
            End If

            If Decimal.TryParse(tbProposedPercentageTimeStop.Text, mobjProposedEquip.PercentageTimeStop) = False Then
                mobjProposedEquip.PercentageTimeStop = -1
            End If

            If Decimal.TryParse(tbProposedAverageLoad.Text, mobjProposedEquip.AverageLoad) = False Then
                mobjProposedEquip.AverageLoad = -1
            End If


            If Decimal.TryParse(tbProposedPolytropicEfficiency.Text, mobjProposedEquip.PolytropicEfficiency) = False Then
                mobjProposedEquip.PolytropicEfficiency = -1
            End If

            If Decimal.TryParse(tbProposedAmbiantAirTemperature.Text, decParam) = False Then
                mobjProposedEquip.AmbientAirTemperature = New Temperature(-1)
            Else
                mobjProposedEquip.AmbientAirTemperature = New Temperature(decParam, untAmbiantAirTemp)
            End If

            If Decimal.TryParse(tbProposedPressureDropInIntercooler.Text, decParam) = False Then
                mobjProposedEquip.PressureDropInIntercooler = New PressureDrop(-1)
            Else
                mobjProposedEquip.PressureDropInIntercooler = New PressureDrop(decParam, untPressureDropInIntercooler)
            End If

            If Decimal.TryParse(tbProposedTemperatureAfterIntercoolers.Text, decParam) = False Then
                mobjProposedEquip.TemperatureAfterIntercoolers = New Temperature(-1)
            Else
                mobjProposedEquip.TemperatureAfterIntercoolers = New Temperature(decParam, untTemperatureAfterIntercoolers)
            End If
            If Decimal.TryParse(tbProposedTemperatureAfterAftercooler.Text, decParam) = False Then
                mobjProposedEquip.TemperatureAfterAftercooler = New Temperature(-1)
            Else
                mobjProposedEquip.TemperatureAfterAftercooler = New Temperature(decParam, untTemperatureAfterAftercooler)
            End If

            If Decimal.TryParse(tbProposedMechanicalLosses.Text, mobjProposedEquip.MechanicalLosses) = False Then
                mobjProposedEquip.MechanicalLosses = -1
            End If

            If Decimal.TryParse(tbProposedCompressorDischargeTemperature.Text, decParam) = False Then
                mobjProposedEquip.CompressorDischargeTemperature = New Temperature(-1)
            Else
                mobjProposedEquip.CompressorDischargeTemperature = New Temperature(decParam, untCompressorDischargeTemperature)
            End If

            If Decimal.TryParse(tbProposedOilReturnTemperature.Text, decParam) = False Then
                mobjProposedEquip.OilReturnTemperature = New Temperature(-1)
            Else
                mobjProposedEquip.OilReturnTemperature = New Temperature(decParam, untOilReturnTemperature)
            End If

            If Decimal.TryParse(tbProposedBlowoffLoadPercentage.Text, mobjProposedEquip.BlowoffLoadPercentage) = False Then
                mobjProposedEquip.BlowoffLoadPercentage = -1
            End If

            ' On both sides, the air leak percentage box is stored into AverageAirLeak exactly as
            ' typed.
            If Decimal.TryParse(tbProposedAverageAirLeakPerc.Text, mobjProposedEquip.AverageAirLeak) = False Then
                mobjProposedEquip.AverageAirLeak = -1
            End If

            ' Unregulated usage is a plain decimal, parsed in place like the ratio fields.
            If Decimal.TryParse(tbProposedUnregulatedGasUsage.Text, mobjProposedEquip.UnregulatedAirUsage) = False Then
                mobjProposedEquip.UnregulatedAirUsage = -1
            End If

            If Decimal.TryParse(tbProposedPressureDropInletFilter.Text, decParam) = False Then
                mobjProposedEquip.PressureDropInletFilter = New PressureDrop(-1)
            Else
                mobjProposedEquip.PressureDropInletFilter = New PressureDrop(decParam, untPressureDropInletFilter)
            End If

            ' The three reduction figures pass through decParam and are stored as bare decimals
            ' with no unit, or as -1 when they cannot be parsed. For example, '15' stores 15 with
            ' no scaling.
            If Decimal.TryParse(tbProposedRegulatedGasUsageReduction.Text, decParam) = False Then
                mobjProposedEquip.AirUsageReduction = -1
            Else
                mobjProposedEquip.AirUsageReduction = decParam
            End If
            If Decimal.TryParse(tbProposedUnregulatedGasUsageReduction.Text, decParam) = False Then
                mobjProposedEquip.UnregulatedAirGasUsageReduction = -1
            Else
                mobjProposedEquip.UnregulatedAirGasUsageReduction = decParam
            End If
            If Decimal.TryParse(tbProposedAirLeakReduction.Text, decParam) = False Then
                mobjProposedEquip.AirLeakReduction = -1
            Else
                mobjProposedEquip.AirLeakReduction = decParam
            End If

            ' As on the base side, an unparsable capacity skips the density lookup and stores an
            ' all -1 flow.
            If Decimal.TryParse(tbProposedCompressorCapacity.Text, decParam) = False Then
                mobjProposedEquip.CompressorCapacity = New VolumeFlowGas(-1, New Density(-1), New MolecularWeight(-1), -1)
            Else

                ' This is the same derivation as the base branch, but it uses the proposed model's
                ' room and the proposed equipment's own temperature, pressure and filter drop. The
                ' same typed capacity can therefore carry a different density and mole count on
                ' each side.
                Dim objDensity As Density = CType(mobjModelProposed.Room, CompressionRoom).AirDensity(mobjProposedEquip.Name, mobjProposedEquip.AmbientAirTemperature, mobjProposedEquip.InitialPressure, New Pressure(mobjProposedEquip.PressureDropInletFilter.Value(PressureDrop.Unit.psi), Pressure.Unit.psi))
                Dim decNumberOfMoles As Decimal = CompressionRoom.CalculateNumberOfMol(objDensity.Value(Density.Unit.KiloPerCubicMeter), decParam, mobjProposedEquip.MolarMass.Value(MolecularWeight.Unit.GramPerMol))

                mobjProposedEquip.CompressorCapacity = New VolumeFlowGas(decParam, objDensity, mobjProposedEquip.MolarMass, decNumberOfMoles, untCompressorCapacity)
            End If
            ' Operating hours are the last field read on the proposed side and are also set to -1
            ' on a failed parse.
            If Decimal.TryParse(tbProposedOperatingHours.Text, mobjProposedEquip.OperatingHours) = False Then
                mobjProposedEquip.OperatingHours = -1
            End If

            If mobjProposedEquip.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                Dim _comprStage As CompressorStage = mobjProposedEquip.CompressorStage(AFTERCOOLER_INDEX)
                mobjProposedEquip.CompressorStage(AFTERCOOLER_INDEX) = _comprStage
            End If

        End If
        ' This line is reached on every path, and no field's parse result changes the value
        ' returned.
        blnSuccess = True
        Return blnSuccess
    End Function
End Class
End Namespace
