' Turns lists of structExchanger records into HeatExchanger objects or into pairs of extracted
' process streams, and maps the exchanger option enums to and from localized display text. Each
' Parse function compares its input with the strings that its matching ToString function returns,
' so only those resource texts round-trip; any other text parses to None.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Namespace HeatExchange.HeatExchanger
    Public Module ModuleExchanger

        Public Const CommentHeader As String = "?           "

        ''' <summary>
        ''' Adds the hot stream and then the cold stream for each record, so three exchangers give
        ''' six streams in the order hot, cold, hot, cold, hot, cold.
        ''' </summary>
        Public Function ConvertToUnmatchedList(ByVal Exchangers As ExchangerList) As Framework.HeatExchange.Stream.ProcessStreams
            Dim Output As New Stream.ProcessStreams

            For Each Exchanger As structExchanger In Exchangers
                Output.Add(ConvertToUnmatchedHotStream(Exchanger))
                Output.Add(ConvertToUnmatchedColdStream(Exchanger))
            Next
            Return Output
        End Function

        ''' <summary>
        ''' Builds each object with the structExchanger constructor, so CrossPinch and MatchPenalty
        ''' are read as kilowatts and AnalysisChecked starts True.
        ''' </summary>
        Public Function ConvertToHeatExchangers(ByVal Exchangers As ExchangerList) As HeatExchangers
            Dim Output As New HeatExchangers
            For Each Exchanger As structExchanger In Exchangers
                Output.Add(New HeatExchanger(Exchanger))
            Next
            Return Output
        End Function

        ''' <summary>
        ''' Names the stream as exchanger name, hyphen, hot stream name, so exchanger E1 with hot
        ''' stream H2 gives E1-H2. Temperatures are read as Celsius, the stream takes the
        ''' exchanger's full duty, and it is flagged as extracted.
        ''' </summary>
        Private Function ConvertToUnmatchedHotStream(ByVal Exchanger As structExchanger) As Stream.ProcessStream
            Dim Stream As New Stream.ProcessStream
            Stream.Duty = New HeatLoad(Exchanger.Duty)
            Stream.Name = Exchanger.ExchangerName & "-" & Exchanger.HotStreamName
            Stream.InitialTemperature = New Temperature(Exchanger.HotInitialTemperature, Temperature.Unit.Celsius)
            Stream.FinalTemperature = New Temperature(Exchanger.HotFinalTemperature, Temperature.Unit.Celsius)
            Stream.FluidType = Exchanger.HotFluidType
            Stream.Comment = Exchanger.Comment
            Stream.IsExtractedStream = True
            Return Stream
        End Function

        ''' <summary>
        ''' Mirror of the hot conversion, so both streams built from one record carry the same duty
        ''' and comment.
        ''' </summary>
        Private Function ConvertToUnmatchedColdStream(ByVal Exchanger As structExchanger) As Stream.ProcessStream
            Dim Stream As New Stream.ProcessStream
            Stream.Duty = New HeatLoad(Exchanger.Duty)
            Stream.Name = Exchanger.ExchangerName & "-" & Exchanger.ColdStreamName
            Stream.InitialTemperature = New Temperature(Exchanger.ColdInitialTemperature, Temperature.Unit.Celsius)
            Stream.FinalTemperature = New Temperature(Exchanger.ColdFinalTemperature, Temperature.Unit.Celsius)
            Stream.FluidType = Exchanger.ColdFluidType
            Stream.Comment = Exchanger.Comment
            Stream.IsExtractedStream = True
            Return Stream
        End Function

        ''' <summary>
        ''' Values with no case, None included, map to an empty string.
        ''' </summary>
        Public Function HxTypeToString(ByVal value As enumHxType) As String

            Select Case value
                Case enumHxType.ConcentricTube
                    Return ResourcesUtil.GetString(958)
                Case enumHxType.ShellAndTube
                    Return ResourcesUtil.GetString(959)
                Case enumHxType.CrossFlow
                    Return ResourcesUtil.GetString(960)
                Case enumHxType.Plate
                    Return ResourcesUtil.GetString(961)
                Case Else
                    Return ""
            End Select

        End Function

        ''' <summary>
        ''' The Case expressions call HxTypeToString on each evaluation, so the comparison uses the
        ''' current resource texts; text that matches none of them gives None.
        ''' </summary>
        Public Function ParseHxType(ByVal value As String) As enumHxType

            Select Case value
                Case HxTypeToString(enumHxType.ConcentricTube)
                    Return enumHxType.ConcentricTube
                Case HxTypeToString(enumHxType.ShellAndTube)
                    Return enumHxType.ShellAndTube
                Case HxTypeToString(enumHxType.CrossFlow)
                    Return enumHxType.CrossFlow
                Case HxTypeToString(enumHxType.Plate)
                    Return enumHxType.Plate
                Case Else
                    Return enumHxType.None
            End Select

        End Function

        ''' <summary>
        ''' Values with no case, None included, map to an empty string.
        ''' </summary>
        Public Function FlowArrangementToString(ByVal value As enumFlowArrangement) As String
            Select Case value
                Case enumFlowArrangement.ParallelFlow
                    Return ResourcesUtil.GetString(962)
                Case enumFlowArrangement.CounterFlow
                    Return ResourcesUtil.GetString(963)
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Matches against the current resource texts for the two arrangements; any other text
        ''' gives None.
        ''' </summary>
        Public Function ParseFlowArrangement(ByVal value As String) As enumFlowArrangement

            Select Case value
                Case FlowArrangementToString(enumFlowArrangement.ParallelFlow)
                    Return enumFlowArrangement.ParallelFlow
                Case FlowArrangementToString(enumFlowArrangement.CounterFlow)
                    Return enumFlowArrangement.CounterFlow
                Case Else
                    Return enumFlowArrangement.None
            End Select

        End Function

        ''' <summary>
        ''' Values with no case, None included, map to an empty string.
        ''' </summary>
        Public Function HotStreamSideToString(ByVal value As enumHotStreamSide) As String
            Select Case value
                Case enumHotStreamSide.Shell
                    Return ResourcesUtil.GetString(964)
                Case enumHotStreamSide.Tube
                    Return ResourcesUtil.GetString(965)
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Matches against the shell and tube resource texts; any other text gives None.
        ''' </summary>
        Public Function ParseHotStreamSide(ByVal value As String) As enumHotStreamSide

            Select Case value
                Case HotStreamSideToString(enumHotStreamSide.Shell)
                    Return enumHotStreamSide.Shell
                Case HotStreamSideToString(enumHotStreamSide.Tube)
                    Return enumHotStreamSide.Tube
                Case Else
                    Return enumHotStreamSide.None
            End Select

        End Function

        ''' <summary>
        ''' Values with no case, None included, map to an empty string.
        ''' </summary>
        Public Function MixedStreamToString(ByVal value As enumMixedStream) As String
            Select Case value
                Case enumMixedStream.HotStream
                    Return ResourcesUtil.GetString(966)
                Case enumMixedStream.ColdStream
                    Return ResourcesUtil.GetString(967)
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Matches against the hot and cold stream resource texts; any other text gives None.
        ''' </summary>
        Public Function ParseMixedStream(ByVal value As String) As enumMixedStream

            Select Case value
                Case MixedStreamToString(enumMixedStream.HotStream)
                    Return enumMixedStream.HotStream
                Case MixedStreamToString(enumMixedStream.ColdStream)
                    Return enumMixedStream.ColdStream
                Case Else
                    Return enumMixedStream.None
            End Select

        End Function

    End Module

End Namespace
