Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.Carnot
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Physics
Imports GalviNor.Units
Imports GalviNor.Util

Namespace Compression
    Partial Public Class CompressionRoom
        Inherits AEquipmentRoom

#Region " Attributes "

#End Region

#Region " Functions "

        ''' <summary>
        ''' Method to calculate the Log Mean Temperature Difference For Inter and After Cooler
        ''' </summary>
        ''' <returns>DeltaTemperature</returns>
        ''' <remarks>Use for Economic Analysis</remarks>
        Public Function CalculateLMTD(ByVal Compressor As Compressor, StageType As BaseEquipmentType, Optional StageIndex As Integer = -3) As DeltaTemperature
            ' A missing compressor, a missing stage key or an unhandled StageType all return
            ' Decimal.MaxValue, which callers treat as "no valid result" rather than as a
            ' temperature difference.
            If Compressor Is Nothing Then
                Return New DeltaTemperature(Decimal.MaxValue)
            End If

            Dim pobjTemp As ProcessStream = Nothing
            Dim pdblWaterTin As Decimal = 0
            ' The water inlet comes from the StageIndex entry for the intercooler case. The
            ' aftercooler and oil cooler cases read it from their own stage below.
            If Compressor.CompressorStage.ContainsKey(StageIndex) Then
                pdblWaterTin = Compressor.CompressorStage(StageIndex).TinCoolingStage
            End If
            Select Case StageType
                Case BaseEquipmentType.AFTERCOOLER
                    'For Aftercooler LMTD just replace the delta with inlet and outlet temperature of streams
                    If Not Compressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                        Return New DeltaTemperature(Decimal.MaxValue)
                    End If
                    pdblWaterTin = Compressor.CompressorStage(AFTERCOOLER_INDEX).TinCoolingStage
                    Return New DeltaTemperature(CalculateLMTD(Compressor.CompressorStage(AFTERCOOLER_INDEX).Tin, Compressor.TemperatureAfterAftercooler.Value(Units.Temperature.Unit.Celsius),
                                                              pdblWaterTin,
                                                              Compressor.CompressorStage(AFTERCOOLER_INDEX).ToutCoolingStage.Value(Units.Temperature.Unit.Celsius)),
                                                Units.DeltaTemperature.Unit.Celsius)

                ' The hot side runs from the compressor discharge temperature down to the oil
                ' return temperature. The cooling outlet is read from stage -2.
                Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                    If Not Compressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                        Return New DeltaTemperature(Decimal.MaxValue)
                    End If
                    pdblWaterTin = Compressor.CompressorStage(OILCOOLER_INDEX).TinCoolingStage
                    Return New DeltaTemperature(CalculateLMTD(Compressor.CompressorDischargeTemperature.Value(Units.Temperature.Unit.Celsius), Compressor.OilReturnTemperature.Value(Units.Temperature.Unit.Celsius),
                                                              pdblWaterTin,
                                                              Compressor.CompressorStage(OILCOOLER_INDEX).ToutCoolingStage.Value(Units.Temperature.Unit.Celsius)),
                                                Units.DeltaTemperature.Unit.Celsius)

                Case BaseEquipmentType.INTERCOOLER
                    'Calculate the LMTD for the inter cooling using temperature after intercoolers replacing the delta with inlet and outlet temperature of streams
                    If Not Compressor.CompressorStage.ContainsKey(StageIndex) Then
                        Return New DeltaTemperature(Decimal.MaxValue)
                    End If
                    ' Every intercooler stage uses the same compressor-wide
                    ' TemperatureAfterIntercoolers as its air outlet. Only the air inlet and the
                    ' cooling outlet differ per stage.
                    Return New DeltaTemperature(CalculateLMTD(Compressor.CompressorStage(StageIndex).Tin, Compressor.TemperatureAfterIntercoolers.Value(Units.Temperature.Unit.Celsius),
                                                              pdblWaterTin,
                                                              Compressor.CompressorStage(StageIndex).ToutCoolingStage.Value(Units.Temperature.Unit.Celsius)),
                                                Units.DeltaTemperature.Unit.Celsius)

            End Select

            Return New DeltaTemperature(Decimal.MaxValue)

        End Function


        ''' <summary>
        ''' Method to calculate the Log Mean Temperature Difference For Compressor Centralized Aftercooler
        ''' </summary>
        ''' <returns>DeltaTemperature</returns>
        ''' <remarks>Use for Economic Analysis</remarks>
        Public Function CalculateLMTD(ByVal CentralizedAftercooler As CentralizedAftercooler) As DeltaTemperature
            If CentralizedAftercooler Is Nothing Then
                Return New DeltaTemperature(Decimal.MaxValue)
            End If

            Dim pobjTemp As ProcessStream = Nothing
            ' The cooling inlet is the water or air temperature of the aftercooler's cooling
            ' system, or its own initial temperature when it has none.
            Dim pdblWaterTin As Decimal = CoolingTemperature(CentralizedAftercooler)

            'For Aftercooler LMTD just replace the delta with inlet and outlet temperature of streams
            Return New DeltaTemperature(CalculateLMTD(CentralizedAftercooler.TinCentralizedAftercooler.Value(Units.Temperature.Unit.Celsius), CentralizedAftercooler.CompressedAirTempAfterCA,
                                                              pdblWaterTin,
                                                              CentralizedAftercooler.ToutCoolingWaterAir.Value(Units.Temperature.Unit.Celsius)),
                                                Units.DeltaTemperature.Unit.Celsius)


        End Function
        ''' <summary>
        ''' Method that return a valid Tin temperature for cooling systems
        ''' </summary>
        ''' <param name="CoolingSystemName">Name of the cooling system</param>
        ''' <returns>Valid Tin cooling system</returns>
        ''' <remarks>Gui usage only</remarks>
        Public Function GetValidTinCoolingTemperature(ByVal CoolingSystemName As String) As Decimal

            ' This lookup goes through the Equipments property, while the other lookups here use
            ' marrEquipments directly.
            Dim pobjEquipment As BaseEquipment = Equipments.Find(CoolingSystemName)

            If Not TypeOf pobjEquipment Is CoolingSystem Then
                Return Decimal.MaxValue
            End If
            Dim pobjCoolingSystem As CoolingSystem = CType(pobjEquipment, CoolingSystem)
            ' A cooling system that is not in direct mode always supplies its own water or air
            ' temperature.
            If Not pobjCoolingSystem.IsDirectHeatRecovery Then
                Return pobjCoolingSystem.CoolingWaterAirTemp.Value(Units.Temperature.Unit.Celsius)
            End If

            ' A direct system with no stream name falls back to its own temperature. A named
            ' stream that cannot be found returns MaxValue instead.
            If UtilModule.IsNullOrEmptyString(pobjCoolingSystem.StreamName) Then
                Return pobjCoolingSystem.CoolingWaterAirTemp.Value(Units.Temperature.Unit.Celsius)
            End If
            Dim pobjStream As HeatRecoveryStream = mcolStreams.Find(pobjCoolingSystem.StreamName)
            If pobjStream Is Nothing Then
                Return Decimal.MaxValue
            End If
            ' This path uses the validated exchanger Tin, while GetCoolingSystemTinStream reads
            ' the unvalidated one.
            Return pobjStream.GetValidatedExchangerTin(CoolingSystemName).Value(Units.Temperature.Unit.Celsius)
        End Function

        ''' <summary>
        ''' Method to get the temperature after Intercoolers in Celsius
        ''' </summary>
        ''' <param name="CompressorName">Compressor Name</param>
        ''' <returns>TemperatureAfterIntercoolers</returns>
        Public Function GetTemperatureAfterIntercoolers(ByVal CompressorName As String) As Decimal

            ' Each of these getters returns MaxValue for an empty name, an unknown name, or
            ' equipment that is not a Compressor.
            If UtilModule.IsNullOrEmptyString(CompressorName) Then
                Return Decimal.MaxValue
            Else
                Dim pobjCompressor As Compressor = Nothing
                Dim pobjEquipment As BaseEquipment = marrEquipments.Find(CompressorName)
                If Not TypeOf pobjEquipment Is Compressor Then
                    Return Decimal.MaxValue
                End If
                pobjCompressor = CType(pobjEquipment, Compressor)
                Return pobjCompressor.TemperatureAfterIntercoolers.Value(Units.Temperature.Unit.Celsius)
            End If
        End Function

        ''' <summary>
        ''' Method to get the temperature after Aftercoolers in Celsius
        ''' </summary>
        ''' <param name="CompressorName">Compressor Name</param>
        ''' <returns>TemperatureAfterAftercooler</returns>
        Public Function GetTemperatureAfterAftercoolers(ByVal CompressorName As String) As Decimal

            If UtilModule.IsNullOrEmptyString(CompressorName) Then
                Return Decimal.MaxValue
            Else
                Dim pobjCompressor As Compressor = Nothing
                Dim pobjEquipment As BaseEquipment = marrEquipments.Find(CompressorName)
                If Not TypeOf pobjEquipment Is Compressor Then
                    Return Decimal.MaxValue
                End If
                pobjCompressor = CType(pobjEquipment, Compressor)
                Return pobjCompressor.TemperatureAfterAftercooler.Value(Units.Temperature.Unit.Celsius)
            End If
        End Function

        ''' <summary>
        ''' Getting the OilReturnTemperature in Celsius
        ''' </summary>
        ''' <param name="CompressorName">Compressor Name</param>
        ''' <returns>OilReturnTemperature</returns>
        Public Function GetTemperatureOilReturn(ByVal CompressorName As String) As Decimal
            If UtilModule.IsNullOrEmptyString(CompressorName) Then
                Return Decimal.MaxValue
            Else
                Dim pobjCompressor As Compressor = Nothing
                Dim pobjEquipment As BaseEquipment = marrEquipments.Find(CompressorName)
                If Not TypeOf pobjEquipment Is Compressor Then
                    Return Decimal.MaxValue
                End If
                pobjCompressor = CType(pobjEquipment, Compressor)
                Return pobjCompressor.OilReturnTemperature.Value(Units.Temperature.Unit.Celsius)
            End If
        End Function

        ''' <summary>
        ''' Method to get the minimum Temperature of connected Intercooler/Aftercooler/OilCooler Compressor Stages
        ''' for a Cooling System
        ''' </summary>
        ''' <param name="CoolingSystemName">Cooling System Name</param>
        ''' <returns>Minimum Temperature of connected Intercooler and Aftercooler Compressor Stages</returns>
        ''' <remarks>The use of this Method is to check that all connected stages temperature are higher than cooling system Tin</remarks>
        Public Function GetInitialCoolingTemperatureMin(ByVal CoolingSystemName As String, IsDirect As Boolean) As Decimal

            If UtilModule.IsNullOrEmptyString(CoolingSystemName) Then
                Return Decimal.MaxValue
            Else
                ' Starting at MaxValue means the result stays MaxValue when no stage is connected
                ' to this cooling system. Either branch below leaves the lowest value seen,
                ' whatever IsValidNumber says about the start value.
                Dim pdblMinTinCoolingStage As Decimal = Decimal.MaxValue
                Dim pobjCompressor As Compressor = Nothing
                If Not IsDirect Then
                    For Each pobjEquipment As BaseEquipment In marrEquipments
                        If TypeOf pobjEquipment Is Compressor Then
                            pobjCompressor = CType(pobjEquipment, Compressor)
                            For Each pintCompressorStageKey As Integer In pobjCompressor.CompressorStage.Keys
                                ' The name match is exact and case-sensitive. One compressor can
                                ' contribute several stages to the same cooling system.
                                If pobjCompressor.CompressorStage(pintCompressorStageKey).CoolingSystemName.Equals(CoolingSystemName) Then
                                    Select Case pintCompressorStageKey
                                        ' The oil cooler stage contributes the oil return
                                        ' temperature, not a stage inlet.
                                        Case -2
                                            If Not UtilModule.IsValidNumber(pdblMinTinCoolingStage) Then
                                                pdblMinTinCoolingStage = pobjCompressor.OilReturnTemperature.Value(Units.Temperature.Unit.Celsius)
                                            ElseIf pdblMinTinCoolingStage > pobjCompressor.OilReturnTemperature.Value(Units.Temperature.Unit.Celsius) Then
                                                pdblMinTinCoolingStage = pobjCompressor.OilReturnTemperature.Value(Units.Temperature.Unit.Celsius)
                                            End If
                                        Case -1
                                            'Check minimum temperature between Temperature after Aftercooler and compressor Tin
                                            If Not UtilModule.IsValidNumber(pdblMinTinCoolingStage) Then
                                                pdblMinTinCoolingStage = pobjCompressor.TemperatureAfterAftercooler.Value(Units.Temperature.Unit.Celsius)
                                            ElseIf pdblMinTinCoolingStage > pobjCompressor.TemperatureAfterAftercooler.Value(Units.Temperature.Unit.Celsius) Then
                                                pdblMinTinCoolingStage = pobjCompressor.TemperatureAfterAftercooler.Value(Units.Temperature.Unit.Celsius)
                                            End If
                                        Case Else
                                            'Check minimum temperature between Temperature after Intercoolers and compressor Tin
                                            If Not UtilModule.IsValidNumber(pdblMinTinCoolingStage) Then
                                                pdblMinTinCoolingStage = pobjCompressor.TemperatureAfterIntercoolers.Value(Units.Temperature.Unit.Celsius)
                                            ElseIf pdblMinTinCoolingStage > pobjCompressor.TemperatureAfterIntercoolers.Value(Units.Temperature.Unit.Celsius) Then
                                                pdblMinTinCoolingStage = pobjCompressor.TemperatureAfterIntercoolers.Value(Units.Temperature.Unit.Celsius)
                                            End If

                                    End Select
                                End If
                            Next
                        End If
                    Next
                Else 'meant for Direct Mode
                    ' In direct mode no minimum is computed, and the result is always MaxValue.
                    Return Decimal.MaxValue
                End If

                Return pdblMinTinCoolingStage
            End If
        End Function
        ''' <summary>
        ''' Method that returns, from a valid cooling system name, with IsDirectHeatRecovery Property equal to true, 
        ''' the Temperature Tin of the stream it is connected.
        ''' </summary>
        ''' <param name="CoolingSystemName">Name of the cooling system</param>
        ''' <returns></returns>
        ''' <remarks>Return a valid Tin if the Cooling System Is direct mode; An important condition if a stream is not connected to a cooling system,
        ''' return the Tin in 2 circumstance: the stream is connected to HotWaterColdWaterStorage ore HotWaterPreheatStorage and the stream itself
        ''' is the Tin boudary value for both storages</remarks>
        Public Function GetCoolingSystemTinStream(ByVal CoolingSystemName As String) As Decimal
            ' Every failure path, including an exception, returns MaxValue. Exceptions are
            ' recorded through ExceptionAppend instead of being thrown to the caller.
            Try
                Dim pdblMinTinCoolingStage As Decimal = Decimal.MaxValue
                Dim pobjCoolingSystem As CoolingSystem = Nothing
                Dim pobjEquipment As BaseEquipment = marrEquipments.Find(CoolingSystemName)
                Dim pobjStream As HeatRecoveryStream = Nothing

                If Not TypeOf pobjEquipment Is CoolingSystem Then
                    Return Decimal.MaxValue
                End If
                pobjCoolingSystem = CType(pobjEquipment, CoolingSystem)

                ' Only direct heat recovery systems take their Tin from a stream. All others get
                ' MaxValue here, unlike GetValidTinCoolingTemperature.
                If Not pobjCoolingSystem.IsDirectHeatRecovery Then
                    Return Decimal.MaxValue
                End If

                If UtilModule.IsNullOrEmptyString(pobjCoolingSystem.StreamName) Then
                    Return Decimal.MaxValue
                Else
                    pobjStream = mcolStreams.Find(pobjCoolingSystem.StreamName)
                End If

                If pobjStream Is Nothing Then
                    Return Decimal.MaxValue
                Else
                    Return pobjStream.GetExchangerTin(CoolingSystemName).Value(Units.Temperature.Unit.Celsius)
                End If
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                Return Decimal.MaxValue
            End Try
        End Function

        ''' <summary>
        ''' Method to populate a list with name of distinct HeatRecoveryStream found
        ''' in a list of CompressionEquipments
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>GUI Purposes</remarks>
        Public Function GetHeatRecoveryStreamNames() As List(Of String)
            ' Names keep the order of first appearance. Duplicates are dropped with an exact,
            ' case-sensitive comparison, and empty names are never added.
            Dim plistStreamNames As New List(Of String)
            For Each pobjEquipment As BaseEquipment In marrEquipments
                If TypeOf pobjEquipment Is HeatRecovery.IHeatRecoveryEquipment Then
                    If Not plistStreamNames.Contains((CType(pobjEquipment, HeatRecovery.IHeatRecoveryEquipment)).StreamName) Then
                        If Not UtilModule.IsNullOrEmptyString((CType(pobjEquipment, HeatRecovery.IHeatRecoveryEquipment)).StreamName) Then
                            plistStreamNames.Add((CType(pobjEquipment, HeatRecovery.IHeatRecoveryEquipment)).StreamName)
                        End If
                    End If
                End If
            Next
            Return plistStreamNames
        End Function

        ''' <summary>
        ''' Method to calculate all compressors results (using actual temperature after aftercoolers)
        ''' and return the average air density in with CompressionResults MassFlow as balancing element    
        ''' </summary>
        ''' <returns>Density</returns>
        ''' <remarks></remarks>
        Public Function CalculateCompressorsDensity() As Density
            ' The result is a mass-flow-weighted mean density. For example, 2 kg/s at 8 kg/m3 and
            ' 1 kg/s at 5 kg/m3 give (16 + 5) / 3 = 7 kg/m3.
            Dim pdblTotalDensity As Decimal = Decimal.MaxValue
            Dim pdblTotalPartialMass As Decimal = Decimal.MaxValue
            Dim pdblTotalMassFlow As Decimal = Decimal.MaxValue
            Dim pobjCompressor As Compressor = Nothing
            Try
                For Each pobjEquipment As BaseEquipment In marrEquipments
                    If TypeOf pobjEquipment Is Compressor Then
                        pobjCompressor = CType(pobjEquipment, Compressor)
                        ' Each density is evaluated at the discharge pressure and at the
                        ' temperature after the aftercooler, so it is the density of the delivered
                        ' air.
                        Dim pobjPartialDensity As New Density(Density.GenerateGasDensity(
                            pobjCompressor.DischargePressure,
                            pobjCompressor.MolarMass.Value(MolecularWeight.Unit.GramPerMol),
                            pobjCompressor.TemperatureAfterAftercooler))
                        ' The totals start at MaxValue and are reset to 0 only by the first
                        ' compressor. With no compressors they are never summed.
                        If Not UtilModule.IsValidNumber(pdblTotalPartialMass) Then
                            pdblTotalPartialMass = 0
                        End If
                        ' This adds flow times density, not a mass. Dividing by the total flow
                        ' afterwards turns the sum into the weighted mean.
                        pdblTotalPartialMass += pobjCompressor.CompressorResults.AverageAirDeliveryKgS.Value(Units.MassFlow.Unit.KiloPerSecond) * pobjPartialDensity.Value(Units.Density.Unit.KiloPerCubicMeter)
                        If Not UtilModule.IsValidNumber(pdblTotalMassFlow) Then
                            pdblTotalMassFlow = 0
                        End If
                        pdblTotalMassFlow += pobjCompressor.CompressorResults.AverageAirDeliveryKgS.Value(Units.MassFlow.Unit.KiloPerSecond)
                    End If
                Next
                If Not UtilModule.AreValidNumbers(pdblTotalPartialMass, pdblTotalMassFlow) Then
                    Return New Density(Decimal.MaxValue)
                End If

                ' A total delivery of zero cannot be divided by, so it yields MaxValue instead.
                If Not UtilModule.IsValidDenominator(pdblTotalMassFlow) Then
                    Return New Density(Decimal.MaxValue)
                End If
                pdblTotalDensity = pdblTotalPartialMass / pdblTotalMassFlow

                Return New Density(pdblTotalDensity, Density.Unit.KiloPerCubicMeter)
            Catch ex As Exception
                UtilModule.ExceptionAppend(ex)
                Return New Density(Decimal.MaxValue)
            End Try
        End Function
