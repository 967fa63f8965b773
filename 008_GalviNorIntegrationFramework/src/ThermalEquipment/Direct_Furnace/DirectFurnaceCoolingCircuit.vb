' Holds the state of one furnace cooling circuit (inlet and outlet water temperature, flow, and a
' position index), checks it against fixed limits, and turns it into a heat load.
' ValidateEquipment is the only code that sets the validity flag, and CalculateEnergy reads that
' flag. Validate after any change and before asking for energy. The property setters never reset
' the flag, so a value changed after validation keeps the old verdict until the next validation.
' The defaults (12 °C in, 36 °C out, 100 L/min) pass every check, so a new circuit starts valid.
Imports System.Collections.Generic
Imports GalviNor.Units
Imports GalviNor.Util
Imports GalviNor.Integration.LanguageResources

Namespace ThermalEquipment.Direct_Furnace
    <Serializable(), System.CLSCompliant(True)> Public Class DirectFurnaceCoolingCircuit
        Implements IDirectFurnaceCoolingCircuit

#Region "Constants"

        ''' <summary>
        ''' Resource string ids passed to ResourcesUtil.GetString together with a placeholder array.
        ''' Each "INVALID" text gets only the circuit index. Each "BETWEEN" text gets the index, the
        ''' minimum, the maximum and a unit symbol.
        ''' </summary>
        Private Const STR_TEMPERATURE_IN_INVALID As Integer = 10700
        Private Const STR_TEMPERATURE_IN_BETWEEN As Integer = 10701
        Private Const STR_TEMPERATURE_OUT_INVALID As Integer = 10702
        Private Const STR_TEMPERATURE_OUT_BETWEEN As Integer = 10703
        Private Const STR_FLOWRATE_INVALID As Integer = 10704
        ''' <summary>
        ''' Used by the flow check when the flow is below its minimum. Its placeholders are the
        ''' index, the minimum and the unit symbol.
        ''' </summary>
        Private Const STR_FLOWRATE_HIGHER_THAN As Integer = 10705

#End Region

#Region "Private Variables"

        Private mobjTemperatureIn As Temperature = New Temperature(12, Temperature.Unit.Celsius)
        Private mobjTemperatureOut As Temperature = New Temperature(36, Temperature.Unit.Celsius)
        ''' <summary>
        ''' The flow is built with water density at 25 °C. The same density is used to build the
        ''' zero-flow limit in ValidateEquipment.
        ''' </summary>
        Private mobjFlowrate As VolumeFlowLiquid = New VolumeFlowLiquid(100, Density.GenerateWaterDensity(New Temperature(25, Temperature.Unit.Celsius)), VolumeFlowLiquid.Unit.LitrePerMinute)
        ''' <summary>
        ''' Starts at -1 unless a constructor or the Index setter supplies a position. It is the
        ''' first placeholder in every validation message.
        ''' </summary>
        Private mintIndex As Integer = -1
        ''' <summary>
        ''' Starts as True and is overwritten by each ValidateEquipment run. The copy constructor
        ''' takes it from the source.
        ''' </summary>
        Private mboolIsValid As Boolean = True

#End Region

#Region "Constructors"
        Public Sub New()
        End Sub

        Public Sub New(ByVal Index As Integer)
            mintIndex = Index
        End Sub

        ''' <summary>
        ''' Passes each of the source's measures to a new constructor call, so this instance gets
        ''' its own Temperature and VolumeFlowLiquid objects rather than the source's references. It
        ''' also carries over the source's last validation result.
        ''' </summary>
        Public Sub New(ByVal Copie As IDirectFurnaceCoolingCircuit)
            mobjFlowrate = New VolumeFlowLiquid(Copie.Flowrate)
            mobjTemperatureIn = New Temperature(Copie.TemperatureIn)
            mobjTemperatureOut = New Temperature(Copie.TemperatureOut)
            mintIndex = Copie.Index
            mboolIsValid = Copie.IsValid
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Starts from 37 and XORs in the index and the three measure hash codes. Index 3 alone
        ''' turns 37 (100101) into 38 (100110).
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim Value As Integer = 37
            Value = Value Xor Index
            Value = Value Xor mobjFlowrate.GetHashCode
            Value = Value Xor mobjTemperatureIn.GetHashCode
            Value = Value Xor mobjTemperatureOut.GetHashCode
            Return Value
        End Function

        ''' <summary>
        ''' Runs three independent checks (inlet, flow, outlet), pushing one message per failing
        ''' check onto the caller's stack or onto a new one. It returns that same stack, so one
        ''' stack can collect the messages from many circuits.
        ''' </summary>
        Public Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of Framework.BaseFramework.ValidationItem) = Nothing) As Stack(Of Framework.BaseFramework.ValidationItem) Implements BaseFramework.IValidateEquipment.ValidateEquipment
            If ErrorStack Is Nothing Then ErrorStack = New Stack(Of Framework.BaseFramework.ValidationItem)
            Dim objTemperatureMin As AMeasure = Nothing
            Dim objTemperatureMax As AMeasure = Nothing
            Dim objTemperatureUnit As AUnit = Nothing
            ' Reset first, so a circuit corrected since the last run becomes valid again. Any
            ' failing check below sets it back to False.
            mboolIsValid = True

            ' A value that is not a valid number gets the "invalid" message instead of a range
            ' message, so each quantity yields at most one message.
            If (UnitUtil.IsValidNumber(mobjTemperatureIn)) Then
                objTemperatureMin = New Temperature(2, Temperature.Unit.Celsius)
                objTemperatureMax = New Temperature(50, Temperature.Unit.Celsius)
                ' Both comparisons are strict, so exactly 2 °C and 50 °C pass. For example, 55 °C
                ' exceeds 50 °C and produces the range message.
                If mobjTemperatureIn > objTemperatureMax Or mobjTemperatureIn < objTemperatureMin Then
                    ' The limits are reported in the unit found from the inlet's current symbol,
                    ' so the message can show them in the same unit as the entered value.
                    objTemperatureUnit = UnitUtil.SymbolToUnit(mobjTemperatureIn.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    ' The trailing number is shared by the invalid and out-of-range inlet
                    ' messages. The flow and outlet checks each pass their own number.
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                   ResourcesUtil.GetString(STR_TEMPERATURE_IN_BETWEEN, _
                                                       New String() {UtilModule.FormatNumber(mintIndex, 0), _
                                                                     UtilModule.FormatNumber(objTemperatureMin.Value(objTemperatureUnit), 1), _
                                                                     UtilModule.FormatNumber(objTemperatureMax.Value(objTemperatureUnit), 1), objTemperatureUnit.Symbol}), _
                                                                     BaseFramework.enumSeverity.Errors, 73))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                             ResourcesUtil.GetString(STR_TEMPERATURE_IN_INVALID, _
                                                 New String() {UtilModule.FormatNumber(mintIndex, 0)}), _
                                                 BaseFramework.enumSeverity.Errors, 73))
                mboolIsValid = False
            End If

            If (UnitUtil.IsValidNumber(mobjFlowrate)) Then
                ' The temperature-limit variable is reused here to hold the zero-flow limit. Any
                ' flow at or above zero passes, including a flow of exactly zero.
                objTemperatureMin = New VolumeFlowLiquid(0, Density.GenerateWaterDensity(New Temperature(25, Temperature.Unit.Celsius)), VolumeFlowLiquid.Unit.LitrePerMinute)
                ' The flow check runs whatever the inlet result, so an out-of-range or invalid
                ' inlet temperature does not hide a negative-flow message. Moving the inlet check
                ' after this one only changes the order of the messages.
                If mobjFlowrate < objTemperatureMin Then
                    objTemperatureUnit = UnitUtil.SymbolToUnit(mobjFlowrate.CurrentUnitSymbol, VolumeFlowLiquid.Unit.BaseUnit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                   ResourcesUtil.GetString(STR_FLOWRATE_HIGHER_THAN, _
                                                       New String() {UtilModule.FormatNumber(mintIndex, 0), _
                                                                     UtilModule.FormatNumber(objTemperatureMin.Value(objTemperatureUnit), 1), _
                                                                     objTemperatureUnit.Symbol}), _
                                                                     BaseFramework.enumSeverity.Errors, 74))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                             ResourcesUtil.GetString(STR_FLOWRATE_INVALID, _
                                                 New String() {UtilModule.FormatNumber(mintIndex, 0)}), _
                                                 BaseFramework.enumSeverity.Errors, 74))
                mboolIsValid = False
            End If

            ' Same scheme as the inlet check, but with a wider upper limit of 90 °C. An outlet of
            ' 36 °C passes and one of 95 °C fails.
            If (UnitUtil.IsValidNumber(mobjTemperatureOut)) Then
                objTemperatureMin = New Temperature(2, Temperature.Unit.Celsius)
                objTemperatureMax = New Temperature(90, Temperature.Unit.Celsius)
                If mobjTemperatureOut > objTemperatureMax Or mobjTemperatureOut < objTemperatureMin Then
                    objTemperatureUnit = UnitUtil.SymbolToUnit(mobjTemperatureOut.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                    ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                                   ResourcesUtil.GetString(STR_TEMPERATURE_OUT_BETWEEN, _
                                                       New String() {UtilModule.FormatNumber(mintIndex, 0), _
                                                                     UtilModule.FormatNumber(objTemperatureMin.Value(objTemperatureUnit), 1), _
                                                                     UtilModule.FormatNumber(objTemperatureMax.Value(objTemperatureUnit), 1), objTemperatureUnit.Symbol}), _
                                                                     BaseFramework.enumSeverity.Errors, 75))
                    mboolIsValid = False
                End If
            Else
                ErrorStack.Push(New BaseFramework.ValidationItem(NameSuffix, _
                                             ResourcesUtil.GetString(STR_TEMPERATURE_OUT_INVALID, _
                                                 New String() {UtilModule.FormatNumber(mintIndex, 0)}), _
                                                 BaseFramework.enumSeverity.Errors, 75))
                mboolIsValid = False
            End If

            ' Because this is a stack, popping returns the messages in reverse order, outlet first
            ' and inlet last.
            Return ErrorStack
        End Function

        ''' <summary>
        ''' Returns 0 kW unless the last validation passed and all three values are currently valid
        ''' numbers. Otherwise it passes the flow, the specific heat of water, and the outlet and
        ''' then inlet temperatures to the HeatLoad constructor.
        ''' </summary>
        Public Function CalculateEnergy() As HeatLoad Implements IDirectFurnaceCoolingCircuit.CalculateEnergy
            Dim objHeatload As New HeatLoad(0, HeatLoad.Unit.KiloWatt)
            ' The number check is repeated because the setters may have changed a value since
            ' validation without clearing IsValid.
            If IsValid And UnitUtil.AreValidNumbers(Flowrate, TemperatureIn, TemperatureOut) Then
                objHeatload = New HeatLoad(Flowrate, SpecificHeat.GenerateWaterCP, TemperatureOut, TemperatureIn)
            End If
            Return objHeatload
        End Function

#End Region

#Region "Properties"

        Public Property Flowrate() As VolumeFlowLiquid Implements IDirectFurnaceCoolingCircuit.Flowrate
            Get
                Return mobjFlowrate
            End Get
            Set(ByVal Value As VolumeFlowLiquid)
                ' Stores the reference as given. Neither this setter nor the other property
                ' setters validate the value or touch the validity flag.
                mobjFlowrate = Value
            End Set
        End Property

        Public Property TemperatureIn() As Temperature Implements IDirectFurnaceCoolingCircuit.TemperatureIn
            Get
                Return mobjTemperatureIn
            End Get
            Set(ByVal Value As Temperature)
                mobjTemperatureIn = Value
            End Set
        End Property

        Public Property TemperatureOut() As Temperature Implements IDirectFurnaceCoolingCircuit.TemperatureOut
            Get
                Return mobjTemperatureOut
            End Get
            Set(ByVal Value As Temperature)
                mobjTemperatureOut = Value
            End Set
        End Property

        Public Property Index() As Integer Implements IDirectFurnaceCoolingCircuit.Index
            Get
                Return mintIndex
            End Get
            Set(ByVal Value As Integer)
                mintIndex = Value
            End Set
        End Property

        ''' <summary>
        ''' Has no setter. Only ValidateEquipment and the copy constructor change the value behind
        ''' it.
        ''' </summary>
        Public ReadOnly Property IsValid() As Boolean Implements IDirectFurnaceCoolingCircuit.IsValid
            Get
                Return mboolIsValid
            End Get
        End Property

#End Region

    End Class

End Namespace
