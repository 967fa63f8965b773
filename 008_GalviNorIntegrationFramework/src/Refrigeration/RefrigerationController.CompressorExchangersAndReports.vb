' Turns the compressors of a refrigeration model into waste-heat exchanger records, and assembles
' report documents for the refrigeration equipment. GenerateCompressorHeatExchangers walks one
' model's compressors and appends per-compressor superheat, remaining-condensation and hot-oil
' exchangers to a list the caller owns. The three CalculateGroup functions take such a list back,
' pick the base or proposed model from the controller's fields according to IsProposed, and ask
' that model's room for group figures, which they return as one rounded exchanger. BuildReport
' writes the project report section by section, and BuildEquipmentReport dispatches a single
' equipment report by the equipment's runtime type.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.LanguageResources.ResourcesUtil
Imports GalviNor.Integration.LanguageResources.LanguageSelection
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.SankeyDiagram
Imports CustomControls
Imports GalviNor.Integration.Framework.Interop
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Units
Imports GalviNor.Util
Imports MigraDocCore.DocumentObjectModel


Namespace Refrigeration
    Partial Public Class RefrigerationController
        Inherits AComplexUtilityController
        Implements IRefrigerationResultsBuilderToControllerTunnel

#Region "Constants/enums/Fields"

        'The ids should start from 2000 to be sure that they are not duplicated 

#End Region

