' Computes the waste heat a group of compressors could hand to a heat exchanger, and writes this
' controller's sections of a MigraDoc report. Both group calculations build a CompressionModel
' from the base or proposed model and add a cooling system named "FakeCoolingSystem" to its room.
' They then map each selected exchanger name to a compressor and a stage, and point those stages
' at that cooling system. Calculating it yields a single duty plus hot inlet and outlet
' temperatures, with Decimal.MaxValue as the marker for an unusable result. The reporting
' functions pick sections by equipment type, looking in the base model first and then the proposed
' one.
Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.HeatExchange

Namespace Compression
    Partial Public Class CompressionController
        Inherits AComplexUtilityController
        Implements ICompressionResultsBuilderToControllerTunnel

#Region "Parts of the Result combobox"
#End Region

#Region "Reporting Fields"
#End Region

#Region "Heat Source Calculations"

        ''' <summary>
        ''' Returns the combined air-side duty in kW and the hot inlet and outlet temperatures in °C
        ''' for the named compressor stages. Each name is split into a compressor name and a stage
        ''' number, and only names whose compressor is found in the model and whose stage parses are
        ''' used. The matched stages are pointed at one temporary cooling system, so one calculation
        ''' totals their heat.
        ''' </summary>
        Public Function CalculateGroupCompressorAir(ByVal Names As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchange.HeatExchanger.structExchanger

            Dim _ReturnedStructure As New HeatExchange.HeatExchanger.structExchanger

            Dim _ModelCompression As CompressionModel = Nothing
            Dim _ReturnedCalculatedModelCompression As CompressionModel = Nothing 'Calculated using no Min air temp constraint on cooling system.
            Dim _indexCoolingSystem As Integer = -1
            Dim _indexCompressor As Integer = -1
            Dim _fakeCoolingSystem As CoolingSystem = Nothing
            Dim _Equip As BaseEquipment = Nothing
            Dim _Compressor As Compressor = Nothing
            Dim _CompressorString As String = ""
            Dim _CompressorStageNumber As Integer = -1

            Dim _ListNames As List(Of String) = Names.ToEquipmentNameList()

            If IsProposed Then
                _ModelCompression = mobjModelProposed
            Else
                _ModelCompression = mobjModelBase
            End If

            ' The stage changes and the added cooling system below are applied to this model built
            ' from the selected base or proposed model.
            _ReturnedCalculatedModelCompression = New CompressionModel(_ModelCompression, Me)

            ' Fake Cooling System added to the model Room
            _fakeCoolingSystem = CType(Me.mobjEquipmentFactory.CreateEquipment(BaseEquipmentType.COOLINGSYSTEM, "FakeCoolingSystem"), CoolingSystem)
            ' Gives the temporary cooling system a fixed 5 °C exchanger temperature difference.
            _fakeCoolingSystem.DeltaTHX = New DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
            _ReturnedCalculatedModelCompression.Room.Equipments.Add(_fakeCoolingSystem)
            _indexCoolingSystem = _ReturnedCalculatedModelCompression.IndexOf("FakeCoolingSystem")

            Dim _Results As CoolingSystemResults

            For Each _currentName As String In _ListNames
                _CompressorString = ParseCompressorName(_currentName)
                _CompressorStageNumber = ParseCompressorStageName(_currentName)
                _indexCompressor = _ReturnedCalculatedModelCompression.IndexOf(_CompressorString)

                ' A stage number of -2 means the name carries the hot-oil label instead of a stage
                ' label. An unparsable stage gives -1 and the name is skipped.
                If _indexCompressor > -1 And (_CompressorStageNumber > -1 Or _CompressorStageNumber = -2) Then
                    _Equip = _ReturnedCalculatedModelCompression.GetEquipment(_CompressorString)
                    If TypeOf _Equip Is Compressor Then
                        _Compressor = CType(_Equip, Compressor)
                        ' Stages below the compressor's stage count use their own number as the
                        ' key. A stage number equal to the count is stored under key -1. For
                        ' example, with NbOfStage = 3, stage 2 uses key 2 and stage 3 uses key -1.
                        ' A hot-oil name (-2) passes this test whenever NbOfStage is -1 or more,
                        ' so the -2 entry is the one redirected.
                        If _Compressor.NbOfStage > _CompressorStageNumber Then
                            DirectCast(_Compressor.CompressorStage, SortedList(Of Integer, CompressorStage)).Item(_CompressorStageNumber).CoolingSystemName = "FakeCoolingSystem"
                        ElseIf _Compressor.NbOfStage = _CompressorStageNumber Then
                            DirectCast(_Compressor.CompressorStage, SortedList(Of Integer, CompressorStage)).Item(-1).CoolingSystemName = "FakeCoolingSystem"
                        End If
                    End If

                End If
            Next

            ' One calculation of the temporary cooling system covers every stage redirected to it
            ' in the loop above.
            _Results = _ReturnedCalculatedModelCompression.Room.CalculateEquipment("FakeCoolingSystem", BaseEquipmentType.COOLINGSYSTEM)

            ' If any checked value is the Decimal.MaxValue marker, all three outputs are set to
            ' that marker. Callers can then test for it instead of getting partly valid numbers.
            If IsValidAirResults(_Results) Then

                _ReturnedStructure.Duty = _Results.EnergyAvailable.Value(HeatLoad.Unit.KiloWatt)
                _ReturnedStructure.HotInitialTemperature = _Results.InitialAirTemperature.Value(Temperature.Unit.Celsius)
                _ReturnedStructure.HotFinalTemperature = _Results.FinalAirTemperature.Value(Temperature.Unit.Celsius)

            Else
                _ReturnedStructure.Duty = Decimal.MaxValue
                _ReturnedStructure.HotInitialTemperature = Decimal.MaxValue
                _ReturnedStructure.HotFinalTemperature = Decimal.MaxValue
            End If

            ' The hot fluid type is set on both the valid and invalid paths.
            _ReturnedStructure.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat

            Return _ReturnedStructure

        End Function

        ''' <summary>
        ''' Does the same as the air version for oil coolers. Each name only has to resolve to a
        ''' compressor in the model, and that compressor's stage under key -2 is the one redirected,
        ''' whatever stage or label the name carries. The duty and temperatures come from the
        ''' oil-cooler results.
        ''' </summary>
        Public Function CalculateGroupCompressorOil(ByVal Names As HeatExchange.HeatExchanger.ExchangerList, ByVal IsProposed As Boolean) As HeatExchange.HeatExchanger.structExchanger

            Dim _ReturnedStructure As New HeatExchange.HeatExchanger.structExchanger

            Dim _ModelCompression As CompressionModel = Nothing
            Dim _ReturnedCalculatedModelCompression As CompressionModel = Nothing 'Calculated using no Min air temp constraint on cooling system.
            Dim _indexCoolingSystem As Integer = -1
            Dim _indexCompressor As Integer = -1
            Dim _fakeCoolingSystem As CoolingSystem = Nothing
            Dim _Equip As BaseEquipment = Nothing
            Dim _Compressor As Compressor = Nothing
            Dim _CompressorString As String = ""

            Dim _ListNames As List(Of String) = Names.ToEquipmentNameList()

            If IsProposed Then
                _ModelCompression = mobjModelProposed
            Else
                _ModelCompression = mobjModelBase
            End If

            _ReturnedCalculatedModelCompression = New CompressionModel(_ModelCompression, Me)

            ' Fake Cooling System added to the model Room
            _fakeCoolingSystem = CType(Me.mobjEquipmentFactory.CreateEquipment(BaseEquipmentType.COOLINGSYSTEM, "FakeCoolingSystem"), CoolingSystem)
            _fakeCoolingSystem.DeltaTHX = New DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
            _ReturnedCalculatedModelCompression.Room.Equipments.Add(_fakeCoolingSystem)
            _indexCoolingSystem = _ReturnedCalculatedModelCompression.IndexOf("FakeCoolingSystem")

            Dim _Results As CoolingSystemResults

            For Each _currentName As String In _ListNames
                _CompressorString = ParseCompressorName(_currentName)
                _indexCompressor = _ReturnedCalculatedModelCompression.IndexOf(_CompressorString)

                If _indexCompressor > -1 Then
                    _Equip = _ReturnedCalculatedModelCompression.GetEquipment(_CompressorString)
                    If TypeOf _Equip Is Compressor Then
                        _Compressor = CType(_Equip, Compressor)
                        ' Throws if the compressor's stage list has no entry under key -2, because
                        ' SortedList.Item raises on a missing key.
                        DirectCast(_Compressor.CompressorStage, SortedList(Of Integer, CompressorStage)).Item(-2).CoolingSystemName = "FakeCoolingSystem"
                    End If
                End If
            Next

            ' Only oil-side values are read from this result, so the air-side checks are not
            ' applied here.
            _Results = _ReturnedCalculatedModelCompression.Room.CalculateEquipment("FakeCoolingSystem", BaseEquipmentType.COOLINGSYSTEM)

            If IsValidOilResults(_Results) Then

                _ReturnedStructure.Duty = _Results.EnergyAvailableInOilcooler.Value(HeatLoad.Unit.KiloWatt)
                _ReturnedStructure.HotInitialTemperature = _Results.InitialOilTemperature.Value(Temperature.Unit.Celsius)
                _ReturnedStructure.HotFinalTemperature = _Results.OilReturnTemperature.Value(Temperature.Unit.Celsius)

            Else
                _ReturnedStructure.Duty = Decimal.MaxValue
                _ReturnedStructure.HotInitialTemperature = Decimal.MaxValue
                _ReturnedStructure.HotFinalTemperature = Decimal.MaxValue
            End If

            _ReturnedStructure.HotFluidType = Stream.StreamType.enumStreamType.UtilityWasteHeat

            Return _ReturnedStructure

        End Function

        ''' <summary>
        ''' Returns False as soon as one of the air or cooling-water values equals the
        ''' Decimal.MaxValue marker, and True otherwise. The cooling-water temperatures are checked
        ''' too, although the caller only copies the energy and the air temperatures.
        ''' </summary>
        Private Function IsValidAirResults(ByVal Results As CoolingSystemResults) As Boolean
            Dim _Result As Boolean = True

            If Results.EnergyAvailable.Value(HeatLoad.Unit.KiloWatt) = Decimal.MaxValue Then
                _Result = False
            ElseIf Results.InitialAirTemperature.Value(Temperature.Unit.Celsius) = Decimal.MaxValue Then
                _Result = False
            ElseIf Results.FinalAirTemperature.Value(Temperature.Unit.Celsius) = Decimal.MaxValue Then
                _Result = False
            ElseIf Results.InitialCoolingWaterAirTemperatureWithoutHR.Value(Temperature.Unit.Celsius) = Decimal.MaxValue Then
                _Result = False
            ElseIf Results.FinalCoolingWaterAirTemperatureWithoutHR = Decimal.MaxValue Then
                _Result = False
            End If

            Return _Result
        End Function

        ''' <summary>
        ''' Returns False when the oil-cooler energy, the initial oil temperature or the oil return
        ''' temperature equals the Decimal.MaxValue marker.
        ''' </summary>
        Private Function IsValidOilResults(ByVal Results As CoolingSystemResults) As Boolean
            Dim _Result As Boolean = True

            If Results.EnergyAvailableInOilcooler.Value(HeatLoad.Unit.KiloWatt) = Decimal.MaxValue Then
                _Result = False
            ElseIf Results.InitialOilTemperature.Value(Temperature.Unit.Celsius) = Decimal.MaxValue Then
                _Result = False
            ElseIf Results.OilReturnTemperature.Value(Temperature.Unit.Celsius) = Decimal.MaxValue Then
                _Result = False
            End If

            Return _Result
        End Function

        ''' <summary>
        ''' Returns the text before the first stage label, or else the text before the first hot-oil
        ''' label, or else the whole name. For a name made of a compressor name followed by the
        ''' stage label and "2", the result is just the compressor name, which IndexOf then looks up
        ''' in the model.
        ''' </summary>
        Private Function ParseCompressorName(ByVal Name As String) As String

            ' This search uses the name's original case.
            Dim _indexStage As Integer = Name.IndexOf(ResourcesUtil.GetString(STR_COMPRESSOR_STAGE, LanguageSelection.Default))

            If _indexStage > -1 Then
                Return Name.Substring(0, _indexStage)
            Else
                _indexStage = Name.IndexOf(ResourcesUtil.GetString(STR_LABEL_HOTOIL, LanguageSelection.Default))
                If _indexStage > -1 Then
                    Return Name.Substring(0, _indexStage)
                Else
                    Return Name
                End If
            End If

        End Function

        ''' <summary>
        ''' Return the stage number
        ''' </summary>
        ''' <returns>Return -1 if the string cannot be parsed</returns>
        Private Function ParseCompressorStageName(ByVal Name As String) As Integer

            ' The position is found in the lower-cased name but used to cut the original name. The
            ' cut starts right after the stage label, using the label's length.
            Dim _indexStage As Integer = Name.ToLower.IndexOf(ResourcesUtil.GetString(STR_COMPRESSOR_STAGE, LanguageSelection.Default))
            Dim _StageNumber As Integer = -1

            If _indexStage > -1 Then
                Dim _SubString As String
                ' Removes the unmatched air-cooling and unmatched water-cooling labels from the
                ' remaining text, so a name ending in such a label still parses. For example, a
                ' stage label followed by "3" and one of those labels gives "3", which parses as
                ' 3.
                _SubString = Name.Substring(_indexStage + ResourcesUtil.GetString(STR_COMPRESSOR_STAGE, LanguageSelection.Default).Length).Replace(ResourcesUtil.GetString(STR_UNMATCHED_AIRCOOLING, LanguageSelection.Default), "").Replace(ResourcesUtil.GetString(STR_UNMATCHED_WATERCOOLING, LanguageSelection.Default), "")
                If Integer.TryParse(_SubString, _StageNumber) Then
                    Return _StageNumber
                Else

                    ' TryParse writes 0 to _StageNumber when it fails, so this resets it to -1 and
                    ' the caller does not see stage 0.
                    _StageNumber = -1
                End If
            Else
                ' The hot-oil check only runs when no stage label is found, so a name with both
                ' labels is treated as a stage.
                If Name.Contains(ResourcesUtil.GetString(STR_LABEL_HOTOIL, LanguageSelection.Default)) Then
                    Return -2
                End If
            End If

            Return _StageNumber

        End Function

