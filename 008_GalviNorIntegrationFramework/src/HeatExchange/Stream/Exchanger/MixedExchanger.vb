' Models a mixing point whose cold side is the blend of the named heat recovery streams plus, when
' present, the previous stage's outlet. UpdateExchanger looks up each name through the supplied
' delegate and sums mass flow, m·Cp and m·Cp·T. It then sets the outlet flow to the summed flow,
' the outlet temperature to Σm·Cp·T / Σm·Cp and the substance Cp to Σm·Cp / Σm. Recovered heat is
' fixed at zero and validation adds nothing, while equality and hashing rely on the base name
' comparison.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance
Imports GalviNor.Util
Namespace HeatExchange.Stream.Exchanger

    Public Class MixedExchanger
        Inherits IOExchanger

#Region "Constructors"


        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Name As String, ByVal StreamTin As Units.Temperature, ByVal StreamTout As Units.Temperature, ByVal TemperatureOut As Units.Temperature, ByVal Flow As Units.MassFlow, Optional StreamNames As List(Of String) = Nothing, Optional Substance As ASubstance = Nothing)
            MyBase.New(Name, StreamTin, StreamTout, TemperatureOut, Flow, StreamNames, Substance)
        End Sub
        Public Sub New(ByVal Exchanger As MixedExchanger)
            MyBase.New(Exchanger)
        End Sub

#End Region


