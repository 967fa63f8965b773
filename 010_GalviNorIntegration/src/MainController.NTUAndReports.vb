' Adds to MainController the lookup of which controller owns a named piece of equipment, the NTU
' checks and outlet-temperature calculation built on that lookup, and printing or PDF preview of
' reports. Requests are routed by equipment name: FindEquipmentController scans the registered
' controllers first, then falls back on three fixed names, and UseNTUMethod, CalculateNTU and
' BuildEquipmentReport all start from it. A report is a MigraDoc Document that receives styles and
' a header and footer, plus a cover for a project report. It is then passed from controller to
' controller, each returning it with its sections appended. The finished document is sent to a
' printer or rendered to a temporary PDF file.
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Reporting
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Integration.Framework.Boiler_Room.Blowdown_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Compression
Imports GalviNor.Integration.Framework.GeneralInfo
Imports GalviNor.Integration.Framework.HeatExchange
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Boiler_FlueGas
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.FlashTank
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Generic
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.GenericIO
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Reheat
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.Refrigeration
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.PinchII
Imports GalviNor.Integration.Framework.ThermalEquipment
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports MigraDocCore.DocumentObjectModel
Imports MigraDocCore.Rendering
Imports MigraDocCore.DocumentObjectModel.MigraDoc.DocumentObjectModel.Shapes

Partial Public Class MainController
Inherits BaseMainController
   Implements IDisposable

#Region " Constants "


   ''' <summary>
   ''' Resource string IDs for the message text and its caption, read through
   ''' ResourcesUtil.GetString when ShowPdfReport finds no .pdf association.
   ''' </summary>
   Private Const STR_PDF_NOT_FOUND_MESSAGE As Integer = 572
   Private Const STR_PDF_NOT_FOUND_HEADER As Integer = 573

#End Region 'Constants

#Region " Private Members "

   'General information

#End Region 'Private Members