#End Region 'Heat Source Calculations

#Region "Reporting"
        ''' <summary>
        ''' Adds nothing when neither model has any equipment. Otherwise it adds a title paragraph
        ''' with 12 cm of space before it and two line breaks. It then adds the compressor and
        ''' cooling-system sections when such equipment exists, and always ends with the results
        ''' summary.
        ''' </summary>
        Public Overrides Function BuildReport(ByRef Document As Document) As Document
            Dim _summarypara As Paragraph
            Dim _FirstPageBreakNeeded As Boolean = True

            If mobjModelBase.Room.Equipments.Count = 0 And mobjModelProposed.Room.Equipments.Count = 0 Then
                Return Document
            End If

            _summarypara = Document.LastSection.AddParagraph(ResourcesUtil.GetString(STR_COMPRESSED_AIR_SYSTEM, LanguageSelection.Default), "Section")
            _summarypara.Format.SpaceBefore = "12cm"

            Document = Reporting.ReportUtil.AddLinesBreak(Document, 2)

            If ContainAtLeastOneCompressor() Then
                ' Only the first equipment section gets a page break, which moves it off the title
                ' page. The flag is cleared afterwards, so the cooling-system section follows the
                ' compressors without a break.
                If _FirstPageBreakNeeded Then
                    Document.LastSection.AddPageBreak()
                End If
                _FirstPageBreakNeeded = False
                Document = BuildEquipmentsReport(Document, BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            End If

            If ContainAtLeastOneCoolingSystem() Then
                If _FirstPageBreakNeeded Then
                    Document.LastSection.AddPageBreak()
                End If
                _FirstPageBreakNeeded = False
                Document = BuildEquipmentsReport(Document, BaseEquipmentType.COOLINGSYSTEM)
            End If

            Document = BuildResultsSummaryReport(Document, "", Reporting.enumReportType.ProjectReport)

            Return Document

        End Function

        ''' <summary>
        ''' Builds a single report section by name. The localized compressed-air results label
        ''' selects the summary. Any other name is looked up as equipment in the base model and then
        ''' the proposed one, so when both hold the same name the base model's equipment sets the
        ''' type.
        ''' </summary>
        Public Overrides Function BuildEquipmentReport(ByRef Document As Document, ByVal EquipmentName As String) As Document
            Dim _EquipmentBase As BaseEquipment
            If EquipmentName.Equals(ResourcesUtil.GetString(STR_COMPRESSED_AIR_RESULTS, LanguageSelection.Default)) Then
                BuildResultsSummaryReport(Document, EquipmentName, Reporting.enumReportType.EquipmentReport)
            Else

                _EquipmentBase = Me.mobjModelBase.Room.Equipments.Find(EquipmentName)
                If _EquipmentBase Is Nothing Then
                    _EquipmentBase = Me.mobjModelProposed.Room.Equipments.Find(EquipmentName)
                End If

                ' Unknown names, and equipment that is neither a compressor nor a cooling system,
                ' leave the document unchanged.
                If _EquipmentBase Is Nothing Then Return Document

                If TypeOf _EquipmentBase Is Compressor Then
                    BuildCompressorReport(Document, EquipmentName, Reporting.enumReportType.EquipmentReport)
                ElseIf TypeOf _EquipmentBase Is CoolingSystem Then
                    BuildCoolingSystemReport(Document, EquipmentName, Reporting.enumReportType.EquipmentReport)
                End If
            End If

            Return Document
        End Function

#End Region ' Reporting
    End Class

End Namespace