#Region "Functions"
#Region "Overrides Functions"

        Public Overrides Function Clone() As Object
            Return New MixedExchanger(Me)
        End Function
        Public Overloads Overrides Function Equals(other As Object) As Boolean
            Dim Exchanger As MixedExchanger
            Dim BaseValue As Boolean
            Exchanger = TryCast(other, MixedExchanger)
            If Exchanger Is Nothing Then
                Return False
            Else
                BaseValue = MyBase.Equals(Exchanger)
                If Not BaseValue Then
                    Return False
                End If
            End If
            Return True
        End Function

        Public Overloads Overrides Function GetHashCode() As Integer
            Dim Hash As Integer
            Dim MyBaseHash As Integer
            MyBaseHash = MyBase.GetHashCode
            Hash = Hash Xor MyBaseHash
            Return Hash
        End Function
        ''' <summary>
        ''' Always 0 kW, whatever the cold side holds, instead of the base flow-Cp-temperature
        ''' calculation.
        ''' </summary>
        Public Overrides Function HeatRecovered() As Units.HeatLoad
            Return New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
        End Function

        ''' <summary>
        ''' A Nothing delegate leaves everything, JustBeenSwapped included, unchanged. Example: 2
        ''' kg/s at 4 kJ/kg°C and 80 °C mixed with 1 kg/s at 2 kJ/kg°C and 20 °C gives Σm 3, Σm·Cp
        ''' 10, Σm·Cp·T 680, so the outlet is 68 °C at 3 kg/s with Cp 10/3 ≈ 3.33.
        ''' </summary>
        Public Overrides Sub UpdateExchanger(ByVal StreamCp As Units.SpecificHeat, ByVal GetHeatRecoveryStream As HeatRecoveryDelegates.GetHeatRecoveryStreamDelegate)
            If GetHeatRecoveryStream Is Nothing Then
                Return
            End If
            JustBeenSwapped = False
            ' Totals start at -1; before each addition, a total that IsValidNumber rejects is
            ' restarted at 0.
            Dim TotalFlowRate As Decimal = -1
            Dim TotalEnergyFromFlowRate As Decimal = -1
            Dim TotalEnergyFromFlowRateCp As Decimal = -1
            Dim HeatRecoveryStream As HeatRecoveryStream = Nothing
            Dim FlowRate As Decimal = -1
            Dim Cp As Decimal = -1
            Dim Temper As Decimal = -1
            Dim StreamFound As Boolean = False

            Try
                ' A first stage rebuilds its substance from the incoming streams, so it starts
                ' empty; a later stage keeps the substance it already has.
                If Me.Previous Is Nothing Then
                    ColdSide.Substance = New EmptySubstance
                End If

                ' A Nothing name list makes this loop throw, and the Catch below turns that into a
                ' nulled cold side.
                For Each Name As String In marrStreamNames
                    HeatRecoveryStream = DirectCast(GetHeatRecoveryStream.Invoke(Name), HeatRecoveryStream)
                    ' Names the delegate can't resolve are skipped; only found streams set
                    ' StreamFound.
                    If (HeatRecoveryStream IsNot Nothing) Then
                        StreamFound = True
                        FlowRate = HeatRecoveryStream.GetLastExchangerFlow.Value(Units.MassFlow.Unit.KiloPerSecond)
                        Cp = HeatRecoveryStream.Substance.Cp.Value(Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                        Temper = HeatRecoveryStream.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                        ' One found stream with an invalid flow, Cp or outlet temperature nulls
                        ' the whole cold side and ends the update, dropping what was already
                        ' summed.
                        If Not UtilModule.AreValidNumbers(FlowRate, Cp, Temper) Then
                            ColdSide.FlowRate = Units.MassFlow.Null
                            ColdSide.FinalTemperature = Units.Temperature.Null
                            ColdSide.Substance = New EmptySubstance
                            Return
                        Else
                            If Not UtilModule.IsValidNumber(TotalFlowRate) Then
                                TotalFlowRate = 0
                            End If
                            ' TotalFlowRate sums mass flow only, not m·Cp. It becomes both the outlet
                            ' flow and the divisor for the blended Cp.
                            TotalFlowRate += FlowRate
                            If Not UtilModule.IsValidNumber(TotalEnergyFromFlowRate) Then
                                TotalEnergyFromFlowRate = 0
                            End If
                            TotalEnergyFromFlowRate += FlowRate * Cp * Temper
                            If Not UtilModule.IsValidNumber(TotalEnergyFromFlowRateCp) Then
                                TotalEnergyFromFlowRateCp = 0
                            End If
                            TotalEnergyFromFlowRateCp += (FlowRate * Cp)


                            ' Substances are compared by ToString: the first stream's substance is
                            ' cloned in, and any mismatch switches to the inventory's other
                            ' substance for the current state.
                            If Me.Previous Is Nothing Then
                                If TypeOf ColdSide.Substance Is EmptySubstance Then
                                    ColdSide.Substance = DirectCast(HeatRecoveryStream.GetLastExchangerSubstance.Clone, ASubstance)
                                ElseIf Not (ColdSide.Substance.ToString).Equals(HeatRecoveryStream.GetLastExchangerSubstance.ToString) Then
                                    ColdSide.Substance = SubstancesInventory.GetInventory.GetOtherSubstance(ColdSide.Substance.State)
                                End If
                            Else
                                If Not (ColdSide.Substance.ToString).Equals(HeatRecoveryStream.GetLastExchangerSubstance.ToString) Then
                                    ColdSide.Substance = SubstancesInventory.GetInventory.GetOtherSubstance(ColdSide.Substance.State)
                                End If
                            End If
                        End If
                    End If
                Next

                ' The previous stage's outlet joins the mix with its own flow and temperature but
                ' with the StreamCp argument as its Cp; invalid values null the cold side as a bad
                ' stream does.
                If Me.Previous IsNot Nothing Then
                    FlowRate = Me.Previous.ColdSide.FlowRate.Value(Units.MassFlow.Unit.KiloPerSecond)
                    Cp = StreamCp.Value(Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                    Temper = Me.Previous.ColdSide.FinalTemperature.Value(Units.Temperature.Unit.Celsius)
                    If Not UtilModule.AreValidNumbers(FlowRate, Cp, Temper) Then
                        ColdSide.FlowRate = Units.MassFlow.Null
                        ColdSide.FinalTemperature = Units.Temperature.Null
                        ColdSide.Substance = New EmptySubstance
                        Return
                    Else
                        If Not UtilModule.IsValidNumber(TotalFlowRate) Then
                            TotalFlowRate = 0
                        End If
                        TotalFlowRate += FlowRate
                        If Not UtilModule.IsValidNumber(TotalEnergyFromFlowRate) Then
                            TotalEnergyFromFlowRate = 0
                        End If
                        TotalEnergyFromFlowRate += FlowRate * Cp * Temper
                        If Not UtilModule.IsValidNumber(TotalEnergyFromFlowRateCp) Then
                            TotalEnergyFromFlowRateCp = 0
                        End If
                        TotalEnergyFromFlowRateCp += (FlowRate * Cp)
                    End If
                End If
                ' With no stream found and no previous stage there is nothing summed, so the flow
                ' becomes Null.
                If StreamFound OrElse Me.Previous IsNot Nothing Then
                    ColdSide.FlowRate = New Units.MassFlow(TotalFlowRate, Units.MassFlow.Unit.KiloPerSecond)
                Else
                    ColdSide.FlowRate = Units.MassFlow.Null
                End If
                ' The temperature is set only when Σm·Cp is a usable divisor; otherwise it is
                ' Null.
                If UtilModule.AreValidNumbers(TotalEnergyFromFlowRate, TotalEnergyFromFlowRateCp) AndAlso UtilModule.IsValidDenominator(TotalEnergyFromFlowRateCp) Then
                    ColdSide.FinalTemperature = New Units.Temperature(TotalEnergyFromFlowRate / TotalEnergyFromFlowRateCp, Units.Temperature.Unit.Celsius)
                Else
                    ColdSide.FinalTemperature = Units.Temperature.Null
                End If
                ' Falls back to inventory water so the Cp assignment below has an object to set.
                If ColdSide.Substance Is Nothing Then
                    ColdSide.Substance = SubstancesInventory.GetInventory.GetLiquidSubstance(Substance.LiquidSubstance.enumLiquidSubstance.Water)
                End If
                ' The blended Cp replaces whatever Cp the chosen substance carried.
                If UtilModule.AreValidNumbers(TotalEnergyFromFlowRateCp, TotalFlowRate) And UtilModule.IsValidDenominator(TotalFlowRate) Then
                    ColdSide.Substance.Cp = New Units.SpecificHeat(TotalEnergyFromFlowRateCp / TotalFlowRate, Units.SpecificHeat.Unit.KiloJoulePerKilogramCelsius)
                Else
                    ColdSide.Substance.Cp = Units.SpecificHeat.Null
                End If

            Catch ex As Exception
                ' The exception is recorded through ExceptionAppend, then the cold side is reset
                ' to Null flow, Null temperature and an empty substance.
                ExceptionAppend(ex)
                ColdSide.FlowRate = Units.MassFlow.Null
                ColdSide.FinalTemperature = Units.Temperature.Null
                ColdSide.Substance = New EmptySubstance
            End Try

        End Sub

        ''' <summary>
        ''' Returns the given stack unchanged, Nothing if none was passed, and leaves IsValid as it
        ''' was, so a mixing point never adds validation items.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal NameStream As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            Return ErrorStack
        End Function

#End Region

#End Region

    End Class


End Namespace