#Region "Subs"

        ''' <summary>
        ''' Appends to Exchangers and never clears it, so calling twice with the same list
        ''' duplicates entries. Each compressor adds zero to three exchangers, each tagged with the
        ''' compressor name so later grouping can map it back.
        ''' </summary>
        Public Sub GenerateCompressorHeatExchangers(ByVal Model As RefrigerationModel, _
                                                    ByVal Exchangers As ExchangerList, _
                                                    ByVal IsProposed As Boolean)

            ' -1 matches the "not found" value of Model.IndexOf; the other -1 placeholders are
            ' always reassigned before any exchanger is built from them.
            Dim mintIndex As Integer = -1
            Dim mobjCompressor As Compressor
            Dim mobjHotInitialTemperature As New Temperature(-1, Temperature.Unit.Celsius)
            Dim mobjHotFinalTemperature As New Temperature(-1, Temperature.Unit.Celsius)
            Dim mobjDuty As New HeatLoad(-1, HeatLoad.Unit.KiloWatt)
            Dim mobjExchanger As New structExchanger
            For Each strCompressorName As String In Model.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
                mintIndex = Model.IndexOf(strCompressorName)
                If mintIndex > -1 Then
                    ' The index comes from Model.IndexOf but is applied to Model.Room.Equipments,
                    ' so both must use the same ordering; the DirectCast throws if the entry at
                    ' that index is not a Compressor.
                    mobjCompressor = DirectCast(Model.Room.Equipments(mintIndex), Compressor)
                    'Desuperheat
                    If IsNullOrEmptyString(mobjCompressor.DesuperheaterName) Then
                        ' Superheat entries are built only when DesuperheaterName is null or
                        ' empty. Reciprocating compressors start the hot stream at T2, and every
                        ' other type starts at the averaged discharge temperature.
                        If mobjCompressor.CompressorType = Parser.CompressorType.Reciprocating Then
                            mobjHotInitialTemperature = New Temperature(mobjCompressor.T2, Temperature.Unit.Celsius)
                        Else
                            mobjHotInitialTemperature = New Temperature(mobjCompressor.Aver_dish_temp, Temperature.Unit.Celsius)
                        End If
                        ' The superheat stream cools from discharge down to the condensing
                        ' temperature, where the condensation entry below takes over.
                        mobjHotFinalTemperature = New Temperature(mobjCompressor.CondensingTemperature, Temperature.Unit.Celsius)
                        mobjDuty = New HeatLoad(mobjCompressor.EnergyAvailableSuperheatWithSaving)
                        ' An entry is added only if the duty reaches MINIMUM_DUTY_ENERGY and
                        ' AreValidNumbers accepts the duty and both temperatures; failing either
                        ' check silently drops that entry alone.
                        If mobjDuty >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                            If UnitUtil.AreValidNumbers(New AMeasure() {mobjDuty, mobjHotInitialTemperature, mobjHotFinalTemperature}) Then
                                mobjExchanger = New structExchanger(strCompressorName & GetString(RefrigerationController.STR_SUPERHEAT_BRACKETS), _
                                                                    mobjDuty, mobjHotInitialTemperature, mobjHotFinalTemperature, _
                                                                    GetString(974), StreamType.enumStreamType.UtilityWasteHeat, _
                                                                    IsProposed, strCompressorName)
                                ' Extracted, unmatched and the system selection mark where the
                                ' entry came from; the condensation and hot-oil entries set the
                                ' same flags with their own selection.
                                mobjExchanger.IsExtractedExchanger = True
                                mobjExchanger.IsUnmatchedStream = True
                                mobjExchanger.SystemSelection = enumSystemSelection.Superheated
                                mobjExchanger.IsProposed = IsProposed
                                Exchangers.Add(mobjExchanger)
                            End If
                        End If
                        ' Remaining condensation is total refrigerant energy minus superheat.
                        ' Example: 120 kW total and 30 kW superheat give 90 kW, released from a 35
                        ' °C condensing temperature down to 34 °C.
                        If UnitUtil.AreValidNumbers(New AMeasure() {mobjCompressor.EnergyTotalAvailableRefrigerantWithSaving, mobjCompressor.EnergyAvailableSuperheatWithSaving}) Then
                            mobjDuty = mobjCompressor.EnergyTotalAvailableRefrigerantWithSaving.Substract(mobjCompressor.EnergyAvailableSuperheatWithSaving)
                            mobjHotInitialTemperature = New Temperature(mobjCompressor.CondensingTemperature, Temperature.Unit.Celsius)
                            ' The 1-degree drop gives a nearly isothermal condensing stream a
                            ' non-zero temperature span.
                            mobjHotFinalTemperature = New Temperature(mobjCompressor.CondensingTemperature - 1, Temperature.Unit.Celsius)
                            ' This check is evaluated independently of the superheat result, so a
                            ' compressor can yield condensation without superheat, or the reverse.
                            If mobjDuty >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                                If UnitUtil.AreValidNumbers(New AMeasure() {mobjDuty, mobjHotInitialTemperature, mobjHotFinalTemperature}) Then
                                    mobjExchanger = New structExchanger(strCompressorName & GetString(RefrigerationController.STR_REMAINING_CONDENSATION_BRACKETS), _
                                                                        mobjDuty, mobjHotInitialTemperature, mobjHotFinalTemperature, _
                                                                        GetString(974), StreamType.enumStreamType.UtilityWasteHeat, _
                                                                        IsProposed, strCompressorName)
                                    mobjExchanger.IsExtractedExchanger = True
                                    mobjExchanger.IsUnmatchedStream = True
                                    mobjExchanger.SystemSelection = enumSystemSelection.Condensing
                                    mobjExchanger.IsProposed = IsProposed
                                    Exchangers.Add(mobjExchanger)
                                End If
                            End If
                        End If
                    End If
                    'Oilcooler
                    If IsNullOrEmptyString(mobjCompressor.OilCoolerName) And _
                       (mobjCompressor.CompressorType = Parser.CompressorType.SingleScrew Or _
                       mobjCompressor.CompressorType = Parser.CompressorType.TwinScrew) Then
                        ' Hot-oil entries exist only for single- or twin-screw compressors without
                        ' an OilCoolerName; the oil cools from the averaged discharge temperature
                        ' to the oil return temperature.
                        mobjHotInitialTemperature = New Temperature(mobjCompressor.Aver_dish_temp, Temperature.Unit.Celsius)
                        mobjHotFinalTemperature = New Temperature(mobjCompressor.OilReturnTemperature)
                        mobjDuty = New HeatLoad(mobjCompressor.EnergyAvailableFromOilWithSaving)
                        If mobjDuty >= PinchI.AnalyseGlobaleController.MINIMUM_DUTY_ENERGY Then
                            If UnitUtil.AreValidNumbers(New AMeasure() {mobjDuty, mobjHotInitialTemperature, mobjHotFinalTemperature}) Then
                                ' The constructor receives LiquidEffluent as its stream type, and
                                ' HotFluidType is then set to UtilityWasteHeat; the refrigerant
                                ' entries pass UtilityWasteHeat directly.
                                mobjExchanger = New structExchanger(strCompressorName & GetString(RefrigerationController.STR_HOT_OIL_BRACKETS), _
                                                                    mobjDuty, mobjHotInitialTemperature, mobjHotFinalTemperature, _
                                                                    GetString(974), StreamType.enumStreamType.LiquidEffluent, _
                                                                    IsProposed, strCompressorName)
                                mobjExchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
                                mobjExchanger.IsExtractedExchanger = True
                                mobjExchanger.IsUnmatchedStream = True
                                mobjExchanger.SystemSelection = enumSystemSelection.HotOil
                                mobjExchanger.IsProposed = IsProposed
                                Exchangers.Add(mobjExchanger)
                            End If
                        End If
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' An empty list returns a default structExchanger with nothing set. Otherwise the room
        ''' computes superheat for all listed compressors together, with Nothing as the second
        ''' argument, and the span runs from Tin to T2SatRC.
        ''' </summary>
        Public Function CalculateGroupSuperheat(ByVal CompressorExchangers As ExchangerList, ByVal IsProposed As Boolean) As structExchanger
            Dim mobjModel As RefrigerationModel = Nothing
            Dim mobjExchanger As New structExchanger
            Dim mstructgroup As structCalculateSuperheatGroup
            Dim mlstCompressorName As List(Of String) = CompressorExchangers.ToEquipmentNameList
            If CompressorExchangers.Count > 0 Then
                If IsProposed Then
                    ' Only the model matching IsProposed is used, so the list must have been
                    ' generated from that same model.
                    mobjModel = DirectCast(mobjModelProposed, RefrigerationModel)
                Else
                    mobjModel = DirectCast(mobjModelBase, RefrigerationModel)
                End If
                mstructgroup = DirectCast(mobjModel.Room, RefrigerationRoom).CalculateSuperheatGroup(mlstCompressorName, Nothing)
                ' Temperatures and duty are rounded to one decimal, e.g. 87.46 becomes 87.5.
                mobjExchanger.HotInitialTemperature = System.Math.Round(mstructgroup.Tin, 1)
                mobjExchanger.HotFinalTemperature = System.Math.Round(mstructgroup.T2SatRC, 1)
                mobjExchanger.Duty = System.Math.Round(mstructgroup.EnergyAvailableFromRefrigerant, 1)
                mobjExchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
            End If
            Return mobjExchanger
        End Function

        ''' <summary>
        ''' Uses the same room call as the superheat group, but passes the name list as both
        ''' arguments, and reads EnergyCondensingTemperature. Example: T2SatRC 35.04 gives a span
        ''' from 35.0 to 34.0. An empty list returns a default structExchanger.
        ''' </summary>
        Public Function CalculateGroupCondensing(ByVal CompressorExchangers As ExchangerList, ByVal IsProposed As Boolean) As structExchanger
            Dim mobjModel As RefrigerationModel = Nothing
            Dim mobjExchanger As New structExchanger
            Dim mstructgroup As structCalculateSuperheatGroup
            Dim mlstCompressorName As List(Of String) = CompressorExchangers.ToEquipmentNameList
            If CompressorExchangers.Count > 0 Then
                If IsProposed Then
                    mobjModel = DirectCast(mobjModelProposed, RefrigerationModel)
                Else
                    mobjModel = DirectCast(mobjModelBase, RefrigerationModel)
                End If
                ' Only this call differs in its arguments from the superheat group's call; the
                ' result's T2SatRC feeds both ends of the span.
                mstructgroup = DirectCast(mobjModel.Room, RefrigerationRoom).CalculateSuperheatGroup(mlstCompressorName, mlstCompressorName)
                mobjExchanger.HotInitialTemperature = System.Math.Round(mstructgroup.T2SatRC, 1)
                mobjExchanger.HotFinalTemperature = System.Math.Round(mstructgroup.T2SatRC - 1, 1)
                mobjExchanger.Duty = System.Math.Round(mstructgroup.EnergyCondensingTemperature, 1)
                mobjExchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
            End If
            Return mobjExchanger
        End Function
        ''' <summary>
        ''' Groups the hot-oil entries through CalculateOilEnergyGroup, with the oil cooling from
        ''' the group discharge temperature TDischRc to TOilReturn, each value rounded to one
        ''' decimal. An empty list returns a default structExchanger.
        ''' </summary>
        Public Function CalculateGroupHotOil(ByVal OilCoolerExchangers As ExchangerList, ByVal IsProposed As Boolean) As structExchanger
            Dim mobjModel As RefrigerationModel = Nothing
            Dim mobjExchanger As New structExchanger
            Dim mstructOil As structCalculateOilEnergyGroup
            Dim mlstCompressorName As List(Of String) = OilCoolerExchangers.ToEquipmentNameList
            If OilCoolerExchangers.Count > 0 Then
                If IsProposed Then
                    mobjModel = DirectCast(mobjModelProposed, RefrigerationModel)
                Else
                    mobjModel = DirectCast(mobjModelBase, RefrigerationModel)
                End If
                mstructOil = DirectCast(mobjModel.Room, RefrigerationRoom).CalculateOilEnergyGroup(mlstCompressorName)
                mobjExchanger.HotInitialTemperature = System.Math.Round(mstructOil.TDischRc, 1)
                mobjExchanger.HotFinalTemperature = System.Math.Round(mstructOil.TOilReturn, 1)
                mobjExchanger.Duty = System.Math.Round(mstructOil.EnergyAvailableFromOil, 1)
                mobjExchanger.HotFluidType = StreamType.enumStreamType.UtilityWasteHeat
            End If
            Return mobjExchanger
        End Function

