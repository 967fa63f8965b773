' Holds one heat-exchanger match between a hot and a cold stream as a flat value record of names,
' flags and plain decimal figures. Four constructors fill it from different sources: explicit
' names with pinch and penalty figures, a proposed match given as unit-bearing quantities, a
' partial copy of another record, or a HeatExchanger with its two ProcessStreams converted through
' a table of default units. Each constructor calls Initialize first, so string fields start as
' empty strings rather than Nothing. ToString renders duty and both sides on one line, and
' ChangeGroupName renames the group, exchanger and hot stream together.
Imports System.Text
Imports GalviNor.Integration.Framework.Base


Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Units


Namespace HeatExchange.HeatExchanger


    ''' <summary>
    ''' Being a Structure, every assignment or argument pass copies all fields, so a change made to
    ''' one copy never reaches another.
    ''' </summary>
    Public Structure structExchanger

#Region "Public variables"
        ''' <summary>
        ''' Fields declared with Dim inside a Structure are Public, so callers read and write all of
        ''' these directly.
        ''' </summary>
        Dim Selected As Boolean
        Dim IsProposed As Boolean
        Dim ExchangerName As String
        Dim ExchangerId As Guid
        Dim ExtractedEquipmentName As String
        ''' <summary>
        ''' The unit depends on the constructor used: kilowatts in the proposed-match constructor,
        ''' but whatever DefaultUnits maps HeatLoad to in the HeatExchanger constructor.
        ''' </summary>
        Dim Duty As Decimal
        Dim HotStreamName As String
        Dim HotInitialTemperature As Decimal
        Dim HotFinalTemperature As Decimal
        Dim HotDTMin As Decimal
        Dim HotFluidType As Stream.StreamType.enumStreamType
        Dim HotFluid As Substance.enumSubstanceState
        Dim HotCp As Decimal
        Dim HotSteamPressure As Decimal
        Dim HotFlowrate As Decimal
        Dim ColdStreamName As String
        Dim ColdInitialTemperature As Decimal
        Dim ColdFinalTemperature As Decimal
        Dim ColdDTMin As Decimal
        Dim ColdFluidType As Stream.StreamType.enumStreamType
        Dim ColdFluid As Substance.enumSubstanceState
        Dim ColdCp As Decimal
        Dim ColdFlowrate As Decimal
        Dim Comment As String


        ''' <summary>
        ''' In the HeatExchanger constructor, CrossPinch and MatchPenalty are converted with the
        ''' HeatLoad unit, the same unit as Duty.
        ''' </summary>
        Dim CrossPinch As Decimal
        Dim MatchPenalty As Decimal
        Dim IsUnmatchedStream As Boolean
        Dim IsExtractedExchanger As Boolean
        Dim GroupName As String
        Dim IsInfoComplete As Boolean
        Dim ContainEffluentStream As Boolean
        Dim ContainUnmatchedEffluentStream As Boolean
        Dim SystemSelection As Framework.BaseFramework.enumSystemSelection
        Dim EditedInModuleExchanger As Boolean
