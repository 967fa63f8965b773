' Estimates how an existing heat exchanger performs under new operating conditions using the
' effectiveness-NTU method. Base-case temperatures, flow rates and specific heats give a base
' effectiveness and capacity ratio, which are inverted into an NTU for the selected exchanger type
' and arrangement. That base NTU is then fed, with the proposed capacity ratio, into the matching
' forward effectiveness formula. CalculateNTU turns the proposed effectiveness into equipment and
' stream outlet temperatures, optionally clamping for a condensing stream. Callers set the public
' properties first and then call CalculateNTU; the helpers read the fields directly and signal
' failure by returning -1, logging exceptions through ExceptionAppend.
Option Strict On
Option Explicit On 

Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Units

Namespace HeatExchange.HeatExchanger.NTU
	''' <summary>
	''' Instances are mutable, and CalculateNTU writes the cached base NTU field on every call, so
	''' calls on one instance share that state.
	''' </summary>
	<System.CLSCompliant(True)> _
Public Class NTUCalculator
    Implements IEquatable(Of NTUCalculator)


#Region "Class Varaibles"
	''' <summary>
	''' Selects which NTU inversion and effectiveness formula family BaseNTU and
	''' ProposedEffectivness dispatch to; a value outside the four handled cases gives -1.
	''' </summary>
	Dim menumHxType As enumHxType = enumHxType.ConcentricTube
	''' <summary>
	''' Base-case NTU written by CalculateNTU and then reused as the NTU of the proposed case; it
	''' starts at -1 and is not copied, compared or hashed.
	''' </summary>
	Dim mdecBaseNTU As Decimal = -1
	''' <summary>
	''' When set, CalculateNTU also consults IsExchangerCondensing and, if that agrees, clamps the
	''' stream-side reference temperature used for the heat duty.
	''' </summary>
	Dim mboolCanCondense As Boolean = False
	''' <summary>
	''' Read only by the concentric-tube formulas; plate exchangers use the counter-flow expressions
	''' regardless of this setting.
	''' </summary>
	Dim menumFlowArrangement As enumFlowArrangement = enumFlowArrangement.CounterFlow
	''' <summary>
	''' Read only by the cross-flow formulas, where it decides which of two expressions applies,
	''' together with which side has the larger capacity rate.
	''' </summary>
	Dim menumMixedStream As enumMixedStream = enumMixedStream.HotStream
	''' <summary>
	''' Number of shell passes, read only by the shell-and-tube formulas: the overall NTU is split
	''' evenly across passes and the overall effectiveness is combined from per-pass values, while a
	''' value of 1 skips the per-pass conversion in the inversion.
	''' </summary>
	Dim mintShellPasses As Integer = 2
	''' <summary>
	''' Base-case equipment side. Each numeric input starts at -1, the same value the helpers return
	''' on failure; capacity rates are flow rate times cp in kJ/kg°C, with flow rate in whatever
	''' unit callers supply.
	''' </summary>
	Dim mdecBaseEquipTin As New Units.Temperature(-1)
	Dim mdecBaseEquipTout As New Units.Temperature(-1)
	Dim mdecBaseEquipFlowRate As Decimal = -1
	Dim mdecBaseEquipCp As New Units.SpecificHeat(-1)
	''' <summary>
	''' Proposed equipment side; its inlet and outlet temperatures also bound the condensing clamp
	''' in CalculateNTU, and its flow and cp turn the duty into the equipment outlet temperature.
	''' </summary>
	Dim mdecProposedEquipTin As New Units.Temperature(-1)
	Dim mdecProposedEquipTout As New Units.Temperature(-1)
	Dim mdecProposedEquipFlowRate As Decimal = -1
	Dim mdecProposedEquipCp1 As New Units.SpecificHeat(-1)
	''' <summary>
	''' The base stream side has no outlet temperature: the base duty comes from the equipment side
	''' alone, and the stream inlet only sets the largest possible temperature span in BaseQmax.
	''' </summary>
	Dim mdecBaseStreamTin As New Units.Temperature(-1)
	Dim mdecBaseStreamFlowRate As Decimal = -1
	Dim mdecBaseStreamCp1 As New Units.SpecificHeat(-1)
	''' <summary>
	''' Proposed stream side; its inlet is the reference for the maximum duty and the lower limit of
	''' the condensing clamp.
	''' </summary>
	Dim mdecProposedStreamTin As New Units.Temperature(-1)
	Dim mdecProposedStreamFlowRate As Decimal = -1
	Dim mdecProposedStreamCp As New Units.SpecificHeat(-1)
	''' <summary>
	''' Heat available from the proposed stream, compared in kilowatts with the equipment's required
	''' load in IsExchangerCondensing.
	''' </summary>
	Dim mdecProposedQStream As Decimal = -1

	Private Const STR_THE_SELECTED_HEAT_EXCHANGER_TYPE_CANNOT_REACH_BASE_CASE_TEMP_REDUCE_BASE_TEMP_OR_SELECT_ANOTHER_HEAT_EXCHANGER_TYPE As Integer = 9301

#End Region