#End Region

#Region "Function"

        ''' <summary>
        ''' The document is returned untouched when neither the base nor the proposed room holds any
        ''' equipment. Otherwise it gets a title, one block per equipment type that is present, in
        ''' the fixed order compressor, desuperheater, oil cooler, subcooler, supercharger, and
        ''' finally the results summary.
        ''' </summary>
        Public Overrides Function BuildReport(ByRef Document As Document) As Document
            Dim mparSection As Paragraph
            Dim mblnNewPageBreak As Boolean = True

            If mobjModelBase.Room.Equipments.Count = 0 And mobjModelProposed.Room.Equipments.Count = 0 Then
                Return Document
            End If

            mparSection = Document.LastSection.AddParagraph(GetString(2088), "Section")
            ' The 12 cm space before pushes the section title down the page before the two line
            ' breaks that follow.
            mparSection.Format.SpaceBefore = Unit.FromCentimeter(12)

            ' AddLinesBreak returns the document, which is reassigned so later steps build on it.
            Document = ReportUtil.AddLinesBreak(Document, 2)

            If ContainAtLeastOneCompressor() Then
                ' Only the first equipment type found gets a page break here, because the flag is
                ' cleared right after; any page separation between later types is left to
                ' BuildEquipmentsReport.
                If mblnNewPageBreak Then Document.LastSection.AddPageBreak()
                mblnNewPageBreak = False
                Document = BuildEquipmentsReport(Document, BaseEquipmentType.COMPRESSORREFRIGERATION)
            End If

            If ContainAtLeastOneDesuperheater() Then
                If mblnNewPageBreak Then Document.LastSection.AddPageBreak()
                mblnNewPageBreak = False
                Document = BuildEquipmentsReport(Document, BaseEquipmentType.DESUPERHEATER)
            End If

            If ContainAtLeastOneOilcooler() Then
                If mblnNewPageBreak Then Document.LastSection.AddPageBreak()
                mblnNewPageBreak = False
                Document = BuildEquipmentsReport(Document, BaseEquipmentType.OILCOOLERREFRIGERATION)
            End If

            If ContainAtLeastOneSubcooler() Then
                If mblnNewPageBreak Then Document.LastSection.AddPageBreak()
                mblnNewPageBreak = False
                Document = BuildEquipmentsReport(Document, BaseEquipmentType.SUBCOOLER)
            End If

            If ContainAtLeastOneSupercharger() Then
                If mblnNewPageBreak Then Document.LastSection.AddPageBreak()
                mblnNewPageBreak = False
                Document = BuildEquipmentsReport(Document, BaseEquipmentType.SUPERCHARGER)
            End If

            ' The summary is always appended, even when none of the five equipment checks matched;
            ' the empty name together with ProjectReport selects the project-wide form.
            Document = BuildResultsSummaryReport(Document, "", enumReportType.ProjectReport)

            Return Document
        End Function

        ''' <summary>
        ''' A name equal to the localized results label gets the summary report. Any other name is
        ''' looked up as equipment, and names found in neither model return the document unchanged.
        ''' </summary>
        Public Overrides Function BuildEquipmentReport(ByRef Document As Document, ByVal EquipmentName As String) As Document

            If EquipmentName.Equals(GetString(STR_REFRIGERATION_RESULTS)) Then
                BuildResultsSummaryReport(Document, EquipmentName, enumReportType.EquipmentReport)

            Else
                ' The base model is searched first, so a name present in both models is reported
                ' with the base model's equipment type.
                Dim mobjEquipment As BaseFramework.BaseEquipment = mobjModelBase.Room.Equipments.Find(EquipmentName)
                If mobjEquipment Is Nothing Then mobjEquipment = mobjModelProposed.Room.Equipments.Find(EquipmentName)
                If mobjEquipment Is Nothing Then Return Document

                ' Only five equipment types are handled; an equipment of any other type produces
                ' no output. The Build calls' return values are discarded, and the method returns
                ' the Document it was given.
                If TypeOf mobjEquipment Is Compressor Then
                    BuildCompressorReport(Document, EquipmentName, enumReportType.EquipmentReport)

                ElseIf TypeOf mobjEquipment Is Desuperheater Then
                    BuildDesuperheaterReport(Document, EquipmentName, enumReportType.EquipmentReport)

                ElseIf TypeOf mobjEquipment Is Oilcooler Then
                    BuildOilcoolerReport(Document, EquipmentName, enumReportType.EquipmentReport)

                ElseIf TypeOf mobjEquipment Is Subcooler Then
                    BuildSubcoolerReport(Document, EquipmentName, enumReportType.EquipmentReport)

                ElseIf TypeOf mobjEquipment Is Supercharger Then
                    BuildSuperchargerReport(Document, EquipmentName, enumReportType.EquipmentReport)

                End If


            End If

            Return Document
        End Function

#End Region

    End Class
End Namespace