#End Region
        ''' <summary>
        ''' Only strings and the Guid are set here; numbers, flags and enums keep their zero
        ''' defaults.
        ''' </summary>
        Private Sub Initialize()
            ExchangerName = ""
            ExtractedEquipmentName = ""
            HotStreamName = ""
            ColdStreamName = ""
            Comment = ""
            GroupName = ""
            ExchangerId = Guid.Empty
        End Sub

        ''' <summary>
        ''' Selected is the inverse of Ignore. Duty, temperatures and fluid data stay at zero
        ''' because this overload takes none of them.
        ''' </summary>
        Sub New(ExchangerName As String, HotStreamName As String, ColdStreamName As String,
                IsUnmatchedStream As Boolean, Ignore As Boolean, Cross As Decimal, Penalty As Decimal)
            Initialize()
            Me.Selected = Not Ignore
            Me.ExchangerName = ExchangerName

            Me.CrossPinch = Cross
            Me.HotStreamName = HotStreamName
            Me.ColdStreamName = ColdStreamName
            Me.MatchPenalty = Penalty
            Me.IsUnmatchedStream = IsUnmatchedStream
            Me.SystemSelection = enumSystemSelection.None

            Me.GroupName = ""
        End Sub

        ''' <summary>
        ''' ExchangerName is taken from the hot stream name. Duty is always stored in kilowatts and
        ''' hot temperatures in Celsius, whatever the default units are. Every cold-side figure
        ''' stays at zero.
        ''' </summary>
        Sub New(HotName As String, decDuty As HeatLoad, HotTemperatureIn As Temperature, HotTemperatureOut As Temperature, _
            ColdName As String, HotType As Stream.StreamType.enumStreamType, IsProposed As Boolean, EquipmentName As String)
            Initialize()
            Me.HotStreamName = HotName
            Me.ExchangerName = HotName
            Me.Duty = decDuty.Value(HeatLoad.Unit.KiloWatt)
            Me.HotInitialTemperature = HotTemperatureIn.Value(Temperature.Unit.Celsius)
            Me.HotFinalTemperature = HotTemperatureOut.Value(Temperature.Unit.Celsius)
            Me.HotFluidType = HotType
            Me.ColdStreamName = ColdName
            Me.IsProposed = IsProposed

            Me.SystemSelection = enumSystemSelection.None

            Me.GroupName = ""
            Me.ExtractedEquipmentName = EquipmentName

        End Sub

        ''' <summary>
        ''' Copies only pinch, hot initial temperature, penalty, selection flags, unmatched flag,
        ''' group name and the edited flag. Names, Id, duty, the other temperatures and fluid data
        ''' come back empty or zero.
        ''' </summary>
        Sub New(Exchanger As structExchanger)
            Initialize()
            Me.CrossPinch = Exchanger.CrossPinch
            Me.HotInitialTemperature = Exchanger.HotInitialTemperature
            Me.MatchPenalty = Exchanger.MatchPenalty
            Me.Selected = Exchanger.Selected

            Me.SystemSelection = Exchanger.SystemSelection


            Me.IsUnmatchedStream = Exchanger.IsUnmatchedStream
            Me.GroupName = Exchanger.GroupName

            Me.SystemSelection = Exchanger.SystemSelection

            Me.EditedInModuleExchanger = Exchanger.EditedInModuleExchanger

        End Sub

        ''' <summary>
        ''' Exchanger, HotStream and ColdStream are each checked for Nothing separately, and a
        ''' missing one leaves its fields at the Initialize defaults. DefaultUnits must hold entries
        ''' for HeatLoad, Temperature, DeltaTemperature, SpecificHeat and MassFlow.
        ''' </summary>
        Sub New(Exchanger As HeatExchanger, ByVal HotStream As ProcessStream, ByVal ColdStream As ProcessStream,
                ByVal DefaultUnits As SerializableSortedList(Of enumUnitType, AUnit))
            Initialize()


            If Exchanger IsNot Nothing Then
                Me.Selected = Exchanger.ModuleGlobalChecked
                Me.ExchangerName = Exchanger.Name
                Me.Duty = Exchanger.Duty.Value(DefaultUnits(enumUnitType.HeatLoad))
                Me.CrossPinch = Exchanger.CrossPinch.Value(DefaultUnits(enumUnitType.HeatLoad))
                Me.MatchPenalty = Exchanger.MatchPenalty.Value(DefaultUnits(enumUnitType.HeatLoad))
                Me.IsUnmatchedStream = Exchanger.IsConvertedUnmatched
                Me.IsExtractedExchanger = Exchanger.IsExtractedExchanger
                Me.Comment = Exchanger.Comment

                If HotStream IsNot Nothing AndAlso ColdStream IsNot Nothing Then
                    ' True only when both streams are effluent. The non-short-circuit And
                    ' evaluates both sides.
                    Me.ContainEffluentStream = HotStream.IsEffluent And ColdStream.IsEffluent
                    Me.ContainUnmatchedEffluentStream = HeatExchanger.IsExchangerContainUnmatchedEffluent(HotStream.FluidType, ColdStream.FluidType)
                Else
                    ' If either stream is missing, both effluent flags are False, even when the
                    ' other stream is effluent.
                    Me.ContainEffluentStream = False
                    Me.ContainUnmatchedEffluentStream = False
                End If

                Me.EditedInModuleExchanger = Exchanger.EditedInModuleExchanger
            End If
            If HotStream IsNot Nothing Then


                Me.HotStreamName = HotStream.Name
                Me.HotInitialTemperature = HotStream.InitialTemperature.Value(DefaultUnits(enumUnitType.Temperature))
                Me.HotFinalTemperature = HotStream.FinalTemperature.Value(DefaultUnits(enumUnitType.Temperature))
                ' DTMin uses the DeltaTemperature unit, not Temperature, so a difference converts
                ' without an offset. For example, a 10 K difference stays 10 in Celsius, while 10
                ' °C as an absolute value would be 283.15 K.
                Me.HotDTMin = HotStream.TemperatureContribution.Value(DefaultUnits(enumUnitType.DeltaTemperature))
                Me.HotFluidType = HotStream.FluidType
                Me.HotFluid = HotStream.Fluid
                Me.HotCp = HotStream.SpecificHeat.Value(DefaultUnits(enumUnitType.SpecificHeat))
                ' Steam pressure is copied as stored, with no unit conversion, and has no
                ' cold-side counterpart.
                Me.HotSteamPressure = HotStream.SteamPressure
                Me.HotFlowrate = HotStream.FlowRate.Value(DefaultUnits(enumUnitType.MassFlow))


            End If

            If ColdStream IsNot Nothing Then


                Me.ColdStreamName = ColdStream.Name
                Me.ColdInitialTemperature = ColdStream.InitialTemperature.Value(DefaultUnits(enumUnitType.Temperature))
                Me.ColdFinalTemperature = ColdStream.FinalTemperature.Value(DefaultUnits(enumUnitType.Temperature))
                Me.ColdDTMin = ColdStream.TemperatureContribution.Value(DefaultUnits(enumUnitType.DeltaTemperature))
                Me.ColdFluidType = ColdStream.FluidType
                Me.ColdFluid = ColdStream.Fluid
                Me.ColdCp = ColdStream.SpecificHeat.Value(DefaultUnits(enumUnitType.SpecificHeat))
                Me.ColdFlowrate = ColdStream.FlowRate.Value(DefaultUnits(enumUnitType.MassFlow))
            End If


        End Sub
        ''' <summary>
        ''' Gives space-separated values in a fixed order after a tag, with no space between the tag
        ''' and the exchanger name. N1 follows the current culture, so a Duty of 1234.56 prints as
        ''' "1,234.6" under en-US.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Result As New StringBuilder()
            Result.Append("[structExchanger]" & Me.ExchangerName)
            Result.Append(" " & Me.Duty.ToString("N1"))
            Result.Append(" " & Me.HotStreamName)
            Result.Append(" " & Me.HotInitialTemperature.ToString("N1"))
            Result.Append(" " & Me.HotFinalTemperature.ToString("N1"))
            Result.Append(" " & Me.HotDTMin.ToString("N1"))
            Result.Append(" " & Stream.StreamType.StreamTypeToString(Me.HotFluidType))
            Result.Append(" " & Me.ColdStreamName)
            Result.Append(" " & Me.ColdInitialTemperature.ToString("N1"))
            Result.Append(" " & Me.ColdFinalTemperature.ToString("N1"))
            Result.Append(" " & Me.ColdDTMin.ToString("N1"))
            Result.Append(" " & Stream.StreamType.StreamTypeToString(Me.ColdFluidType))
            Return Result.ToString
        End Function


        ''' <summary>
        ''' Because this is a Structure, calling it on a value taken from a collection indexer or
        ''' property changes a temporary copy, not the stored record.
        ''' </summary>
        Public Sub ChangeGroupName(NewName As String)
            Me.GroupName = NewName
            Me.ExchangerName = NewName
            Me.HotStreamName = NewName
        End Sub
    End Structure
End Namespace