#Region "Public Properites"

	Public Property HxType() As enumHxType
		Get
			Return Me.menumHxType
		End Get
		Set(ByVal value As enumHxType)
			Me.menumHxType = value
		End Set
	End Property

	Public Property FlowArrangement() As enumFlowArrangement
		Get
			Return Me.menumFlowArrangement
		End Get
		Set(ByVal value As enumFlowArrangement)
			Me.menumFlowArrangement = value
		End Set
	End Property

	Public Property MixedStream() As enumMixedStream
		Get
			Return Me.menumMixedStream
		End Get
		Set(ByVal value As enumMixedStream)
			Me.menumMixedStream = value
		End Set
	End Property


	Public Property ShellPasses() As Integer
		Get
			Return Me.mintShellPasses
		End Get
		Set(ByVal value As Integer)
			Me.mintShellPasses = value
		End Set
	End Property

	Public Property BaseEquipTin() As Units.Temperature
		Get
			Return Me.mdecBaseEquipTin
		End Get
		Set(ByVal value As Units.Temperature)
			Me.mdecBaseEquipTin = value
		End Set
	End Property

	Public Property BaseEquipTout() As Units.Temperature
		Get
			Return Me.mdecBaseEquipTout
		End Get
		Set(ByVal value As Units.Temperature)
			Me.mdecBaseEquipTout = value
		End Set
	End Property

	Public Property BaseEquipFlowRate() As Decimal
		Get
			Return Me.mdecBaseEquipFlowRate
		End Get
		Set(ByVal value As Decimal)
			Me.mdecBaseEquipFlowRate = value
		End Set
	End Property

	Public Property BaseEquipCp() As Units.SpecificHeat
		Get
			Return Me.mdecBaseEquipCp
		End Get
		Set(ByVal value As Units.SpecificHeat)
			Me.mdecBaseEquipCp = value
		End Set
	End Property

	Public Property ProposedEquipTin() As Units.Temperature
		Get
			Return Me.mdecProposedEquipTin
		End Get
		Set(ByVal value As Units.Temperature)
			Me.mdecProposedEquipTin = value
		End Set
	End Property

	Public Property ProposedEquipTout() As Units.Temperature
		Get
			Return Me.mdecProposedEquipTout
		End Get
		Set(ByVal value As Units.Temperature)
			Me.mdecProposedEquipTout = value
		End Set
	End Property

	Public Property ProposedEquipFlowRate() As Decimal
		Get
			Return Me.mdecProposedEquipFlowRate
		End Get
		Set(ByVal value As Decimal)
			Me.mdecProposedEquipFlowRate = value
		End Set
	End Property

	Public Property ProposedEquipCp() As Units.SpecificHeat
		Get
			Return Me.mdecProposedEquipCp1
		End Get
		Set(ByVal value As Units.SpecificHeat)
			Me.mdecProposedEquipCp1 = value
		End Set
	End Property

	Public Property BaseStreamTin() As Units.Temperature
		Get
			Return Me.mdecBaseStreamTin
		End Get
		Set(ByVal value As Units.Temperature)
			Me.mdecBaseStreamTin = value
		End Set
	End Property

	Public Property BaseStreamFlowRate() As Decimal
		Get
			Return Me.mdecBaseStreamFlowRate
		End Get
		Set(ByVal value As Decimal)
			Me.mdecBaseStreamFlowRate = value
		End Set
	End Property

	Public Property BaseStreamCp() As Units.SpecificHeat
		Get
			Return Me.mdecBaseStreamCp1
		End Get
		Set(ByVal value As Units.SpecificHeat)
			Me.mdecBaseStreamCp1 = value
		End Set
	End Property

	Public Property ProposedStreamTin() As Units.Temperature
		Get
			Return Me.mdecProposedStreamTin
		End Get
		Set(ByVal value As Units.Temperature)
			Me.mdecProposedStreamTin = value
		End Set
	End Property

	Public Property ProposedStreamFlowRate() As Decimal
		Get
			Return Me.mdecProposedStreamFlowRate
		End Get
		Set(ByVal value As Decimal)
			Me.mdecProposedStreamFlowRate = value
		End Set
	End Property

	Public Property ProposedStreamCp() As Units.SpecificHeat
		Get
			Return Me.mdecProposedStreamCp
		End Get
		Set(ByVal value As Units.SpecificHeat)
			Me.mdecProposedStreamCp = value
		End Set
	End Property

	Public Property ProposedQStream() As Decimal
		Get
			Return Me.mdecProposedQStream
		End Get
		Set(ByVal value As Decimal)
			Me.mdecProposedQStream = value
		End Set
	End Property

	Public Property CanCondense() As Boolean
		Get
			Return Me.mboolCanCondense
		End Get
		Set(ByVal value As Boolean)
			Me.mboolCanCondense = value
		End Set
	End Property

#End Region

#Region "Constructors"

	''' <summary>
	''' Leaves every input at its field default: concentric tube, counter flow, hot stream mixed,
	''' two shell passes, no condensing and -1 for all numbers.
	''' </summary>
	Public Sub New()
		MyBase.New()
		mboolCanCondense = False
	End Sub 'New 

	''' <summary>
	''' Copy constructor that starts from the defaults through Me.New(), so a Nothing argument
	''' yields an instance with all -1 inputs. Otherwise it copies every input, wrapping each unit
	''' value in a new Temperature or SpecificHeat object instead of assigning the source's
	''' reference. The cached base NTU is not copied and stays -1.
	''' </summary>
	Public Sub New(ByVal NTUCalculator As NTUCalculator)
		Me.New()
		If NTUCalculator Is Nothing Then Return
		menumHxType = NTUCalculator.HxType
		menumFlowArrangement = NTUCalculator.FlowArrangement
		menumMixedStream = NTUCalculator.MixedStream
		mintShellPasses = NTUCalculator.ShellPasses
		mdecBaseEquipTin = New Units.Temperature(NTUCalculator.BaseEquipTin)
		mdecBaseEquipTout = New Units.Temperature(NTUCalculator.BaseEquipTout)
		mdecBaseEquipFlowRate = NTUCalculator.BaseEquipFlowRate
		mdecBaseEquipCp = New Units.SpecificHeat(NTUCalculator.BaseEquipCp)
		mdecProposedEquipTin = New Units.Temperature(NTUCalculator.ProposedEquipTin)
		mdecProposedEquipTout = New Units.Temperature(NTUCalculator.ProposedEquipTout)
		mdecProposedEquipFlowRate = NTUCalculator.ProposedEquipFlowRate
		mdecProposedEquipCp1 = New Units.SpecificHeat(NTUCalculator.ProposedEquipCp)
		mdecBaseStreamTin = New Units.Temperature(NTUCalculator.BaseStreamTin)
		mdecBaseStreamFlowRate = NTUCalculator.BaseStreamFlowRate
		mdecBaseStreamCp1 = New Units.SpecificHeat(NTUCalculator.BaseStreamCp)
		mdecProposedStreamTin = New Units.Temperature(NTUCalculator.ProposedStreamTin)
		mdecProposedStreamFlowRate = NTUCalculator.ProposedStreamFlowRate
		mdecProposedStreamCp = New Units.SpecificHeat(NTUCalculator.ProposedStreamCp)
		mdecProposedQStream = NTUCalculator.ProposedQStream
		mboolCanCondense = NTUCalculator.CanCondense
	End Sub 'New