#End Region

#Region " Methods "

        ''' <summary>
        ''' Rooms of any other type return Nothing. Room is never reassigned, despite being passed
        ''' ByRef.
        ''' </summary>
        Public Shared Function Parse(ByRef Room As AEquipmentRoom) As CompressionRoom
            If Not (TypeOf Room Is CompressionRoom) Then
                Return Nothing
            End If
            Return CType(Room, CompressionRoom)
        End Function

        Public Overrides Function Clone() As Object
            Return New CompressionRoom(Me)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The hash depends only on the equipment collection. Heat recovery streams do not
            ' affect it.
            Return marrEquipments.GetHashCode
        End Function

        Public Overrides Function ValidateEquipment(EquipmentName As String, NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            ' Select Case True runs only the first matching type check, so the order of these
            ' cases matters if the types share a hierarchy.
            Dim pobjEquipment As BaseEquipment = marrEquipments.Find(EquipmentName)
            'Select Equipment for validation
            Select Case True
                Case TypeOf pobjEquipment Is Compressor
                    ErrorStack = ValidateCompressor(pobjEquipment, NameSuffix, ErrorStack)
                Case TypeOf pobjEquipment Is CoolingSystem
                    ErrorStack = ValidateCoolingSystem(pobjEquipment, NameSuffix, ErrorStack)
                Case TypeOf pobjEquipment Is CompressorStage
                    ErrorStack = ValidateCompressorStage(pobjEquipment, NameSuffix, ErrorStack)
                Case TypeOf pobjEquipment Is CentralizedAftercooler
                    ErrorStack = ValidateCentralizedAftercooler(pobjEquipment, NameSuffix, ErrorStack)
            End Select
            ' An unknown name or an unhandled equipment type returns ErrorStack unchanged, and it
            ' may still be Nothing.
            Return ErrorStack

        End Function
#End Region

    End Class
End Namespace
