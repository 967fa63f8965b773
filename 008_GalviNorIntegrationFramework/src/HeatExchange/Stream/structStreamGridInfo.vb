' Turns either a ProcessStream or a structExchanger into one grid row of temperatures, duty, fluid
' type, exchanger name and comment. Rows built from an exchanger get a "*" before the exchanger
' name and a zero temperature contribution. ProcessStreams.Find and IndexOfExchanger strip that
' prefix before matching. IsHotStream and IsColdStream classify a row by comparing its two
' temperatures, and HeatRate divides duty by the temperature span.
Imports GalviNor.Units
Imports GalviNor.Util.UtilModule
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger

Namespace HeatExchange.Stream
    Public Structure structStreamGridInfo


#Region " Fields "

        Public Selected As Boolean
        Public StreamName As String
        Public InitialTemperature As Units.Temperature
        Public FinalTemperature As Units.Temperature
        Public Duty As Units.HeatLoad
        Public FluidType As StreamType.enumStreamType
        Public TemperatureContribution As DeltaTemperature
        Public ExchangerName As String
        Public IsExtractedStream As Boolean
        Public Comment As String

#End Region

#Region " Constructor "

        Public Sub New(ByVal Stream As ProcessStream)
            Selected = Stream.ModuleGlobalChecked
            StreamName = Stream.Name
            InitialTemperature = New Units.Temperature(Stream.InitialTemperature)
            FinalTemperature = New Units.Temperature(Stream.FinalTemperature)
            Duty = New HeatLoad(Stream.Duty)
            FluidType = Stream.FluidType
            TemperatureContribution = New DeltaTemperature(Stream.TemperatureContribution)

            If Stream.IsInExchanger() Then
                ExchangerName = Stream.ExchangerName
            Else
                ' A stream outside any exchanger gets the text FormatNumber gives for minus one as
                ' a marker instead of an exchanger name.
                ExchangerName = FormatNumber(Decimal.MinusOne)
            End If

            IsExtractedStream = Stream.IsExtractedStream
            Comment = Stream.Comment
        End Sub

        Public Sub New(ByVal ExchangerInfo As structExchanger)
            Selected = ExchangerInfo.Selected

            'Assign cold or hot properties to the strcuture based on the cold stream.
            'If Utility hot used, assigns the hot properties.
            If ExchangerInfo.ColdFluidType = Stream.StreamType.enumStreamType.BoilerFeedWater Then
                StreamName = ExchangerInfo.ColdStreamName
                InitialTemperature = New Units.Temperature(ExchangerInfo.ColdInitialTemperature, Temperature.Unit.Celsius)
                FinalTemperature = New Units.Temperature(ExchangerInfo.ColdFinalTemperature, Temperature.Unit.Celsius)
                FluidType = ExchangerInfo.ColdFluidType
            Else
                StreamName = ExchangerInfo.HotStreamName
                InitialTemperature = New Units.Temperature(ExchangerInfo.HotInitialTemperature, Temperature.Unit.Celsius)
                FinalTemperature = New Units.Temperature(ExchangerInfo.HotFinalTemperature, Temperature.Unit.Celsius)
                FluidType = ExchangerInfo.HotFluidType
            End If

            Duty = New HeatLoad(ExchangerInfo.Duty)
            TemperatureContribution = New DeltaTemperature(0D, DeltaTemperature.Unit.Celsius)
            ' For example, "E1" is stored as "*E1".
            ExchangerName = "*" & ExchangerInfo.ExchangerName
            IsExtractedStream = ExchangerInfo.IsExtractedExchanger
            Comment = ExchangerInfo.Comment
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Invalid temperatures, or equal ones, make a row neither hot nor cold.
        ''' </summary>
        Public Function IsHotStream() As Boolean

            If UnitUtil.AreValidNumbers(InitialTemperature, FinalTemperature) Then

                If InitialTemperature > FinalTemperature Then Return True

            End If

            Return False

        End Function
        Public Function IsColdStream() As Boolean

            If UnitUtil.AreValidNumbers(InitialTemperature, FinalTemperature) Then

                If InitialTemperature < FinalTemperature Then Return True

            End If

            Return False

        End Function
        ''' <summary>
        ''' Nothing units default to Celsius and kilowatts. With a Duty of 100 kW and temperatures
        ''' from 150 to 50 degrees Celsius, the result is 100 / |50 - 150| = 1; Math.Abs makes hot
        ''' and cold rows both positive. Decimal.MinValue is returned for invalid numbers, for a
        ''' span that IsValidDenominator rejects, or for any exception.
        ''' </summary>
        Public Function HeatRate(ByVal TemperatureUnit As AUnit,
                                 ByVal HeatLoadUnit As AUnit) As Decimal

            Try

                If TemperatureUnit Is Nothing Then TemperatureUnit = Units.Temperature.Unit.Celsius
                If HeatLoadUnit Is Nothing Then HeatLoadUnit = Units.HeatLoad.Unit.KiloWatt

                If UnitUtil.AreValidNumbers(Duty, InitialTemperature, FinalTemperature) Then

                    ' The span is taken in TemperatureUnit, so a different temperature unit
                    ' changes the span and so the rate.
                    If IsValidDenominator(FinalTemperature.Value(TemperatureUnit) - InitialTemperature.Value(TemperatureUnit)) Then

                        Return CType(Duty.Value(HeatLoadUnit) / Math.Abs(FinalTemperature.Value(TemperatureUnit) - InitialTemperature.Value(TemperatureUnit)), Decimal)

                    Else

                        Return Decimal.MinValue
                    End If

                Else

                    Return Decimal.MinValue

                End If

            Catch ex As Exception

                ExceptionAppend(ex)
                Return Decimal.MinValue

            End Try

        End Function

#End Region

    End Structure

End Namespace