#End Region


    ''' <summary>
    ''' Compares the current instance with another object of the same type.
    ''' </summary>
    ''' <param name="other"></param>
    ''' <returns>True if the values Equal.</returns>
    Public Overloads Function Equals(other As NTUCalculator) As Boolean Implements IEquatable(Of NTUCalculator).Equals
        ' Compares every input field in turn and stops at the first difference; the cached base
        ' NTU is left out, so two calculators with the same inputs compare equal whether or not
        ' CalculateNTU has run. Enum and integer fields go through Object.Equals, unit fields
        ' through their own Equals.
        If other Is Nothing Then Return False
        If Not Object.Equals(menumHxType, other.HxType) Then Return False
        If Not Object.Equals(menumFlowArrangement, other.FlowArrangement) Then Return False
        If Not Object.Equals(menumMixedStream, other.MixedStream) Then Return False
        If Not Object.Equals(mintShellPasses, other.ShellPasses) Then Return False
        If Not mdecBaseEquipTin.Equals(other.BaseEquipTin) Then Return False
        If Not mdecBaseEquipTout.Equals(other.BaseEquipTout) Then Return False
        If Not mdecBaseEquipFlowRate.Equals(other.BaseEquipFlowRate) Then Return False
        If Not mdecBaseEquipCp.Equals(other.BaseEquipCp) Then Return False
        If Not mdecProposedEquipTin.Equals(other.ProposedEquipTin) Then Return False
        If Not mdecProposedEquipTout.Equals(other.ProposedEquipTout) Then Return False
        If Not mdecProposedEquipFlowRate.Equals(other.ProposedEquipFlowRate) Then Return False
        If Not mdecProposedEquipCp1.Equals(other.ProposedEquipCp) Then Return False
        If Not mdecBaseStreamTin.Equals(other.BaseStreamTin) Then Return False
        If Not mdecBaseStreamFlowRate.Equals(other.BaseStreamFlowRate) Then Return False
        If Not mdecBaseStreamCp1.Equals(other.BaseStreamCp) Then Return False
        If Not mdecProposedStreamTin.Equals(other.ProposedStreamTin) Then Return False
        If Not mdecProposedStreamFlowRate.Equals(other.ProposedStreamFlowRate) Then Return False
        If Not mdecProposedStreamCp.Equals(other.ProposedStreamCp) Then Return False
        If Not mdecProposedQStream.Equals(other.ProposedQStream) Then Return False
        If Not mboolCanCondense.Equals(other.CanCondense) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Override default Hash Function
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function GetHashCode() As Integer
        ' Xors the hash of each field that Equals compares, so equal instances hash alike. Because
        ' + binds tighter than Xor, the 23 is added to the CanCondense hash alone before it is
        ' xored in.
        Dim hashCode As Integer = menumHxType.GetHashCode() Xor
        menumFlowArrangement.GetHashCode() Xor menumMixedStream.GetHashCode() Xor
        mintShellPasses.GetHashCode() Xor mdecBaseEquipTin.GetHashCode() Xor
        mdecBaseEquipTout.GetHashCode() Xor mdecBaseEquipFlowRate.GetHashCode() Xor
        mdecBaseEquipCp.GetHashCode() Xor mdecProposedEquipTin.GetHashCode() Xor
        mdecProposedEquipTout.GetHashCode() Xor mdecProposedEquipFlowRate.GetHashCode() Xor
        mdecProposedEquipCp1.GetHashCode() Xor mdecBaseStreamTin.GetHashCode() Xor
        mdecBaseStreamFlowRate.GetHashCode() Xor mdecBaseStreamCp1.GetHashCode() Xor
        mdecProposedStreamTin.GetHashCode() Xor mdecProposedStreamFlowRate.GetHashCode() Xor
        mdecProposedStreamCp.GetHashCode() Xor mdecProposedQStream.GetHashCode() Xor mboolCanCondense.GetHashCode() + 23
        Return hashCode
    End Function

#Region "Inheriting Class Functions"

	''' <summary>
	''' Calculates the NTU max
	''' </summary>
	''' <returns>StructNTU.</returns>
	Public Function CalculateNTU() As StructNTU
		' Any exception in the steps below is logged and turned into the same result of three -1
		' temperatures as an invalid-input outcome, so callers see one failure shape.
		Try
			Dim outCalculatedNTU As New StructNTU

			' Base effectiveness and capacity ratio come from the base inputs only; they must
			' exist before BaseNTU, and the proposed effectiveness needs the NTU they produce.
			Dim decBaseEffectiveness As Decimal = BaseEffectivness()
			Dim decBaseCpRatio As Decimal = BaseCpRatio()
			' Ratios that round to 0.00 at two places, such as 0.004, and also 0.005 because
			' Math.Round on Decimal rounds halves to even, become exactly 0, so BaseNTU takes the
			' evaporator/condenser formula that ignores the ratio.
			If Math.Round(decBaseCpRatio, 2) = 0 Then decBaseCpRatio = 0
			' Stored in the field rather than a local, so the figure remains after the call.
			' Example: effectiveness 0.5 and ratio 0.5 on a counter-flow concentric tube give
			' (1/(0.5-1))·ln((0.5-1)/(0.25-1)) = -2·ln(0.667) ≈ 0.811.
			mdecBaseNTU = BaseNTU(decBaseEffectiveness, decBaseCpRatio)
			Dim decProposedCpratio As Decimal = ProposedCpRatio()
			If Math.Round(decProposedCpratio, 2) = 0 Then decProposedCpratio = 0
			' The base NTU is applied unchanged to the proposed capacities, so the exchanger size
			' is held fixed while flows and cps change. Continuing the example, NTU 0.811 with
			' ratio 0.5 gives back 0.5, while a proposed ratio of 0.8 gives
			' (1-e^-0.162)/(1-0.8·e^-0.162) ≈ 0.150/0.320 ≈ 0.468.
			Dim decProposedEffectiveness As Decimal = ProposedEffectivness(decProposedCpratio, mdecBaseNTU)
			' ProposedCmin is evaluated again here; if AreValidNumbers rejects any of these six
			' values, the calculation ends with the failure result.
			If Not AreValidNumbers(decBaseEffectiveness, decBaseCpRatio, mdecBaseNTU, decProposedCpratio, decProposedEffectiveness, ProposedCmin()) Then
				Return New StructNTU(New Units.Temperature(-1), New Units.Temperature(-1), New Units.Temperature(-1))
			End If

			Dim decProposedQ As Decimal
			Dim decCondensingQ As Decimal
			Dim tempCondensingTout As Units.Temperature
			'Changed implementation of IsExchangerCondensing() and adjusted Evap/Cond limits for condensing flow 
			If mboolCanCondense And IsExchangerCondensing() Then
				Dim decFullCondensingTinC As Decimal = mdecProposedStreamTin.Value(Temperature.Unit.Celsius)
				Dim decFullCondensingToutC As Decimal = Me.mdecProposedEquipTout.Value(Temperature.Unit.Celsius)
				' Back-calculates the stream temperature that would match the proposed equipment
				' duty at this effectiveness, Tin - (Tin - Tout)/ε. Example: equipment 80 °C in,
				' 60 °C out and ε 0.5 give 80 - 20/0.5 = 40 °C.
				tempCondensingTout = New Temperature(((((-(Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - Me.mdecProposedEquipTout.Value(Temperature.Unit.Celsius))) / decProposedEffectiveness) + Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius))), Temperature.Unit.Celsius)
				' The value is clamped below at the proposed stream inlet. With the stream
				' entering at 50 °C, the 40 °C above becomes 50 °C and ε is recomputed as
				' (80-60)/(80-50) ≈ 0.667, so duty and effectiveness stay consistent.
				If tempCondensingTout.Value(Temperature.Unit.Celsius) < decFullCondensingTinC Then 'minimum for full condensing
					tempCondensingTout = New Temperature(decFullCondensingTinC, Temperature.Unit.Celsius)
					decProposedEffectiveness = (Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - Me.mdecProposedEquipTout.Value(Temperature.Unit.Celsius)) / (Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - decFullCondensingTinC)
				ElseIf tempCondensingTout.Value(Temperature.Unit.Celsius) > decFullCondensingToutC Then
					' The value is clamped above at the proposed equipment outlet, again with ε
					' rebuilt from the clamped value. If the equipment inlet equals that outlet,
					' the Decimal division throws and the Catch returns the failure result.
					tempCondensingTout = New Temperature(decFullCondensingToutC, Temperature.Unit.Celsius)
					decProposedEffectiveness = (Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - Me.mdecProposedEquipTout.Value(Temperature.Unit.Celsius)) / (Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - decFullCondensingToutC)
				End If
			Else 'no full condensation
				' Without condensing, the proposed stream inlet is the reference, so the duty
				' below is ε·Cmin·(equipment inlet - stream inlet).
				tempCondensingTout = New Units.Temperature(Me.mdecProposedStreamTin)
			End If

			'Assumes the equipment stream is used by vendor as the limiting stream
			decProposedQ = ProposedCmin() * (Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - tempCondensingTout.Value(Temperature.Unit.Celsius))
			decCondensingQ = decProposedEffectiveness * decProposedQ

			'Evaluate required tout, and Q 
			If decProposedCpratio.Equals(0) Then 'maintain tout for condensing. (Zero here implies latent heat is constant for the operating pressure)
				' With a zero ratio the outlet is not derived from the duty; it is placed 1 °C
				' below the equipment inlet.
				outCalculatedNTU.EquipmentTout = New Units.Temperature(Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - 1, Temperature.Unit.Celsius)
			Else
				' When the equipment flow times cp is not a usable denominator, EquipmentTout
				' keeps whatever StructNTU holds by default.
				If IsValidDenominator(Me.mdecProposedEquipFlowRate * Me.mdecProposedEquipCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) Then
					' Equipment outlet = inlet - Q/(flow·cp). In the example, 80 - 84/4.2 = 60 °C,
					' recovering the requested outlet when the equipment side is Cmin.
					outCalculatedNTU.EquipmentTout = New Units.Temperature(Me.mdecProposedEquipTin.Value(Temperature.Unit.Celsius) - (decCondensingQ / (Me.mdecProposedEquipFlowRate * Me.mdecProposedEquipCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))), Temperature.Unit.Celsius)
				End If
			End If

			' Flow and cp are tested separately because a zero in either makes the capacity zero;
			' VB And evaluates both comparisons.
			If mdecProposedStreamFlowRate <> 0 And mdecProposedStreamCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) <> 0 Then
				' Stream outlet = reference + Q/(flow·cp); a stream capacity of 8 gives 50 + 84/8
				' = 60.5 °C in the example.
				outCalculatedNTU.StreamTout = New Units.Temperature(tempCondensingTout.Value(Temperature.Unit.Celsius) + (decCondensingQ / (mdecProposedStreamFlowRate * Me.mdecProposedStreamCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius))), Temperature.Unit.Celsius)
			Else
				' With no stream capacity the outlet stays at the reference temperature.
				outCalculatedNTU.StreamTout = New Units.Temperature(tempCondensingTout.Value(Temperature.Unit.Celsius), Temperature.Unit.Celsius)
			End If
			' On success StreamTin is the proposed stream inlet, even when the condensing clamp
			' moved the reference temperature.
			outCalculatedNTU.StreamTin = New Units.Temperature(mdecProposedStreamTin)
			Return outCalculatedNTU

		Catch ex As Exception
			ExceptionAppend(ex)
			Return New StructNTU(New Units.Temperature(-1), New Units.Temperature(-1), New Units.Temperature(-1))
		End Try
	End Function 'CalculateNTU

	''' <summary>
	''' Gets the base equipment effectiveness
	''' </summary>
	''' <returns>System.Decimal.</returns>
	Private Function BaseEffectivness() As Decimal
		' Effectiveness is the actual base duty over the largest possible base duty, both in
		' kilowatts; 84 kW against 126 kW gives 0.667. A missing value or an unusable maximum
		' returns -1.
		Try
			Dim outHeatLoad As HeatLoad = BaseQ()
			Dim outHeatLoadMax As HeatLoad = BaseQmax()
			If Not UnitUtil.AreValidNumbers(outHeatLoad, outHeatLoadMax) Then Return -1
			If Not UnitUtil.IsValidDenominator(outHeatLoadMax, HeatLoad.Unit.KiloWatt) Then Return -1

			Return outHeatLoad.Value(HeatLoad.Unit.KiloWatt) / outHeatLoadMax.Value(HeatLoad.Unit.KiloWatt)
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseEffectivness

	''' <summary>
	''' Gets the maximum possible q in the base case.
	''' </summary>
	''' <returns>Units.HeatLoad.</returns>
	Private Function BaseQmax() As Units.HeatLoad
		' The largest possible duty applies the span from base equipment inlet to base stream
		' inlet to each side's capacity. The smaller of the two loads is returned, a tie returns
		' the stream-side load, and an invalid flow or cp gives a HeatLoad of -1.
		Try
			If AreValidNumbers(mdecBaseEquipFlowRate, mdecBaseStreamFlowRate) And UnitUtil.AreValidNumbers(mdecBaseEquipCp, mdecBaseStreamCp1) Then
				Dim Q1 As New HeatLoad(mdecBaseStreamFlowRate, mdecBaseStreamCp1, mdecBaseEquipTin, mdecBaseStreamTin)
				Dim Q2 As New HeatLoad(mdecBaseEquipFlowRate, mdecBaseEquipCp, mdecBaseEquipTin, mdecBaseStreamTin)
				'return the smallest q
				If Q1 > Q2 Then
					Return Q2
				Else
					Return Q1
				End If
			End If

			Return New HeatLoad(-1)

		Catch ex As Exception
			ExceptionAppend(ex)
			Return New HeatLoad(-1)
		End Try
	End Function 'BaseQmax

	Private Function BaseQ() As Units.HeatLoad

		Try
			' Base duty comes from the equipment side's flow, cp and its own inlet and outlet
			' temperatures; the stream side's outlet is never needed.
			If AreValidNumbers(mdecBaseEquipFlowRate) And UnitUtil.AreValidNumbers(mdecBaseEquipTin, mdecBaseEquipTout, mdecBaseEquipCp) Then
				Return New HeatLoad(mdecBaseEquipFlowRate, mdecBaseEquipCp, mdecBaseEquipTin, mdecBaseEquipTout)
			Else
				Return New HeatLoad(-1)
			End If

		Catch ex As Exception
			ExceptionAppend(ex)
			Return New HeatLoad(-1)
		End Try

	End Function 'BaseQ

	''' <summary>
	''' Gets the base cp ratio
	''' </summary>
	''' <returns>System.Decimal.</returns>
	Private Function BaseCpRatio() As Decimal
		' Cmin/Cmax lies between 0 and 1 whenever both capacities are positive, e.g. 4.2/8 =
		' 0.525. With equal capacities both helpers return the stream side, giving exactly 1 and
		' the Cr = 1 branches.
		Try
			Dim decCmin As Decimal = BaseCmin()
			Dim decCmax As Decimal = BaseCmax()
			If Not AreValidNumbers(decCmin, decCmax) Then Return -1
			If Not IsValidDenominator(decCmax) Then Return -1
			Return decCmin / decCmax
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1 ' UNDEFINED DOUBLE IN C++: infinity()
		End Try
	End Function 'BaseCpRatio

	''' <summary>
	''' Gets the minimum CP in the base case.
	''' </summary>
	''' <returns>System.Decimal.</returns>
	Private Function BaseCmin() As Decimal
		' The equipment side counts as Cmin only when the stream capacity is strictly larger, and
		' a tie returns the stream side. Example: stream 2·4 = 8 against equipment 1·4.2 = 4.2
		' gives 4.2.
		Try
			If AreValidNumbers(mdecBaseEquipFlowRate, mdecBaseStreamFlowRate) And UnitUtil.AreValidNumbers(mdecBaseEquipCp, mdecBaseStreamCp1) Then
				If (mdecBaseStreamFlowRate * mdecBaseStreamCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) - (mdecBaseEquipFlowRate * mdecBaseEquipCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) > 0) Then
					Return mdecBaseEquipFlowRate * mdecBaseEquipCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				Else
					Return mdecBaseStreamFlowRate * mdecBaseStreamCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				End If
			End If

			Return -1

		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseCmin

	''' <summary>
	''' Gets the maximum cp in the base case.
	''' </summary>
	''' <returns>System.Decimal.</returns>
	Private Function BaseCmax() As Decimal
		' Mirror of BaseCmin with the comparison reversed, so the two pick opposite sides, except
		' on a tie, where both return the stream capacity.
		Try
			If AreValidNumbers(mdecBaseEquipFlowRate, mdecBaseStreamFlowRate) And UnitUtil.AreValidNumbers(mdecBaseEquipCp, mdecBaseStreamCp1) Then
				If (mdecBaseStreamFlowRate * mdecBaseStreamCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) - (mdecBaseEquipFlowRate * mdecBaseEquipCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) < 0) Then
					Return mdecBaseEquipFlowRate * mdecBaseEquipCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				Else
					Return mdecBaseStreamFlowRate * mdecBaseStreamCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				End If
			End If

			Return -1
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseCmax

	''' <summary>
	''' Gets the base NTU
	''' </summary>
	''' <param name="Effectiveness">System.Decimal.</param>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function BaseNTU(ByVal Effectiveness As Decimal, ByVal CpRatio As Decimal) As Decimal

		' An exactly zero ratio, after CalculateNTU's rounding, skips the type switch: the single
		' formula -ln(1-ε) serves every exchanger type.
		If CpRatio.Equals(0) Then
			Return BaseNTUEvaporatorCondenser(Effectiveness)
		End If

		Select Case menumHxType
			Case enumHxType.ConcentricTube
				Return BaseNTUConcentricTube(Effectiveness, CpRatio)
			Case enumHxType.ShellAndTube
				Return BaseNTUShellAndTube(Effectiveness, CpRatio)
			Case enumHxType.CrossFlow
				Return BaseNTUCrossFlow(Effectiveness, CpRatio)
			Case enumHxType.Plate
				Return BaseNTUPlate(Effectiveness, CpRatio)
			Case Else
				Return -1
		End Select

	End Function 'BaseNTU

	''' <summary>
	''' Gets the base NTU of a conncentric tube heat exchanger
	''' </summary>
	''' <param name="Effectiveness">System.Decimal.</param>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function BaseNTUConcentricTube(ByVal Effectiveness As Decimal, ByVal CpRatio As Decimal) As Decimal

		' Inverts the ε-NTU relation for the configured arrangement. An arrangement other than
		' parallel or counter flow, a ratio above 1, or a failed domain check falls through to -1.
		Try
			If Not AreValidNumbers(Effectiveness, CpRatio) Then Return -1
			Select Case menumFlowArrangement
				Case enumFlowArrangement.ParallelFlow
					' Parallel flow: NTU = -ln(1-ε(1+Cr))/(1+Cr); ε 0.4 and Cr 0.5 give
					' -ln(0.4)/1.5 ≈ 0.611. The log argument is checked first because ε at or
					' beyond 1/(1+Cr) makes it non-positive.
					If IsValidDenominator(1 + CpRatio) And IsValidLog(1 - Effectiveness * (1 + CpRatio)) Then
						Return CDec(-Math.Log(1 - Effectiveness * (1 + CpRatio)) / (1 + CpRatio))
					End If

				Case enumFlowArrangement.CounterFlow
					' Counter flow below Cr = 1 uses (1/(Cr-1))·ln((ε-1)/(εCr-1)). At Cr = 1 that
					' form divides by zero, so the limit ε/(1-ε) is used instead; ε 0.5 gives NTU
					' 1.
					If CpRatio < 1 Then
						If IsValidDenominator(CpRatio - 1) And IsValidDenominator(Effectiveness * CpRatio - 1) And IsValidLog(((Effectiveness) - 1) / (Effectiveness * CpRatio - 1)) Then
							Return CDec((1 / (CpRatio - 1)) * Math.Log(((Effectiveness) - 1) / (Effectiveness * CpRatio - 1)))
						End If

					ElseIf CpRatio = 1 Then
						If IsValidDenominator(1 - Effectiveness) Then
							Return Effectiveness / (1 - Effectiveness)
						End If
					End If
			End Select

			Return -1
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseNTUConcentricTube

	''' <summary>
	''' Gets the base NTU of a shell and tube heat exchanger
	''' </summary>
	''' <param name="Effectiveness">System.Decimal.</param>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function BaseNTUShellAndTube(ByVal Effectiveness As Decimal, ByVal CpRatio As Decimal) As Decimal
		Try
			' Powers and logs are computed in Double and converted with CDec. A NaN or infinite
			' intermediate makes CDec throw, so out-of-range effectiveness ends in the Catch and
			' -1.
			If Not AreValidNumbers(Effectiveness, CpRatio) Then Return -1
			Dim decShellFactor As Decimal
			Dim decLogArgument As Decimal
			Dim intNumberOfPasses As Integer = mintShellPasses
			Dim decEffectivnessShellSide As Decimal
			Dim decEffectivnessTubeSide As Decimal = Effectiveness

			' For several passes the overall ε is first reduced to a single-pass ε with F =
			' ((εCr-1)/(ε-1))^(1/N) and ε1 = (F-1)/(F-Cr). This is the algebraic inverse of the
			' pass combination in ProposedEffectivnessShellAndTube.
			If Me.mintShellPasses <> 1 Then
				decShellFactor = CDec((((decEffectivnessTubeSide * CpRatio) - 1) / (decEffectivnessTubeSide - 1)) ^ (1 / intNumberOfPasses))
				decEffectivnessShellSide = (decShellFactor - 1) / (decShellFactor - CpRatio)
			Else
				decEffectivnessShellSide = Effectiveness
			End If

			' Single-shell inversion: E = (2/ε1-(1+Cr))/√(1+Cr²) and NTU1 =
			' -ln((E-1)/(E+1))/√(1+Cr²), then multiplied by the pass count. With one pass, ε 0.5
			' and Cr 0.5 give E ≈ 2.236, ln(0.382) ≈ -0.962 and NTU ≈ 0.86.
			decLogArgument = CDec(((2 / decEffectivnessShellSide) - (1 + CpRatio)) / (1 + CpRatio ^ 2) ^ 0.5)
			Return CDec(-(1 + CpRatio ^ 2) ^ (-0.5) * Math.Log((decLogArgument - 1) / (decLogArgument + 1)) * mintShellPasses)
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseNTUShellAndTube

	''' <summary>
	''' Gets the base NTU of a cross flow heat exchanger
	''' </summary>
	''' <param name="Effectiveness">System.Decimal.</param>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function BaseNTUCrossFlow(ByVal Effectiveness As Decimal, ByVal CpRatio As Decimal) As Decimal
		Try
			If Not AreValidNumbers(Effectiveness, CpRatio) Then Return -1
			' A positive difference means the equipment side has the smaller capacity. The two
			' expressions are -(1/Cr)·ln(1+Cr·ln(1-ε)) and -ln(1+ln(1-εCr)/Cr), and the enum value
			' each belongs to swaps between the branches, so the choice depends on both the mixed
			' stream and which side is Cmin. An unmatched value in the first Select reaches the -1
			' after the If.
			If (mdecBaseStreamFlowRate * mdecBaseStreamCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) - (mdecBaseEquipFlowRate * mdecBaseEquipCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) > 0) Then
				Select Case menumMixedStream
					Case enumMixedStream.HotStream
						Return CDec(-(1 / CpRatio) * Math.Log(CpRatio * Math.Log(1 - Effectiveness) + 1))
					Case enumMixedStream.ColdStream
						Return CDec(-Math.Log(1 + 1 / CpRatio * Math.Log(1 - Effectiveness * CpRatio)))
				End Select
			Else
				Select Case menumMixedStream
					Case enumMixedStream.HotStream
						Return CDec(-Math.Log(1 + 1 / CpRatio * Math.Log(1 - Effectiveness * CpRatio)))
					Case enumMixedStream.ColdStream
						Return CDec(-(1 / CpRatio) * Math.Log(CpRatio * Math.Log(1 - Effectiveness) + 1))
					Case Else
						Return -1
				End Select
			End If
			Return -1
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseNTUCrossFlow

	''' <summary>
	''' Gets the base NTU of a plate heat exchanger
	''' </summary>
	''' <param name="Effectiveness">System.Decimal.</param>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function BaseNTUPlate(ByVal Effectiveness As Decimal, ByVal CpRatio As Decimal) As Decimal
		Try
			' Same expressions as concentric counter flow, applied without an arrangement check or
			' an AreValidNumbers check; ratios above 1 reach -1.
			If CpRatio < 1 Then
				If IsValidDenominator(CpRatio - 1) And IsValidDenominator(Effectiveness * CpRatio - 1) Then
					Return CDec((1 / (CpRatio - 1)) * Math.Log(((Effectiveness) - 1) / (Effectiveness * CpRatio - 1)))
				End If
			ElseIf CpRatio = 1 Then
				If IsValidDenominator(1 - Effectiveness) Then
					Return (Effectiveness / (1 - Effectiveness))
				End If
			End If

			Return -1
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseNTUPlate

	''' <summary>
	''' Gets the base NTU of an evaporator or condenser
	''' </summary>
	''' <param name="Effectiveness">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function BaseNTUEvaporatorCondenser(ByVal Effectiveness As Decimal) As Decimal

		Try
			' Inverse of ε = 1-e^(-NTU), so ε 0.5 gives ln 2 ≈ 0.693. An ε of 1 or more makes the
			' log infinite or NaN, CDec throws, and the Catch returns -1.
			Return CDec(-Math.Log(1 - Effectiveness))
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'BaseNTUEvaporatorCondenser

	''' <summary>
	''' Gets the proposed effectiveness
	''' </summary>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <param name="NTU">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedEffectivness(ByVal CpRatio As Decimal, ByVal NTU As Decimal) As Decimal
		Try
			' Besides a zero ratio, any NTU below 0.25 also uses the single-stream formula
			' whatever the exchanger type, so NTU 0.2 gives 1-e^-0.2 ≈ 0.181. A base NTU of -1
			' also lands here, since it is below 0.25.
			If CpRatio.Equals(0) Or NTU < 0.25D Then
				Return ProposedEffectivnessEvaporatorCondenser(NTU)
			End If

			Select Case menumHxType
				Case enumHxType.ConcentricTube
					Return ProposedEffectivnessConcentricTube(CpRatio, NTU)
				Case enumHxType.ShellAndTube
					Return ProposedEffectivnessShellAndTube(CpRatio, NTU)
				Case enumHxType.CrossFlow
					Return ProposedEffectivnessCrossFlow(CpRatio, NTU)
				Case enumHxType.Plate
					Return ProposedEffectivnessPlate(CpRatio, NTU)
				Case Else
					Return -1
			End Select
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try

	End Function 'ProposedEffectivness

	''' <summary>
	''' Gets the proposed effectiveness a concentric tube heat exchanger
	''' </summary>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <param name="NTU">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedEffectivnessConcentricTube(ByVal CpRatio As Decimal, ByVal NTU As Decimal) As Decimal
		Try
			If Not AreValidNumbers(CpRatio, NTU) Then Return -1
			Select Case menumFlowArrangement
				Case enumFlowArrangement.ParallelFlow
					If IsValidDenominator(1 + CpRatio) Then
						' Parallel flow: ε = (1-e^(-NTU(1+Cr)))/(1+Cr), which approaches 1/(1+Cr)
						' as NTU grows.
						Return CDec((1.0 - Math.Exp(-(NTU) * (1 + CpRatio))) / (1 + CpRatio))
					End If

				Case enumFlowArrangement.CounterFlow
					' Counter flow for Cr < 1: ε = (1-e^(-NTU(1-Cr)))/(1-Cr·e^(-NTU(1-Cr))); NTU
					' 0.811 and Cr 0.5 return 0.5, undoing BaseNTUConcentricTube. At Cr = 1 the
					' limit NTU/(1+NTU) is used, so NTU 1 gives 0.5.
					If CpRatio < 1 Then
						If IsValidDenominator(1 - CpRatio * Math.Exp(-(NTU) * (1 - CpRatio))) Then
							Return CDec((1.0 - Math.Exp(-(NTU) * (1 - CpRatio))) / (1 - CpRatio * Math.Exp(-(NTU) * (1 - CpRatio))))
						End If
					ElseIf CpRatio = 1 Then
						If IsValidDenominator(1 + (NTU)) Then
							Return ((NTU) / (1 + (NTU)))
						End If
					End If
			End Select

		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try

	End Function 'ProposedEffectivnessConcentricTube

	''' <summary>
	''' Gets the proposed effectiveness of a shell and tube heat exchanger
	''' </summary>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <param name="NTU">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedEffectivnessShellAndTube(ByVal CpRatio As Decimal, ByVal NTU As Decimal) As Decimal
		Try
			If Not AreValidNumbers(CpRatio, NTU) Then Return -1
			' The overall NTU is split evenly across shell passes; a pass count of zero makes this
			' Decimal division throw, ending in -1.
			Dim decNTUtimes2sqrt As Decimal = NTU / mintShellPasses
			Dim decNTUdividedBy2Factor1 As Decimal = CDec(1 + Math.Exp(-decNTUtimes2sqrt * (1.0 + CpRatio ^ 2) ^ 0.5))
			Dim decNTUdividedBy2Factor2 As Decimal = CDec(1 - Math.Exp(-decNTUtimes2sqrt * (1.0 + CpRatio ^ 2) ^ 0.5))
			' Single-pass ε1 = 2/((1+Cr)+√(1+Cr²)(1+e^(-x))/(1-e^(-x))) with x = (NTU/N)√(1+Cr²).
			' NTU 0.86 and Cr 0.5 with one pass give x ≈ 0.962 and ε1 ≈ 0.5.
			Dim decNTUdividedBy2 As Decimal = CDec(2 * ((1 + CpRatio) + (1 + CpRatio ^ 2) ^ 0.5 * decNTUdividedBy2Factor1 / decNTUdividedBy2Factor2) ^ -1)
			' Combines N identical passes: with R = (1-ε1Cr)/(1-ε1), ε = (R^N-1)/(R^N-Cr). For N =
			' 1, ε1 0.5 and Cr 0.5, R = 1.5 and ε = 0.5/1.0 = 0.5.
			Return CDec((((1 - decNTUdividedBy2 * CpRatio) / (1 - decNTUdividedBy2)) ^ mintShellPasses - 1) * (((1 - decNTUdividedBy2 * CpRatio) / (1 - decNTUdividedBy2)) ^ mintShellPasses - CpRatio) ^ -1)
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'ProposedEffectivnessShellAndTube

	''' <summary>
	''' Gets the proposed effectiveness of a cross flow heat exchanger
	''' </summary>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <param name="NTU">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedEffectivnessCrossFlow(ByVal CpRatio As Decimal, ByVal NTU As Decimal) As Decimal
		Try
			If Not AreValidNumbers(CpRatio, NTU) Then Return -1
			' The proposed capacities decide which side is Cmin. The expressions
			' 1-exp(-(1-e^(-Cr·NTU))/Cr) and (1-exp(-Cr(1-e^(-NTU))))/Cr are the inverses of the
			' two in BaseNTUCrossFlow and are paired with the enum values in the same way.
			If (mdecProposedStreamFlowRate * mdecProposedStreamCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) - (mdecProposedEquipFlowRate * mdecProposedEquipCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) > 0) Then
				Select Case menumMixedStream
					Case enumMixedStream.HotStream
						Return CDec(1 - Math.Exp(-CpRatio ^ -1 * (1 - Math.Exp(-(CpRatio * NTU)))))
					Case enumMixedStream.ColdStream
						Return CDec((1 / CpRatio) * (1 - Math.Exp(-CpRatio * (1 - Math.Exp(-(NTU))))))
				End Select
			Else
				Select Case menumMixedStream
					Case enumMixedStream.HotStream
						Return CDec((1 / CpRatio) * (1 - Math.Exp(-CpRatio * (1 - Math.Exp(-(NTU))))))
					Case enumMixedStream.ColdStream
						Return CDec(1 - Math.Exp(-CpRatio ^ -1 * (1 - Math.Exp(-(CpRatio * NTU)))))
				End Select
			End If
			Return -1
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'ProposedEffectivnessCrossFlow

	''' <summary>
	''' Gets the proposed effectiveness of a plate heat exchanger
	''' </summary>
	''' <param name="CpRatio">System.Decimal.</param>
	''' <param name="NTU">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedEffectivnessPlate(ByVal CpRatio As Decimal, ByVal NTU As Decimal) As Decimal
		Try
			If Not AreValidNumbers(CpRatio, NTU) Then Return -1
			' Same expressions as the concentric counter-flow case, independent of the arrangement
			' setting.
			If CpRatio < 1 Then
				If IsValidDenominator(1 - CpRatio * Math.Exp(-(NTU) * (1 - CpRatio))) Then
					Return CDec((1.0 - Math.Exp(-(NTU) * (1 - CpRatio))) / (1 - CpRatio * Math.Exp(-(NTU) * (1 - CpRatio))))
				End If
			ElseIf CpRatio = 1 Then
				If IsValidDenominator(1 + (NTU)) Then
					Return ((NTU) / (1 + (NTU)))
				End If
			End If
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'ProposedEffectivnessPlate

	''' <summary>
	''' Gets the proposed effectiveness of an evaporator or condenser
	''' </summary>
	''' <param name="NTU">System.Decimal.</param>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedEffectivnessEvaporatorCondenser(ByVal NTU As Decimal) As Decimal
		Try
			' ε = 1-e^(-NTU), so NTU ln 2 returns 0.5; a large NTU approaches 1 without exceeding
			' it.
			Return CDec(1.0 - Math.Exp(-(NTU)))
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'ProposedEffectivnessEvaporatorCondenser

	''' <summary>
	''' Gets the proposed cp ratio
	''' </summary>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedCpRatio() As Decimal
		' Same Cmin/Cmax ratio as BaseCpRatio but built from the proposed flows and cps;
		' CalculateNTU rounds it toward 0 the same way.
		Try
			Dim decCmin As Decimal = ProposedCmin()
			Dim decCmax As Decimal = ProposedCmax()
			If Not AreValidNumbers(decCmin, decCmax) Then Return -1
			If Not IsValidDenominator(decCmax) Then Return -1
			Return decCmin / decCmax
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1 ' UNDEFINED DOUBLE IN C++: infinity()
		End Try
	End Function 'ProposedCpRatio

	''' <summary>
	''' Gets the proposed minimum Cp.
	''' </summary>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedCmin() As Decimal
		' Mirror of BaseCmin on the proposed fields: the equipment side counts as Cmin only when
		' strictly smaller, and a tie returns the stream side. CalculateNTU multiplies this by the
		' reference temperature span to get the duty.
		Try
			If AreValidNumbers(mdecProposedEquipFlowRate, mdecProposedStreamFlowRate) And UnitUtil.AreValidNumbers(mdecProposedEquipCp1, mdecProposedStreamCp) Then
				If (mdecProposedStreamFlowRate * mdecProposedStreamCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) - (mdecProposedEquipFlowRate * mdecProposedEquipCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) > 0) Then
					Return mdecProposedEquipFlowRate * mdecProposedEquipCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				Else
					Return mdecProposedStreamFlowRate * mdecProposedStreamCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				End If
			End If

			Return -1
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function

	''' <summary>
	''' Gets the proposed maximum Cp
	''' </summary>
	''' <returns>System.Decimal.</returns>
	Private Function ProposedCmax() As Decimal

		' Mirror of BaseCmax on the proposed fields; on a tie it also returns the stream capacity,
		' making the ratio 1.
		Try
			If AreValidNumbers(mdecProposedEquipFlowRate, mdecProposedStreamFlowRate) And UnitUtil.AreValidNumbers(mdecProposedEquipCp1, mdecProposedStreamCp) Then
				If (mdecProposedStreamFlowRate * mdecProposedStreamCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) - (mdecProposedEquipFlowRate * mdecProposedEquipCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)) < 0) Then
					Return mdecProposedEquipFlowRate * mdecProposedEquipCp1.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				Else
					Return mdecProposedStreamFlowRate * mdecProposedStreamCp.Value(SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
				End If
			End If

			Return -1
		Catch ex As Exception
			ExceptionAppend(ex)
			Return -1
		End Try
	End Function 'ProposedCmax

	''' <summary>
	''' Indicates whether exchanger can condense in full.
	''' makes the calculations as if heat balance is correct
	''' </summary>
	''' <returns>System.Boolean.</returns>
	Private Function IsExchangerCondensing() As Boolean
		' Missing flow, cp, temperatures or stream heat mean no condensing. VB Or does not
		' short-circuit, so both validity checks always run.
		If Not AreValidNumbers(mdecProposedQStream, mdecProposedEquipFlowRate) Or Not UnitUtil.AreValidNumbers(mdecProposedEquipCp1, mdecProposedEquipTin, mdecProposedEquipTout) Then Return False
		'Check also for polymer, alloys,..in a container that boils
		'if condensing fluid is liquid will hold its temp and pick up latent heat 
		If mdecProposedStreamTin > mdecProposedEquipTout Then Return False
		' The preceding check treats a stream entering above the equipment outlet as
		' non-condensing. Otherwise the load that HeatLoad derives from the equipment flow, cp,
		' inlet and outlet is what the stream must supply.
		Dim objRequiredHeatLoad As New HeatLoad(mdecProposedEquipFlowRate, mdecProposedEquipCp1, mdecProposedEquipTin, mdecProposedEquipTout) ' the required heat output

		' The exchanger counts as condensing when that load in kilowatts is no more than
		' ProposedQStream, with equality included; a required 84 kW against 100 kW available
		' returns True.
		Return objRequiredHeatLoad.Value(HeatLoad.Unit.KiloWatt) <= mdecProposedQStream   'the "flush" condition

	End Function


#End Region

	''' <summary>
	''' Creates a stack when none is passed and returns the given stack; this method pushes no items
	''' and does not read EquipmentName.
	''' </summary>
	Public Function Validate(ByVal EquipmentName As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
		If ErrorStack Is Nothing Then ErrorStack = New Stack(Of ValidationItem)
		Return ErrorStack
	End Function


End Class
End Namespace