#Region " Methods "

   ''' <summary>
   ''' Compares the heat load built from the exchanger's flow rate, Cp, inlet and outlet
   ''' temperatures with the energy the stream records for this exchanger by name. Missing equipment
   ''' or stream, an invalid number, or any exception gives False. An Equip that does not implement
   ''' IHeatRecoveryExchanger makes the casts throw, and that exception is passed to ExceptionAppend
   ''' before False is returned.
   ''' </summary>
   Private Function IsExchangerCondensing(ByVal EquipmentName As String, ByVal Equip As INTUEquipment, ByVal Stream As Stream.HeatRecoveryStream) As Boolean
      Try
         If Equip Is Nothing Then Return False
         If Stream Is Nothing Then Return False

         Dim HeatLoadInput As New Units.HeatLoad(-1)
         Dim StreamEnergy As New Units.HeatLoad(-1)
         StreamEnergy = Stream.GetExchangerEnergy(EquipmentName)

         ' Flowrate is checked on its own and Cp with both temperatures together; if any is not a
         ' valid number, the load is never built and the result is False.
         If Not AreValidNumbers(CType(Equip, Framework.HeatExchange.HeatRecovery.IHeatRecoveryExchanger).Flowrate) _
         Or Not Units.UnitUtil.AreValidNumbers(Equip.Cp, CType(Equip, Framework.HeatExchange.HeatRecovery.IHeatRecoveryExchanger).Tin, CType(Equip, Framework.HeatExchange.HeatRecovery.IHeatRecoveryExchanger).Tout) Then Return False

         HeatLoadInput = New Units.HeatLoad(CType(Equip, Framework.HeatExchange.HeatRecovery.IHeatRecoveryExchanger).Flowrate, Equip.Cp, CType(Equip, Framework.HeatExchange.HeatRecovery.IHeatRecoveryExchanger).Tin, CType(Equip, Framework.HeatExchange.HeatRecovery.IHeatRecoveryExchanger).Tout)

         ' HeatLoad's < operator decides the result: a computed load of 100 against a recorded
         ' stream energy of 150 gives True, while equal values give False.
         Return HeatLoadInput < StreamEnergy
      Catch ex As Exception
         ExceptionAppend(ex)
         Return False
      End Try
   End Function

   'Find the controller of given equipment.
   Public Overrides Function FindEquipmentController(ByVal EquipmentName As String) As IEquipmentsController
      ' The first controller in GetAllControllers order that is a proposed or PinchII controller
      ' and reports containing the name is returned; other controller types are skipped in this
      ' pass.
      For Each Controller As IController In GetAllControllers()
         If TypeOf Controller Is ABaseProposedController Then

            If Not (DirectCast(Controller, ABaseProposedController).ContainEquipment(EquipmentName)) Then Continue For
            Return DirectCast(Controller, IEquipmentsController)
         ElseIf TypeOf Controller Is PinchIIController Then
            If Not (DirectCast(Controller, PinchIIController).ContainEquipment(EquipmentName)) Then Continue For
            Return DirectCast(Controller, IEquipmentsController)
         End If
      Next Controller

      ' Reached only when no scanned controller holds the name. The refrigeration, compression and
      ' boiler controllers answer to fixed resource-string names rather than to equipment they
      ' contain. Any other name yields Nothing, which UseNTUMethod, CalculateNTU and
      ' BuildEquipmentReport each handle.
      Select Case EquipmentName
         Case ResourcesUtil.GetString(2050)
            Return mobjRefrigerationController
         Case ResourcesUtil.GetString(3113)
            Return mobjCompressionController
         Case ResourcesUtil.GetString(1033)
            Return mobjBoilerController
         Case Else

      End Select


      Return Nothing
   End Function

   ''' <summary>
   ''' Check if equipment is an exchanger that uses the NTU method.
   ''' </summary>
   ''' <param name="EquipmentName">The name of exchanger.</param>
   ''' <returns>True if equipment calculation uses the NTU method; False if not.</returns>
   ''' <remarks></remarks>
   Public Overrides Function UseNTUMethod(ByVal EquipmentName As String) As Boolean
      Dim Controller As IController = Nothing
      Dim Equipment As BaseEquipment = Nothing
      Dim GenericProposed As INTUEquipment = Nothing
      Dim GenericExisting As INTUEquipment = Nothing
      Dim Existing As BaseEquipment = Nothing

      Dim strEquipmentName As String = SanitizeBlowdownName(EquipmentName) 'Handle blowdown exchanger case (strip "-Flash"/"-Liquid" at end)

      ' The lookup uses the stripped name because the controller holds the blowdown unit, not its
      ' Flash or Liquid half; the suffix checks below still read the unstripped EquipmentName.
      Controller = FindEquipmentController(strEquipmentName)
      If Controller Is Nothing Then Return False

      ' The controller found must implement IBaseProposedController for these casts. The True call
      ' yields the equipment whose UseNTUMethod flag is read, and the False call yields the one
      ' whose StreamName must be non-empty; both must qualify for a True result.
      Equipment = DirectCast(Controller, IBaseProposedController).GetEquipment(strEquipmentName, True)
      If TypeOf (Equipment) Is INTUEquipment Then GenericProposed = CType(Equipment, INTUEquipment)

      Existing = DirectCast(Controller, IBaseProposedController).GetEquipment(strEquipmentName, False)
      If TypeOf (Existing) Is INTUEquipment Then GenericExisting = CType(Existing, INTUEquipment)

      ' For a blowdown, both copies must be Blowdown, and the chosen half is judged like generic
      ' equipment: NTU flag on the first copy, non-empty stream name on the second.
      If EquipmentName.EndsWith(ResourcesUtil.GetString(909)) Then 'Blowdown - Flash
         If Not TypeOf (Equipment) Is Blowdown OrElse Not TypeOf (Existing) Is Blowdown Then Return False
         Return CType(Equipment, Blowdown).BlowdownFlash.UseNTUMethod And Not IsNullOrEmptyString(CType(Existing, Blowdown).BlowdownFlash.StreamName)
      ElseIf EquipmentName.EndsWith(ResourcesUtil.GetString(908)) Then 'Blowdown - Liquid
         If Not TypeOf (Equipment) Is Blowdown OrElse Not TypeOf (Existing) Is Blowdown Then Return False
         Return CType(Equipment, Blowdown).BlowdownLiquid.UseNTUMethod And Not IsNullOrEmptyString(CType(Existing, Blowdown).BlowdownLiquid.StreamName)
      End If 'Blowdown

      ' Non-blowdown equipment must implement INTUEquipment in both copies; if either does not,
      ' the result is False.
      If GenericProposed Is Nothing Or GenericExisting Is Nothing Then Return False
      Return GenericProposed.UseNTUMethod And Not IsNullOrEmptyString(CType(GenericExisting, IHeatRecoveryEquipment).StreamName)
   End Function

   ''' <summary>
   ''' Calculate outlet temperature for given equipments.
   ''' </summary>
   ''' <param name="EquipmentName">The name of coil.</param>
   ''' <returns>Outlet temperature in Celsius degree.</returns>
   ''' <remarks></remarks>
   Public Overrides Function CalculateNTU(ByVal EquipmentName As String) As Units.Temperature
      Dim Controller As IEquipmentsController = Nothing
      'Handle blowdown exchanger case (strip "-Liquid"/"-Flash" at end)
      Controller = FindEquipmentController(SanitizeBlowdownName(EquipmentName))
      ' Only an AUtilityController computes the NTU outlet temperature; any other controller, or
      ' none, yields Temperature(-1). The full name, suffix included, is passed on so the utility
      ' controller can tell which blowdown half is meant.
      If Not TypeOf Controller Is AUtilityController Then Return New Units.Temperature(-1)
      Return CType(Controller, AUtilityController).CalculateNTU_StreamTout(EquipmentName)
   End Function

   ''' <summary>
   ''' Print report
   ''' </summary>
   ''' <param name="ReportType">Type of report to print</param>
   ''' <param name="EquipmentName">In case of equipment report, name of equipment report</param>
   ''' <remarks></remarks>
   Public Overrides Sub PrintReport(ByVal ReportType As enumReportType, Optional ByVal EquipmentName As String = "")
      Dim Document As Document = Nothing

      ' The wait cursor and status text stay in place while the document is built, laid out and
      ' printed, and are reset after the print dialog closes.
      mfrmMain.Cursor = Cursors.WaitCursor
      ChangeStatusBarText("Printing report...")

      ' Enum values other than these two leave Document as Nothing, so nothing is rendered.
      Select Case ReportType
         Case enumReportType.CURRENT_EQUIPMENT
            Document = BuildEquipmentReport(EquipmentName)
         Case enumReportType.PROJECT
            Document = BuildProjectReport()
      End Select

      If Not Document Is Nothing Then
         Document.UseCmykColor = True
         Dim docRenderer As New MigraDocCore.Rendering.DocumentRenderer(Document)
         ' PrepareDocument lays out the pages so that MigraDocPrintDocument can print from the
         ' prepared renderer.
         docRenderer.PrepareDocument()

         Dim objPrintDocument As New MigraDocCore.Rendering.Printing.MigraDocPrintDocument(docRenderer)
         Dim objPrintDialog As New PrintDialog
         Dim result As DialogResult

         result = objPrintDialog.ShowDialog()
         ' The dialog's printer settings are copied whatever the result, but the job is sent only
         ' on OK; Cancel ends without printing.
         objPrintDocument.PrinterSettings = objPrintDialog.PrinterSettings

         If result = DialogResult.OK Then
            objPrintDocument.Print()
         End If

         RefreshStatusBar()
         mfrmMain.Cursor = Cursors.Default
      End If
   End Sub

   ''' <summary>
   ''' Preview report
   ''' </summary>
   ''' <param name="ReportType">Type of report to print</param>
   ''' <param name="EquipmentName">In case of equipment report, name of equipment report</param>
   ''' <remarks></remarks>
   Public Overrides Sub ShowPdfReport(ByVal ReportType As enumReportType, Optional ByVal EquipmentName As String = "")
      Dim Document As Document = Nothing

      mfrmMain.Cursor = Cursors.WaitCursor
      ChangeStatusBarText("Generating PDF report...")

      Select Case ReportType
         Case enumReportType.CURRENT_EQUIPMENT
            Document = BuildEquipmentReport(EquipmentName)
         Case enumReportType.PROJECT
            Document = BuildProjectReport()
      End Select

      ' An unknown report type restores the cursor and status bar and stops before anything is
      ' rendered.
      If Document Is Nothing Then
         RefreshStatusBar()
         mfrmMain.Cursor = Cursors.Default
         Exit Sub
      End If

      Document.UseCmykColor = True

      ' The whole document is rendered to an in-memory PDF before any file exists. The temporary
      ' name from GetTempFileName is then passed through FormatFilenameToPDF to give the path that
      ' is actually saved.
      Dim PDFRenderer As New MigraDocCore.Rendering.PdfDocumentRenderer(False)
      PDFRenderer.Document = Document
      PDFRenderer.RenderDocument()
      Dim filename As String = System.IO.Path.GetTempFileName

      filename = FormatFilenameToPDF(filename)

      ' A render with no pages writes and opens nothing and falls through to restoring the cursor
      ' and status bar.
      If PDFRenderer.PdfDocument.PageCount > 0 Then
         PDFRenderer.PdfDocument.Save(filename)

         ' Opening the file depends on a .pdf association in the registry. Without one, the user
         ' gets the not-found message with Retry and Cancel, and Cancel leaves the saved file
         ' unopened.
         If IsPDFRegistered() Then
            System.Diagnostics.Process.Start(filename)
         Else
            Do While MessageBox.Show(ResourcesUtil.GetString(STR_PDF_NOT_FOUND_MESSAGE), ResourcesUtil.GetString(STR_PDF_NOT_FOUND_HEADER), MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Retry
               ' Retry checks the registry again: the file is started once a viewer is registered,
               ' else the message comes back.
               If IsPDFRegistered() Then
                  System.Diagnostics.Process.Start(filename)
                  Exit Do
               End If
            Loop
         End If
      End If

      RefreshStatusBar()
      mfrmMain.Cursor = Cursors.Default
   End Sub

   Private Function IsPDFRegistered() As Boolean
      Try
         ' OpenSubKey returns Nothing when HKEY_CLASSES_ROOT has no .pdf key, which gives False;
         ' any exception from the registry access also counts as not registered.
         Return Not Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(".pdf", False) Is Nothing
      Catch
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Build current equipment report
   ''' </summary>
   ''' <param name="EquipmentName">the name of the equipment result to build.</param>
   ''' <returns>MigraDoc Document</returns>
   ''' <remarks></remarks>
   Private Function BuildEquipmentReport(ByVal EquipmentName As String) As Document
      ' ImageSourceImpl is a shared static setting, assigned again on each build before any image
      ' can be added.
      Dim NewDocument As New Document
      ' MigraDocCore reads the report's image files through ImageSharp.
      ImageSource.ImageSourceImpl = New PdfSharpCore.Utils.ImageSharpImageSource(Of SixLabors.ImageSharp.PixelFormats.Rgba32)

      NewDocument.Info.Title = ResourcesUtil.GetString(STR_IHRTOOL)

      ' The title is set on every build, but styles, header, footer and content are added only
      ' when the owning controller implements IReportEquipmentsController; otherwise the caller
      ' gets a document holding just the title.
      Dim Controller As IController = FindEquipmentController(EquipmentName)
      If TypeOf Controller Is IReportEquipmentsController Then
         Dim ReportController As IReportEquipmentsController = DirectCast(Controller, IReportEquipmentsController)
         ' Styles are defined before the header and footer here, the reverse of
         ' BuildProjectReport's order. The controller then receives the styled document and
         ' returns it with its equipment content added.
         NewDocument = DefineStyle(NewDocument)
         NewDocument = DefineHeaderAndFooter(NewDocument, enumReportType.CURRENT_EQUIPMENT)
         NewDocument = ReportController.BuildEquipmentReport(NewDocument, EquipmentName)
      End If

      Return NewDocument
   End Function

   ''' <summary>
   ''' Build project report
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function BuildProjectReport() As Document
      Dim NewDocument As New Document
      ' Assigned before DefineCover, whose logo is loaded through ImageSource.FromFile.
      ImageSource.ImageSourceImpl = New PdfSharpCore.Utils.ImageSharpImageSource(Of SixLabors.ImageSharp.PixelFormats.Rgba32)

      ' The cover is built before the general-information object is created below, so a project
      ' whose general information is not yet initialized gets a cover without the project table.
      ' DefineCover writes into Document.LastSection and relies on the document already having a
      ' section at this point.
      NewDocument = DefineHeaderAndFooter(NewDocument, enumReportType.PROJECT)
      NewDocument = DefineStyle(NewDocument)
      NewDocument = DefineCover(NewDocument)

      'Add sections
      If mobjGeneralInformations Is Nothing Then InitializeGeneralInformations()
      ' Like each step below, the general-information object receives the document and returns it
      ' with its sections appended. Each object is created on demand if missing, and the order of
      ' these calls is the order of sections in the report.
      NewDocument = mobjGeneralInformations.BuildReport(NewDocument)

      If mobjBoilerController Is Nothing Then InitializeBoilerController()
      NewDocument = mobjBoilerController.BuildReport(NewDocument)

      If mobjRefrigerationController Is Nothing Then InitializeRefrigerationController()
      NewDocument = mobjRefrigerationController.BuildReport(NewDocument)

      If mobjCompressionController Is Nothing Then InitializeCompressedAirController()
      NewDocument = mobjCompressionController.BuildReport(NewDocument)

      If mobjThermalEquipmentController Is Nothing Then InitializeThermalEquipmentController()
      NewDocument = mobjThermalEquipmentController.BuildReport(NewDocument)

      If mobjHeatRecoveryController Is Nothing Then InitializeHeatRecoveryController()
      NewDocument = mobjHeatRecoveryController.BuildReport(NewDocument)

      If mobjPinchIIController Is Nothing Then InitializePinchIIController()
      NewDocument = mobjPinchIIController.BuildReport(NewDocument)

      Return NewDocument
   End Function

   ''' <summary>
   ''' Define styles required for the report
   ''' </summary>
   ''' <param name="Document">The current report document.</param>
   ''' <returns>the current document with the style added</returns>
   ''' <remarks></remarks>
   Private Function DefineStyle(ByRef Document As Document) As Document
      ' === Normal
      Document.Styles(MigraDocCore.DocumentObjectModel.StyleNames.Normal).Font.Name = "Time New Roman"

      ' Heading 1
      Dim MainTitleStyle As Style = Document.Styles.AddStyle("Section", MigraDocCore.DocumentObjectModel.StyleNames.Normal)
      ' Sizes and spacings given as plain numbers are MigraDoc units in points. 'Section'
      ' paragraphs start on a new page, centred and in dark blue, and DefineCover uses this style
      ' by name for the cover paragraph.
      MainTitleStyle.Font.Name = "Tahoma"
      MainTitleStyle.Font.Size = 16
      MainTitleStyle.Font.Bold = True
      MainTitleStyle.Font.Color = Colors.DarkBlue
      MainTitleStyle.ParagraphFormat.Alignment = ParagraphAlignment.Center
      MainTitleStyle.ParagraphFormat.PageBreakBefore = True
      MainTitleStyle.ParagraphFormat.SpaceAfter = 6

      'Equipments section
      Dim EquipmentsStyle As Style = Document.Styles.AddStyle("Equipments", StyleNames.Normal)
      ' Style names are plain strings, and paragraphs select a style by the same text, so renaming
      ' one here means changing every paragraph that uses it.
      EquipmentsStyle.Font.Name = "Tahoma"
      EquipmentsStyle.Font.Size = 14
      EquipmentsStyle.Font.Bold = True
      EquipmentsStyle.ParagraphFormat.PageBreakBefore = False
      EquipmentsStyle.ParagraphFormat.SpaceBefore = 6
      EquipmentsStyle.ParagraphFormat.SpaceAfter = 6

      ' Heading 2
      Dim EquipmentTitleStyle As Style = Document.Styles.AddStyle("Equipment", StyleNames.Normal)
      EquipmentTitleStyle.Font.Name = "Tahoma"
      EquipmentTitleStyle.Font.Size = 12
      EquipmentTitleStyle.Font.Bold = True
      EquipmentTitleStyle.Font.Italic = False
      EquipmentTitleStyle.ParagraphFormat.SpaceBefore = 6
      EquipmentTitleStyle.ParagraphFormat.SpaceAfter = 3

      'Specifies inner sub section
      Dim EquipmentSubSectionStyle As Style = Document.Styles.AddStyle("Equipment sub section", StyleNames.Normal)
      EquipmentSubSectionStyle.Font.Name = "Tahoma"
      EquipmentSubSectionStyle.Font.Size = 10
      EquipmentSubSectionStyle.Font.Bold = True
      EquipmentSubSectionStyle.Font.Italic = False
      EquipmentSubSectionStyle.Font.Color = Colors.SteelBlue
      EquipmentSubSectionStyle.ParagraphFormat.SpaceBefore = 6
      EquipmentSubSectionStyle.ParagraphFormat.SpaceAfter = 3

      'Specifies unit of a given values
      Dim ResultsUnitStyle As Style = Document.Styles.AddStyle("ResultsUnit", MigraDocCore.DocumentObjectModel.StyleNames.Normal)
      ResultsUnitStyle.Font.Name = "Tahoma"
      ResultsUnitStyle.Font.Size = 8
      ResultsUnitStyle.ParagraphFormat.Alignment = ParagraphAlignment.Center

      'italic comment paragraph
      Dim CommentThinStyle As Style = Document.Styles.AddStyle("ItalicComment", MigraDocCore.DocumentObjectModel.StyleNames.Normal)
      CommentThinStyle.Font.Name = "Tahoma"
      CommentThinStyle.Font.Size = 7
      CommentThinStyle.Font.Italic = True
      CommentThinStyle.Font.Bold = False
      CommentThinStyle.ParagraphFormat.Alignment = ParagraphAlignment.Left

      'Header and footer
      Dim HeaderAndFooterStyle As Style = Document.Styles.AddStyle("Header and footer", MigraDocCore.DocumentObjectModel.StyleNames.Normal)
      HeaderAndFooterStyle.Font.Name = "Tahoma"
      HeaderAndFooterStyle.Font.Size = 8
      HeaderAndFooterStyle.Font.Italic = False
      HeaderAndFooterStyle.Font.Bold = False
      HeaderAndFooterStyle.Font.Color = MigraDocCore.DocumentObjectModel.Color.FromCmykColor(80, Colors.Black)
      HeaderAndFooterStyle.ParagraphFormat.Alignment = ParagraphAlignment.Left

      Dim LegendTextStyle As Style = Document.Styles.AddStyle("LegendText", StyleNames.Normal)
      LegendTextStyle.Font.Name = "Tahoma"
      LegendTextStyle.Font.Size = 8
      LegendTextStyle.Font.Bold = False
      LegendTextStyle.Font.Italic = True
      LegendTextStyle.Font.Color = Colors.Black
      LegendTextStyle.ParagraphFormat.SpaceBefore = 6
      LegendTextStyle.ParagraphFormat.SpaceAfter = 3


      ' === Heading Styles
      ' Heading styles use the pre-defined styles Heading1 to Heading3
      Dim HeadingStyle1 As Style = Document.Styles(StyleNames.Heading1)
      ' The built-in Heading1 to Heading3 are modified in place rather than added; like 'Section',
      ' Heading1 forces a page break before it.
      HeadingStyle1.Font.Name = "Tahoma"
      HeadingStyle1.Font.Size = 14
      HeadingStyle1.Font.Bold = True
      HeadingStyle1.Font.Color = Colors.DarkBlue
      HeadingStyle1.ParagraphFormat.PageBreakBefore = True
      HeadingStyle1.ParagraphFormat.SpaceAfter = 6

      Dim HeadingStyle2 As Style = Document.Styles(StyleNames.Heading2)
      HeadingStyle2.Font.Size = 12
      HeadingStyle2.Font.Bold = True
      HeadingStyle2.ParagraphFormat.PageBreakBefore = False
      HeadingStyle2.ParagraphFormat.SpaceBefore = 6
      HeadingStyle2.ParagraphFormat.SpaceAfter = 6

      Dim HeadingStyle3 As Style = Document.Styles(StyleNames.Heading3)
      HeadingStyle3.Font.Size = 10
      HeadingStyle3.Font.Bold = True
      HeadingStyle3.Font.Italic = True
      HeadingStyle3.ParagraphFormat.SpaceBefore = 6
      HeadingStyle3.ParagraphFormat.SpaceAfter = 3

      ' Header/Footer
      Dim HeaderFooterDistance As Unit = Unit.FromCentimeter(16)
      ' A tab in the header jumps to a right-aligned stop at 16 cm, and a tab in the footer jumps
      ' to a centred stop at 8 cm. The same 16 cm matches the two 8 cm cover-table columns and the
      ' TOC page-number stop.
      Dim HeaderTabDistance As Unit = Unit.FromCentimeter(8)
      Document.Styles(StyleNames.Header).ParagraphFormat.AddTabStop(HeaderFooterDistance, MigraDocCore.DocumentObjectModel.TabAlignment.Right)
      Document.Styles(StyleNames.Footer).ParagraphFormat.AddTabStop(HeaderTabDistance, MigraDocCore.DocumentObjectModel.TabAlignment.Center)


      Dim styleTextBox As Style = Document.Styles.AddStyle("TextBox", StyleNames.Normal)
      styleTextBox.ParagraphFormat.Alignment = ParagraphAlignment.Justify
      styleTextBox.ParagraphFormat.Borders.Width = 2.5
      styleTextBox.ParagraphFormat.Borders.Distance = "3pt"
      styleTextBox.ParagraphFormat.Shading.Color = Colors.SkyBlue

      ' Create a new style called TOC based on style Normal
      Dim TOCStyle As Style = Document.Styles.AddStyle("TOC", StyleNames.Normal)
      ' TOC lines put their second part at 16 cm, right-aligned, with dots filling the gap.
      TOCStyle.ParagraphFormat.AddTabStop(HeaderFooterDistance, MigraDocCore.DocumentObjectModel.TabAlignment.Right, TabLeader.Dots)
      TOCStyle.ParagraphFormat.Font.Color = Colors.Blue
      ' The styles are changed in place and the document is also returned, matching the
      ' Document-in, Document-out chain used by the report builders.
      Return Document
   End Function


   ''' <summary>
   ''' Define cover page style
   ''' </summary>
   ''' <param name="Document">The current report document.</param>
   ''' <returns>the current document with the style added</returns>
   ''' <remarks></remarks>
   Private Function DefineCover(ByRef Document As Document) As Document
      ' Put a logo on the cover
      Dim LastSection As MigraDocCore.DocumentObjectModel.Section = Document.LastSection
      ' The cover starts with an empty 'Section' paragraph pushed down 5 cm; the logo and the line
      ' breaks are added to that same paragraph.
      Dim TitleStyleParagraph As MigraDocCore.DocumentObjectModel.Paragraph = LastSection.AddParagraph("", "Section")
      TitleStyleParagraph.Format.SpaceBefore = "5cm"

      ' The splash image is written to a temporary file because ImageSource.FromFile loads from a
      ' path; the image is then set to 12 cm wide.
      Dim splashPath As String = System.IO.Path.GetTempFileName
      GetSplashScreen.Save(splashPath)

      Dim image1 As MigraDocCore.DocumentObjectModel.Shapes.Image = TitleStyleParagraph.AddImage(ImageSource.FromFile(splashPath))
      image1.Width = "12cm"
      ' Six line breaks leave space between the logo and the project table.
      TitleStyleParagraph.AddLineBreak()
      TitleStyleParagraph.AddLineBreak()
      TitleStyleParagraph.AddLineBreak()
      TitleStyleParagraph.AddLineBreak()
      TitleStyleParagraph.AddLineBreak()
      TitleStyleParagraph.AddLineBreak()


      ' The project table appears only when general information exists; the date paragraph below
      ' is added in either case.
      If Not mobjGeneralInformations Is Nothing Then
         'Create project information table
         Dim InformationsTable As New MigraDocCore.DocumentObjectModel.Tables.Table
         InformationsTable.Borders.Width = 0

         ' Two 8 cm columns, with right-aligned labels beside left-aligned values, make a
         ' borderless 16 cm table; each of its six rows is 0.6 cm high.
         InformationsTable.AddColumn(Unit.FromCentimeter(8)).Format.Alignment = ParagraphAlignment.Right
         InformationsTable.AddColumn(Unit.FromCentimeter(8)).Format.Alignment = ParagraphAlignment.Left

         Dim Row1 As MigraDocCore.DocumentObjectModel.Tables.Row = InformationsTable.AddRow()
         Row1.Height = Unit.FromCentimeter(0.6)

         Dim Cell As MigraDocCore.DocumentObjectModel.Tables.Cell
         Cell = Row1.Cells(0)
         ' Each label is a resource string followed by a colon, with the matching
         ' general-information value in the second cell.
         Cell.AddParagraph(ResourcesUtil.GetString(STR_DEFAULT_PROJECT_NAME) & ":")
         Cell = Row1.Cells(1)
         Cell.AddParagraph(mobjGeneralInformations.ProjectName)


         Dim Row2 As MigraDocCore.DocumentObjectModel.Tables.Row = InformationsTable.AddRow()
         Row2.Height = Unit.FromCentimeter(0.6)

         Cell = Row2.Cells(0)
         Cell.AddParagraph(ResourcesUtil.GetString(1404) & ":") 'Study by
         Cell = Row2.Cells(1)
         Cell.AddParagraph(mobjGeneralInformations.PreparedBy)

         Dim Row3 As MigraDocCore.DocumentObjectModel.Tables.Row = InformationsTable.AddRow()
         Row3.Height = Unit.FromCentimeter(0.6)

         Cell = Row3.Cells(0)
         Cell.AddParagraph(ResourcesUtil.GetString(1402) & ":") 'Prepared for
         Cell = Row3.Cells(1)
         Cell.AddParagraph(mobjGeneralInformations.PreparedFor)

         Dim Row4 As MigraDocCore.DocumentObjectModel.Tables.Row = InformationsTable.AddRow()
         Row4.Height = Unit.FromCentimeter(0.6)

         Cell = Row4.Cells(0)
         Cell.AddParagraph(ResourcesUtil.GetString(STR_PLANT_INFORMATION) & ":")
         Cell = Row4.Cells(1)
         Cell.AddParagraph(mobjGeneralInformations.Location)

         Dim Row5 As MigraDocCore.DocumentObjectModel.Tables.Row = InformationsTable.AddRow()
         Row5.Height = Unit.FromCentimeter(0.6)

         Cell = Row5.Cells(0)
         Cell.AddParagraph(ResourcesUtil.GetString(6402) & ":")  'Industrial application
         Cell = Row5.Cells(1)
         Cell.AddParagraph(mobjGeneralInformations.IndustrialSector)

         Dim Row6 As MigraDocCore.DocumentObjectModel.Tables.Row = InformationsTable.AddRow()
         Row6.Height = Unit.FromCentimeter(0.6)

         Cell = Row6.Cells(0)
         Cell.AddParagraph(ResourcesUtil.GetString(6005) & ":") 'Project file name
         Cell = Row6.Cells(1)
         ' An empty mstrDefaultFilePath means the project has no file path; otherwise only the
         ' name returned by ExtractFileName is shown.
         If IsNullOrEmptyString(mstrDefaultFilePath) Then
            Cell.AddParagraph(UtilModule.FormatNumber(-1, 1, Nothing)) 'Project has not been saved, display blank.
         Else
            Cell.AddParagraph(ExtractFileName(mstrDefaultFilePath))
         End If


         'Add table to the document
         Document.LastSection.Add(InformationsTable)
      End If

      ' The date goes into LastSection after the table, 3 cm below it and right-aligned, with '/'
      ' passed to DateToString as the separator.
      Dim dateTitleStylePar As MigraDocCore.DocumentObjectModel.Paragraph = LastSection.AddParagraph("Date: " & DateToString(DateTime.Now, "/"c))
      dateTitleStylePar.Format.Font.Size = 10
      dateTitleStylePar.Format.SpaceBefore = "3cm"
      dateTitleStylePar.Format.Alignment = ParagraphAlignment.Right

      Return Document
   End Function


#End Region 'Methods

End Class
